Imports System.IO

''' <summary>
''' システム設定（AppGlobal.System）
''' The values live in the database: 汎用マスタ ID 'WKU00' holds the basic settings shared by both
''' voting modes, 'WKU10' / 'WKU20' the system behaviour of the early-voting (期日前) / election-day
''' (当日) mode, and 'WKZ10' / 'WKZ20' the acceptance-screen settings ('WKZ11' / 'WKZ21' per
''' terminal when AcceptUnitAction is on). Values that other code reads straight from SENCOM stay
''' there: the code lengths in 目次マスタ (c_id '00', c_ad), the municipality code (c_id '18',
''' c_wk) and the acceptance-screen captions of the barcode items (c_id '80', c_key '2', c_skey =
''' item code, c_data). The voting mode itself comes from the resource SystemBefore, as in 詳細設定.
''' Assigning a property marks it for saving; the Save methods write only marked values, so a new
''' instance filled from a screen leaves the values it did not touch as they are stored.
''' </summary>
Public Class SystemSetting

    ''' <summary>基本設定の汎用マスタ ID</summary>
    Private Const ID_BASE As String = "WKU00"

    ''' <summary>
    ''' Set once in the constructor and not changed afterwards, so the mode-dependent 汎用マスタ IDs
    ''' chosen at construction stay consistent with it.
    ''' </summary>
    Private mSystemBefore As Boolean = False
    ''' <summary>
    ''' Becomes True only when GetSetting has run to its end.
    ''' </summary>
    Private mInitialized As Boolean = False
    ''' <summary>
    ''' Cached result of refreshFullPath; it changes only when the constructor, GetSetting or
    ''' RefreshSetting runs that method.
    ''' </summary>
    Private mErrorLogDirFullPath As String = String.Empty
    ''' <summary>
    ''' Holds every setting value; the properties below only read values from it and mark assigned
    ''' values.
    ''' </summary>
    Private mStore As SettingStore

    Public Sub New()
        '期日前投票の方式か否か（リソースの設定）
        If Boolean.TryParse(My.Resources.SystemBefore, mSystemBefore) = False Then
            ' TryParse already yields False on failure; this assignment makes the fallback
            ' explicit, so an unreadable resource selects the False (当日) mode.
            mSystemBefore = False
        End If

        ' Example: with mSystemBefore True this is "WKU10", otherwise "WKU20"; the item IDs built
        ' from it are fixed for the life of the instance.
        Dim strSystemID As String = "WKU" & modeDigit() & "0"
        ' Gives "WKZ10" or "WKZ20" in the same way; the per-terminal ID is not used in the item
        ' list and only comes in through the save map.
        Dim strAcceptID As String = acceptID()
        ' Each Name must be unique and must match the strings used by the properties, the save
        ' methods and ACCEPT_NAMES. Items given an ID and a code live in 汎用マスタ; items given a
        ' c_id, c_key, c_skey and a column live in SENCOM, and those with c_skey Nothing take the
        ' first row for their key. ErrorLogDirPath defaults to the program's log folder in the 期日前
        ' mode and to "0" otherwise.
        mStore = New SettingStore(New SettingStore.Item() { _
            New SettingStore.Item("PrefectureName", ID_BASE, 1, GetType(String), String.Empty), _
            New SettingStore.Item("PrefectureCode", ID_BASE, 2, GetType(String), String.Empty), _
            New SettingStore.Item("LocalName", ID_BASE, 3, GetType(String), String.Empty), _
            New SettingStore.Item("LocalCode", "18", "1", Nothing, "c_wk", GetType(String), String.Empty), _
            New SettingStore.Item("ChairpersonName", ID_BASE, 5, GetType(String), String.Empty), _
            New SettingStore.Item("ChiefName", ID_BASE, 6, GetType(String), String.Empty), _
            New SettingStore.Item("FontName", ID_BASE, 7, GetType(String), String.Empty), _
            New SettingStore.Item("PlacePersonNumber", ID_BASE, 8, GetType(Integer), 10), _
            New SettingStore.Item("PlaceFamilyCode", ID_BASE, 9, GetType(Integer), 10), _
            New SettingStore.Item("PlaceRelationCode", "00", "A1", Nothing, "c_ad", GetType(Integer), 2), _
            New SettingStore.Item("PlacePollsCode", "00", "02", Nothing, "c_ad", GetType(Integer), 3), _
            New SettingStore.Item("CodeLenAccept", ID_BASE, 12, GetType(Integer), 3), _
            New SettingStore.Item("CodeLenConstituency", ID_BASE, 13, GetType(Integer), 3), _
            New SettingStore.Item("CodeLenCounting", ID_BASE, 14, GetType(Integer), 3), _
            New SettingStore.Item("PlaceHomeCode1", "00", "07", Nothing, "c_ad", GetType(Integer), 2), _
            New SettingStore.Item("PlaceHomeCode2", ID_BASE, 16, GetType(Integer), 3), _
            New SettingStore.Item("PlaceAddCodeTown", "00", "A5", Nothing, "c_ad", GetType(Integer), 5), _
            New SettingStore.Item("PlaceAddCodeNum1", ID_BASE, 18, GetType(Integer), 0), _
            New SettingStore.Item("PlaceAddCodeNum2", ID_BASE, 19, GetType(Integer), 0), _
            New SettingStore.Item("PlaceAddCodeNum3", ID_BASE, 20, GetType(Integer), 0), _
            New SettingStore.Item("SystemData", ID_BASE, 30, GetType(SystemDataKind), SystemDataKind.一般), _
            New SettingStore.Item("WayOfNoElection", ID_BASE, 31, GetType(WayOfNoElectionKind), WayOfNoElectionKind.COUNTING), _
            New SettingStore.Item("ReplacePenalty", strSystemID, 1, GetType(Boolean), False), _
            New SettingStore.Item("ReplacePenaltyText", strSystemID, 2, GetType(String), String.Empty), _
            New SettingStore.Item("DefaultVoteCode", strSystemID, 3, GetType(String), Nothing), _
            New SettingStore.Item("BarcodeUseElectionID", strSystemID, 4, GetType(UseIDKind), UseIDKind.NONE), _
            New SettingStore.Item("BarcodeCharBefore", strSystemID, 5, GetType(String), String.Empty), _
            New SettingStore.Item("BarcodeCharAfter", strSystemID, 6, GetType(String), String.Empty), _
            New SettingStore.Item("LoginPasswordOmit", strSystemID, 7, GetType(Boolean), False), _
            New SettingStore.Item("SingleSignOn", strSystemID, 8, GetType(Boolean), False), _
            New SettingStore.Item("SingleSignOnID", strSystemID, 9, GetType(String), String.Empty), _
            New SettingStore.Item("AcceptLevelDoReject", strSystemID, 10, GetType(Integer), UserAccount.LEVEL_ADMINISTRATOR), _
            New SettingStore.Item("AcceptAutoPrintTicket", strSystemID, 11, GetType(Boolean), False), _
            New SettingStore.Item("CustomCodeUse", strSystemID, 12, GetType(Boolean), False), _
            New SettingStore.Item("CustomCode", strSystemID, 13, GetType(String), String.Empty), _
            New SettingStore.Item("AcceptReissueAndVote", strSystemID, 14, GetType(Boolean), False), _
            New SettingStore.Item("TransAddVoter", strSystemID, 15, GetType(Boolean), False), _
            New SettingStore.Item("PluralWard", strSystemID, 16, GetType(Boolean), False), _
            New SettingStore.Item("CounterUseBefore", strSystemID, 17, GetType(Boolean), False), _
            New SettingStore.Item("CounterUseAbsent", strSystemID, 18, GetType(Boolean), False), _
            New SettingStore.Item("ErasedCanVote", strSystemID, 19, GetType(Boolean), False), _
            New SettingStore.Item("TransPrefAddVoter", strSystemID, 20, GetType(TransPrefAddVoterKind), TransPrefAddVoterKind.VOTED_ADD), _
            New SettingStore.Item("AcceptAbsentDifferentAttr", strSystemID, 21, GetType(Boolean), False), _
            New SettingStore.Item("ErrorLogDirPath", strSystemID, 22, GetType(String), If(mSystemBefore, My.Application.Info.DirectoryPath & "\log", "0")), _
            New SettingStore.Item("ForMnthErsn", strSystemID, 23, GetType(Boolean), False), _
            New SettingStore.Item("PrtDateFormat", strSystemID, 24, GetType(String), "gyy.MM.dd"), _
            New SettingStore.Item("PrtDateFormatS", strSystemID, 25, GetType(String), "MM.dd"), _
            New SettingStore.Item("Revision", strSystemID, 26, GetType(Boolean), False), _
            New SettingStore.Item("RelationSystemCode", strSystemID, 27, GetType(Integer), 2), _
            New SettingStore.Item("RelationHostCode", strSystemID, 28, GetType(Integer), 2), _
            New SettingStore.Item("InvalidProcess", strSystemID, 29, GetType(Boolean), False), _
            New SettingStore.Item("UseExcelReport", strSystemID, 30, GetType(Boolean), False), _
            New SettingStore.Item("XLSPrevToSave", strSystemID, 31, GetType(Boolean), False), _
            New SettingStore.Item("AcceptDateNoCheck", strSystemID, 40, GetType(Boolean), False), _
            New SettingStore.Item("BarLabelRptName", strSystemID, 41, GetType(String), String.Empty), _
            New SettingStore.Item("DivideDefaultAll", strSystemID, 101, GetType(Boolean), False), _
            New SettingStore.Item("DivideDefaultName1", strSystemID, 102, GetType(String), String.Empty), _
            New SettingStore.Item("AcceptPrintSendLabel", strSystemID, 103, GetType(Boolean), False), _
            New SettingStore.Item("AcceptPrintAddressLabel", strSystemID, 104, GetType(Boolean), False), _
            New SettingStore.Item("AcceptPrintCertificateHome", strSystemID, 105, GetType(Boolean), False), _
            New SettingStore.Item("AcceptPrintSendStay", strSystemID, 106, GetType(Boolean), False), _
            New SettingStore.Item("AcceptPrintSendInstitution", strSystemID, 107, GetType(Boolean), False), _
            New SettingStore.Item("AcceptPrintSendPost", strSystemID, 108, GetType(Boolean), False), _
            New SettingStore.Item("AcceptReasonEnterAction", strSystemID, 109, GetType(Boolean), False), _
            New SettingStore.Item("AcceptUseCountPrint", strSystemID, 110, GetType(Boolean), False), _
            New SettingStore.Item("DisregardAfterExecution", strSystemID, 111, GetType(Boolean), False), _
            New SettingStore.Item("UseReportReasonTotal", strSystemID, 112, GetType(Boolean), False), _
            New SettingStore.Item("SubtractCountRetuen", strSystemID, 113, GetType(Boolean), False), _
            New SettingStore.Item("UseAnotherPaperRptVote", strSystemID, 114, GetType(Integer), 0), _
            New SettingStore.Item("UseQualifiedRptVote", strSystemID, 115, GetType(Boolean), False), _
            New SettingStore.Item("EnforceInstiTrans", strSystemID, 116, GetType(Boolean), False), _
            New SettingStore.Item("EtosCooperation", strSystemID, 118, GetType(Boolean), False), _
            New SettingStore.Item("AcceptHomeReadBarcode", strSystemID, 119, GetType(Boolean), False), _
            New SettingStore.Item("DivRequestVersion", strSystemID, 120, GetType(String), "V6"), _
            New SettingStore.Item("SumVoterAddBefore", strSystemID, 201, GetType(Boolean), False), _
            New SettingStore.Item("SumVoterAddAbsent", strSystemID, 202, GetType(Boolean), False), _
            New SettingStore.Item("ReactivationCount", strSystemID, 203, GetType(Integer), 0), _
            New SettingStore.Item("RateShow", strSystemID, 204, GetType(RateShowKind), RateShowKind.EXCLUSION), _
            New SettingStore.Item("ReplaceRetuen", strSystemID, 205, GetType(Boolean), False), _
            New SettingStore.Item("ReplaceRetuenText", strSystemID, 206, GetType(String), String.Empty), _
            New SettingStore.Item("UseReportTempVote", strSystemID, 207, GetType(Boolean), False), _
            New SettingStore.Item("UseReportRevised", strSystemID, 208, GetType(Boolean), False), _
            New SettingStore.Item("AcceptClear", strAcceptID, 100, GetType(AcceptClearKind), AcceptClearKind.KANA), _
            New SettingStore.Item("AcceptSearchMax", strAcceptID, 101, GetType(Integer), 100), _
            New SettingStore.Item("AcceptKanaText", strAcceptID, 102, GetType(AcceptKanaTextKind), AcceptKanaTextKind.KANAHALF), _
            New SettingStore.Item("AcceptNeedDeputy", strAcceptID, 103, GetType(Boolean), False), _
            New SettingStore.Item("AcceptNeedWitness", strAcceptID, 104, GetType(Boolean), False), _
            New SettingStore.Item("AcceptHistoryCount", strAcceptID, 105, GetType(Integer), 0), _
            New SettingStore.Item("AcceptSoundKind", strAcceptID, 106, GetType(SoundKind), SoundKind.NONE), _
            New SettingStore.Item("AcceptSoundPath", strAcceptID, 107, GetType(String), String.Empty), _
            New SettingStore.Item("AcceptLevelDayChange", strAcceptID, 108, GetType(Integer), UserAccount.LEVEL_ADMINISTRATOR), _
            New SettingStore.Item("AcceptClearAttention", strAcceptID, 109, GetType(Boolean), False), _
            New SettingStore.Item("AcceptShowMessage", strAcceptID, 110, GetType(Boolean), False), _
            New SettingStore.Item("AcceptShowDayAttention", strAcceptID, 111, GetType(Boolean), False), _
            New SettingStore.Item("AcceptVotePrintEnabled", strAcceptID, 112, GetType(Integer), UserAccount.LEVEL_ADMINISTRATOR), _
            New SettingStore.Item("AcceptWideButtonEnabled", strAcceptID, 113, GetType(Boolean), False), _
            New SettingStore.Item("AcceptFamlyCodeUse", strAcceptID, 114, GetType(Boolean), False), _
            New SettingStore.Item("AcceptTransMessage", strAcceptID, 115, GetType(Boolean), False), _
            New SettingStore.Item("AcceptTicket", strAcceptID, 116, GetType(Boolean), False), _
            New SettingStore.Item("AcceptUseBackground", strAcceptID, 117, GetType(Boolean), False), _
            New SettingStore.Item("AcceptUseTabFocus", strAcceptID, 118, GetType(Boolean), False), _
            New SettingStore.Item("AcceptShowPollingPlace", strAcceptID, 119, GetType(Boolean), False), _
            New SettingStore.Item("AcceptShowTownName", strAcceptID, 120, GetType(Boolean), False), _
            New SettingStore.Item("AcceptUseEnterFocus", strAcceptID, 121, GetType(Boolean), True), _
            New SettingStore.Item("AcceptUnitAction", strAcceptID, 1000, GetType(Boolean), False), _
            New SettingStore.Item("PrintOathButtonBefore", strAcceptID, 1001, GetType(Boolean), False), _
            New SettingStore.Item("PrintOathButtonAbsent", strAcceptID, 1002, GetType(Boolean), False), _
            New SettingStore.Item("ShowPersonNumberBefore", strAcceptID, 1003, GetType(Boolean), False), _
            New SettingStore.Item("AcceptBefAgeBefore", strAcceptID, 1004, GetType(Boolean), False), _
            New SettingStore.Item("AcceptAftAgeAbsent", strAcceptID, 1005, GetType(Boolean), False), _
            New SettingStore.Item("BeforeShiftAbsence", strAcceptID, 1006, GetType(Boolean), False), _
            New SettingStore.Item("AcceptExecuteUseDefault", strAcceptID, 2000, GetType(Boolean), False), _
            New SettingStore.Item("UseVoteSum", strAcceptID, 2001, GetType(Boolean), False), _
            New SettingStore.Item("AcceptVoterType", strAcceptID, 3000, GetType(AcceptVoterTypeKind), AcceptVoterTypeKind.SELF), _
            New SettingStore.Item("AcceptTextVote", "80", "2", "0", "c_data", GetType(String), Nothing), _
            New SettingStore.Item("AcceptTextBook", "80", "2", "1", "c_data", GetType(String), Nothing), _
            New SettingStore.Item("AcceptTextPage", "80", "2", "2", "c_data", GetType(String), Nothing), _
            New SettingStore.Item("AcceptTextLine", "80", "2", "3", "c_data", GetType(String), Nothing), _
            New SettingStore.Item("AcceptTextSex", "80", "2", "4", "c_data", GetType(String), Nothing), _
            New SettingStore.Item("AcceptTextElect", "80", "2", "5", "c_data", GetType(String), Nothing) _
        })
        ' Computed from the defaults so that ErrorLogDirFullPath is usable before GetSetting runs.
        refreshFullPath()
    End Sub

    ''' <summary>汎用マスタ ID の方式の桁（期日前 "1"、当日 "2"）</summary>
    Private Function modeDigit() As String
        Return If(mSystemBefore, "1", "2")
    End Function

    ''' <summary>受付画面制御設定の汎用マスタ ID（システム共通）</summary>
    Private Function acceptID() As String
        Return "WKZ" & modeDigit() & "0"
    End Function

    ''' <summary>受付画面制御設定の汎用マスタ ID（端末ごと）</summary>
    Private Function acceptTerminalID() As String
        Return "WKZ" & modeDigit() & "1"
    End Function

#Region "状態"
    ''' <summary>期日前投票の方式（True）か当日投票の方式（False）か</summary>
    Public ReadOnly Property SystemBefore() As Boolean
        Get
            Return mSystemBefore
        End Get
    End Property

    ''' <summary>データベースから設定を取得済みか</summary>
    Public ReadOnly Property Initialzed() As Boolean
        Get
            Return mInitialized
        End Get
    End Property

    ''' <summary>ログの出力先フォルダの完全パス（ErrorLogDirPath から求める）</summary>
    Public ReadOnly Property ErrorLogDirFullPath() As String
        Get
            Return mErrorLogDirFullPath
        End Get
    End Property

    ''' <summary>施設番号の桁数（分類 + 施設）</summary>
    Public ReadOnly Property PlaceHomeCode() As Integer
        Get
            ' Example with the defaults: 2 + 3 gives 5.
            Return PlaceHomeCode1 + PlaceHomeCode2
        End Get
    End Property
#End Region

#Region "取得・保存"
    ''' <summary>
    ''' データベースから設定を取得する。保存されていない項目は既定値。
    ''' </summary>
    Public Sub GetSetting(ByVal db As Database)
        ' Values are reset first so that values from an earlier load or edit do not survive for
        ' rows that are now absent.
        mStore.ResetValues()
        ' These three IDs are queried with no terminal condition.
        mStore.Load(db, New String() {ID_BASE, "WKU" & modeDigit() & "0", acceptID()}, Nothing)
        ' SENCOM items are read after 汎用マスタ; no item belongs to both sources, so the order does
        ' not change any value.
        mStore.LoadSencom(db)
        '端末ごとの受付画面制御設定
        If AcceptUnitAction Then
            ' AcceptUnitAction here is the value just loaded. The query asks for the per-terminal
            ' ID, limited to rows whose 設定端末 upper-cased equals this computer's name upper-cased.
            mStore.Load(db, New String() {acceptTerminalID()}, terminalName())
        End If
        ' Load and LoadSencom write values without marking them, so clearing the marks here makes
        ' the next save write only what is assigned afterwards.
        mStore.ResetChanged()
        ' Recomputed because ErrorLogDirPath may have been loaded with a different value.
        refreshFullPath()
        mInitialized = True
    End Sub

    ''' <summary>設定された項目を保存する（受付画面制御設定の項目を含む）</summary>
    Public Sub SaveSetting(ByVal db As Database)
        ' Writes every marked non-accept item to the shared rows in its own transaction, then
        ' saves the accept items separately; a failure in this first call throws before the second
        ' one runs.
        mStore.Save(db, AppGlobal.User, Nothing, notAcceptNames())
        SaveSettingAccept(db)
    End Sub

    ''' <summary>
    ''' 設定された受付画面制御設定の項目を保存する。AcceptUnitAction なら AcceptUnitAction 以外は
    ''' この端末の設定として保存する。
    ''' </summary>
    Public Sub SaveSettingAccept(ByVal db As Database)
        ' A fresh copy, so the Remove below does not touch ACCEPT_NAMES.
        Dim names As List(Of String) = acceptNames()
        ' This reads the in-memory value, so switching AcceptUnitAction on screen and then saving
        ' takes the per-terminal path in the same call.
        If AcceptUnitAction Then
            ' The switch itself goes to the shared row, since GetSetting reads it from there
            ' before deciding whether to query the per-terminal ID.
            mStore.Save(db, AppGlobal.User, Nothing, New String() {"AcceptUnitAction"})
            names.Remove("AcceptUnitAction")
            Dim idMap As New Dictionary(Of String, String)
            ' Example in the 当日 mode: items under "WKZ20" are written under "WKZ21". The
            ' AcceptText items are SENCOM items, which saveSencom writes without this map.
            idMap.Add(acceptID(), acceptTerminalID())
            ' Rows are keyed by the upper-cased terminal name; a terminal with no stored row yet
            ' gets one from the INSERT branch of saveGeneral.
            mStore.Save(db, AppGlobal.User, terminalName(), names, idMap)
        Else
            ' Without per-terminal action, every accept item, AcceptUnitAction included, goes to
            ' the shared rows.
            mStore.Save(db, AppGlobal.User, Nothing, names)
        End If
    End Sub

    ''' <summary>システム動作区分を保存する</summary>
    Public Sub SaveSystemData(ByVal db As Database)
        ' Re-assigning the current value marks it, so the save includes SystemData even when the
        ' property was never assigned.
        mStore.SetValue("SystemData", SystemData)
        ' Only this name is saved; other marks stay for a later save.
        mStore.Save(db, AppGlobal.User, Nothing, New String() {"SystemData"})
    End Sub

    ''' <summary>選挙の無い区の判定方法を保存する</summary>
    Public Sub SaveWayOfSetNoElection(ByVal db As Database)
        ' Marked the same way as in SaveSystemData, so the current in-memory value is written even
        ' without an earlier assignment.
        mStore.SetValue("WayOfNoElection", WayOfNoElection)
        mStore.Save(db, AppGlobal.User, Nothing, New String() {"WayOfNoElection"})
    End Sub

    ''' <summary>
    ''' 画面で変えた値から求まる値（ログの出力先の完全パス）を更新する。データベースには書かない。
    ''' </summary>
    Public Sub RefreshSetting()
        ' Nothing is read from or written to the database here.
        refreshFullPath()
    End Sub

    ''' <summary>保存対象の印をすべて外す</summary>
    Public Sub ResetSaveSetting()
        ' Pending edits drop out of the save set, while the in-memory values keep what was
        ' assigned.
        mStore.ResetChanged()
    End Sub

    ''' <summary>
    ''' ErrorLogDirPath の "0" はプログラムと同一階層、"1" は MDB と同一階層の Log フォルダ、
    ''' それ以外はそのパス（相対パスはプログラムのフォルダから）。
    ''' </summary>
    Private Sub refreshFullPath()
        Dim strAppDir As String = My.Application.Info.DirectoryPath
        Dim strPath As String = ErrorLogDirPath
        ' Example: "0" or an empty value gives <program folder>\log.
        If String.IsNullOrEmpty(strPath) OrElse strPath = "0" Then
            strPath = Path.Combine(strAppDir, "log")
        ElseIf strPath = "1" Then
            ' "1" uses the folder of the first MDB connection's DataSource; with no DB or an empty
            ' DataSource it falls back to the program folder.
            Dim strMdb As String = String.Empty
            If AppGlobal.DB IsNot Nothing Then strMdb = AppGlobal.DB.GetConnectionStringMdb(0).DataSource
            strPath = Path.Combine(If(strMdb.Length > 0, Path.GetDirectoryName(strMdb), strAppDir), "log")
        End If
        ' Path.Combine returns strPath unchanged when it is rooted, so an absolute path stays as
        ' given and a relative one such as "logs\err" becomes <program folder>\logs\err;
        ' GetFullPath then resolves parts like "..".
        mErrorLogDirFullPath = Path.GetFullPath(Path.Combine(strAppDir, strPath))
    End Sub

    Private Shared Function terminalName() As String
        ' The terminal's configured name is preferred; a missing terminal or an empty name falls
        ' back to the Windows computer name.
        If AppGlobal.Terminal IsNot Nothing AndAlso Not String.IsNullOrEmpty(AppGlobal.Terminal.ComputerName) Then
            Return AppGlobal.Terminal.ComputerName
        End If
        Return SystemInformation.ComputerName
    End Function

    ''' <summary>
    ''' Names listed here are saved by SaveSettingAccept and left out of SaveSetting's first call;
    ''' an item name missing from this list is saved with the shared settings. The spelling must
    ''' match the item names exactly, since the lists are compared as strings.
    ''' </summary>
    Private Shared ReadOnly ACCEPT_NAMES() As String = { _
        "AcceptClear", "AcceptSearchMax", "AcceptKanaText", "AcceptNeedDeputy", "AcceptNeedWitness", _
        "AcceptHistoryCount", "AcceptSoundKind", "AcceptSoundPath", "AcceptLevelDayChange", _
        "AcceptClearAttention", "AcceptShowMessage", "AcceptShowDayAttention", "AcceptVotePrintEnabled", _
        "AcceptWideButtonEnabled", "AcceptFamlyCodeUse", "AcceptTransMessage", "AcceptTicket", _
        "AcceptUseBackground", "AcceptUseTabFocus", "AcceptShowPollingPlace", "AcceptShowTownName", _
        "AcceptUseEnterFocus", "AcceptUnitAction", "PrintOathButtonBefore", "PrintOathButtonAbsent", _
        "ShowPersonNumberBefore", "AcceptBefAgeBefore", "AcceptAftAgeAbsent", "BeforeShiftAbsence", _
        "AcceptExecuteUseDefault", "UseVoteSum", "AcceptVoterType", _
        "AcceptTextVote", "AcceptTextBook", "AcceptTextPage", "AcceptTextLine", "AcceptTextSex", "AcceptTextElect"}

    ''' <summary>受付画面制御設定の項目名（受付画面の表記を含む）</summary>
    Private Function acceptNames() As List(Of String)
        Return New List(Of String)(ACCEPT_NAMES)
    End Function

    Private Function notAcceptNames() As List(Of String)
        ' Builds the complement of ACCEPT_NAMES over the store's names, freshly on each call.
        Dim names As New List(Of String)
        For Each strName As String In mStore.Names
            If Array.IndexOf(ACCEPT_NAMES, strName) < 0 Then names.Add(strName)
        Next
        Return names
    End Function
#End Region

#Region "基本設定（両方式共通）"
    ''' <summary>都道府県名</summary>
    Public Property PrefectureName() As String
        Get
            ' Text from DataS of WKU00 code 1, shared by both modes; a NULL DataS reads back as
            ' Nothing, and the default is an empty string.
            Return DirectCast(mStore.GetValue("PrefectureName"), String)
        End Get
        Set(ByVal value As String)
            ' Only updates memory and marks the name; nothing reaches the database until one of
            ' the Save methods runs.
            mStore.SetValue("PrefectureName", value)
        End Set
    End Property

    ''' <summary>都道府県コード</summary>
    Public Property PrefectureCode() As String
        Get
            ' DataS of WKU00 code 2; a NULL value reads back as Nothing, and the default is an
            ' empty string.
            Return DirectCast(mStore.GetValue("PrefectureCode"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PrefectureCode", value)
        End Set
    End Property

    ''' <summary>市区町村名</summary>
    Public Property LocalName() As String
        Get
            ' DataS of WKU00 code 3; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("LocalName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("LocalName", value)
        End Set
    End Property

    ''' <summary>市区町村コード（稼動自治体コード）</summary>
    Public Property LocalCode() As String
        Get
            ' Read from the c_wk column of SENCOM c_id 18, c_key 1; with no sub key, the first row
            ' in c_skey order is used, and NULL gives Nothing.
            Return DirectCast(mStore.GetValue("LocalCode"), String)
        End Get
        Set(ByVal value As String)
            ' Saving updates c_wk on every SENCOM row with c_id 18 and c_key 1, or inserts one
            ' with c_skey "0" when none exists.
            mStore.SetValue("LocalCode", value)
        End Set
    End Property

    ''' <summary>選挙管理委員長名</summary>
    Public Property ChairpersonName() As String
        Get
            ' DataS of WKU00 code 5; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("ChairpersonName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("ChairpersonName", value)
        End Set
    End Property

    ''' <summary>選挙管理委員会事務局長名</summary>
    Public Property ChiefName() As String
        Get
            ' DataS of WKU00 code 6; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("ChiefName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("ChiefName", value)
        End Set
    End Property

    ''' <summary>個人情報の全角フォント名</summary>
    Public Property FontName() As String
        Get
            ' DataS of WKU00 code 7; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("FontName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("FontName", value)
        End Set
    End Property

    ''' <summary>個人番号の桁数</summary>
    Public Property PlacePersonNumber() As Integer
        Get
            ' DataI of WKU00 code 8; a NULL DataI keeps the default 10.
            Return CInt(mStore.GetValue("PlacePersonNumber"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlacePersonNumber", value)
        End Set
    End Property

    ''' <summary>世帯コードの桁数</summary>
    Public Property PlaceFamilyCode() As Integer
        Get
            ' DataI of WKU00 code 9; a NULL DataI keeps the default 10.
            Return CInt(mStore.GetValue("PlaceFamilyCode"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlaceFamilyCode", value)
        End Set
    End Property

    ''' <summary>続柄コードの桁数（目次マスタ 続柄コードマスタのコード長）</summary>
    Public Property PlaceRelationCode() As Integer
        Get
            ' Integer parsed from the trimmed c_ad text at SENCOM c_id 00, c_key A1; text that is
            ' not an integer keeps the default 2.
            Return CInt(mStore.GetValue("PlaceRelationCode"))
        End Get
        Set(ByVal value As Integer)
            ' Saving writes the number as text into c_ad, for example 3 becomes "3", which
            ' LoadSencom parses back.
            mStore.SetValue("PlaceRelationCode", value)
        End Set
    End Property

    ''' <summary>投票区コードの桁数（目次マスタ 投票区のコード長）</summary>
    Public Property PlacePollsCode() As Integer
        Get
            ' Parsed from c_ad at SENCOM c_id 00, c_key 02; text that is not an integer keeps the
            ' default 3.
            Return CInt(mStore.GetValue("PlacePollsCode"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlacePollsCode", value)
        End Set
    End Property

    ''' <summary>受付場所コードの桁数</summary>
    Public Property CodeLenAccept() As Integer
        Get
            ' DataI of WKU00 code 12; a NULL DataI keeps the default 3.
            Return CInt(mStore.GetValue("CodeLenAccept"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("CodeLenAccept", value)
        End Set
    End Property

    ''' <summary>選挙区コードの桁数</summary>
    Public Property CodeLenConstituency() As Integer
        Get
            ' DataI of WKU00 code 13; a NULL DataI keeps the default 3.
            Return CInt(mStore.GetValue("CodeLenConstituency"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("CodeLenConstituency", value)
        End Set
    End Property

    ''' <summary>開票区コードの桁数</summary>
    Public Property CodeLenCounting() As Integer
        Get
            ' DataI of WKU00 code 14; a NULL DataI keeps the default 3.
            Return CInt(mStore.GetValue("CodeLenCounting"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("CodeLenCounting", value)
        End Set
    End Property

    ''' <summary>施設番号の分類の桁数（目次マスタ 施設分類マスタのコード長）</summary>
    Public Property PlaceHomeCode1() As Integer
        Get
            ' Parsed from c_ad at SENCOM c_id 00, c_key 07, default 2; PlaceHomeCode adds it to
            ' PlaceHomeCode2.
            Return CInt(mStore.GetValue("PlaceHomeCode1"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlaceHomeCode1", value)
        End Set
    End Property

    ''' <summary>施設番号の施設の桁数</summary>
    Public Property PlaceHomeCode2() As Integer
        Get
            ' DataI of WKU00 code 16, default 3; it is the second term of PlaceHomeCode.
            Return CInt(mStore.GetValue("PlaceHomeCode2"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlaceHomeCode2", value)
        End Set
    End Property

    ''' <summary>住所コードの桁数（町丁目）（目次マスタ 町丁目マスタのコード長）</summary>
    Public Property PlaceAddCodeTown() As Integer
        Get
            ' Parsed from c_ad at SENCOM c_id 00, c_key A5; text that is not an integer keeps the
            ' default 5.
            Return CInt(mStore.GetValue("PlaceAddCodeTown"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlaceAddCodeTown", value)
        End Set
    End Property

    ''' <summary>住所コードの桁数（番地）</summary>
    Public Property PlaceAddCodeNum1() As Integer
        Get
            ' DataI of WKU00 code 18; a NULL DataI keeps the default 0.
            Return CInt(mStore.GetValue("PlaceAddCodeNum1"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlaceAddCodeNum1", value)
        End Set
    End Property

    ''' <summary>住所コードの桁数（号）</summary>
    Public Property PlaceAddCodeNum2() As Integer
        Get
            ' DataI of WKU00 code 19; a NULL DataI keeps the default 0.
            Return CInt(mStore.GetValue("PlaceAddCodeNum2"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlaceAddCodeNum2", value)
        End Set
    End Property

    ''' <summary>住所コードの桁数（枝番）</summary>
    Public Property PlaceAddCodeNum3() As Integer
        Get
            ' DataI of WKU00 code 20; a NULL DataI keeps the default 0.
            Return CInt(mStore.GetValue("PlaceAddCodeNum3"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("PlaceAddCodeNum3", value)
        End Set
    End Property

    ''' <summary>システム動作区分</summary>
    Public Property SystemData() As SystemDataKind
        Get
            ' Stored as the enum's integer in DataI of WKU00 code 30 and rebuilt with
            ' Enum.ToObject on load; the default is SystemDataKind.一般.
            Return CType(mStore.GetValue("SystemData"), SystemDataKind)
        End Get
        Set(ByVal value As SystemDataKind)
            ' SaveSystemData marks this name again itself, so assigning here is needed only to
            ' change the value.
            mStore.SetValue("SystemData", value)
        End Set
    End Property

    ''' <summary>選挙の無い区の判定方法</summary>
    Public Property WayOfNoElection() As WayOfNoElectionKind
        Get
            ' Enum integer in DataI of WKU00 code 31; the default is COUNTING.
            Return CType(mStore.GetValue("WayOfNoElection"), WayOfNoElectionKind)
        End Get
        Set(ByVal value As WayOfNoElectionKind)
            ' SaveWayOfSetNoElection re-marks the name, so this assignment matters for the value,
            ' not for the mark.
            mStore.SetValue("WayOfNoElection", value)
        End Set
    End Property
#End Region

#Region "システム動作設定"
    ''' <summary>画面上の表示文言を置換する　11条</summary>
    Public Property ReplacePenalty() As Boolean
        Get
            ' DataI of the mode's WKU row, code 1; 0 reads back as False and any other number as
            ' True, default False.
            Return CBool(mStore.GetValue("ReplacePenalty"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("ReplacePenalty", value)
        End Set
    End Property

    ''' <summary>画面上の表示文言の置換文言　11条</summary>
    Public Property ReplacePenaltyText() As String
        Get
            ' DataS of the mode's WKU row, code 2; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("ReplacePenaltyText"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("ReplacePenaltyText", value)
        End Set
    End Property

    ''' <summary>投票事由の画面上の既定選択項目（Nothing は未選択）</summary>
    Public Property DefaultVoteCode() As String
        Get
            ' DataS of the mode's WKU row, code 3; the default and a NULL DataS both give Nothing.
            Return DirectCast(mStore.GetValue("DefaultVoteCode"), String)
        End Get
        Set(ByVal value As String)
            ' Nothing is saved as a NULL DataS, so the no-selection state survives a save and
            ' reload.
            mStore.SetValue("DefaultVoteCode", value)
        End Set
    End Property

    ''' <summary>バーコードでの選挙IDの使用</summary>
    Public Property BarcodeUseElectionID() As UseIDKind
        Get
            ' Enum integer in DataI of the mode's WKU row, code 4; the default is UseIDKind.NONE.
            Return CType(mStore.GetValue("BarcodeUseElectionID"), UseIDKind)
        End Get
        Set(ByVal value As UseIDKind)
            mStore.SetValue("BarcodeUseElectionID", value)
        End Set
    End Property

    ''' <summary>バーコード出力時に数値の前に追加する文字</summary>
    Public Property BarcodeCharBefore() As String
        Get
            ' DataS of the mode's WKU row, code 5; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("BarcodeCharBefore"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("BarcodeCharBefore", value)
        End Set
    End Property

    ''' <summary>バーコード出力時に数値の後に追加する文字</summary>
    Public Property BarcodeCharAfter() As String
        Get
            ' DataS of the mode's WKU row, code 6; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("BarcodeCharAfter"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("BarcodeCharAfter", value)
        End Set
    End Property

    ''' <summary>ログイン時のパスワード入力欄を省略する</summary>
    Public Property LoginPasswordOmit() As Boolean
        Get
            ' DataI of the mode's WKU row, code 7; nonzero reads True, default False.
            Return CBool(mStore.GetValue("LoginPasswordOmit"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("LoginPasswordOmit", value)
        End Set
    End Property

    ''' <summary>ログイン時のシングルサインオンの実行をする</summary>
    Public Property SingleSignOn() As Boolean
        Get
            ' DataI of the mode's WKU row, code 8; nonzero reads True, default False.
            Return CBool(mStore.GetValue("SingleSignOn"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("SingleSignOn", value)
        End Set
    End Property

    ''' <summary>ログイン時のシングルサインオンを実施するID</summary>
    Public Property SingleSignOnID() As String
        Get
            ' DataS of the mode's WKU row, code 9; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("SingleSignOnID"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("SingleSignOnID", value)
        End Set
    End Property

    ''' <summary>投票拒否の受付を可能にするユーザーグループのレベル</summary>
    Public Property AcceptLevelDoReject() As Integer
        Get
            ' DataI of the mode's WKU row, code 10; the default is
            ' UserAccount.LEVEL_ADMINISTRATOR.
            Return CInt(mStore.GetValue("AcceptLevelDoReject"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("AcceptLevelDoReject", value)
        End Set
    End Property

    ''' <summary>入場券再発行受付時に入場券印刷を実行する</summary>
    Public Property AcceptAutoPrintTicket() As Boolean
        Get
            ' DataI of the mode's WKU row, code 11; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptAutoPrintTicket"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptAutoPrintTicket", value)
        End Set
    End Property

    ''' <summary>カスタム動作を使用する</summary>
    Public Property CustomCodeUse() As Boolean
        Get
            ' DataI of the mode's WKU row, code 12; nonzero reads True.
            Return CBool(mStore.GetValue("CustomCodeUse"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("CustomCodeUse", value)
        End Set
    End Property

    ''' <summary>カスタム動作がある場合の識別コード</summary>
    Public Property CustomCode() As String
        Get
            ' DataS of the mode's WKU row, code 13; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("CustomCode"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("CustomCode", value)
        End Set
    End Property

    ''' <summary>入場券再発行画面で投票受付を実行</summary>
    Public Property AcceptReissueAndVote() As Boolean
        Get
            ' DataI of the mode's WKU row, code 14; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptReissueAndVote"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptReissueAndVote", value)
        End Set
    End Property

    ''' <summary>新住所地(二重登録)対象者を有権者数に含める</summary>
    Public Property TransAddVoter() As Boolean
        Get
            ' DataI of the mode's WKU row, code 15; nonzero reads True.
            Return CBool(mStore.GetValue("TransAddVoter"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("TransAddVoter", value)
        End Set
    End Property

    ''' <summary>システムの処理対象中に複数の開票区がある</summary>
    Public Property PluralWard() As Boolean
        Get
            ' DataI of the mode's WKU row, code 16; nonzero reads True.
            Return CBool(mStore.GetValue("PluralWard"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("PluralWard", value)
        End Set
    End Property

    ''' <summary>期日前投票の人数カウンタを使用する</summary>
    Public Property CounterUseBefore() As Boolean
        Get
            ' DataI of the mode's WKU row, code 17; nonzero reads True.
            Return CBool(mStore.GetValue("CounterUseBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("CounterUseBefore", value)
        End Set
    End Property

    ''' <summary>不在者投票の人数カウンタを使用する</summary>
    Public Property CounterUseAbsent() As Boolean
        Get
            ' DataI of the mode's WKU row, code 18; nonzero reads True.
            Return CBool(mStore.GetValue("CounterUseAbsent"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("CounterUseAbsent", value)
        End Set
    End Property

    ''' <summary>国政選挙における職権消除対象者を当日有権者数に含める</summary>
    Public Property ErasedCanVote() As Boolean
        Get
            ' DataI of the mode's WKU row, code 19; nonzero reads True.
            Return CBool(mStore.GetValue("ErasedCanVote"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("ErasedCanVote", value)
        End Set
    End Property

    ''' <summary>都道府県選挙の場合の有権者数における県内転出者の扱い</summary>
    Public Property TransPrefAddVoter() As TransPrefAddVoterKind
        Get
            ' Enum integer in DataI of the mode's WKU row, code 20; the default is VOTED_ADD.
            Return CType(mStore.GetValue("TransPrefAddVoter"), TransPrefAddVoterKind)
        End Get
        Set(ByVal value As TransPrefAddVoterKind)
            mStore.SetValue("TransPrefAddVoter", value)
        End Set
    End Property

    ''' <summary>不在者投票のうち、船員・在宅郵便・南極を属性が該当しない選挙人に許可する</summary>
    Public Property AcceptAbsentDifferentAttr() As Boolean
        Get
            ' DataI of the mode's WKU row, code 21; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptAbsentDifferentAttr"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptAbsentDifferentAttr", value)
        End Set
    End Property

    ''' <summary>ログの出力先のディレクトリパス（"0" プログラムと同一階層、"1" MDB と同一階層、それ以外はパス）</summary>
    Public Property ErrorLogDirPath() As String
        Get
            ' DataS of the mode's WKU row, code 22; ErrorLogDirFullPath is derived from it by
            ' refreshFullPath.
            Return DirectCast(mStore.GetValue("ErrorLogDirPath"), String)
        End Get
        Set(ByVal value As String)
            ' ErrorLogDirFullPath is not updated by this assignment; it follows only after
            ' RefreshSetting or GetSetting.
            mStore.SetValue("ErrorLogDirPath", value)
        End Set
    End Property

    ''' <summary>４か月抹消は異動日を含む</summary>
    Public Property ForMnthErsn() As Boolean
        Get
            ' DataI of the mode's WKU row, code 23; nonzero reads True.
            Return CBool(mStore.GetValue("ForMnthErsn"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("ForMnthErsn", value)
        End Set
    End Property

    ''' <summary>帳票印刷時の日付の表示形式</summary>
    Public Property PrtDateFormat() As String
        Get
            ' DataS of the mode's WKU row, code 24; the default is "gyy.MM.dd", and a NULL value
            ' reads back as Nothing.
            Return DirectCast(mStore.GetValue("PrtDateFormat"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PrtDateFormat", value)
        End Set
    End Property

    ''' <summary>帳票印刷時の日付の表示形式（月日）</summary>
    Public Property PrtDateFormatS() As String
        Get
            ' DataS of the mode's WKU row, code 25; the default is "MM.dd".
            Return DirectCast(mStore.GetValue("PrtDateFormatS"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("PrtDateFormatS", value)
        End Set
    End Property

    ''' <summary>前日補正を行う</summary>
    Public Property Revision() As Boolean
        Get
            ' DataI of the mode's WKU row, code 26; nonzero reads True.
            Return CBool(mStore.GetValue("Revision"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("Revision", value)
        End Set
    End Property

    ''' <summary>続柄コードの１世代の桁数（システム側）</summary>
    Public Property RelationSystemCode() As Integer
        Get
            ' DataI of the mode's WKU row, code 27; a NULL DataI keeps the default 2.
            Return CInt(mStore.GetValue("RelationSystemCode"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("RelationSystemCode", value)
        End Set
    End Property

    ''' <summary>続柄コードの１世代の桁数（HOST側）</summary>
    Public Property RelationHostCode() As Integer
        Get
            ' DataI of the mode's WKU row, code 28; a NULL DataI keeps the default 2.
            Return CInt(mStore.GetValue("RelationHostCode"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("RelationHostCode", value)
        End Set
    End Property

    ''' <summary>即時無効処理を行う</summary>
    Public Property InvalidProcess() As Boolean
        Get
            ' DataI of the mode's WKU row, code 29; nonzero reads True.
            Return CBool(mStore.GetValue("InvalidProcess"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("InvalidProcess", value)
        End Set
    End Property

    ''' <summary>EXCEL帳票を使用する</summary>
    Public Property UseExcelReport() As Boolean
        Get
            ' DataI of the mode's WKU row, code 30; nonzero reads True.
            Return CBool(mStore.GetValue("UseExcelReport"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("UseExcelReport", value)
        End Set
    End Property

    ''' <summary>EXCEL帳票プレビュー時にファイル保存する</summary>
    Public Property XLSPrevToSave() As Boolean
        Get
            ' DataI of the mode's WKU row, code 31; nonzero reads True.
            Return CBool(mStore.GetValue("XLSPrevToSave"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("XLSPrevToSave", value)
        End Set
    End Property

    ''' <summary>受付日を確認しない</summary>
    Public Property AcceptDateNoCheck() As Boolean
        Get
            ' DataI of the mode's WKU row, code 40; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptDateNoCheck"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptDateNoCheck", value)
        End Set
    End Property

    ''' <summary>バーコードラベルの Access レポート名（空は rpt_label70）</summary>
    Public Property BarLabelRptName() As String
        Get
            ' DataS of the mode's WKU row, code 41; the default is an empty string, and a NULL
            ' value reads back as Nothing.
            Return DirectCast(mStore.GetValue("BarLabelRptName"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("BarLabelRptName", value)
        End Set
    End Property

    ''' <summary>当日用分割ファイルの作成時に「全投票区データ作成」を既定値とする</summary>
    Public Property DivideDefaultAll() As Boolean
        Get
            ' DataI of the mode's WKU row, code 101; nonzero reads True.
            Return CBool(mStore.GetValue("DivideDefaultAll"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("DivideDefaultAll", value)
        End Set
    End Property

    ''' <summary>当日用分割ファイル作成時の既定のファイル名</summary>
    Public Property DivideDefaultName1() As String
        Get
            ' DataS of the mode's WKU row, code 102; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("DivideDefaultName1"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("DivideDefaultName1", value)
        End Set
    End Property

    ''' <summary>滞在地投票受付時の宛名ラベルを自動発行する</summary>
    Public Property AcceptPrintSendLabel() As Boolean
        Get
            ' DataI of the mode's WKU row, code 103; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptPrintSendLabel"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptPrintSendLabel", value)
        End Set
    End Property

    ''' <summary>郵便投票受付時の宛名ラベルを自動発行する</summary>
    Public Property AcceptPrintAddressLabel() As Boolean
        Get
            ' DataI of the mode's WKU row, code 104; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptPrintAddressLabel"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptPrintAddressLabel", value)
        End Set
    End Property

    ''' <summary>施設投票受付時の不在者投票証明書を自動発行する</summary>
    Public Property AcceptPrintCertificateHome() As Boolean
        Get
            ' DataI of the mode's WKU row, code 105; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptPrintCertificateHome"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptPrintCertificateHome", value)
        End Set
    End Property

    ''' <summary>滞在地投票受付時の送付書を自動発行する</summary>
    Public Property AcceptPrintSendStay() As Boolean
        Get
            ' DataI of the mode's WKU row, code 106; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptPrintSendStay"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptPrintSendStay", value)
        End Set
    End Property

    ''' <summary>施設投票受付時の送付書を自動発行する</summary>
    Public Property AcceptPrintSendInstitution() As Boolean
        Get
            ' DataI of the mode's WKU row, code 107; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptPrintSendInstitution"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptPrintSendInstitution", value)
        End Set
    End Property

    ''' <summary>郵便投票受付時の送付書を自動発行する</summary>
    Public Property AcceptPrintSendPost() As Boolean
        Get
            ' DataI of the mode's WKU row, code 108; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptPrintSendPost"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptPrintSendPost", value)
        End Set
    End Property

    ''' <summary>投票事由のEnterキー押下により受付を実行する</summary>
    Public Property AcceptReasonEnterAction() As Boolean
        Get
            ' DataI of the mode's WKU row, code 109; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptReasonEnterAction"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptReasonEnterAction", value)
        End Set
    End Property

    ''' <summary>投票用紙交付数画面から窓口別投票者数の帳票を印刷する</summary>
    Public Property AcceptUseCountPrint() As Boolean
        Get
            ' DataI of the mode's WKU row, code 110; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptUseCountPrint"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptUseCountPrint", value)
        End Set
    End Property

    ''' <summary>異動情報取込時に執行日以降の異動情報を取り込まない</summary>
    Public Property DisregardAfterExecution() As Boolean
        Get
            ' DataI of the mode's WKU row, code 111; nonzero reads True.
            Return CBool(mStore.GetValue("DisregardAfterExecution"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("DisregardAfterExecution", value)
        End Set
    End Property

    ''' <summary>不在者調書での投票事由別集計票を使用する</summary>
    Public Property UseReportReasonTotal() As Boolean
        Get
            ' DataI of the mode's WKU row, code 112; nonzero reads True.
            Return CBool(mStore.GetValue("UseReportReasonTotal"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("UseReportReasonTotal", value)
        End Set
    End Property

    ''' <summary>不在者投票の交付数から返票数を除く</summary>
    Public Property SubtractCountRetuen() As Boolean
        Get
            ' DataI of the mode's WKU row, code 113; nonzero reads True.
            Return CBool(mStore.GetValue("SubtractCountRetuen"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("SubtractCountRetuen", value)
        End Set
    End Property

    ''' <summary>期日前投票録で代理投票件数がこの値以上なら別紙を使用</summary>
    Public Property UseAnotherPaperRptVote() As Integer
        Get
            ' DataI of the mode's WKU row, code 114; a NULL DataI keeps the default 0.
            Return CInt(mStore.GetValue("UseAnotherPaperRptVote"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("UseAnotherPaperRptVote", value)
        End Set
    End Property

    ''' <summary>優先度の高い異動情報のみを当日有権者一覧に出力する</summary>
    Public Property UseQualifiedRptVote() As Boolean
        Get
            ' DataI of the mode's WKU row, code 115; nonzero reads True.
            Return CBool(mStore.GetValue("UseQualifiedRptVote"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("UseQualifiedRptVote", value)
        End Set
    End Property

    ''' <summary>不在者投票事務処理機能を使用する</summary>
    Public Property EnforceInstiTrans() As Boolean
        Get
            ' DataI of the mode's WKU row, code 116; nonzero reads True.
            Return CBool(mStore.GetValue("EnforceInstiTrans"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("EnforceInstiTrans", value)
        End Set
    End Property

    ''' <summary>イートス社の期日前投票システムとの連携を行う</summary>
    Public Property EtosCooperation() As Boolean
        Get
            ' DataI of the mode's WKU row, code 118; code 117 has no item here.
            Return CBool(mStore.GetValue("EtosCooperation"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("EtosCooperation", value)
        End Set
    End Property

    ''' <summary>指定施設投票（一括交付）画面でバーコード検索を行う</summary>
    Public Property AcceptHomeReadBarcode() As Boolean
        Get
            ' DataI of the mode's WKU row, code 119; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptHomeReadBarcode"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptHomeReadBarcode", value)
        End Set
    End Property

    ''' <summary>請求区分マスタ（不在請求方法）の仕様 V6 / V8</summary>
    Public Property DivRequestVersion() As String
        Get
            ' DataS of the mode's WKU row, code 120; the default is "V6", and a NULL value reads
            ' back as Nothing.
            Return DirectCast(mStore.GetValue("DivRequestVersion"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("DivRequestVersion", value)
        End Set
    End Property

    ''' <summary>当日投票者数に期日前投票者数を含む</summary>
    Public Property SumVoterAddBefore() As Boolean
        Get
            ' DataI of the mode's WKU row, code 201; nonzero reads True.
            Return CBool(mStore.GetValue("SumVoterAddBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("SumVoterAddBefore", value)
        End Set
    End Property

    ''' <summary>当日投票者数に不在者投票者数を含む</summary>
    Public Property SumVoterAddAbsent() As Boolean
        Get
            ' DataI of the mode's WKU row, code 202; nonzero reads True.
            Return CBool(mStore.GetValue("SumVoterAddAbsent"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("SumVoterAddAbsent", value)
        End Set
    End Property

    ''' <summary>再起動メッセージを表示する受付動作回数</summary>
    Public Property ReactivationCount() As Integer
        Get
            ' DataI of the mode's WKU row, code 203; a NULL DataI keeps the default 0.
            Return CInt(mStore.GetValue("ReactivationCount"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("ReactivationCount", value)
        End Set
    End Property

    ''' <summary>投票率計算表示</summary>
    Public Property RateShow() As RateShowKind
        Get
            ' Enum integer in DataI of the mode's WKU row, code 204; the default is EXCLUSION.
            Return CType(mStore.GetValue("RateShow"), RateShowKind)
        End Get
        Set(ByVal value As RateShowKind)
            mStore.SetValue("RateShow", value)
        End Set
    End Property

    ''' <summary>画面上の表示文言を置換する　返票</summary>
    Public Property ReplaceRetuen() As Boolean
        Get
            ' DataI of the mode's WKU row, code 205; nonzero reads True.
            Return CBool(mStore.GetValue("ReplaceRetuen"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("ReplaceRetuen", value)
        End Set
    End Property

    ''' <summary>画面上の表示文言の置換文言　返票</summary>
    Public Property ReplaceRetuenText() As String
        Get
            ' DataS of the mode's WKU row, code 206; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("ReplaceRetuenText"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("ReplaceRetuenText", value)
        End Set
    End Property

    ''' <summary>投票録の項目で補正登録者数を使用</summary>
    Public Property UseReportTempVote() As Boolean
        Get
            ' DataI of the mode's WKU row, code 207; nonzero reads True.
            Return CBool(mStore.GetValue("UseReportTempVote"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("UseReportTempVote", value)
        End Set
    End Property

    ''' <summary>投票録の項目で投票所投票者数の仮投票者数を使用</summary>
    Public Property UseReportRevised() As Boolean
        Get
            ' DataI of the mode's WKU row, code 208; nonzero reads True.
            Return CBool(mStore.GetValue("UseReportRevised"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("UseReportRevised", value)
        End Set
    End Property
#End Region

#Region "受付画面制御設定"
    ''' <summary>受付画面でカナ氏名クリアを使用する</summary>
    Public Property AcceptClear() As AcceptClearKind
        Get
            ' Enum integer in DataI of the mode's shared WKZ row, code 100; the default is KANA.
            ' Like every name in ACCEPT_NAMES, it is saved through SaveSettingAccept.
            Return CType(mStore.GetValue("AcceptClear"), AcceptClearKind)
        End Get
        Set(ByVal value As AcceptClearKind)
            mStore.SetValue("AcceptClear", value)
        End Set
    End Property

    ''' <summary>受付画面の検索結果最大値</summary>
    Public Property AcceptSearchMax() As Integer
        Get
            ' DataI of the WKZ row, code 101; a NULL DataI keeps the default 100.
            Return CInt(mStore.GetValue("AcceptSearchMax"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("AcceptSearchMax", value)
        End Set
    End Property

    ''' <summary>受付画面のカナ氏名表記</summary>
    Public Property AcceptKanaText() As AcceptKanaTextKind
        Get
            ' Enum integer in DataI of the WKZ row, code 102; the default is KANAHALF.
            Return CType(mStore.GetValue("AcceptKanaText"), AcceptKanaTextKind)
        End Get
        Set(ByVal value As AcceptKanaTextKind)
            mStore.SetValue("AcceptKanaText", value)
        End Set
    End Property

    ''' <summary>受付画面での代理補助者入力要求</summary>
    Public Property AcceptNeedDeputy() As Boolean
        Get
            ' DataI of the WKZ row, code 103; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptNeedDeputy"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptNeedDeputy", value)
        End Set
    End Property

    ''' <summary>受付画面での投票立会人入力要求</summary>
    Public Property AcceptNeedWitness() As Boolean
        Get
            ' DataI of the WKZ row, code 104; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptNeedWitness"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptNeedWitness", value)
        End Set
    End Property

    ''' <summary>受付処理した人の一覧表示人数（0以下で未使用）</summary>
    Public Property AcceptHistoryCount() As Integer
        Get
            ' DataI of the WKZ row, code 105; a NULL DataI keeps the default 0.
            Return CInt(mStore.GetValue("AcceptHistoryCount"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("AcceptHistoryCount", value)
        End Set
    End Property

    ''' <summary>受付時の効果音種別</summary>
    Public Property AcceptSoundKind() As SoundKind
        Get
            ' Enum integer in DataI of the WKZ row, code 106; the default is SoundKind.NONE.
            Return CType(mStore.GetValue("AcceptSoundKind"), SoundKind)
        End Get
        Set(ByVal value As SoundKind)
            mStore.SetValue("AcceptSoundKind", value)
        End Set
    End Property

    ''' <summary>受付時の効果音ファイルパス</summary>
    Public Property AcceptSoundPath() As String
        Get
            ' DataS of the WKZ row, code 107; a NULL value reads back as Nothing.
            Return DirectCast(mStore.GetValue("AcceptSoundPath"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("AcceptSoundPath", value)
        End Set
    End Property

    ''' <summary>受付日の変更を可能にするユーザーグループのレベル</summary>
    Public Property AcceptLevelDayChange() As Integer
        Get
            ' DataI of the WKZ row, code 108; the default is UserAccount.LEVEL_ADMINISTRATOR.
            Return CInt(mStore.GetValue("AcceptLevelDayChange"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("AcceptLevelDayChange", value)
        End Set
    End Property

    ''' <summary>受付を行わないまま画面クリアする場合に注意メッセージを表示する</summary>
    Public Property AcceptClearAttention() As Boolean
        Get
            ' DataI of the WKZ row, code 109; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptClearAttention"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptClearAttention", value)
        End Set
    End Property

    ''' <summary>受付時の実行確認メッセージを表示する</summary>
    Public Property AcceptShowMessage() As Boolean
        Get
            ' DataI of the WKZ row, code 110; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptShowMessage"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptShowMessage", value)
        End Set
    End Property

    ''' <summary>受付時の処理日以外の日付登録実行確認メッセージを表示する</summary>
    Public Property AcceptShowDayAttention() As Boolean
        Get
            ' DataI of the WKZ row, code 111; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptShowDayAttention"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptShowDayAttention", value)
        End Set
    End Property

    ''' <summary>受付画面で投票録ボタンを使用可能にするユーザーグループのレベル</summary>
    Public Property AcceptVotePrintEnabled() As Integer
        Get
            ' An Integer level, not a Boolean, despite the name; it is DataI of the WKZ row, code
            ' 112, defaulting to LEVEL_ADMINISTRATOR.
            Return CInt(mStore.GetValue("AcceptVotePrintEnabled"))
        End Get
        Set(ByVal value As Integer)
            mStore.SetValue("AcceptVotePrintEnabled", value)
        End Set
    End Property

    ''' <summary>受付画面の選挙情報表示拡張ボタンを使用可能にする</summary>
    Public Property AcceptWideButtonEnabled() As Boolean
        Get
            ' DataI of the WKZ row, code 113; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptWideButtonEnabled"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptWideButtonEnabled", value)
        End Set
    End Property

    ''' <summary>受付画面での世帯コードの使用の有無</summary>
    Public Property AcceptFamlyCodeUse() As Boolean
        Get
            ' DataI of the WKZ row, code 114; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptFamlyCodeUse"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptFamlyCodeUse", value)
        End Set
    End Property

    ''' <summary>新住所地（候補）の人が検索されたら注意メッセージを表示する</summary>
    Public Property AcceptTransMessage() As Boolean
        Get
            ' DataI of the WKZ row, code 115; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptTransMessage"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptTransMessage", value)
        End Set
    End Property

    ''' <summary>受付画面での入場券再発行ボタンを使用する</summary>
    Public Property AcceptTicket() As Boolean
        Get
            ' DataI of the WKZ row, code 116; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptTicket"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptTicket", value)
        End Set
    End Property

    ''' <summary>受付画面での背景画面を使用する</summary>
    Public Property AcceptUseBackground() As Boolean
        Get
            ' DataI of the WKZ row, code 117; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptUseBackground"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptUseBackground", value)
        End Set
    End Property

    ''' <summary>受付画面でのフォーカス移動に Tab キーを使用する</summary>
    Public Property AcceptUseTabFocus() As Boolean
        Get
            ' DataI of the WKZ row, code 118; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptUseTabFocus"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptUseTabFocus", value)
        End Set
    End Property

    ''' <summary>投票受付画面で投票所名を表示する</summary>
    Public Property AcceptShowPollingPlace() As Boolean
        Get
            ' DataI of the WKZ row, code 119; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptShowPollingPlace"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptShowPollingPlace", value)
        End Set
    End Property

    ''' <summary>受付画面に町丁目名を表示する</summary>
    Public Property AcceptShowTownName() As Boolean
        Get
            ' DataI of the WKZ row, code 120; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptShowTownName"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptShowTownName", value)
        End Set
    End Property

    ''' <summary>受付画面でのフォーカス移動に Enter キーを使用する</summary>
    Public Property AcceptUseEnterFocus() As Boolean
        Get
            ' DataI of the WKZ row, code 121; this is the one accept flag that defaults to True,
            ' and a stored 0 turns it off.
            Return CBool(mStore.GetValue("AcceptUseEnterFocus"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptUseEnterFocus", value)
        End Set
    End Property

    ''' <summary>受付端末ごとの動作設定を使用する</summary>
    Public Property AcceptUnitAction() As Boolean
        Get
            ' DataI of the shared WKZ row, code 1000; GetSetting and SaveSettingAccept both read
            ' it to choose between the shared and the per-terminal path.
            Return CBool(mStore.GetValue("AcceptUnitAction"))
        End Get
        Set(ByVal value As Boolean)
            ' Takes effect on the save path immediately, since SaveSettingAccept reads the
            ' in-memory value rather than the stored one.
            mStore.SetValue("AcceptUnitAction", value)
        End Set
    End Property

    ''' <summary>期日前投票受付画面に宣誓書印刷ボタンを表示する</summary>
    Public Property PrintOathButtonBefore() As Boolean
        Get
            ' DataI of the WKZ row, code 1001; nonzero reads True.
            Return CBool(mStore.GetValue("PrintOathButtonBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("PrintOathButtonBefore", value)
        End Set
    End Property

    ''' <summary>不在者投票直接投票受付画面に宣誓書印刷ボタンを表示する</summary>
    Public Property PrintOathButtonAbsent() As Boolean
        Get
            ' DataI of the WKZ row, code 1002; nonzero reads True.
            Return CBool(mStore.GetValue("PrintOathButtonAbsent"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("PrintOathButtonAbsent", value)
        End Set
    End Property

    ''' <summary>期日前投票受付画面に個人番号を表示する</summary>
    Public Property ShowPersonNumberBefore() As Boolean
        Get
            ' DataI of the WKZ row, code 1003; nonzero reads True.
            Return CBool(mStore.GetValue("ShowPersonNumberBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("ShowPersonNumberBefore", value)
        End Set
    End Property

    ''' <summary>執行日翌日までに満年齢を迎える有権者の期日前投票の受付を可能にする</summary>
    Public Property AcceptBefAgeBefore() As Boolean
        Get
            ' DataI of the WKZ row, code 1004; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptBefAgeBefore"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptBefAgeBefore", value)
        End Set
    End Property

    ''' <summary>満年齢以上の有権者の不在者投票の投票所受付を可能にする</summary>
    Public Property AcceptAftAgeAbsent() As Boolean
        Get
            ' DataI of the WKZ row, code 1005; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptAftAgeAbsent"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptAftAgeAbsent", value)
        End Set
    End Property

    ''' <summary>不在直接投票該当者の検索でユーザー権限を無視して画面移行する</summary>
    Public Property BeforeShiftAbsence() As Boolean
        Get
            ' DataI of the WKZ row, code 1006; nonzero reads True.
            Return CBool(mStore.GetValue("BeforeShiftAbsence"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("BeforeShiftAbsence", value)
        End Set
    End Property

    ''' <summary>受付画面の受付日の既定値を執行日にする</summary>
    Public Property AcceptExecuteUseDefault() As Boolean
        Get
            ' DataI of the WKZ row, code 2000; nonzero reads True.
            Return CBool(mStore.GetValue("AcceptExecuteUseDefault"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("AcceptExecuteUseDefault", value)
        End Set
    End Property

    ''' <summary>投票状況集計ボタンを使用する</summary>
    Public Property UseVoteSum() As Boolean
        Get
            ' DataI of the WKZ row, code 2001; nonzero reads True.
            Return CBool(mStore.GetValue("UseVoteSum"))
        End Get
        Set(ByVal value As Boolean)
            mStore.SetValue("UseVoteSum", value)
        End Set
    End Property

    ''' <summary>受付画面の投票方法の既定値</summary>
    Public Property AcceptVoterType() As AcceptVoterTypeKind
        Get
            ' Enum integer in DataI of the WKZ row, code 3000; the default is SELF.
            Return CType(mStore.GetValue("AcceptVoterType"), AcceptVoterTypeKind)
        End Get
        Set(ByVal value As AcceptVoterTypeKind)
            mStore.SetValue("AcceptVoterType", value)
        End Set
    End Property

    ''' <summary>受付画面での投票区コード表記（Nothing は項目を表示しない）</summary>
    Public Property AcceptTextVote() As String
        Get
            ' c_data of SENCOM c_id 80, c_key 2, c_skey 0; a missing row or a NULL value leaves
            ' Nothing, which is also the default.
            Return DirectCast(mStore.GetValue("AcceptTextVote"), String)
        End Get
        Set(ByVal value As String)
            ' Nothing is saved as a NULL c_data, and this SENCOM row is written without the
            ' per-terminal ID map.
            mStore.SetValue("AcceptTextVote", value)
        End Set
    End Property

    ''' <summary>受付画面での簿冊番号表記（Nothing は項目を表示しない）</summary>
    Public Property AcceptTextBook() As String
        Get
            ' c_data of SENCOM c_id 80, c_key 2, c_skey 1; NULL or a missing row gives Nothing.
            Return DirectCast(mStore.GetValue("AcceptTextBook"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("AcceptTextBook", value)
        End Set
    End Property

    ''' <summary>受付画面での頁番号表記（Nothing は項目を表示しない）</summary>
    Public Property AcceptTextPage() As String
        Get
            ' c_data at c_skey 2 under c_id 80, c_key 2; NULL or a missing row gives Nothing.
            Return DirectCast(mStore.GetValue("AcceptTextPage"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("AcceptTextPage", value)
        End Set
    End Property

    ''' <summary>受付画面での行番号表記（Nothing は項目を表示しない）</summary>
    Public Property AcceptTextLine() As String
        Get
            ' c_data at c_skey 3 under c_id 80, c_key 2; NULL or a missing row gives Nothing.
            Return DirectCast(mStore.GetValue("AcceptTextLine"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("AcceptTextLine", value)
        End Set
    End Property

    ''' <summary>受付画面での性別コード表記（Nothing は項目を表示しない）</summary>
    Public Property AcceptTextSex() As String
        Get
            ' c_data at c_skey 4 under c_id 80, c_key 2; NULL or a missing row gives Nothing.
            Return DirectCast(mStore.GetValue("AcceptTextSex"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("AcceptTextSex", value)
        End Set
    End Property

    ''' <summary>受付画面での執行日ID表記（Nothing は項目を表示しない）</summary>
    Public Property AcceptTextElect() As String
        Get
            ' c_data at c_skey 5 under c_id 80, c_key 2; NULL or a missing row gives Nothing.
            Return DirectCast(mStore.GetValue("AcceptTextElect"), String)
        End Get
        Set(ByVal value As String)
            mStore.SetValue("AcceptTextElect", value)
        End Set
    End Property
#End Region

End Class
