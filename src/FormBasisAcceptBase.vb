''' <summary>
''' Provides the shared base for vote acceptance forms: it loads code masters, the current time, the
''' label layout and witness names from the database, checks date and combo inputs, and builds and
''' sends barcode labels. getMasterData must run first, since it fills the Mst arrays, NowDateTime
''' and Def立会人氏名 that the date helpers, witness lookup and label builders read; on failure it leaves
''' empty arrays and sets FormState to INITIALIZE_ERROR, and disposeMasterData releases the same
''' state. Printing runs from ActionPrintLabelBasis through getPrintLabelLine, which calls
''' getBarcodeText and getListNumberText. Each theme colour property stores its value and then calls
''' an overridable hook.
''' </summary>
Public Class FormBasisAcceptBase

    ''' <summary>
    ''' Writes the theme colours straight into the backing fields rather than through the
    ''' properties, so no OnChange hook runs during construction; these assignments run after the
    ''' field initializers, so ThemaSubFocusColor starts as Yellow even though its field is declared
    ''' with Red.
    ''' </summary>
    Public Sub New()

        '           この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '           InitializeComponent() 呼び出しの後で初期化を追加します。
        mThemaColor = System.Drawing.Color.DimGray
        mThemaForeColor = System.Drawing.Color.White
        mThemaFocusColor = System.Drawing.Color.Yellow
        mThemaSubBackColor = System.Drawing.Color.LightGray
        mThemaSubForeColor = System.Drawing.Color.Black
        mThemaSubFocusColor = System.Drawing.Color.Yellow

    End Sub

    ''' <summary>
    ''' Reference moment for "today": getMasterData sets it from the local clock and, on SQL Server,
    ''' from the server. AcceptGetDay, GetDefaultAcceptDay, the witness lookup and the label issue
    ''' date and time all read it, and no code in this class advances it after the load.
    ''' </summary>
    Public NowDateTime As Date
    ''' <summary>
    ''' Constituency lookup that getPrintLabelLine uses for polling district, acceptance place,
    ''' chairperson and electoral district names; getMasterData creates and loads it.
    ''' </summary>
    Public MstConstituency As Constituency
    ''' <summary>
    ''' Code masters filled by getMasterData and released by disposeMasterData; after a completed
    ''' load, successful or not, each array is allocated, and possibly empty, rather than Nothing.
    ''' </summary>
    Public Mst性別() As CodeItemInteger
    Public Mst投票方法コード() As CodeItemString
    Public Mst投票事由コード() As CodeItemString
    Public Mst請求区分コード() As CodeItemString
    Public Mst投票状態コード() As CodeItemString
    Public Mst入場券返送理由コード() As CodeItemString
    Public Mst入場券再発行理由コード() As CodeItemString
    Public Mst不在受理結果コード() As CodeItemString
    Public Mst代理事由コード() As CodeItemString
    Public Mst続柄コード() As CodeItemString
    Public Mst返票事由コード() As CodeItemString
    Public Mst拒否理由コード() As CodeItemString
    Public Mst不在請求者区分コード() As CodeItemString
    Public Mst不在交付方法コード() As CodeItemString
    Public Mst不在受理方法コード() As CodeItemString
    Public Mst受付区分コード() As CodeItemString
    Public Mst施設コード() As CodeItemString
    ''' <summary>
    ''' Parallel arrays from 不可能選挙マスタ: the election ID at an index goes with the 開票区 code at the
    ''' same index, sorted by ID and then by code.
    ''' </summary>
    Public Mst非実施選挙ID() As Integer
    Public Mst非実施選挙開票区() As String
    ''' <summary>
    ''' Parallel arrays loaded by getMasterDataWitnessName, one entry for each distinct combination
    ''' of execution date, witness name and vote date.
    ''' </summary>
    Public Mst立会人氏名() As String
    Public Mst立会人対象執行日() As Date
    Public Mst立会人対象投票日() As Date
    Public Mstラベル出力項目() As LabelItem
    Public Mstラベル出力項目追記() As LabelItem

    ''' <summary>
    ''' Default witness names cached as a two-element array, with an entry of Nothing when blank,
    ''' together with the acceptance date they were looked up for; getDefaultDataWitnessName fills
    ''' both.
    ''' </summary>
    Public Def立会人氏名() As String
    Public Def立会人氏名取得受付日 As Date

#Region "定数定義"

    Protected Const STS_投票状態_交付 As String = "1"
    Protected Const STS_投票状態_受理 As String = "2"
    Protected Const STS_投票状態_期日前投票 As String = "6"
    Protected Const STS_投票状態_当日投票 As String = "7"

    Protected Const STS_投票結果_受理 As String = "1"
    Protected Const STS_投票結果_NONE As String = ""

    Protected Const DVN_受付区分_名簿登録地 As String = "11"
    Protected Const DVN_受付区分_施設 As String = "12"
    Protected Const DVN_受付区分_滞在地 As String = "13"
    Protected Const DVN_受付区分_在宅郵便 As String = "14"
    Protected Const DVN_受付区分_国外 As String = "15"
    Protected Const DVN_受付区分_南極 As String = "16"
    Protected Const DVN_受付区分_船員_船舶内_名簿登録地 As String = "51"
    Protected Const DVN_受付区分_船員_船舶内_指定港 As String = "52"
    Protected Const DVN_受付区分_船員_指定港 As String = "53"
    Protected Const DVN_受付区分_船員_洋上 As String = "54"

    Protected Const ENABLED_TEXT_期日前投票済 As String = "期日前"
    Protected Const ENABLED_TEXT_当日投票済 As String = "投票済"
    Protected Const ENABLED_TEXT_不在交付済 As String = "交付"
    Protected Const ENABLED_TEXT_不在受理済 As String = "受理"
    Protected Const ENABLED_TEXT_不在交付無効 As String = "交付無効"
    Protected Const ENABLED_TEXT_不在受理無効 As String = "受理無効"
    Protected Const ENABLED_TEXT_返票済 As String = "返票"
    Protected Const ENABLED_TEXT_拒否済 As String = "拒否"
    Protected Const ENABLED_TEXT_保留中 As String = "保留"
    Protected Const ENABLED_TEXT_受付日外 As String = "受付日外"
    Protected Const ENABLED_TEXT_受付可 = "可"
    Protected Const ENABLED_TEXT_受付不可 = "不可"

    Protected Const SEX_CODE_M As Integer = 1
    Protected Const SEX_CODE_F As Integer = 2
    Protected Const SEX_NAME_M As String = "男"
    Protected Const SEX_NAME_F As String = "女"

    Protected Const IMAGE_DIRECTORY As String = "Image"
    Protected Const IMAGE_DIRECTORY_ICONSUB As String = "Icon"            'IMAGE_DIRECTORY以下のアイコン用ディレクトリ
    Protected Const IMAGE_DIRECTORY_BGSUB As String = "Accept"          'IMAGE_DIRECTORY以下の背景用ディレクトリ
    Protected Const IMAGE_DIRECTORY_TITLESUB As String = "Accept"          'IMAGE_DIRECTORY以下のタイトル用ディレクトリ
    Protected Const IMAGE_FILE_TITLE As String = "Title"
    Protected Const IMAGE_FILE_EXT As String = ".png"

    Protected Const FORMAT_DAY_TABLE As String = "gyy/MM/dd"
    Protected Const FORMAT_DAY_TABLE_KIND = EraNameTextKind.UPPER
    Protected Const FORMAT_TIME_TABLE As String = "hh:mm"
    Protected Const FORMAT_DAY_LIST As String = "gyy.MM.dd"
    Protected Const FORMAT_DAY_LIST_KIND = EraNameTextKind.UPPER

    Protected Const PRINT_LABEL_USE As String = "ラベル発行あり"
    Protected Const PRINT_LABEL_NOUSE As String = "ラベル発行なし"

    Protected Const PRINT_LINE_COUNT As Integer = 7
    Protected Const PRINT_LINE_IDXBARCODE As Integer = 0

    Protected Const ATTRIBUTE_HOME_DEPUTY As String = "4"
    Protected Const ATTRIBUTE_SHIP_CREW As String = "2"
    Protected Const ATTRIBUTE_SOUTH_POLE As String = "5"

    Protected Enum PeriodKind
        NONE = 0
        執行日満年齢
        県外転出
        県内転出
        国外転出
        失権
        職権消除
        属性不一致
        投票方法不一致
        期日前投票済
        当日投票済
        不在交付済
        不在受理済
        返票済
        保留中
        拒否済
        交付無効
        受理無効
        名簿対照済
        不在未交付
        名簿未対照
        受付区分非該当
        再転入回復日指定
        受付可能開票区外
        受付可能選挙外
        その他
    End Enum

    Protected Enum AcceptKind
        NONE = 0
        期日前
        期日前再発行
        期日前返票
        期日前入場券返戻
        当日
        当日再発行
        当日返票
        当日入場券返戻
        不在
        不在交付
        不在受理
        不在返票
    End Enum

    ''' <summary>
    ''' Paired by index: each kind value goes with the change code at the same position, which gives
    ''' the three pairs (0,11), (0,12) and (0,13).
    ''' </summary>
    Protected CHANGE_KIND_SHOW_MOVEADDRESS() As Integer = {0, 0, 0}
    Protected CHANGE_CODE_SHOW_MOVEADDRESS() As Integer = {11, 12, 13}

    Protected PERSONAL_BORDER_COLOR As System.Drawing.Color
    ''' <summary>
    ''' PERSONAL_BORDER_COLOR and PERSONAL_BORDER_WIDTH have no initializer, so they start as
    ''' Color.Empty and 0 until assigned.
    ''' </summary>
    Protected PERSONAL_BORDER_COLOR_M As System.Drawing.Color = Color.FromArgb(-16730129)
    Protected PERSONAL_BORDER_COLOR_F As System.Drawing.Color = Color.FromArgb(-1761893)
    Protected PERSONAL_BORDER_WIDTH As Integer
    Protected PERSONAL_BORDER_WIDTH_S As Integer = 5

    Protected VOTE_ENABLED_COLOR_BACK As System.Drawing.Color = Color.White
    Protected VOTE_ENABLED_COLOR_FORE As System.Drawing.Color = Color.Black
    Protected VOTE_VOTED_COLOR_BACK As System.Drawing.Color = Color.Green
    Protected VOTE_VOTED_COLOR_FORE As System.Drawing.Color = Color.White
    Protected VOTE_DELIVERED_COLOR_BACK As System.Drawing.Color = Color.Green
    Protected VOTE_DELIVERED_COLOR_FORE As System.Drawing.Color = Color.White
    Protected VOTE_DISENABLED_COLOR_BACK As System.Drawing.Color = Color.Red
    Protected VOTE_DISENABLED_COLOR_FORE As System.Drawing.Color = Color.White

