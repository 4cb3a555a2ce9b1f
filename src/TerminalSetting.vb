''' <summary>
''' 端末設定（AppGlobal.Terminal）
''' One set per computer, kept in 汎用マスタ rows with ID 'WKU11' (early-voting mode) or 'WKU21'
''' (election-day mode) and [設定端末] = the computer name in upper case, one row per item
''' ([CodeI] → [DataI] / [DataS]). Assigning a property marks it for saving; SaveSetting writes
''' only marked values.
''' </summary>
Public Class TerminalSetting

    ''' <summary>
    ''' Starts as this machine's name, but GetSetting replaces it with whatever terminal it loaded.
    ''' The one-argument SaveSetting writes under this name, so after loading another terminal the
    ''' saves go to that terminal and not to this machine.
    ''' </summary>
    Private mComputerName As String
    ''' <summary>
    ''' Stays False until GetSetting runs, and becomes True only when the store's Load reports at
    ''' least one row found for the terminal.
    ''' </summary>
    Private mInitialized As Boolean = False
    ''' <summary>
    ''' Holds every setting item. The properties below read and write through it by the item's name
    ''' string, so each name used there must match an entry built in the constructor.
    ''' </summary>
    Private mStore As SettingStore

    Public Sub New()
        ' Taken as is, with no upper-casing here; GetSetting overwrites it with the name it was
        ' given.
        mComputerName = SystemInformation.ComputerName

        ' Computed once, and every item below carries the same master ID; GetSetting calls
        ' terminalID() again for the load and gets the same value, since it depends only on a
        ' resource.
        Dim strID As String = terminalID()
        ' Each entry gives the item name, master ID, its [CodeI] number, value type and default.
        ' The array is not in code order: CheckSetting uses code 4 but comes last. Codes 7 to 10
        ' and 18 to 20 are not used here.
        mStore = New SettingStore(New SettingStore.Item() { _
            New SettingStore.Item("PollsCode", strID, 1, GetType(String), String.Empty), _
            New SettingStore.Item("AcceptPlaceCode", strID, 2, GetType(String), String.Empty), _
            New SettingStore.Item("ModeKind", strID, 3, GetType(TerminalModeKind), TerminalModeKind.SERVER), _
            New SettingStore.Item("PrinterName", strID, 5, GetType(String), String.Empty), _
            New SettingStore.Item("LabelPrinterName", strID, 6, GetType(String), String.Empty), _
            New SettingStore.Item("PrintLabelBefore", strID, 11, GetType(Boolean), False), _
            New SettingStore.Item("PrintOathLabelBefore", strID, 12, GetType(OathLabelKind), OathLabelKind.NONE), _
            New SettingStore.Item("PrintOathLabelRepresentBefore", strID, 13, GetType(String), String.Empty), _
            New SettingStore.Item("LabelLayoutBefore", strID, 14, GetType(String), String.Empty), _
            New SettingStore.Item("CheckListBefore", strID, 15, GetType(Boolean), False), _
            New SettingStore.Item("AcceptVoteBefore", strID, 16, GetType(Boolean), True), _
            New SettingStore.Item("AcceptRestrictBefore", strID, 17, GetType(Integer), Integer.MinValue), _
            New SettingStore.Item("PrintLabelAbsent", strID, 21, GetType(Boolean), False), _
            New SettingStore.Item("PrintOathLabelAbsent", strID, 22, GetType(Integer), 0), _
            New SettingStore.Item("PrintOathLabelRepresentName", strID, 23, GetType(String), String.Empty), _
            New SettingStore.Item("PrintLabelAbsentS", strID, 24, GetType(Boolean), False), _
            New SettingStore.Item("PrintOathLabelAbsentS", strID, 25, GetType(Integer), 0), _
            New SettingStore.Item("PrintOathLabelRepresentNameS", strID, 26, GetType(String), String.Empty), _
            New SettingStore.Item("LabelLayoutAbsent", strID, 27, GetType(String), String.Empty), _
            New SettingStore.Item("CheckSetting", strID, 4, GetType(CheckSettingKind), CheckSettingKind.FORCE) _
        })
    End Sub

    ''' <summary>端末設定の汎用マスタ ID（期日前の方式 "WKU11"、当日の方式 "WKU21"）</summary>
    Private Shared Function terminalID() As String
        ' Defaults to election-day mode.
        Dim bolSystemBefore As Boolean = False
        ' TryParse accepts only "True" or "False" (case-insensitive). Any other resource text
        ' falls into this branch and keeps the value False.
        If Boolean.TryParse(My.Resources.SystemBefore, bolSystemBefore) = False Then
            bolSystemBefore = False
        End If
        ' Example: a resource of "True" gives "WKU" & "1" & "1" = "WKU11"; "False" or unparsable
        ' text gives "WKU21".
        Return "WKU" & If(bolSystemBefore, "1", "2") & "1"
    End Function

#Region "状態"
    ''' <summary>この設定の端末（コンピューター名）</summary>
    Public ReadOnly Property ComputerName() As String
        Get
            ' Reports the terminal most recently loaded by GetSetting, which need not be the
            ' computer running the program.
            Return mComputerName
        End Get
    End Property

    ''' <summary>この端末の設定がデータベースに保存されていたか</summary>
    Public ReadOnly Property Initialzed() As Boolean
        Get
            ' Reflects only the most recent GetSetting; calling it again for another terminal can
            ' turn this back to False.
            Return mInitialized
        End Get
    End Property

    ''' <summary>接続できないときにデータベース接続の設定を求めるか（設定を読めていない端末は毎回求める）</summary>
    Public ReadOnly Property CheckSetting() As CheckSettingKind
        Get
            ' After ResetValues with no stored row for code 4, this returns the default FORCE.
            Return CType(mStore.GetValue("CheckSetting"), CheckSettingKind)
        End Get
    End Property
