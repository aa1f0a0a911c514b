''' <summary>
''' Writes Shift JIS text files made of comma-separated "title,value" lines, creating the file or
''' overwriting an existing one. The Write overloads format the program's date, time and error
''' structures, and the WriteLinePair overloads reuse them: each writes the title, a comma, the
''' formatted value and a line break. Structure years are stored as an offset from 1995 and are
''' printed with 1995 added. Titles and values are written as they are, without quoting or escaping,
''' so a comma inside either one adds an extra column.
''' </summary>
Public Class VeltalorTextWriter
    Inherits System.IO.StreamWriter

    Public Sub New(ByVal path As String)
        ' Passing False for append truncates any existing file. Shift JIS is needed to write the
        ' Japanese month, day and year markers used below.
        MyBase.New(path, False, System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    Public Sub WriteComma()
        MyBase.Write(","c)
    End Sub

    Overloads Sub Write(ByVal value As DateTime_tbl)
        ' Hour is not padded but minutes always have two digits, so Year 20, Month 4, Day 1, Hour
        ' 9, Minutes 5 prints as "2015/4/1 9:05".
        MyBase.Write("{0}/{1}/{2} {3}:{4:00}", value.Year + 1995, value.Month, value.Day, value.Hour, value.Minutes)
    End Sub

    Overloads Sub Write(ByVal value As DateTimeSeco_tbl)
        ' Same layout as the overload above, with seconds padded to two digits, so 9:05:07 keeps
        ' its zeros.
        MyBase.Write("{0}/{1}/{2} {3}:{4:00}:{5:00}", value.Year + 1995, _
                     value.Month, _
                     value.Day, _
                     value.Hour, _
                     value.Minutes, _
                     value.Second)
    End Sub


    Overloads Sub Write(ByVal value As DateTimeRese_tbl)
        MyBase.Write("{0}/{1}/{2} {3}:{4:00}:{5:00}", value.Year + 1995, _
                             value.Month, _
                             value.Day, _
                             value.Hour, _
                             value.Minutes, _
                             value.Second)
    End Sub

    Overloads Sub Write(ByVal value As DateReserve_tbl)
        MyBase.Write("{0}/{1}/{2}", value.Year + 1995, value.Month, value.Day)
    End Sub


    ''' <summary>
    ''' Hour 14 and Minutes 3 give "14:03".
    ''' </summary>
    Overloads Sub Write(ByVal value As Time_tbl)
        MyBase.Write("{0}:{1:00}", value.Hour, value.Minutes)
    End Sub

    Overloads Sub Write(ByVal value As MonthDay_tbl)
        ' Month 3 and Day 7 give "3月7日".
        MyBase.Write("{0}月{1}日", value.Month, value.Day)
    End Sub

    Overloads Sub Write(ByVal value As YearMonth_tbl)
        ' Year 20 and Month 11 give "2015年11月".
        MyBase.Write("{0}年{1}月", value.Year + 1995, value.Month)
    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As String)
        MyBase.Write(title)
        WriteComma()
        MyBase.Write(value)
        MyBase.WriteLine()
    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As Byte, Optional ByVal print255asMinusOne As Boolean = False)
        MyBase.Write(title)
        WriteComma()
        ' 255 becomes -1 only when the caller asks for it; otherwise the byte is printed as 0 to
        ' 255.
        If print255asMinusOne AndAlso value = 255 Then
            MyBase.Write(-1)
        Else
            MyBase.Write(value)
        End If
        MyBase.WriteLine()
    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As Short)
        MyBase.Write(title)
        WriteComma()
        MyBase.Write(value)
        MyBase.WriteLine()

    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As Integer)
        MyBase.Write(title)
        WriteComma()
        MyBase.Write(value)
        MyBase.WriteLine()

    End Sub
    Sub WriteLinePair(ByVal title As String, ByVal value As Long)
        MyBase.Write(title)
        WriteComma()
        MyBase.Write(value)
        MyBase.WriteLine()

    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As Decimal)
        MyBase.Write(title)
        WriteComma()
        MyBase.Write(value)
        MyBase.WriteLine()

    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As DateTimeSeco_tbl)
        MyBase.Write(title)
        WriteComma()
        ' This calls this class's structure overload of Write, so the value is formatted as a
        ' date, not passed to the base writer.
        Write(value)
        MyBase.WriteLine()

    End Sub
    Sub WriteLinePair(ByVal title As String, ByVal value As DateTimeRese_tbl)
        MyBase.Write(title)
        WriteComma()
        Write(value)
        MyBase.WriteLine()

    End Sub


    Sub WriteLinePair(ByVal title As String, ByVal value As DateReserve_tbl)
        MyBase.Write(title)
        WriteComma()
        Write(value)
        MyBase.WriteLine()

    End Sub


    Sub WriteLinePair(ByVal title As String, ByVal value As Time_tbl)
        MyBase.Write(title)
        WriteComma()
        Write(value)
        MyBase.WriteLine()

    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As MonthDay_tbl, Optional ByVal printNothingIfInvalid As Boolean = False)
        MyBase.Write(title)
        WriteComma()
        ' A Month of 0 counts as no value only when printNothingIfInvalid is True, and the line
        ' then reads "title," with an empty field.
        If printNothingIfInvalid = False OrElse value.Month <> 0 Then Write(value)
        MyBase.WriteLine()
    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal value As YearMonth_tbl, Optional ByVal printNothingIfInvalid As Boolean = False)
        MyBase.Write(title)
        WriteComma()
        If printNothingIfInvalid = False OrElse value.Month <> 0 Then Write(value)
        MyBase.WriteLine()
    End Sub

    Sub WriteLinePair(ByVal title As String, ByVal valueFormat As String, ByVal ParamArray args() As Object)
        MyBase.Write(title)
        WriteComma()
        ' Composite formatting: with valueFormat "{0:0.0}" and 2.5, the field reads "2.5".
        MyBase.Write(valueFormat, args)
        MyBase.WriteLine()
    End Sub

    Sub WriteLinePairAlt(ByVal title As String, ByVal targetValue As Byte, ByVal valueZero As String, ByVal valueNonzero As String)
        MyBase.Write(title)
        WriteComma()
        ' Only zero is tested, so every other byte value writes valueNonzero.
        If targetValue = 0 Then
            MyBase.Write(valueZero)
        Else
            MyBase.Write(valueNonzero)
        End If
        MyBase.WriteLine()
    End Sub

    Sub WriteLinePastError(ByVal title As String, ByVal value As Error_tbl)
        MyBase.Write(title)
        WriteComma()
        ' Each code is printed as two uppercase hex digits, so 10 becomes "0A", and the line has
        ' four fields: title, the two codes and the date.
        MyBase.Write(value.ErrorCoadDivide.ToString("X2"))
        WriteComma()
        MyBase.Write(value.ErrorCoadDetail.ToString("X2"))
        WriteComma()
        Write(value.ErrorDate)
        MyBase.WriteLine()

    End Sub
End Class
