' Converts between integers and strings of binary digits, and builds a signed 32-bit integer from
' four bytes of a buffer. Each routine stands alone: the binary conversions work through powers of
' two, and the byte routine works through hexadecimal text. All but calcDword2Long re-raise any
' run-time error with their own name as its source.
Partial Friend Module basConvert1to2
#Region "計算ROUTINE"
Private Function ConvBinary(ByRef nDate As Int32) As String
    On Error GoTo ConvBinary_Error
    Dim strValue As String
    Dim i As Int32
    strValue = ""
    If nDate = 0 Then ConvBinary = "0" : Exit Function
    ' Tests bit i and prepends its digit, so the highest bit ends up first: 5 gives "1", then
    ' "01", then "101". A negative input never enters the loop and returns an empty string.
    Do While nDate >= (2 ^ i)
        If (nDate And CInt(2 ^ i)) <> 0 Then
            strValue = "1" & strValue
        Else
            strValue = "0" & strValue
        End If
        i = i + 1
    Loop
    ConvBinary = strValue
    Exit Function
ConvBinary_Error:
    Err.Raise(Err.Number, "ConvBinary", Err.Description)
End Function
Private Function ConvDemical(ByRef strBinary As String) As Byte 'Int32
    On Error GoTo Demical_Error
    Dim nDemical As Byte 'Int32
    Dim i As Byte 'Int32
    nDemical = 0 'nDemical=0
    ' At i = 0 Mid reads past the end and adds nothing. From i = 1, the digit at Len − i + 1 is
    ' weighted 2^(i − 1), so "101" gives 1 + 4 = 5. A sum above 255 overflows the Byte.
    For i = 0 To CByte(Len(strBinary)) '0 To Len(strBinary)
        If Mid(strBinary, Len(strBinary) - i + 1, 1) = "1" Then nDemical = nDemical + 2 ^ (i - 1)
    Next i
    ConvDemical = nDemical
    Exit Function
Demical_Error:
    Err.Raise(Err.Number, "ConvDemical", Err.Description)
End Function
Private Function ConvDemicalInt(ByRef strBinary As String) As Int16
    On Error GoTo Demical_Error
    Dim nDemical As Int32
    Dim i As Byte 'Int32
    nDemical = 0 'nDemical=0
    ' Same walk as ConvDemical, but summed in an Int32; returning a value above 32767 overflows
    ' the Int16.
    For i = 0 To CByte(Len(strBinary)) '0 To Len(strBinary)
        If Mid(strBinary, Len(strBinary) - i + 1, 1) = "1" Then nDemical = nDemical + 2 ^ (i - 1)
    Next i
    ConvDemicalInt = nDemical
    Exit Function
Demical_Error:
    Err.Raise(Err.Number, "ConvDemicalInt", Err.Description)
End Function
Private Function calcDword2Long(ByRef bytInput() As Byte,
                                 ByRef index As Int32) As Int32 'Long
    Dim BB, CC, DD As String
    Dim strHex As String
    '2005.9.1変更---->
    'Byte型のデータを足してもよいのだろうか??
    'bytInput(0) = &H80 とすると calcDword2Long(..., tmpLng) の結果、
    ' tmpLng には 0 が入っているような気がする。
    strHex = Hex$(bytInput(index))
    ' Each byte is padded to two hex digits so the four always join into exactly eight; index
    ' through index + 3 must lie inside bytInput.
    If Len(strHex) < 2 Then
        strHex = "0" & strHex
    End If
    DD = Hex$(bytInput(index + 1))
    If Len(DD) < 2 Then
        DD = "0" & DD
    End If
    CC = Hex$(bytInput(index + 2))
    If Len(CC) < 2 Then
        CC = "0" & CC
    End If
    ' The byte at index is the lowest. Bytes 01 00 00 80 give "80000001", which is 2147483649, and
    ' 2147483649 − 4294967296 gives −2147483647.
    BB = Hex$(bytInput(index + 3))
    If Len(BB) < 2 Then
        BB = "0" & BB
    End If
    ' Read as a Long, then as a signed 32-bit value, so &H80000000 and above give negatives.
    Dim dword As Long = CLng("&H" & BB & CC & DD & strHex)
    calcDword2Long = CInt(If(dword > Int32.MaxValue, dword - 4294967296L, dword))
End Function
#End Region
End Module