#End Region

#Region "取得・保存"
    ''' <summary>このコンピューターの設定を取得する</summary>
    Public Sub GetSetting(ByVal db As Database)
        ' Always reloads as the current machine, undoing an earlier switch to another terminal
        ' name.
        GetSetting(db, SystemInformation.ComputerName)
    End Sub

    ''' <summary>
    ''' 指定した端末の設定を取得する。以後この端末として動作する。保存されていない項目は既定値。
    ''' </summary>
    Public Sub GetSetting(ByVal db As Database, ByVal strComputerName As String)
        ' Returns every item to its default first, so items missing from the database do not keep
        ' values from a previously loaded terminal.
        mStore.ResetValues()
        ' A count of zero, such as for a terminal never saved, leaves mInitialized False while all
        ' values stay at their defaults.
        mInitialized = (mStore.Load(db, New String() {terminalID()}, strComputerName) > 0)
        ' Clearing the marks after the load means the next SaveSetting writes only values assigned
        ' after this call.
        mStore.ResetChanged()
        ' Set last, so if Load throws, the previous name stays in place even though the values
        ' were already reset.
        mComputerName = strComputerName
    End Sub

    ''' <summary>この端末の設定された項目を保存する</summary>
    Public Sub SaveSetting(ByVal db As Database, ByVal usr As UserAccount)
        ' Saves under the terminal last loaded (or the machine name if GetSetting was never
        ' called).
        SaveSetting(db, mComputerName, usr)
    End Sub

    ''' <summary>指定した端末の設定として、設定された項目を保存する</summary>
    Public Sub SaveSetting(ByVal db As Database, ByVal strComputerName As String, ByVal usr As UserAccount)
        ' Writes the marked items under strComputerName without changing mComputerName. This
        ' method clears no marks itself, so a later save still sees them unless ResetSaveSetting
        ' is called.
        mStore.Save(db, usr, strComputerName)
    End Sub

    ''' <summary>保存対象の印をすべて外す</summary>
    Public Sub ResetSaveSetting()
        ' Drops the pending marks only; nothing is written and no value is reset here.
        mStore.ResetChanged()
    End Sub
#End Region

#Region "設定値"
    ''' <summary>当日投票を受付する投票所（投票区コード）</summary>
    Public Property PollsCode() As String
        Get
            ' DirectCast needs the stored object to be a String, which matches the type and the
            ' String.Empty default given for this item.
            Return DirectCast(mStore.GetValue("PollsCode"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PollsCode", value)
        End Set
    End Property

    ''' <summary>期日前・不在者投票を受付する投票所（受付場所コード）</summary>
    Public Property AcceptPlaceCode() As String
        Get
            Return DirectCast(mStore.GetValue("AcceptPlaceCode"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("AcceptPlaceCode", value)
        End Set
    End Property

    ''' <summary>端末の動作方式</summary>
    Public Property ModeKind() As TerminalModeKind
        Get
            ' Returns SERVER when nothing was stored for code 3.
            Return CType(mStore.GetValue("ModeKind"), TerminalModeKind)
        End Get
        Set(ByVal value As TerminalModeKind)
            mStore.SetValue("ModeKind", value)
        End Set
    End Property

    ''' <summary>通常の印刷に使用するプリンター（空は Windows の通常使うプリンタ）</summary>
    Public Property PrinterName() As String
        Get
            ' An empty string, which is also the default, means the Windows default printer.
            Return DirectCast(mStore.GetValue("PrinterName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PrinterName", value)
        End Set
    End Property

    ''' <summary>ラベルの印刷に使用するプリンター（空は Windows の通常使うプリンタ）</summary>
    Public Property LabelPrinterName() As String
        Get
            ' Same empty-string rule as PrinterName, but stored separately under code 6.
            Return DirectCast(mStore.GetValue("LabelPrinterName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("LabelPrinterName", value)
        End Set
    End Property

    ''' <summary>期日前投票受付時にラベルを印刷する</summary>
    Public Property PrintLabelBefore() As Boolean
        Get
            ' CBool converts whatever object the store holds for code 11; the default is False.
            Return CBool(mStore.GetValue("PrintLabelBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("PrintLabelBefore", value)
        End Set
    End Property

    ''' <summary>期日前投票受付時の宣誓書等のラベルの発行方法</summary>
    Public Property PrintOathLabelBefore() As OathLabelKind
        Get
            ' Kept as OathLabelKind with default NONE, unlike the absentee variants below, which
            ' are plain Integers.
            Return CType(mStore.GetValue("PrintOathLabelBefore"), OathLabelKind)
        End Get
        Set(ByVal value As OathLabelKind)
            mStore.SetValue("PrintOathLabelBefore", value)
        End Set
    End Property

    ''' <summary>期日前投票時代表発行の場合に印刷する選挙の名称</summary>
    Public Property PrintOathLabelRepresentBefore() As String
        Get
            ' Used when the oath label is issued in representative form; empty by default.
            Return DirectCast(mStore.GetValue("PrintOathLabelRepresentBefore"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PrintOathLabelRepresentBefore", value)
        End Set
    End Property

    ''' <summary>期日前投票受付時に使用するラベルのレイアウト</summary>
    Public Property LabelLayoutBefore() As String
        Get
            Return DirectCast(mStore.GetValue("LabelLayoutBefore"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("LabelLayoutBefore", value)
        End Set
    End Property

    ''' <summary>期日前投票で名簿対照を行う</summary>
    Public Property CheckListBefore() As Boolean
        Get
            ' Default is False, so name-list checking in early voting is off until set.
            Return CBool(mStore.GetValue("CheckListBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("CheckListBefore", value)
        End Set
    End Property

    ''' <summary>期日前投票で投票受付を行う</summary>
    Public Property AcceptVoteBefore() As Boolean
        Get
            ' This is the only Boolean item whose default is True.
            Return CBool(mStore.GetValue("AcceptVoteBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptVoteBefore", value)
        End Set
    End Property

    ''' <summary>受付できる選挙（選挙ID、Integer.MinValue は制限しない）</summary>
    Public Property AcceptRestrictBefore() As Integer
        Get
            ' Integer.MinValue, the default, stands for no restriction; any other value is taken
            ' as an election ID.
            Return CInt(mStore.GetValue("AcceptRestrictBefore"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("AcceptRestrictBefore", value)
        End Set
    End Property

    ''' <summary>不在者投票交付受付時にラベルを印刷する</summary>
    Public Property PrintLabelAbsent() As Boolean
        Get
            Return CBool(mStore.GetValue("PrintLabelAbsent"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("PrintLabelAbsent", value)
        End Set
    End Property

    ''' <summary>不在者投票交付受付時の宣誓書ラベルの発行方法</summary>
    Public Property PrintOathLabelAbsent() As Integer
        Get
            ' Stored and returned as Integer with default 0, not as OathLabelKind like the
            ' early-voting setting.
            Return CInt(mStore.GetValue("PrintOathLabelAbsent"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PrintOathLabelAbsent", value)
        End Set
    End Property

    ''' <summary>不在者投票交付時代表発行の場合に表示する選挙名</summary>
    Public Property PrintOathLabelRepresentName() As String
        Get
            Return DirectCast(mStore.GetValue("PrintOathLabelRepresentName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PrintOathLabelRepresentName", value)
        End Set
    End Property

    ''' <summary>不在者投票交付受付時にラベルを印刷する（施設一括）</summary>
    Public Property PrintLabelAbsentS() As Boolean
        Get
            ' The facility-batch variants use codes 24 to 26, separate from the individual
            ' absentee codes 21 to 23, so the two can be set independently.
            Return CBool(mStore.GetValue("PrintLabelAbsentS"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("PrintLabelAbsentS", value)
        End Set
    End Property

    ''' <summary>不在者投票交付受付時の宣誓書ラベルの発行方法（施設一括）</summary>
    Public Property PrintOathLabelAbsentS() As Integer
        Get
            ' Integer with default 0, matching PrintOathLabelAbsent but kept under its own code
            ' 25.
            Return CInt(mStore.GetValue("PrintOathLabelAbsentS"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PrintOathLabelAbsentS", value)
        End Set
    End Property

    ''' <summary>不在者投票交付時代表発行の場合に表示する選挙名（施設一括）</summary>
    Public Property PrintOathLabelRepresentNameS() As String
        Get
            Return DirectCast(mStore.GetValue("PrintOathLabelRepresentNameS"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PrintOathLabelRepresentNameS", value)
        End Set
    End Property

    ''' <summary>不在者交付受付時に使用するラベルのレイアウト</summary>
    Public Property LabelLayoutAbsent() As String
        Get
            ' Code 27; empty by default, like LabelLayoutBefore.
            Return DirectCast(mStore.GetValue("LabelLayoutAbsent"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("LabelLayoutAbsent", value)
        End Set
    End Property

#End Region

End Class