#End Region

    Protected FORMAT_TILE_NOW As String

    ''' <summary>
    ''' ActionPrintLabelBasis runs only when PrintLabelForm and PrintLabel are both True.
    ''' PrintDeliveryLabel adds one label per election ID, and PrintOathLabel chooses per-ID labels
    ''' or a single representative label. PrintOathLabelRepresent is the election name used for that
    ''' representative label, and LabelLayoutName selects the layout rows, with an empty name
    ''' loading none.
    ''' </summary>
    Protected PrintLabelForm As Boolean
    Protected PrintLabel As Boolean
    Protected PrintDeliveryLabel As Boolean
    Protected PrintOathLabel As OathLabelKind
    Protected PrintOathLabelRepresent As String
    Protected LabelLayoutName As String

    ''' <summary>
    ''' getDefaultDataWitnessName reads this kind to decide whether, and against which columns, to
    ''' look up witnesses; getBarcodeText reads it to decide whether the election ID is appended
    ''' under the ABSENCEUSE setting.
    ''' </summary>
    Protected FORM_ACCEPT_KIND As AcceptKind = AcceptKind.NONE

    Protected VOTE_ENABLED_選挙人属性1 As String = String.Empty
    Protected VOTE_ENABLED_選挙人属性2 As String = String.Empty
    Protected VOTE_ENABLED_投票方法 As String = String.Empty
    Protected VOTE_ENABLED_受付区分() As String = Nothing

    Protected VOTE_ENABLED_期日前 As Boolean = False
    Protected VOTE_ENABLED_当日 As Boolean = False
    Protected VOTE_ENABLED_交付 As Boolean = False
    Protected VOTE_ENABLED_受理 As Boolean = False
    Protected VOTE_ENABLED_返票 As Boolean = True
    Protected VOTE_ENABLED_保留 As Boolean = True
    Protected VOTE_ENABLED_拒否 As Boolean = True
    Protected VOTE_ENABLED_交付無効 As Boolean = False
    Protected VOTE_ENABLED_受理無効 As Boolean = False
    Protected VOTE_ENABLED_名簿対照 As Boolean = True
    Protected VOTE_ENABLED_NONE As Boolean = True

    ''' <summary>
    ''' With FormState at UNINITIALIZE, disposeMasterData does nothing, and getMasterData sets
    ''' INITIALIZE_ERROR when loading fails. SaveSystemTime is the local clock reading taken
    ''' together with NowDateTime, so the two describe the same moment.
    ''' </summary>
    Protected FormState As FormAcceptStateKind
    Protected SaveSystemTime As Date

    ''' <summary>
    ''' Reads and checks a date from the box, naming strName in messages, or 受付日 when strName is
    ''' Nothing or empty. The checks run in order: missing control, blank text, unparsable date, and
    ''' then, only when bolAskDeffer and AcceptShowDayAttention are both True, a question if the
    ''' date differs from NowDateTime's day. Any failure or a declined question returns Nothing,
    ''' Date's default value, so callers compare the result with Nothing. Blank or bad input also
    ''' moves focus back to the box.
    ''' </summary>
    Protected Function AcceptGetDay(ByRef txtAcceptDayInput As ControlBasisTextboxDate, ByRef strName As String, ByRef bolAskDeffer As Boolean) As Date
        Dim strItemName As String = "受付日"
        If strName IsNot Nothing AndAlso strName.Length > 0 Then
            strItemName = strName
        End If

        If (txtAcceptDayInput Is Nothing) Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF受付日未指定, strItemName)
            Return Nothing
        End If

        Dim strDate As String = CType(txtAcceptDayInput, TextBox).Text.Trim
        If strDate.Length < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF項目未入力, strItemName)
            txtAcceptDayInput.Select()
            Return Nothing
        End If

        Dim datAcceptDate As Date = Nothing
        If AppGlobal.Format.TryParseDate(strDate, datAcceptDate) = False Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF日付入力不正, strItemName)
            txtAcceptDayInput.Select()
            Return Nothing
        End If

        If bolAskDeffer And AppGlobal.System.AcceptShowDayAttention = True Then
            ' NowDateTime comes from the last getMasterData call, so "today" here is the day of
            ' that load, with its time of day removed before the comparison.
            Dim datToday As New DateTime(NowDateTime.Year, NowDateTime.Month, NowDateTime.Day)

            If datAcceptDate <> datToday Then
                If AppGlobal.Msg.Show(Me, MessageID.ACCEPTQUS本日外受付, strItemName) = False Then
                    Return Nothing
                End If
            End If
        End If

        Return datAcceptDate
    End Function

    ''' <summary>
    ''' Uses NowDateTime's date. When AcceptExecuteUseDefault is on and the election has a single
    ''' execution day set, that day is used instead.
    ''' </summary>
    Protected Function GetDefaultAcceptDay() As Date

        Dim datAcceptDay As Date = NowDateTime.Date
        If AppGlobal.System.AcceptExecuteUseDefault AndAlso AppGlobal.Election.OnlyExecuteDay <> Nothing Then
            datAcceptDay = AppGlobal.Election.OnlyExecuteDay
        End If
        Return datAcceptDay

    End Function

    ''' <summary>
    ''' Returns the selected item's Code through strCode. No selection and a selected item with an
    ''' empty code both count as unset: a message names strTargetName, focus moves to the combo and
    ''' the result is False. Every combo item must be a CodeItemString, because the cast throws for
    ''' any other type.
    ''' </summary>
    Protected Function GetSelectedCode(ByRef cmbTarget As ControlBasisCombobox, ByRef strTargetName As String, ByRef strCode As String) As Boolean
        strCode = String.Empty

        If cmbTarget.SelectedIndex >= 0 Then
            strCode = CType(cmbTarget.SelectedItem, CodeItemString).Code
        End If

        If strCode.Length() < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF項目未指定, strTargetName)
            cmbTarget.Select()
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Fills the box with GetDefaultAcceptDay, formatted by AppGlobal.Format.ToJP.
    ''' </summary>
    Protected Sub SetDefaultAcceptDay(ByRef txtDay As ControlBasisTextboxDate)
        txtDay.Text = AppGlobal.Format.ToJP(GetDefaultAcceptDay())
    End Sub

    '*************************************************************************************
    '処理概要：引数で指定された日付の０月後または０月前の日付を返す
    '返  値　：日付（年月日のint型）
    '*************************************************************************************
    Protected Function calcAfterMonth(ByRef intBaseDate As Integer, ByRef intMonth As Integer) As Integer
        ' Takes a yyyyMMdd integer and a month offset. Integer.MinValue and Integer.MaxValue, the
        ' values dateToInteger gives for Nothing and Date.MaxValue, pass through unchanged. A
        ' parsable date is moved through the following day, so month ends stay month ends:
        ' 20240131 plus 1 becomes 2024-02-01, then 2024-03-01, then 20240229, while 20240115 plus
        ' 1 goes 2024-01-16, 2024-02-16, then 20240215. Dates that do not parse fall back to
        ' arithmetic on the year and month parts.
        If intBaseDate = Integer.MinValue Or intBaseDate = Integer.MaxValue Then Return intBaseDate
        Dim datInputDay As Date, Day(2) As Integer
        Dim intAfterYear, intAfterMonth, intBeforeMonth As Integer
        Dim strSeparator, strDate As String

        '○変換開始

        'カウント対象日を作成
        Day(0) = intBaseDate \ 10000
        ' Integer division splits the value into parts: 20240131 gives year 2024, month 1 and day
        ' 31. The parts are then joined with the separator of AppGlobal.Format.FormatGG for
        ' TryParseDate.
        Day(1) = intBaseDate \ 100 Mod 100
        Day(2) = intBaseDate Mod 100

        strSeparator = AppGlobal.Format.FormatGG.DateSeparator
        strDate = Day(0).ToString & strSeparator & Day(1).ToString & strSeparator & Day(2).ToString

        datInputDay = Nothing
        'カウント対象日をdate型にキャスト
        If AppGlobal.Format.TryParseDate(strDate, datInputDay) = True Then
            '月末指定（翌月１日の-1日）
            datInputDay = datInputDay.AddDays(1)
            datInputDay = datInputDay.AddMonths(intMonth)
            datInputDay = datInputDay.AddDays(-1)
            Return dateToInteger(datInputDay)
        End If

        '変更後の月を算出
        intBeforeMonth = Day(1) + intMonth

        ' Fallback for dates TryParseDate rejects, such as day 31 in a 30-day month: only the year
        ' and month change, and the day is copied as it is. For example 20240431 with intMonth 11
        ' gives month 15, so the year rises by (15 - 1) \ 12 = 1 and the month becomes (14 Mod 12)
        ' + 1 = 3, which yields 20250331.
        intAfterYear = (intBeforeMonth - 1) \ 12
        intAfterMonth = ((intBeforeMonth - 1) Mod 12) + 1
        'int型に成型
        Return ((Day(0) + intAfterYear) * 10000) + (intAfterMonth * 100) + Day(2)

    End Function

    ''' <summary>
    ''' Converts a date to an integer written with the pattern yyyyMMdd. Nothing, Date's default,
    ''' gives Integer.MinValue and Date.MaxValue gives Integer.MaxValue, the same values
    ''' calcAfterMonth passes through unchanged; a result that does not parse as an integer also
    ''' gives Integer.MinValue.
    ''' </summary>
    Protected Function dateToInteger(ByRef datDate As Date) As Integer
        If datDate = Nothing Then
            Return Integer.MinValue
        End If
        If datDate = Date.MaxValue Then
            Return Integer.MaxValue
        End If

        Dim intResult As Integer = Integer.MinValue
        If AppGlobal.Format.TryParseInteger(AppGlobal.Format.ToGG(datDate, "yyyyMMdd"), intResult) = False Then
            Return Integer.MinValue
        End If

        Return intResult
    End Function

    ''' <summary>
    ''' Each theme colour property below stores its value and then calls its matching overridable
    ''' On... method. Those methods are empty here, so a subclass overrides them to apply the colour
    ''' to its controls.
    ''' </summary>
    Protected Overridable Sub OnChangeThemaColor(ByRef colThema As Color)
    End Sub

    Private mThemaColor As Color = Color.DimGray

    Public Property ThemaColor() As Color
        Get
            Return mThemaColor
        End Get
        Set(ByVal Value As Color)
            mThemaColor = Value
            OnChangeThemaColor(Value)
        End Set
    End Property

    Protected Overridable Sub OnChangeThemaForeColor(ByRef colThema As Color)
    End Sub

    Private mThemaForeColor As Color = Color.White

    Public Property ThemaForeColor() As Color
        Get
            Return mThemaForeColor
        End Get
        Set(ByVal Value As Color)
            mThemaForeColor = Value
            OnChangeThemaForeColor(Value)
        End Set
    End Property

    Private mThemaForeStrongColor As Color = Color.Empty

    ''' <summary>
    ''' Falls back to ThemaForeColor when unset. The getter copies the fore colour into the field on
    ''' its first read, so later changes to ThemaForeColor no longer show through; the setter
    ''' likewise turns Color.Empty into the current fore colour before it calls the hook.
    ''' </summary>
    Public Property ThemaForeStrongColor() As Color
        Get
            If mThemaForeStrongColor = Color.Empty Then
                mThemaForeStrongColor = mThemaForeColor
            End If

            Return mThemaForeStrongColor
        End Get
        Set(ByVal Value As Color)
            If Value = Color.Empty Then
                Value = mThemaForeColor
            End If
            mThemaForeStrongColor = Value
            OnChangeThemaForeStrongColor(Value)
        End Set
    End Property

    Protected Overridable Sub OnChangeThemaForeStrongColor(ByRef colThema As Color)
    End Sub

    Protected Overridable Sub OnChangeThemaFocusColor(ByRef colThema As Color)
    End Sub

    Private mThemaFocusColor As Color = Color.Yellow

    Public Property ThemaFocusColor() As Color
        Get
            Return mThemaFocusColor
        End Get
        Set(ByVal Value As Color)
            mThemaFocusColor = Value
            OnChangeThemaFocusColor(Value)
        End Set
    End Property

    Protected Overridable Sub OnChangeThemaSubBackColor(ByRef colThema As Color)
    End Sub

    Private mThemaSubBackColor As Color = Color.LightGray

    Public Property ThemaSubBackColor() As Color
        Get
            Return mThemaSubBackColor
        End Get
        Set(ByVal Value As Color)
            mThemaSubBackColor = Value
            OnChangeThemaSubBackColor(Value)
        End Set
    End Property

    Protected Overridable Sub OnChangeThemaSubForeColor(ByRef colThema As Color)
    End Sub

    Private mThemaSubForeColor As Color = Color.Black

    Public Property ThemaSubForeColor() As Color
        Get
            Return mThemaSubForeColor
        End Get
        Set(ByVal Value As Color)
            mThemaSubForeColor = Value
            OnChangeThemaSubForeColor(Value)
        End Set
    End Property

    Protected Overridable Sub OnChangeThemaSubFocusColor(ByRef colThema As Color)
    End Sub

    Private mThemaSubFocusColor As Color = Color.Red

    Public Property ThemaSubFocusColor() As Color
        Get
            Return mThemaSubFocusColor
        End Get
        Set(ByVal Value As Color)
            mThemaSubFocusColor = Value
            OnChangeThemaSubFocusColor(Value)
        End Set
    End Property

    Protected Overridable Sub OnChangeTextFocusBackColor(ByRef colFocus As Color)
    End Sub

    Private mTextFocusBackColor As Color = Color.White

    Public Property TextFocusBackColor() As Color
        Get
            Return mTextFocusBackColor
        End Get
        Set(ByVal Value As Color)
            mTextFocusBackColor = Value
            OnChangeTextFocusBackColor(Value)
        End Set
    End Property

    Protected Overridable Sub OnChangeTextFocusForeColor(ByRef colFocus As Color)
    End Sub

    Private mTextFocusForeColor As Color = Color.Black

    Public Property TextFocusForeColor() As Color
        Get
            Return mTextFocusForeColor
        End Get
        Set(ByVal Value As Color)
            mTextFocusForeColor = Value
            OnChangeTextFocusForeColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' Loads StartupPath\Image\Accept\&lt;strFileNameBG&gt;.png as the form background. Any
    ''' failure, a missing file for example, leaves the form with no background image instead of
    ''' raising an error.
    ''' </summary>
    Protected Sub initializeImage(ByRef strFileNameBG As String)
        Dim strDirectoryBG As String = System.IO.Path.Combine(Application.StartupPath, System.IO.Path.Combine(IMAGE_DIRECTORY, IMAGE_DIRECTORY_BGSUB))

        Try

            BackgroundImage = System.Drawing.Image.FromFile(System.IO.Path.Combine(strDirectoryBG, strFileNameBG & IMAGE_FILE_EXT))

        Catch ex As Exception

            BackgroundImage = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Releases what getMasterData loaded, unless the form was never initialised. Each loop reads
    ''' .Length, so the arrays must be allocated, as a completed getMasterData leaves them. Elements
    ''' are cleared before the arrays are dropped, and the label arrays are reset to バーコード rather
    ''' than Nothing because they hold LabelItem values. Finally it releases the barcode masters and
    ''' AppGlobal.Elector.
    ''' </summary>
    Protected Sub disposeMasterData()
        If FormState = FormAcceptStateKind.UNINITIALIZE Then
            Return
        End If

        Dim intCount As Integer

        For intCount = 0 To Mst性別.Length - 1
            Mst性別(intCount) = Nothing
        Next
        For intCount = 0 To Mst投票方法コード.Length - 1
            Mst投票方法コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst投票事由コード.Length - 1
            Mst投票事由コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst請求区分コード.Length - 1
            Mst請求区分コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst投票状態コード.Length - 1
            Mst投票状態コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst入場券返送理由コード.Length - 1
            Mst入場券返送理由コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst入場券再発行理由コード.Length - 1
            Mst入場券再発行理由コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst不在受理結果コード.Length - 1
            Mst不在受理結果コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst代理事由コード.Length - 1
            Mst代理事由コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst続柄コード.Length - 1
            Mst続柄コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst返票事由コード.Length - 1
            Mst返票事由コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst拒否理由コード.Length - 1
            Mst拒否理由コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst不在請求者区分コード.Length - 1
            Mst不在請求者区分コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst不在交付方法コード.Length - 1
            Mst不在交付方法コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst不在受理方法コード.Length - 1
            Mst不在受理方法コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst受付区分コード.Length - 1
            Mst受付区分コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst施設コード.Length - 1
            Mst施設コード(intCount) = Nothing
        Next
        For intCount = 0 To Mst非実施選挙ID.Length - 1
            Mst非実施選挙開票区(intCount) = Nothing
        Next
        For intCount = 0 To Mst立会人氏名.Length - 1
            Mst立会人氏名(intCount) = Nothing
        Next
        For intCount = 0 To Mstラベル出力項目.Length - 1
            Mstラベル出力項目(intCount) = LabelItem.バーコード
        Next
        For intCount = 0 To Mstラベル出力項目追記.Length - 1
            Mstラベル出力項目追記(intCount) = LabelItem.バーコード
        Next

        MstConstituency = Nothing
        Mst性別 = Nothing
        Mst投票方法コード = Nothing
        Mst投票事由コード = Nothing
        Mst請求区分コード = Nothing
        Mst投票状態コード = Nothing
        Mst入場券返送理由コード = Nothing
        Mst入場券再発行理由コード = Nothing
        Mst不在受理結果コード = Nothing
        Mst代理事由コード = Nothing
        Mst続柄コード = Nothing
        Mst返票事由コード = Nothing
        Mst拒否理由コード = Nothing
        Mst不在請求者区分コード = Nothing
        Mst不在交付方法コード = Nothing
        Mst不在受理方法コード = Nothing
        Mst受付区分コード = Nothing
        Mst施設コード = Nothing
        Mst非実施選挙ID = Nothing
        Mst非実施選挙開票区 = Nothing
        Mst立会人氏名 = Nothing
        Mst立会人対象執行日 = Nothing
        Mst立会人対象投票日 = Nothing
        Mstラベル出力項目 = Nothing
        Mstラベル出力項目追記 = Nothing

        Def立会人氏名 = Nothing

        DisposeMasterDataBarcode()

        Call AppGlobal.Elector.Dispose()
    End Sub

    ''' <summary>
    ''' Looks up default witness names for an acceptance date and caches them in Def立会人氏名. Form
    ''' kinds listed first return True at once and leave the cache untouched. The result is False
    ''' only when the query fails, after an error box, and the cache then keeps its previous
    ''' contents.
    ''' </summary>
    Private Function getDefaultDataWitnessName(ByRef datAcceptDate As Date) As Boolean

        Select Case FORM_ACCEPT_KIND
            Case AcceptKind.NONE, _
                 AcceptKind.期日前再発行, _
                 AcceptKind.期日前返票, _
                 AcceptKind.期日前入場券返戻, _
                 AcceptKind.当日再発行, _
                 AcceptKind.当日返票, _
                 AcceptKind.当日入場券返戻, _
                 AcceptKind.不在交付, _
                 AcceptKind.不在返票
                Return True
        End Select

        Dim bolGetError As Boolean = True

        ' A date of Nothing means the caller has no date yet. NowDateTime's date is used instead,
        ' or the local Date.Today when NowDateTime is also unset.
        Dim datTarget As Date = datAcceptDate
        If datTarget = Nothing Then
            If NowDateTime <> Nothing Then
                datTarget = NowDateTime.Date
            Else
                datTarget = Date.Today
            End If
        End If

        Dim strResultDateField As String = Nothing
        Dim strResultPlaceField As String = Nothing
        Dim strResultPlaceCode As String = Nothing
        Dim strResultTimeField As String = Nothing
        ' Chooses which date, place and timestamp columns of 投票情報 to match. 期日前 uses the
        ' terminal's AcceptPlaceCode, 当日 its PollsCode, and 不在 and 不在受理 the 不在受理 columns with
        ' AcceptPlaceCode.
        Select Case FORM_ACCEPT_KIND
            Case AcceptKind.期日前
                strResultDateField = "[投票日]"
                strResultPlaceField = "[投票場所]"
                strResultPlaceCode = AppGlobal.Terminal.AcceptPlaceCode
                strResultTimeField = "[投票処理日時]"
            Case AcceptKind.当日
                strResultDateField = "[投票日]"
                strResultPlaceField = "[投票場所]"
                strResultPlaceCode = AppGlobal.Terminal.PollsCode
                strResultTimeField = "[投票処理日時]"
            Case AcceptKind.不在, AcceptKind.不在受理
                strResultDateField = "[不在受理日]"
                strResultPlaceField = "[不在受理場所]"
                strResultPlaceCode = AppGlobal.Terminal.AcceptPlaceCode
                strResultTimeField = "[不在受理処理日時]"
        End Select

        Dim strSql As String

        ' Finds the earliest non-cancelled record for that date and place that has at least one
        ' witness name, ordered by processing time and then by UpdateTime; TOP 1 limits the result
        ' to that one row.
        strSql = "SELECT TOP 1 " & _
                 "[投票立会人１]," & _
                 "[投票立会人２]" & _
                 " FROM 投票情報" & _
                 " WHERE [取消日時] IS NULL" & _
                 " AND NOT(([投票立会人１] IS NULL OR [投票立会人１]='')AND([投票立会人２] IS NULL OR [投票立会人２]=''))"

        strSql &= " AND " & strResultDateField & "=" & GetSqlDayValue(datTarget)
        strSql &= " AND " & strResultPlaceField & "=" & GetSqlStringValue(strResultPlaceCode)
        strSql &= " ORDER BY " & strResultTimeField & " ASC,[UpdateTime]ASC;"

        Dim strWitnessName1 As String = String.Empty
        Dim strWitnessName2 As String = String.Empty
        Dim errCatch As MessageDialogErrorException = Nothing

        Dim dtbSelect As System.Data.DataTable = Nothing
        Dim intCount As Integer
        Try

            dtbSelect = AppGlobal.DB.GetDataTable(strSql)

            ' With TOP 1, at most one row arrives. Exit Try leaves as soon as a row carries a
            ' name, and the Finally block still disposes the table.
            For intCount = 0 To dtbSelect.Rows.Count - 1
                strWitnessName1 = GetString(dtbSelect.Rows(intCount).Item("投票立会人１")).Trim
                strWitnessName2 = GetString(dtbSelect.Rows(intCount).Item("投票立会人２")).Trim

                If strWitnessName1.Length > 0 Or strWitnessName2.Length > 0 Then
                    Exit Try
                End If
            Next

        Catch errExcept As MessageDialogErrorException
            errCatch = errExcept
            bolGetError = False
        Catch excCatch As Exception
            errCatch = New ExceptionDbSelect(excCatch.Message, excCatch)
            bolGetError = False
        Finally
            If dtbSelect IsNot Nothing Then
                dtbSelect.Dispose()
                dtbSelect = Nothing
            End If
        End Try

        If bolGetError = False Then
            ShowErrorBox(AppGlobal.User, "立会人の情報取得中にエラーが発生しました。", errCatch, strSql)
        End If

        ' On success both entries are overwritten even when no row matched. Blank names become
        ' Nothing, so with no earlier witness record both defaults end up as Nothing.
        If bolGetError = True Then

            If Def立会人氏名 Is Nothing Then
                ' ReDim (1) creates indexes 0 and 1, one for each witness.
                ReDim Def立会人氏名(1)
            End If
            Def立会人氏名(0) = strWitnessName1
            Def立会人氏名(1) = strWitnessName2
            Def立会人氏名取得受付日 = datTarget

            For intCount = 0 To Def立会人氏名.Length - 1
                If Def立会人氏名(intCount).Length < 1 Then
                    Def立会人氏名(intCount) = Nothing
                End If
            Next

        End If

        Return bolGetError

    End Function

    ''' <summary>
    ''' Loads in a fixed order, each step running only while no error has occurred: the sex list,
    ''' the current time, the constituency data, the code masters, 不可能選挙マスタ, the label layout, then
    ''' the barcode masters and the witness names. It does nothing when AppGlobal.DB is Nothing.
    ''' Each step clears strSql when it succeeds, so after a failure strSql holds the statement that
    ''' failed and the error box can show it.
    ''' </summary>
    Protected Sub getMasterData()
        If AppGlobal.DB Is Nothing Then
            Return
        End If

        Dim errCatch As MessageDialogErrorException = Nothing
        Dim strSql As String
        Dim intCount As Integer

        ' Built in code rather than read from the database: code 1 for 男 and code 2 for 女.
        ' getPrintLabelLine matches a voter's 性別 value against this list.
        ReDim Mst性別(1)
        With Mst性別
            .SetValue(New CodeItemInteger(SEX_NAME_M, SEX_CODE_M), 0)
            .SetValue(New CodeItemInteger(SEX_NAME_F, SEX_CODE_F), 1)
        End With

        SaveSystemTime = Date.Now
        NowDateTime = SaveSystemTime
        strSql = String.Empty

        Dim dtbSelect As System.Data.DataTable = Nothing
        ' On SQL Server the time comes from the server, and SaveSystemTime is read again right
        ' after, so it marks the local moment that server time arrived. Other database kinds keep
        ' the local clock for both values.
        If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
            '取得されたDB時間に誤差が生じるため、追加的に時間を設定する

            strSql = "SELECT TOP 1 " & AppGlobal.DB.GetServerNowSql & " AS [現在日時] FROM SENCOM;"

            Try

                dtbSelect = AppGlobal.DB.GetDataTable(strSql)

                If dtbSelect.Rows.Count > 0 Then
                    NowDateTime = GetDate(dtbSelect.Rows(0).Item("現在日時"))
                    SaveSystemTime = Date.Now
                End If
                strSql = String.Empty

            Catch errExcept As MessageDialogErrorException
                errCatch = errExcept

            Catch excCatch As Exception
                errCatch = New ExceptionDbSelect(excCatch.Message, excCatch)

            Finally
                If dtbSelect IsNot Nothing Then
                    dtbSelect.Dispose()
                    dtbSelect = Nothing
                End If
            End Try

        End If

        If errCatch Is Nothing Then
            Try

                MstConstituency = New Constituency
                MstConstituency.GetData(AppGlobal.DB)

            Catch errExcept As MessageDialogErrorException
                errCatch = errExcept

            Catch excCatch As Exception
                errCatch = New ExceptionCommon(excCatch.Message, excCatch)
            End Try
        End If

        If errCatch Is Nothing Then
            ' Each code master is read as Code and Text pairs sorted by key. 続柄コードマスタ is sorted by
            ' c_skey, and 施設マスタ takes both its code and its sort order from c_skey.
            errCatch = getMasterDataCodeItemString("投票方法マスタ", "c_key", "c_data", "c_key", Mst投票方法コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("投票事由マスタ", "c_key", "c_data", "c_key", Mst投票事由コード, strSql)
        End If
        If errCatch Is Nothing Then
            ' Drops entries with blank text. The result is an empty array when no entry remains.
            Mst投票事由コード = regMasterCodeItem(Mst投票事由コード)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("請求区分マスタ", "c_key", "c_data", "c_key", Mst請求区分コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("投票状態マスタ", "c_key", "c_data", "c_key", Mst投票状態コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("入場券返送理由マスタ", "c_key", "c_data", "c_key", Mst入場券返送理由コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("入場券再発行理由マスタ", "c_key", "c_data", "c_key", Mst入場券再発行理由コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("不在受理結果マスタ", "c_key", "c_data", "c_key", Mst不在受理結果コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("代理事由マスタ", "c_key", "c_data", "c_key", Mst代理事由コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("続柄コードマスタ", "c_key", "c_data", "c_skey", Mst続柄コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("返票事由マスタ", "c_key", "c_data", "c_key", Mst返票事由コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("拒否理由マスタ", "c_key", "c_data", "c_key", Mst拒否理由コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("不在請求者区分マスタ", "c_key", "c_data", "c_key", Mst不在請求者区分コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("不在交付方法マスタ", "c_key", "c_data", "c_key", Mst不在交付方法コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("不在受理方法マスタ", "c_key", "c_data", "c_key", Mst不在受理方法コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("受付区分マスタ", "c_key", "c_data", "c_key", Mst受付区分コード, strSql)
        End If
        If errCatch Is Nothing Then
            errCatch = getMasterDataCodeItemString("施設マスタ", "c_skey", "c_data", "c_skey", Mst施設コード, strSql)
        End If

        If errCatch Is Nothing Then
            strSql = "SELECT " & _
                     "[CodeI]AS[選挙ID]," & _
                     "[CodeS]AS[開票区コード]" & _
                     " FROM [不可能選挙マスタ]" & _
                     " ORDER BY [CodeI]ASC,[CodeS]ASC;"

            Try

                ' Both parallel arrays are sized to the row count; with no rows they become empty
                ' arrays rather than Nothing.
                dtbSelect = AppGlobal.DB.GetDataTable(strSql)

                If dtbSelect.Rows.Count > 0 Then
                    ReDim Mst非実施選挙ID(dtbSelect.Rows.Count - 1)
                    ReDim Mst非実施選挙開票区(dtbSelect.Rows.Count - 1)

                    For intCount = 0 To dtbSelect.Rows.Count - 1
                        Mst非実施選挙ID(intCount) = GetInteger(dtbSelect.Rows(intCount).Item("選挙ID"))
                        Mst非実施選挙開票区(intCount) = GetString(dtbSelect.Rows(intCount).Item("開票区コード"))
                    Next
                Else
                    ReDim Mst非実施選挙ID(-1)
                    ReDim Mst非実施選挙開票区(-1)
                End If
                strSql = String.Empty

            Catch errExcept As MessageDialogErrorException
                errCatch = errExcept

            Catch excCatch As Exception
                errCatch = New ExceptionDbSelect(excCatch.Message, excCatch)

            Finally
                If dtbSelect IsNot Nothing Then
                    dtbSelect.Dispose()
                    dtbSelect = Nothing
                End If
            End Try
        End If

        If errCatch Is Nothing Then

            ' An empty LabelLayoutName loads no layout and leaves both label arrays empty, so
            ' getPrintLabelLine then turns every line into a single space.
            If LabelLayoutName.Length > 0 Then
                strSql = "SELECT TOP " & (PRINT_LINE_COUNT - 1).ToString & " " & _
                         "[CodeI]AS[行番号]," & _
                         "[DataI]AS[項目ID]" & _
                         " FROM [ラベルレイアウトマスタ]" & _
                         " WHERE [CodeS]=" & GetSqlStringValue(LabelLayoutName) & _
                         "ORDER BY [CodeI]ASC;"

                Try

                    dtbSelect = AppGlobal.DB.GetDataTable(strSql)

                    ' Both arrays always get PRINT_LINE_COUNT entries that start as NONE, so a
                    ' line with no layout row stays blank.
                    ReDim Mstラベル出力項目(PRINT_LINE_COUNT - 1)
                    ReDim Mstラベル出力項目追記(PRINT_LINE_COUNT - 1)

                    Dim intLine As Integer
                    For intLine = 0 To Mstラベル出力項目.Length - 1
                        Mstラベル出力項目(intLine) = LabelItem.NONE
                        Mstラベル出力項目追記(intLine) = LabelItem.NONE
                    Next

                    Dim intRecordIdx As Integer
                    Dim intRNo As Integer
                    Dim intItem As Integer
                    Dim intWork1 As Integer
                    Dim intWork2 As Integer
                    For intRecordIdx = 0 To dtbSelect.Rows.Count - 1

                        intRNo = -1
                        Try

                            intRNo = GetInteger(dtbSelect.Rows(intRecordIdx).Item("行番号"))
                            ' Rows whose line number falls outside 0 to 6 are ignored. An item ID
                            ' of 100 or more holds two items: 305 gives 5 as the main item and 3
                            ' as the appended item. Below 100, the appended item is set to
                            ' Integer.MinValue cast to LabelItem rather than to NONE.
                            If intRNo >= 0 And intRNo < Mstラベル出力項目.Length Then
                                intItem = GetInteger(dtbSelect.Rows(intRecordIdx).Item("項目ID"))
                                intWork1 = intItem
                                intWork2 = Integer.MinValue

                                If intWork1 >= 100 Then
                                    intWork2 = intWork1 \ 100
                                    intWork1 = intWork1 Mod 100
                                End If

                                Mstラベル出力項目(intRNo) = CType(intWork1, LabelItem)
                                Mstラベル出力項目追記(intRNo) = CType(intWork2, LabelItem)
                            End If

                        Catch excCatch As Exception
                            ' A row that cannot be read blanks only its own line, and the rest of
                            ' the layout still loads.
                            If intRNo >= 0 And intRNo < Mstラベル出力項目.Length Then
                                Mstラベル出力項目(intRNo) = LabelItem.NONE
                                Mstラベル出力項目追記(intRNo) = LabelItem.NONE
                            End If
                        End Try

                    Next

                    '固定仕様：バーコード格納
                    Mstラベル出力項目(0) = LabelItem.バーコード
                    Mstラベル出力項目追記(0) = LabelItem.NONE

                    strSql = String.Empty

                Catch errExcept As MessageDialogErrorException
                    errCatch = errExcept

                Catch excCatch As Exception
                    errCatch = New ExceptionDbSelect(excCatch.Message, excCatch)

                Finally
                    If dtbSelect IsNot Nothing Then
                        dtbSelect.Dispose()
                        dtbSelect = Nothing
                    End If
                End Try
            Else
                ReDim Mstラベル出力項目(-1)
                ReDim Mstラベル出力項目追記(-1)
            End If
        End If

        ' GetMasterDataBarcode and getMasterDataWitnessName report only True or False. If they
        ' fail, errCatch stays Nothing and this method shows no box for them;
        ' getMasterDataWitnessName shows its own.
        Dim bolSuccess As Boolean = (errCatch Is Nothing)

        If bolSuccess Then
            bolSuccess = GetMasterDataBarcode()
        End If

        If bolSuccess Then
            bolSuccess = getMasterDataWitnessName()
        End If

        If bolSuccess = False Then
            If Not errCatch Is Nothing Then
                ' The box is skipped when AppGlobal.DB.IsCreated is False.
                If AppGlobal.DB.IsCreated Then
                    ShowErrorBox(AppGlobal.User, "マスターデータの取得中にエラーが発生しました。", errCatch, strSql)
                End If
            End If

            '失敗してもそのまま
            Me.FormState = FormAcceptStateKind.INITIALIZE_ERROR

            ' Every master array becomes empty rather than Nothing, so later loops and
            ' disposeMasterData still find valid zero-length arrays.
            ReDim Mst性別(-1)
            ReDim Mst投票方法コード(-1)
            ReDim Mst投票事由コード(-1)
            ReDim Mst請求区分コード(-1)
            ReDim Mst投票状態コード(-1)
            ReDim Mst入場券返送理由コード(-1)
            ReDim Mst入場券再発行理由コード(-1)
            ReDim Mst不在受理結果コード(-1)
            ReDim Mst代理事由コード(-1)
            ReDim Mst続柄コード(-1)
            ReDim Mst返票事由コード(-1)
            ReDim Mst拒否理由コード(-1)
            ReDim Mst不在請求者区分コード(-1)
            ReDim Mst不在交付方法コード(-1)
            ReDim Mst不在受理方法コード(-1)
            ReDim Mst受付区分コード(-1)
            ReDim Mst施設コード(-1)
            ReDim Mst非実施選挙ID(-1)
            ReDim Mst非実施選挙開票区(-1)
            ReDim Mst立会人氏名(-1)
            ReDim Mst立会人対象執行日(-1)
            ReDim Mst立会人対象投票日(-1)
            ReDim Mstラベル出力項目(-1)
            ReDim Mstラベル出力項目追記(-1)

            AppGlobal.Elector.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Reads one code master into itmItem, which is ByRef, so the ReDim replaces the caller's
    ''' field. The field names are placed inside brackets and strViewName is inserted as it is.
    ''' Errors are returned rather than thrown, and other exceptions are wrapped in
    ''' ExceptionDbSelect. On success the result is Nothing and strSql is cleared; on failure strSql
    ''' keeps the statement.
    ''' </summary>
    Private Function getMasterDataCodeItemString(ByRef strViewName As String, ByRef strCodeField As String, ByRef strNameField As String, ByRef strOrderField As String, ByRef itmItem() As CodeItemString, ByRef strSql As String) As MessageDialogErrorException
        Dim errCatch As MessageDialogErrorException = Nothing

        strSql = "SELECT [" & strCodeField & "]AS[Code],[" & strNameField & "]AS[Text] FROM " & strViewName & " ORDER BY [" & strOrderField & "] ASC;"

        Dim dtbSelect As System.Data.DataTable = Nothing
        Dim intCount As Integer
        Try

            dtbSelect = AppGlobal.DB.GetDataTable(strSql)

            If dtbSelect.Rows.Count > 0 Then
                ReDim itmItem(dtbSelect.Rows.Count - 1)
                For intCount = 0 To dtbSelect.Rows.Count - 1
                    itmItem(intCount) = New CodeItemString
                    itmItem(intCount).Code = GetString(dtbSelect.Rows(intCount).Item("Code"))
                    itmItem(intCount).Text = GetString(dtbSelect.Rows(intCount).Item("Text"))
                Next
            Else
                ReDim itmItem(-1)
            End If
            strSql = String.Empty

        Catch errExcept As MessageDialogErrorException
            errCatch = errExcept

        Catch excCatch As Exception
            errCatch = New ExceptionDbSelect(excCatch.Message, excCatch)

        Finally
            If dtbSelect IsNot Nothing Then
                dtbSelect.Dispose()
                dtbSelect = Nothing
            End If
        End Try

        Return errCatch

    End Function

    ''' <summary>
    ''' Refreshes the cached defaults through getDefaultDataWitnessName with no date, so
    ''' NowDateTime's date is used. It then loads every distinct witness name with its election's
    ''' execution date and vote date, sorted by execution date and then by name. Returns False if
    ''' either step fails; each step shows its own error box.
    ''' </summary>
    Private Function getMasterDataWitnessName() As Boolean

        ' Reset first, so a failed lookup leaves no defaults left over from an earlier load.
        Def立会人氏名 = New String() {Nothing, Nothing}
        Def立会人氏名取得受付日 = Nothing

        If getDefaultDataWitnessName(Nothing) = False Then
            Return False
        End If

        Dim strSql As String
        strSql = "SELECT DISTINCT" & _
                 " e.[執行日]," & _
                 "w.[立会人名]," & _
                 "w.[投票日]" & _
                 " FROM [投票立会人情報] w" & _
                 " INNER JOIN [選挙情報] e ON w.[選挙ID]=e.[ID]" & _
                 " ORDER BY e.[執行日]ASC,w.[立会人名]ASC;"

        Dim dtbSelect As System.Data.DataTable = Nothing
        Dim intCount As Integer
        Dim errCatch As MessageDialogErrorException = Nothing

        Try

            dtbSelect = AppGlobal.DB.GetDataTable(strSql)

            If dtbSelect.Rows.Count > 0 Then
                ReDim Mst立会人氏名(dtbSelect.Rows.Count - 1)
                ReDim Mst立会人対象執行日(dtbSelect.Rows.Count - 1)
                ReDim Mst立会人対象投票日(dtbSelect.Rows.Count - 1)

                For intCount = 0 To dtbSelect.Rows.Count - 1
                    Mst立会人氏名(intCount) = GetString(dtbSelect.Rows(intCount).Item("立会人名"))
                    Mst立会人対象執行日(intCount) = GetDate(dtbSelect.Rows(intCount).Item("執行日"))
                    Mst立会人対象投票日(intCount) = GetDate(dtbSelect.Rows(intCount).Item("投票日"))
                Next
            Else
                ReDim Mst立会人氏名(-1)
                ReDim Mst立会人対象執行日(-1)
                ReDim Mst立会人対象投票日(-1)
            End If
            strSql = String.Empty

        Catch errExcept As MessageDialogErrorException
            errCatch = errExcept

        Catch excCatch As Exception
            errCatch = New ExceptionDbSelect(excCatch.Message, excCatch)

        Finally
            If dtbSelect IsNot Nothing Then
                dtbSelect.Dispose()
                dtbSelect = Nothing
            End If
        End Try

        ' Reads as (errCatch Is Nothing) = False, that is, an error was caught.
        If errCatch Is Nothing = False Then
            ShowErrorBox(AppGlobal.User, "マスターデータの取得中にエラーが発生しました。", errCatch, strSql)
        End If

        Return (errCatch Is Nothing)

    End Function

    ''' <summary>
    ''' Keeps the original order and the same item objects, and skips items whose text is blank
    ''' after trimming. Returns an empty array when no item remains, including for an empty input.
    ''' </summary>
    Private Function regMasterCodeItem(ByVal MasterCodeItem() As CodeItemString) As CodeItemString()
        Dim itmResultItem(-1) As CodeItemString
        Dim intResultCount As Integer = 0

        Dim intCount As Integer

        For intCount = 0 To MasterCodeItem.Length - 1

            ' Trim of a Nothing text returns an empty string, so items with no text at all are
            ' skipped as well.
            If Trim(MasterCodeItem(intCount).Text) = "" Then
                'ブランク無視
                Continue For
            End If

            ' The array grows by one slot for each kept item, so its final length equals the
            ' number of non-blank items.
            ReDim Preserve itmResultItem(intResultCount)
            itmResultItem(intResultCount) = MasterCodeItem(intCount)
            intResultCount = intResultCount + 1
        Next

        Return itmResultItem

    End Function

    ''' <summary>
    ''' Prints labels for a batch of voters. datVoterArray, datVoteInfoArray and intIDListArray are
    ''' parallel: index i holds a voter's DataRow, that voter's vote records and the election IDs to
    ''' print for. The method refuses if label printing is off for this form or if any ID list is
    ''' empty, showing messages only when bolNotAction is True; bolAskPrint adds a confirmation
    ''' question. All lines are collected first and sent in one call, so a single failed line means
    ''' nothing is sent.
    ''' </summary>
    Protected Function ActionPrintLabelBasis(ByRef datVoterArray As System.Collections.ArrayList, ByRef datVoteInfoArray As System.Collections.ArrayList, ByRef intIDListArray As System.Collections.ArrayList, ByRef bolNotAction As Boolean, ByRef bolAskPrint As Boolean) As Boolean

        If PrintLabelForm = False Or PrintLabel = False Then
            If bolNotAction = True Then
                AppGlobal.Msg.Show(Me, MessageID.PRINTINFラベル実行不可画面)
            End If
            Return False
        End If

        Dim intIDList As System.Collections.ArrayList
        Dim intCount As Integer
        ' Every ID list is checked before anything is built, and one empty list cancels the whole
        ' batch.
        For intCount = 0 To intIDListArray.Count - 1

            intIDList = New ArrayList
            intIDList = CType(intIDListArray(intCount), ArrayList).Clone

            If intIDList.Count < 1 Then
                If bolNotAction = True Then
                    AppGlobal.Msg.Show(Me, MessageID.PRINTINFバーコード対象未指定)
                End If
                Return False
            End If
        Next

        If bolAskPrint Then
            If AppGlobal.Msg.Show(Me, MessageID.PRINTQUSラベル実行バーコード) = False Then
                Return False
            End If
        End If

        'フォームを無効にする
        Me.Enabled = False
        ' The form stays disabled with a wait cursor until the end of the method, where all three
        ' settings are restored whether or not printing succeeded.
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        Dim strLine() As String
        Dim IDList As System.Collections.ArrayList
        Dim datVoter As System.Data.DataRow
        Dim datVoteInfo As System.Data.DataTable
        Dim intID As Integer

        Dim printData As System.Collections.ArrayList = New System.Collections.ArrayList

        Dim bolSuccess As Boolean = True
        Dim strRepresent() As String
        Dim strBuff As String

        For intCount = 0 To datVoterArray.Count - 1
            'ラベル用データを作成
            IDList = New System.Collections.ArrayList
            IDList = CType(intIDListArray(intCount), ArrayList).Clone

            ' Delivery labels: one per election ID, each with the election's own name and short
            ' name, because both name arguments are Nothing.
            If PrintDeliveryLabel Then
                '入場券出力

                For intIDCount As Integer = 0 To IDList.Count - 1

                    datVoter = CType(datVoterArray(intCount), DataRow)
                    datVoteInfo = CType(datVoteInfoArray(intCount), DataTable)
                    intID = CInt(IDList(intIDCount))

                    strLine = getPrintLabelLine(datVoter, datVoteInfo, intID, Nothing, Nothing)
                    If strLine Is Nothing Then
                        bolSuccess = False
                        Exit For
                    End If
                    printData.Add(strLine)

                Next

            End If

            ' After a failure, the remaining voters skip their oath labels but still have their
            ' delivery labels built; nothing is sent either way.
            If bolSuccess = False Then
                Continue For
            End If

            ' ONE_BY_ONE adds one oath label per election ID, so with delivery labels on, a voter
            ' with two IDs gets four labels. REPRESENT adds a single label from the first ID, with
            ' PrintOathLabelRepresent as the election name (the election's own name when Nothing)
            ' and an empty short name, which leaves any 選挙短縮名 item blank.
            Select Case Me.PrintOathLabel

                Case OathLabelKind.ONE_BY_ONE

                    '複数枚発行の処理

                    For intIDCount As Integer = 0 To IDList.Count - 1

                        datVoter = CType(datVoterArray(intCount), DataRow)
                        datVoteInfo = CType(datVoteInfoArray(intCount), DataTable)
                        intID = CInt(IDList(intIDCount))

                        strLine = getPrintLabelLine(datVoter, datVoteInfo, intID, Nothing, Nothing)

                        If strLine Is Nothing Then
                            bolSuccess = False
                            Exit For
                        End If
                        printData.Add(strLine)

                    Next

                Case OathLabelKind.REPRESENT

                    '代表者発行の処理

                    strBuff = String.Empty
                    datVoter = CType(datVoterArray(intCount), DataRow)
                    datVoteInfo = CType(datVoteInfoArray(intCount), DataTable)
                    ' IDList(0) exists because the earlier check rejected every empty ID list.
                    intID = CInt(IDList(0))

                    strRepresent = getPrintLabelLine(datVoter, datVoteInfo, intID, PrintOathLabelRepresent, strBuff)

                    If strRepresent Is Nothing Then
                        bolSuccess = False
                    Else
                        printData.Add(strRepresent)
                    End If

            End Select

        Next

        ' All collected lines go to アクセスレポート印刷.RS232c_send in one call; if it raises an exception,
        ' an error box is shown and the method returns False.
        If bolSuccess Then
            Try

                アクセスレポート印刷.RS232c_send(printData)

            Catch excCatch As Exception
                ShowErrorBox(AppGlobal.User, "ラベルの印刷中にエラーが発生しました。", excCatch)
                bolSuccess = False
            End Try
        End If

        printData.Clear()
        printData = Nothing

        'フォームを有効（通常に）する
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        Return bolSuccess
    End Function

    ''' <summary>
    ''' Builds the PRINT_LINE_COUNT text lines of one label for a voter and an election. Each line
    ''' takes its main item from Mstラベル出力項目 and then its appended item from Mstラベル出力項目追記, joined by
    ''' a space when both give text. strElectonName and strElectonNameShort replace the election's
    ''' names when they are not Nothing. The result is Nothing when the barcode or list number comes
    ''' out empty or any item throws; otherwise every line is non-empty.
    ''' </summary>
    Private Function getPrintLabelLine(ByRef datVoter As DataRow, ByRef datVoteInfo As DataTable, ByRef intElectionID As Integer, ByRef strElectonName As String, ByRef strElectonNameShort As String) As String()

        'ラベル用データを作成
        Dim bolSuccess As Boolean = True

        Dim strResult(PRINT_LINE_COUNT - 1) As String

        Dim strName As String
        Dim lngName As LabelItem
        Dim intNameKind As Integer
        Dim datElection As ElectionData
        Dim datVoteChk As DataRow()

        Dim intPointer As Integer
        Dim intCount As Integer
        Dim strSexCode As Integer

        For intPointer = 0 To PRINT_LINE_COUNT - 1

            strResult(intPointer) = String.Empty

            ' Lines beyond the loaded layout, including every line when no layout was loaded, stay
            ' empty here and become single spaces at the end.
            If intPointer < Mstラベル出力項目.Length Then
                For intNameKind = 0 To 1
                    If intNameKind = 0 Then
                        lngName = Mstラベル出力項目(intPointer)
                    Else
                        lngName = Mstラベル出力項目追記(intPointer)
                    End If

                    Try

                        datElection = AppGlobal.Election.GetElectionData(intElectionID)
                        ' Only the voter's non-cancelled records for this election are used. Items
                        ' that read vote data take the first match and stay blank when there is
                        ' none, except 施設管理番号, which prints " - ".
                        datVoteChk = datVoteInfo.Select("[選挙ID]=" & intElectionID.ToString & " AND [取消日時] IS NULL")

                        strName = String.Empty

                        Select Case lngName
                            Case LabelItem.バーコード
                                strName = getBarcodeText(datVoter, intElectionID)
                                bolSuccess = (strName.Length > 0)
                            Case LabelItem.漢字氏名
                                strName = (GetString(datVoter("漢字氏名"))).Trim
                            Case LabelItem.カナ氏名半角
                                strName = StrConv((GetString(datVoter("カナ氏名"))).Trim, VbStrConv.Narrow + VbStrConv.Katakana)
                            Case LabelItem.カナ氏名全角
                                strName = StrConv((GetString(datVoter("カナ氏名"))).Trim, VbStrConv.Wide + VbStrConv.Katakana)
                            Case LabelItem.生年月日
                                strName = GetDateIntJP(datVoter("生年月日")).Trim
                            Case LabelItem.名簿番号
                                strName = getListNumberText(datVoter)
                                bolSuccess = (strName.Length > 0)
                            Case LabelItem.選挙名称
                                If strElectonName Is Nothing Then
                                    strName = datElection.Name
                                Else
                                    strName = strElectonName
                                End If
                            Case LabelItem.投票事由
                                If datVoteChk.Length > 0 Then
                                    strName = (GetString(datVoteChk(0).Item("投票事由T"))).Trim
                                End If
                            Case LabelItem.投票区名
                                strName = MstConstituency.GetPollsName(GetString(datVoter("投票区コード")))
                            ' The voter's 性別 code is looked up in Mst性別. Code 2 gives 女, which
                            ' 性別MF表記 turns into F and 性別MW表記 into W; an unknown code leaves the
                            ' item blank.
                            Case LabelItem.性別漢字, LabelItem.性別MW表記, LabelItem.性別MF表記
                                strSexCode = GetInteger(datVoter("性別"))
                                For intCount = 0 To Mst性別.Length - 1
                                    If strSexCode = Mst性別(intCount).Code Then
                                        strName = Mst性別(intCount).Text
                                        Select Case lngName
                                            Case LabelItem.性別MF表記
                                                If strName.Equals("男") Then
                                                    strName = "M"
                                                ElseIf strName.Equals("女") Then
                                                    strName = "F"
                                                Else
                                                    strName = String.Empty
                                                End If
                                            Case LabelItem.性別MW表記
                                                If strName.Equals("男") Then
                                                    strName = "M"
                                                ElseIf strName.Equals("女") Then
                                                    strName = "W"
                                                Else
                                                    strName = String.Empty
                                                End If
                                        End Select
                                        Exit For
                                    End If
                                Next

                            Case LabelItem.選挙管理委員会名
                                strName = AppGlobal.System.LocalName & "選挙管理委員会"
                            Case LabelItem.施設管理番号
                                If datVoteChk.Length > 0 Then
                                    strName = GetString(datVoteChk(0).Item("不在施設番号"))
                                Else
                                    strName = " - "
                                End If
                            Case LabelItem.選挙短縮名
                                If strElectonNameShort Is Nothing Then
                                    strName = datElection.ShortName
                                Else
                                    strName = strElectonNameShort
                                End If
                            Case LabelItem.施設名
                                If datVoteChk.Length > 0 Then
                                    strName = GetString(datVoteChk(0).Item("不在施設番号T"))
                                End If
                            Case LabelItem.発行日時
                                strName = AppGlobal.Format.ToJP(NowDateTime, "gy.M.d h:mm", EraNameTextKind.UPPER)
                            Case LabelItem.発行場所
                                strName = MstConstituency.GetAcceptName(AppGlobal.Terminal.AcceptPlaceCode)
                            Case LabelItem.市区町村名
                                strName = AppGlobal.System.LocalName
                            Case LabelItem.選挙管理委員長名
                                strName = MstConstituency.GetChairpersonNameFromPolls(GetString(datVoter("投票区コード")))
                            Case LabelItem.選挙区名
                                strName = MstConstituency.GetConstituencyNameFromPolls(datElection.KindCode, GetString(datVoter("投票区コード")))
                            Case LabelItem.半角空白
                                strName = " "
                            Case LabelItem.発行日付
                                strName = AppGlobal.Format.ToJP(NowDateTime, "gy.M.d", EraNameTextKind.UPPER)
                            Case LabelItem.投票方法
                                If datVoteChk.Length > 0 Then
                                    strName = (GetString(datVoteChk(0).Item("投票方法T"))).Trim
                                End If
                            ' 人数カウンタ produces no text here, so it leaves its line unchanged.
                            Case LabelItem.人数カウンタ
                            Case LabelItem.請求方法
                                If datVoteChk.Length > 0 Then
                                    strName = (GetString(datVoteChk(0).Item("不在請求方法T"))).Trim
                                End If
                            Case LabelItem.投票所名称
                                strName = MstConstituency.GetPollsPlaceName(GetString(datVoter("投票区コード")))
                        End Select

                        If strName.Length > 0 Then
                            ' An appended item fills the line by itself when the main item gave
                            ' nothing. For example, main 漢字氏名 with appended 生年月日 prints the name,
                            ' a space and the date.
                            If intNameKind = 1 And strResult(intPointer).Length > 0 Then
                                strResult(intPointer) &= " " & strName
                            Else
                                strResult(intPointer) = strName
                            End If
                        End If

                    Catch excCatch As Exception
                        ShowErrorBox(AppGlobal.User, "ラベル印刷用の情報設定中にエラーが発生しました。", excCatch)
                        bolSuccess = False
                    End Try
                    ' A failure stops this line at once, and the check in the outer loop then ends
                    ' the whole label.
                    If bolSuccess = False Then
                        Exit For
                    End If
                Next

            End If

            If bolSuccess = False Then
                Exit For
            End If
        Next

        ' Every empty line becomes a single space, so a successful label always has
        ' PRINT_LINE_COUNT non-empty lines.
        If bolSuccess Then
            For intPointer = 0 To strResult.Length - 1
                If strResult(intPointer) Is Nothing Then
                    strResult(intPointer) = " "

                ElseIf strResult(intPointer).Length < 1 Then
                    strResult(intPointer) = " "
                End If
            Next
        End If

        If bolSuccess = False Then
            strResult = Nothing
        End If

        Return strResult
    End Function

    '*************************************************************************************
    '処理概要：バーコード用データ取得処理
    '              
    '返り値　：バーコードテキスト
    '*************************************************************************************
    Private Function getBarcodeText(ByRef datVoter As DataRow, ByVal intElectionID As Integer) As String

        ' Builds the barcode text. With IrregularBarcode, the voter's stored バーコード value is used
        ' when it is not empty; otherwise the enabled barcode items are joined in order, each
        ' needing exactly the length of its Mstバーコード書式 entry. The election ID, prefix and suffix
        ' are then added in either case. Returns an empty string for a missing row, a part of the
        ' wrong length or any exception, and getPrintLabelLine treats an empty result as failure.
        If datVoter Is Nothing Then
            Return String.Empty
        End If

        Dim strBarcode As String = String.Empty
        Dim bolUseElectionID As Boolean
        Dim intCount As Integer
        Dim strResult As String
        Dim lngResult As Long
        Dim intResult1, intResult2 As Integer

        Try
            If IrregularBarcode Then
                strBarcode = GetString(datVoter("バーコード"))
            End If

            If strBarcode.Length < 1 Then

                For intCount = 0 To Mstバーコード項目.Length - 1
                    strResult = Nothing
                    If Mstバーコード項目使用可否(intCount) Then

                        lngResult = Long.MinValue

                        Select Case Mstバーコード項目(intCount)
                            Case BarcodeItemKind.投票区コード
                                ' The polling district code is only left-padded with zeros: with a
                                ' format of length 3, "7" becomes "007", while "1234" stays four
                                ' characters and fails the length check below.
                                strResult = GetString(datVoter("投票区コード")).Trim.PadLeft(Mstバーコード書式(intCount).Length, "0"c)
                            Case BarcodeItemKind.簿冊番号
                                strResult = AppGlobal.Format.ToStringNumber(GetInteger(datVoter("簿冊番号")), Mstバーコード書式(intCount))
                            Case BarcodeItemKind.頁番号
                                strResult = AppGlobal.Format.ToStringNumber(GetInteger(datVoter("頁番号")), Mstバーコード書式(intCount))
                            Case BarcodeItemKind.行番号
                                strResult = AppGlobal.Format.ToStringNumber(GetInteger(datVoter("行番号")), Mstバーコード書式(intCount))
                            Case BarcodeItemKind.性別コード
                                strResult = AppGlobal.Format.ToStringNumber(GetInteger(datVoter("性別")), Mstバーコード書式(intCount))
                            Case BarcodeItemKind.執行日ID
                                strResult = AppGlobal.Format.ToStringNumber(GetInteger(datVoter("執行日ID")), Mstバーコード書式(intCount))
                            Case BarcodeItemKind.個人番号
                                strResult = AppGlobal.Format.ToStringNumber(GetLong(datVoter("個人番号")), Mstバーコード書式(intCount))
                            Case BarcodeItemKind.名簿区分
                                intResult1 = GetInteger(datVoter("名簿区分"))
                                ' 名簿区分 maps to the text of the matching Mstバーコード名簿区分 entry. With
                                ' no match, strResult stays Nothing and this part is left out with
                                ' no error.
                                For intResult2 = 0 To Mstバーコード名簿区分.Length - 1
                                    If intResult1 = Mstバーコード名簿区分(intResult2).Code Then
                                        strResult = Mstバーコード名簿区分(intResult2).Text
                                        Exit For
                                    End If
                                Next
                            Case Else
                        End Select
                    End If

                    If Not strResult Is Nothing Then
                        ' Each part must have exactly its format's length. On a mismatch, an error
                        ' box names the item and the value, and the whole barcode is abandoned.
                        If strResult.Length <> Mstバーコード書式(intCount).Length Then
                            ShowErrorBox(AppGlobal.User, "バーコードに変換できない値が設定されています。" & _
                                                         "↓次の値は指定された範囲に桁数を整えることができません。" & _
                                                         "↓" & _
                                                         Mstバーコード項目(intCount).ToString & "(" & strResult & ")")

                            strResult = Nothing
                            strBarcode = String.Empty
                            Return strBarcode
                        End If
                        strBarcode &= strResult
                    End If

                Next
            End If

            ' Decides whether the election ID is appended: never, always, or under ABSENCEUSE only
            ' on 不在 and 不在交付 forms.
            Select Case AppGlobal.System.BarcodeUseElectionID
                Case UseIDKind.NONE
                    bolUseElectionID = False
                Case UseIDKind.ALWAYS
                    bolUseElectionID = True
                Case UseIDKind.ABSENCEUSE
                    Select Case FORM_ACCEPT_KIND
                        Case FormBasisAcceptBase.AcceptKind.不在, FormBasisAcceptBase.AcceptKind.不在交付
                            bolUseElectionID = True
                    End Select

                Case Else
                    bolUseElectionID = False
            End Select

            If bolUseElectionID Then

                'ID対象
                If intElectionID < 0 Then
                    ' Negative IDs print as 0; intElectionID is ByVal, so the caller's value does
                    ' not change.
                    intElectionID = 0
                End If

                strBarcode &= AppGlobal.Format.ToStringNumber(intElectionID, BARCODE_ELECTION_ID_FORMAT)
            End If

            ' The configured prefix and suffix wrap the whole text, including a stored irregular
            ' barcode and the appended election ID.
            If AppGlobal.System.BarcodeCharBefore.Length > 0 Then
                strBarcode = AppGlobal.System.BarcodeCharBefore & strBarcode
            End If
            If AppGlobal.System.BarcodeCharAfter.Length > 0 Then
                strBarcode &= AppGlobal.System.BarcodeCharAfter
            End If

        Catch excCatch As Exception
            ShowErrorBox(AppGlobal.User, "バーコードの情報取得中にエラーが発生しました。", excCatch)
            strBarcode = String.Empty
        End Try

        Return strBarcode

    End Function

    '*************************************************************************************
    '処理概要：名簿番号テキスト取得処理
    '返り値　：名簿番号（投票区コード-簿冊番号-頁番号-行番号 → [投票区コード]-[簿冊番号]-[頁番号]-[行番号]）
    '*************************************************************************************
    Protected Function getListNumberText(ByRef datVoter As DataRow) As String

        ' Joins the polling district code, 簿冊番号, 頁番号 and 行番号 with hyphens. Each part is included
        ' only when its AppGlobal.System.AcceptText setting is not Nothing, and no stray hyphen
        ' appears when leading parts are missing. The district code is padded to PlacePollsCode
        ' digits, and the others to the length of their barcode format, or not at all without one.
        ' Widths 3, 2, 3 and 2 turn 12, 3, 5 and 7 into 012-03-005-07. Any exception shows an
        ' error box and returns an empty string.
        If datVoter Is Nothing Then
            Return String.Empty
        End If

        Dim bolSuccess As Boolean = True
        Dim strResult As String = String.Empty
        Dim bolPrevSeparate As Boolean = False

        Dim intBNumberLen As Integer
        Dim strBNumber As String
        Dim intPNumberLen As Integer
        Dim strPNumber As String
        Dim intLNumberLen As Integer
        Dim strLNumber As String
        Dim intCount As Integer

        Try

            If AppGlobal.System.AcceptTextVote IsNot Nothing Then

                '投票区コード取得
                strResult = GetString(datVoter("投票区コード")).Trim.PadLeft(AppGlobal.System.PlacePollsCode, "0"c)
                bolPrevSeparate = True

            End If

            If AppGlobal.System.AcceptTextBook IsNot Nothing Then

                '簿冊番号取得

                intBNumberLen = 0
                ' Only the first 簿冊番号 entry among the barcode items sets the width; the same rule
                ' applies below for 頁番号 and 行番号.
                For intCount = 0 To Mstバーコード書式.Length - 1
                    If Mstバーコード項目(intCount) = BarcodeItemKind.簿冊番号 Then
                        intBNumberLen = Mstバーコード書式(intCount).Length
                        Exit For
                    End If
                Next
                strBNumber = GetString(datVoter("簿冊番号")).Trim.PadLeft(intBNumberLen, "0"c)

                If bolPrevSeparate Then
                    strResult &= "-" & strBNumber
                Else
                    strResult = strBNumber
                End If
                bolPrevSeparate = True

            End If

            If AppGlobal.System.AcceptTextPage IsNot Nothing Then

                '頁番号取得

                intPNumberLen = 0
                For intCount = 0 To Mstバーコード書式.Length - 1
                    If Mstバーコード項目(intCount) = BarcodeItemKind.頁番号 Then
                        intPNumberLen = Mstバーコード書式(intCount).Length
                        Exit For
                    End If
                Next
                strPNumber = GetString(datVoter("頁番号")).Trim.PadLeft(intPNumberLen, "0"c)

                If bolPrevSeparate Then
                    strResult &= "-" & strPNumber
                Else
                    strResult = strPNumber
                End If
                bolPrevSeparate = True

            End If

            If AppGlobal.System.AcceptTextLine IsNot Nothing Then

                '行番号取得

                intLNumberLen = 0
                For intCount = 0 To Mstバーコード書式.Length - 1
                    If Mstバーコード項目(intCount) = BarcodeItemKind.行番号 Then
                        intLNumberLen = Mstバーコード書式(intCount).Length
                        Exit For
                    End If
                Next
                strLNumber = GetString(datVoter("行番号")).Trim.PadLeft(intLNumberLen, "0"c)

                If bolPrevSeparate Then
                    strResult &= "-" & strLNumber
                Else
                    strResult = strLNumber
                End If
                bolPrevSeparate = True

            End If


        Catch excCatch As Exception
            ShowErrorBox(AppGlobal.User, "名簿番号の情報取得中にエラーが発生しました。", excCatch)
            bolSuccess = False
        End Try

        If bolSuccess Then
            Return strResult
        End If

        Return String.Empty

    End Function

End Class
