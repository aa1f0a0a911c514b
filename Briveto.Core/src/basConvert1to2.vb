' Keeps module-private state: 35-day and 100-day date tables, old and new number bytes, a data
' flag, and day, month and year start dates.
Partial Friend Module basConvert1to2

    Private Const ERR_CRITICAL As Short = -2    'エラー（重要）ハンドル

    '''<summary>
    ''' 35DAYS日付構造体
    '''</summary>
    Dim m_Date35Day() As basMainTable.Date_tbl

    '''<summary>
    ''' 100DAYS日付構造体
    '''</summary>
    Dim m_Date100Day() As basMainTable.Date_tbl

    Dim m_bytOldNumber As Byte            '旧番号
    Dim m_bytNewNumber As Byte            '新番号

    Dim m_blDataFlag As Boolean           'データフラグ

    ''' <summary>
    ''' Until assigned, each start date holds Date's default value, midnight on 1 January of year 1.
    ''' </summary>
    Dim m_dDayStartDate As Date
    Dim m_dMonthStartDate As Date
    Dim m_dYearStartDate As Date

End Module
