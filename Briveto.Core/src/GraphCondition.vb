' Holds the conditions for building a graph: a kind, a year and month, three flags, a target
' energy use and a target cost for each month, and four per-kWh unit prices. Every setter clamps
' instead of throwing, so an out-of-range value is silently replaced and readers see only values
' inside the documented ranges. The constructor calls Reset, which writes the defaults straight
' into the fields and allocates the two monthly arrays that the month-indexed properties depend
' on. Months are addressed 1 to 12; an out-of-range month makes a get return INVALID_VALUE and a
' set do nothing.
Option Strict On
Option Explicit On 

''' <summary>
''' グラフ作成条件
''' </summary>
''' <remarks></remarks>
Public Class GraphCondition

    '＊＊＊＊＊定数＊＊＊＊＊
    '無効値
    Public Const INVALID_VALUE As Integer = -1

    '未選択値
    Public Const NOT_SELECTED As Integer = 0

    '種別(範囲)
    Private Const MIN_KIND As Integer = 0
    ''' <summary>
    ''' Kind, year and month bounds are inclusive. An out-of-range Kind falls back to DEFAULT_KIND,
    ''' and year and month fall back through their defaults to NOT_SELECTED.
    ''' </summary>
    Private Const MAX_KIND As Integer = 3

    '年(範囲)
    Private Const MIN_YEAR As Integer = 2005
    Private Const MAX_YEAR As Integer = 2050

    '  月(範囲)
    Private Const MIN_MONTH As Integer = 1
    Private Const MAX_MONTH As Integer = 12

    '  目標 電気使用量(kWh/月)(範囲)
    Private Const MIN_ENERGY As Integer = 0
    ''' <summary>
    ''' Unlike Kind, Year and Month, an out-of-range energy, cost or unit price falls back to the
    ''' range minimum 0, not to its default; for example TargetEnergy(3) = 12000 stores 0, not 450.
    ''' </summary>
    Private Const MAX_ENERGY As Integer = 9999

    '目標　金額(円／月)(範囲)
    Private Const MIN_COST As Integer = 0
    Private Const MAX_COST As Integer = 999999

    '  発電・消費・売電(円／kWh)(範囲)　　　
    Private Const MIN_UNIT As Integer = 0
    ''' <summary>
    ''' One range is shared by all four unit prices.
    ''' </summary>
    Private Const MAX_UNIT As Integer = 99

    '初期種別
    Private Const DEFAULT_KIND As Integer = NOT_SELECTED

    '初期年
    Private Const DEFAULT_YEAR As Integer = NOT_SELECTED

    '初期月
    Private Const DEFAULT_MONTH As Integer = NOT_SELECTED

    '初期月指定
    Private Const DEFAULT_MONTH_APPOINT As Boolean = False

    '初期電気目標
    Private Const DEFAULT_SET_ELECTRIC_TARGET_VALUE As Boolean = False

    '初期一括
    Private Const DEFAULT_LUMP_SET As Boolean = False

    '  初期目標 電気使用量(kWh/月)
    Private Const DEFAULT_TARGET_ENERGY As Integer = 450

    '初期目標　金額
    Private Const DEFAULT_TARGET_COST As Integer = 10350

    '初期発電・消費・売電　　　
    Private Const DEFAULT_UNIT_COST As Integer = 23


    '＊＊＊＊＊変数＊＊＊＊＊

    'プロパティ変数
    Private mKind As Integer                     '種別
    ''' <summary>
    ''' Year and month hold 0 for not selected; the setters can store no other value outside their
    ''' ranges.
    ''' </summary>
    Private mYear As Integer                     '年
    Private mMonth As Integer                   '月
    Private mMonthAppoint As Boolean        '月指定
    Private mSetElectricTargetValue As Boolean     '電気目標
    Private mLumpSet As Boolean             '一括

    ''' <summary>
    ''' Both arrays are indexed by month number with element 0 unused. They exist only after Reset
    ''' has run, and each Reset replaces them with new arrays, discarding earlier values.
    ''' </summary>
    Private mTargetEnergy() As Integer       '目標 電気使用量(kWh/月)
    Private mTargetCost() As Integer      '目標　金額(円／月)

    Private mGenerateCost As Integer               '発電(円／kWh)　　
    Private mConsumeCost As Integer                 '消費(円／kWh)　　
    Private mSellCost As Integer                    '売電(円／kWh)　　　
    Private mBuyCost As Integer              '買電(円／kWh)


    '＊＊＊＊＊プロパティ＊＊＊＊＊

    ''' <summary>
    ''' 種別<br/>
    ''' 0=未選択|1=年推移|2=二年推移|3=一括作成
    ''' </summary>
    ''' <value>0～3</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Kind() As Integer
        Get
            Return mKind
        End Get
        Set(ByVal Value As Integer)
            ' Bounds are inclusive: 0 to 3 is kept, and for example -1 or 4 becomes 0, not
            ' selected.
            If Value < MIN_KIND OrElse MAX_KIND < Value Then
                Me.mKind = DEFAULT_KIND
            Else
                Me.mKind = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 年(未選択可)
    ''' </summary>
    ''' <value>0 or 2005～2050</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Year() As Integer
        Get
            Return mYear
        End Get
        Set(ByVal Value As Integer)
            ' AndAlso binds tighter than OrElse, so this reads as 0 or 2005 to 2050; for example
            ' 2004 is stored as 0, while 0 itself is kept.
            If Value = NOT_SELECTED OrElse MIN_YEAR <= Value AndAlso Value <= MAX_YEAR Then
                Me.mYear = Value
            Else
                Me.mYear = DEFAULT_YEAR
            End If
        End Set
    End Property

    ''' <summary>
    ''' 月
    ''' </summary>
    ''' <value>0 or 1～12</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Month() As Integer
        Get
            Return mMonth
        End Get
        Set(ByVal Value As Integer)
            ' Month 0 is kept as not selected; 13 or -1 becomes 0.
            If Value = NOT_SELECTED OrElse (MIN_MONTH <= Value AndAlso Value <= MAX_MONTH) Then
                Me.mMonth = Value
            Else
                Me.mMonth = DEFAULT_MONTH
            End If
        End Set

    End Property

    ''' <summary>
    ''' 月指定
    ''' </summary>
    ''' <value>True | False</value>
    ''' <returns></returns>
    ''' <remarks>初期値: False</remarks>
    Public Property MonthAppoint() As Boolean
        Get
            Return mMonthAppoint
        End Get
        Set(ByVal Value As Boolean)
            Me.mMonthAppoint = Value
        End Set
    End Property

    ''' <summary>
    ''' 電気目標
    ''' </summary>
    ''' <value>True | False</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SetElectricTargetValue() As Boolean
        Get
            Return mSetElectricTargetValue
        End Get
        Set(ByVal Value As Boolean)
            Me.mSetElectricTargetValue = Value
        End Set
    End Property


    ''' <summary>
    ''' 一括設定
    ''' </summary>
    ''' <value>True | False</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LumpSet() As Boolean
        Get
            Return mLumpSet
        End Get
        Set(ByVal Value As Boolean)
            Me.mLumpSet = Value
        End Set
    End Property

    ''' <summary>
    ''' 目標 電気使用量(kWh/月)
    ''' </summary>
    ''' <value>0～9999</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Property TargetEnergy(ByVal month As Integer) As Integer
        Get
            '範囲外の場合
            If month < MIN_MONTH OrElse month > MAX_MONTH Then
                ' A month outside 1 to 12 returns -1 rather than throwing, so callers must check
                ' for INVALID_VALUE; array index 0 is never read.
                Return INVALID_VALUE
            End If

            ' This is the class's default property, so indexing an instance directly, as in
            ' cond(3), reads or writes TargetEnergy(3).
            Return mTargetEnergy(month)

        End Get
        Set(ByVal Value As Integer)
            ' A month outside 1 to 12 is ignored without error, leaving every month unchanged.
            If MIN_MONTH <= month AndAlso month <= MAX_MONTH Then
                If MIN_ENERGY <= Value AndAlso Value <= MAX_ENERGY Then
                    Me.mTargetEnergy(month) = Value
                Else
                    Me.mTargetEnergy(month) = MIN_ENERGY
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' 目標　金額(円／月)
    ''' </summary>
    ''' <value>0～999999</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TargetCost(ByVal month As Integer) As Integer
        Get
            '範囲外の場合
            If month < MIN_MONTH OrElse month > MAX_MONTH Then
                ' Mirrors TargetEnergy with -1 for a bad month; it is not the default property, so
                ' it must be called by name.
                Return INVALID_VALUE
            End If

            Return mTargetCost(month)
        End Get
        Set(ByVal Value As Integer)
            ' Same clamping as TargetEnergy with the range 0 to 999999; for example 1000000 stores
            ' 0.
            If MIN_MONTH <= month AndAlso month <= MAX_MONTH Then
                If MIN_COST <= Value AndAlso Value <= MAX_COST Then
                    Me.mTargetCost(month) = Value
                Else
                    Me.mTargetCost(month) = MIN_COST
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' 発電(円／kWh)　　
    ''' </summary>
    ''' <value>0～99</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GenerateCost() As Integer
        Get
            Return mGenerateCost
        End Get
        Set(ByVal Value As Integer)
            ' All four unit price setters clamp the same way: 0 to 99 is kept and anything else is
            ' stored as 0, so 100 becomes 0.
            If MIN_UNIT <= Value AndAlso Value <= MAX_UNIT Then
                Me.mGenerateCost = Value
            Else
                Me.mGenerateCost = MIN_UNIT
            End If
        End Set
    End Property

    ''' <summary>
    ''' 消費(円／kWh)　　
    ''' </summary>
    ''' <value>0～99</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ConsumeCost() As Integer
        Get
            Return mConsumeCost
        End Get
        Set(ByVal Value As Integer)
            If MIN_UNIT <= Value AndAlso Value <= MAX_UNIT Then
                Me.mConsumeCost = Value
            Else
                Me.mConsumeCost = MIN_UNIT
            End If
        End Set
    End Property

    ''' <summary>
    ''' 売電(円／kWh)　　　
    ''' </summary>
    ''' <value>0～99</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SellCost() As Integer
        Get
            Return mSellCost
        End Get
        Set(ByVal Value As Integer)
            If MIN_UNIT <= Value AndAlso Value <= MAX_UNIT Then
                Me.mSellCost = Value
            Else
                Me.mSellCost = MIN_UNIT
            End If
        End Set
    End Property

    ''' <summary>
    ''' 買電(円／kWh)
    ''' </summary>
    ''' <value>0～99</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BuyCost() As Integer
        Get
            Return mBuyCost
        End Get
        Set(ByVal Value As Integer)
            If MIN_UNIT <= Value AndAlso Value <= MAX_UNIT Then
                Me.mBuyCost = Value
            Else
                Me.mBuyCost = MIN_UNIT
            End If
        End Set
    End Property


    '*********************************************************************
    '　機能：コンストラクタ
    '　引数：なし
    '　戻値：なし
    '*********************************************************************
    Public Sub New()
        '初期化
        Reset()

    End Sub

    '*********************************************************************
    '　機能：初期化
    '　引数：なし
    '　戻値：なし
    '*********************************************************************
    Public Sub Reset()
        '初期化
        mKind = DEFAULT_KIND                                                    '種別：未選択
        ' Reset assigns the fields directly rather than through the setters; every default already
        ' lies inside its range, so no clamping is needed.
        mYear = DEFAULT_YEAR                                                   '年：未選択
        mMonth = DEFAULT_MONTH                                              '月：全ての月
        ' The three flags all start False.
        mMonthAppoint = DEFAULT_MONTH_APPOINT                   '月指定：指定なし
        mSetElectricTargetValue = DEFAULT_SET_ELECTRIC_TARGET_VALUE  '電気目標の設定
        mLumpSet = DEFAULT_LUMP_SET                                   '一括：指定なし

        '配列確保

        '0番目は未使用
        ReDim mTargetEnergy(MAX_MONTH)
        ' The ReDim above makes a new 13-element array with indexes 0 to 12; this loop fills 1 to
        ' 12 with 450 kWh and leaves index 0 at 0.
        For i As Integer = MIN_MONTH To MAX_MONTH
            mTargetEnergy(i) = DEFAULT_TARGET_ENERGY
        Next


        '0番目は未使用
        ReDim mTargetCost(MAX_MONTH)
        ' Same layout for costs, with each month starting at 10350.
        For i As Integer = MIN_MONTH To MAX_MONTH
            mTargetCost(i) = DEFAULT_TARGET_COST
        Next
        ' All four unit prices start at the same default of 23.
        mGenerateCost = DEFAULT_UNIT_COST           '発電(円／kWh)
        mConsumeCost = DEFAULT_UNIT_COST           '消費(円／kWh)
        mSellCost = DEFAULT_UNIT_COST           '売電(円／kWh)
        mBuyCost = DEFAULT_UNIT_COST            '買電(円／kWh)

    End Sub

End Class
