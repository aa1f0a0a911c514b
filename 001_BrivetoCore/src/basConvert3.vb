Imports System.IO

Public Module basConvert3
    Public Function ConvertEcoData(ByVal eeprom() As Byte,
                                   ByRef mf1 As basMainTable.NewMiddleFile1_tbl,
                                   Optional ByRef savePath As String = Nothing) As Boolean
        ' Reset to Nothing after each explicit Close, so Finally only closes a reader left open by
        ' an exception.
        Dim reader As VeltalorBinaryReader = Nothing
        Try
            ' Read data
            reader = New VeltalorBinaryReader(eeprom)
            reader.ReadEEPROMInto(mf1)
            reader.Close()
            reader = Nothing
            ' Save to file
            If Not String.IsNullOrEmpty(savePath) Then
                ' Any earlier copy is removed so that the write creates a new file, which is then
                ' hidden.
                If File.Exists(savePath) Then
                    RemoveAttributes(savePath, FileAttributes.Hidden)
                    File.Delete(savePath)
                End If
                My.Computer.FileSystem.WriteAllBytes(savePath, eeprom, False)
                AddAttributes(savePath, FileAttributes.Hidden)
            End If
            ' Any failure returns False, including a failed save after mf1 has already been
            ' filled.
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not (reader Is Nothing) Then reader.Close()
        End Try
    End Function
#Region "中間ファイルの読み込み"
    ''' <summary>
    ''' 既存の中間ファイルを読み込む
    ''' </summary>
    Public Function LoadMiddleFiles(
        ByRef mf2 As basMainTable.NewMiddleFile2_tbl) As Boolean
        ' The current version's file comes first. The previous version's file is converted through
        ' Update, and with neither file, mf2 starts empty.
        Dim eco3path As String
        Dim eco2path As String

        Dim reader As VeltalorBinaryReader = Nothing

        eco3path = basUtil.Combine(WorkingDirectory, "briveto_data2.bin")
        eco2path = basUtil.Combine(FormerWorkingDirectory, "econavi_data2.bin")

        Try
            If File.Exists(eco3path) Then
                ' Cleared before reading so that no earlier values remain in mf2.
                mf2.Initialize()
                reader = New VeltalorBinaryReader(eco3path)
                reader.ReadInto(mf2)
                reader.Close()
                reader = Nothing
            ElseIf File.Exists(eco2path) Then
                Dim tmp As basMainTable.Veltalor2_NewMiddleFile2_tbl
                tmp = New basMainTable.Veltalor2_NewMiddleFile2_tbl()
                reader = New VeltalorBinaryReader(eco2path)
                reader.ReadInto(tmp)
                reader.Close()
                reader = Nothing
                mf2 = tmp.Update()
            Else
                mf2.Initialize()
            End If
            Return True
        Catch ex As Exception
            ' On any read error, mf2 is left initialized rather than partly filled.
            mf2.Initialize()
            Return False
        Finally
            If Not (reader Is Nothing) Then reader.Close()
        End Try
    End Function
#End Region
End Module
