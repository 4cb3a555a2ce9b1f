' Lists the master tables as menu buttons on two panels, opens the matching edit dialog for each
' button, and can export all of those tables plus some fixed extra views to one CSV file.
' Form_Load gathers and sorts the buttons of PnlSencom and PnlGeneral into mMenuButtonRef slots 0
' and 1, then leaves the form disabled. Form_Shown labels and enables the buttons from 目次マスタ and
' 管理マスタ through setMenuButtonState, then attaches the Click handlers; both steps walk
' mMenuButtonRef, so Load must run first. A click opens a modal dialog chosen by the button's
' SqlMasterID, and an OK from the "00" or SET00 dialog reloads only that panel. CSV export runs on
' the UI thread, using Application.DoEvents and Thread.Sleep to keep a status label and progress
' bar moving while sections are written in a fixed order.
Imports System.IO
Imports System.Windows.Forms.Control
Imports System.Security.Permissions
Imports System.Text
Imports System.Threading

''' <summary>
''' The shared state is mMenuButtonRef and mCsvOutputPath, both first filled in Form_Load and used
''' by every later handler.
''' </summary>
Public Class マスタ登録_多目的
    Inherits マスタ登録_Basis

#Region "汎用定数定義"
#Region "汎用\ 操作管理用マスタ「管理マスタ」"
    ''' <summary>
    ''' 汎用\ 操作管理用IDの定数化で宣言
    ''' </summary>
    ''' <remarks></remarks>
    Private Const CID_MST_OPR_ADMMST As String = "SET00"
#End Region
#Region "汎用\ 項目管理用マスタ「目次マスタ」"
    ''' <summary>
    ''' SENCOM\項目管理用IDの定数化で宣言
    ''' </summary>
    ''' <remarks></remarks>
    Private Const CID_MST_ITM_ADMMST As String = "00"
#End Region
#End Region

#Region "CSV定数定義"
    ''' <summary>
    ''' File name used for the first save dialog; Form_Load appends it to the startup folder.
    ''' </summary>
    Private Const CSV_DEFAULT_FILE As String = "多目的出力.csv"
    ''' <summary>
    ''' When this is non-empty, Form_Load inserts it as a subfolder between Application.StartupPath
    ''' and the file name.
    ''' </summary>
    Private Const CSV_DEFAULT_DIRECTORY As String = ""

    ''' <summary>
    ''' Pad character that PadRight uses to draw the animated dots in LblStateCsv.
    ''' </summary>
    Private Const CSV_PROGRESS_CHAR As Char = "．"c

    ''' <summary>
    ''' Thread.Sleep pauses in milliseconds: before each section, after each section, after each
    ''' table, and before the final message.
    ''' </summary>
    Private Const CSV_SLEEP_ITEM_START As Integer = 1000
    Private Const CSV_SLEEP_ITEM_END As Integer = 800
    Private Const CSV_SLEEP_ITEM As Integer = 100
    Private Const CSV_SLEEP_COMPLETE As Integer = 1200
#Region "TextEncoding"
    ''' <summary>
    ''' Encoding passed to the StreamWriter in createCsvFile; Encoding.UTF8 makes the writer emit a
    ''' byte-order mark at the start of the file.
    ''' </summary>
    Private CSV_TEXT_ENCODEING As Encoding = Encoding.UTF8
#End Region
#Region "その他CSV出力定数定義"
#Region "Other SENCOMビュー定数定義"
    ''' <summary>
    ''' Extra tables or views exported with the c_ column layout; no button carries them, so they
    ''' are written with a "※ " line instead of an item code.
    ''' </summary>
    Private CSV_OTHER_SENCOM As String() = _
                    New String() {"名簿印刷プリンタマスタ", "施設マスタ", "選挙種別マスタ"}
#End Region
#Region "Other 汎用マスタビュー"
    ''' <summary>
    ''' Extra tables or views exported with the ID/CodeI/CodeS column layout, in the last CSV
    ''' section.
    ''' </summary>
    Private CSV_OTHER_GENERAL As String() = _
                    New String() {"執行日IDマスタ", "不可能選挙マスタ", _
                    "F表記期日前マスタ", "F表記当日マスタ", _
                    "バーコード設計マスタ", "ラベルレイアウトマスタ", "異動事由マスタ"}
#End Region
#End Region
#End Region

#Region "メンバー変数定義"
    '各コントロールの参照の格納（配列）
    'indexは0始まりで０番目にSENCOM参照、1番目に汎用マスタを参照
    '(種別_参照名)
    'Sencom
    Private mMenuButtonRef() As Collections.ArrayList

#Region "CSVディレクトリ\ファイル、フルパス"
    ''' <summary>
    ''' Full path of the CSV file: set to the default in Form_Load, then replaced by each path the
    ''' user accepts, so the next save dialog opens there.
    ''' </summary>
    Private mCsvOutputPath As String
#End Region
#End Region

    ''' <summary>
    ''' Returns the SqlMasterID of each button on panel intIndex (0 or 1), in the order sorted in
    ''' Form_Load. Returns Nothing before Form_Load, after FormClosed, or when the index is out of
    ''' range; a panel with no buttons gives a zero-length array.
    ''' </summary>
    Public Function GetMenuIDs(ByRef intIndex As Integer) As String()
        If mMenuButtonRef Is Nothing Then Return Nothing

        If intIndex < 0 Or intIndex >= mMenuButtonRef.Length Then Return Nothing
        Dim ids(mMenuButtonRef(intIndex).Count - 1) As String
        For i As Integer = 0 To mMenuButtonRef(intIndex).Count - 1
            ids(i) = DirectCast(mMenuButtonRef(intIndex)(i), ControlButtonMasterEditMenu).SqlMasterID
        Next i
        Return ids
    End Function
    ''' <summary>
    ''' Same walk as GetMenuIDs but returns ItemName, which setMenuButtonState may already have
    ''' replaced with text from the database.
    ''' </summary>
    Public Function GetMenuNames(ByRef intIndex As Integer) As String()
        If mMenuButtonRef Is Nothing Then Return Nothing

        If intIndex < 0 Or intIndex >= mMenuButtonRef.Length Then Return Nothing
        Dim ids(mMenuButtonRef(intIndex).Count - 1) As String
        For i As Integer = 0 To mMenuButtonRef(intIndex).Count - 1
            ids(i) = DirectCast(mMenuButtonRef(intIndex)(i), ControlButtonMasterEditMenu).ItemName
        Next i
        Return ids
    End Function
    ''' <summary>
    ''' Same walk as GetMenuIDs but returns each button's DefaultEnabled, i.e. the state before any
    ''' database override.
    ''' </summary>
    Public Function GetMenuDefaultEnabled(ByRef intIndex As Integer) As Boolean()
        If mMenuButtonRef Is Nothing Then Return Nothing

        If intIndex < 0 Or intIndex >= mMenuButtonRef.Length Then Return Nothing
        Dim ids(mMenuButtonRef(intIndex).Count - 1) As Boolean
        For i As Integer = 0 To mMenuButtonRef(intIndex).Count - 1
            ids(i) = DirectCast(mMenuButtonRef(intIndex)(i), ControlButtonMasterEditMenu).DefaultEnabled
        Next i
        Return ids
    End Function

#Region "Menuボタン操作＆保持"
    ''' <summary>
    ''' 対象となるコントロール参照を格納(Frameをクリア後実行する)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '++ログイン情報の取得
        Call Me.InitializeErrorBox(Me, AppGlobal.System)

        '０番目にSENCOM参照格納
        '1番目に汎用マスタ参照格納
        ReDim mMenuButtonRef(1)
        ' Slot 0 is filled from PnlSencom and slot 1 from PnlGeneral; every later method relies on
        ' this index meaning.
        For i As Integer = 0 To mMenuButtonRef.Length - 1
            'FRAME毎に全てのコントロールの参照保持(mMenuButtonRef(index) 0:StartPage Sencom,1:StartPage General)
            Dim pnl As Panel = Nothing
            If i = 0 Then
                pnl = Me.PnlSencom
            Else
                pnl = Me.PnlGeneral
            End If
            ' Only direct children of the panel are scanned, so a button inside a nested container
            ' would not be picked up.
            mMenuButtonRef(i) = New Collections.ArrayList()
            Dim ctrl As Windows.Forms.Control
            For Each ctrl In pnl.Controls
                If TypeOf ctrl Is ControlButtonMasterEditMenu Then
                    mMenuButtonRef(i).Add(DirectCast(ctrl, ControlButtonMasterEditMenu))
                End If
            Next
            ' ArrayList.Sort uses the default comparer, so this order comes from the buttons' own
            ' IComparable implementation; it then fixes tab order, the getter arrays and the CSV
            ' table order.
            mMenuButtonRef(i).Sort()
            For ii As Integer = 0 To mMenuButtonRef(i).Count - 1
                ' Renumbers TabIndex from 0 so that Tab moves through each panel in sorted order.
                DirectCast(mMenuButtonRef(i)(ii), Button).TabIndex = ii
            Next
        Next

        ' Builds the default CSV path as startup folder, optional subfolder, then
        ' CSV_DEFAULT_FILE.
        Me.mCsvOutputPath = Application.StartupPath
        If Not String.IsNullOrEmpty(CSV_DEFAULT_DIRECTORY) Then
            Me.mCsvOutputPath = Path.Combine(Me.mCsvOutputPath, CSV_DEFAULT_DIRECTORY)
        End If
        Me.mCsvOutputPath = Path.Combine(Me.mCsvOutputPath, CSV_DEFAULT_FILE)

        ' The progress bar gets a placeholder maximum here; createCsvFile sets the real total
        ' before each export.
        Me.LblStateCsv.Visible = False
        Me.PrgCsv.Value = 0
        Me.PrgCsv.Maximum = Integer.MaxValue

        ' The form stays disabled with a wait cursor until Form_Shown has finished the database
        ' load and turns this back.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
    End Sub
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'メニューボタン設定
        Call Me.setMenuButtonState(0, 1)
        Call Me.addEventToMenuButton(True)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' 戻るボタン押下時に自身を閉じる｡
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        ' Closing still goes through Form_FormClosing, which may cancel it.
        Me.Close()
    End Sub
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' createCsvFile disables BtnClose while it writes, so this also blocks closing from the
        ' title bar during an export.
        If Not Me.BtnClose.Enabled Or Not Me.BtnClose.Visible Then
            e.Cancel = True
        End If
    End Sub
    Private Sub Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Handlers are removed before the lists are cleared, because addEventToMenuButton indexes
        ' mMenuButtonRef(0) and (1) and needs them to still exist.
        Call Me.addEventToMenuButton(False)

        If Not mMenuButtonRef Is Nothing Then
            For ii As Integer = 0 To mMenuButtonRef.Length - 1
                If Not mMenuButtonRef(ii) Is Nothing Then
                    Call mMenuButtonRef(ii).Clear()
                    mMenuButtonRef(ii) = Nothing
                End If
            Next
            mMenuButtonRef = Nothing
        End If
    End Sub
    ''' <summary>
    ''' 各種コントロールイベント設定・解除
    ''' </summary>
    ''' <param name="isAddEvent"></param>
    ''' <remarks></remarks>
    Private Sub addEventToMenuButton(ByRef isAddEvent As Boolean)
        ' Panel 0 buttons go to BtnMenuS_Click and panel 1 buttons to BtnMenuG_Click. A second
        ' call with True would attach each handler twice; only Form_Shown calls it with True.
        For i As Integer = 0 To mMenuButtonRef(0).Count - 1
            Dim bt As ControlButtonMasterEditMenu = DirectCast(mMenuButtonRef(0)(i), ControlButtonMasterEditMenu)
            If isAddEvent Then
                AddHandler bt.Click, AddressOf BtnMenuS_Click
            Else
                RemoveHandler bt.Click, AddressOf BtnMenuS_Click
            End If
        Next
        For i As Integer = 0 To mMenuButtonRef(1).Count - 1
            Dim bt As ControlButtonMasterEditMenu = DirectCast(mMenuButtonRef(1)(i), ControlButtonMasterEditMenu)
            If isAddEvent Then
                AddHandler bt.Click, AddressOf BtnMenuG_Click
            Else
                RemoveHandler bt.Click, AddressOf BtnMenuG_Click
            End If
        Next
    End Sub
    Private Sub BtnMenuS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The cast holds because these handlers are only attached to ControlButtonMasterEditMenu
        ' items collected in Form_Load.
        Dim btn As ControlButtonMasterEditMenu = DirectCast(sender, ControlButtonMasterEditMenu)
        Dim f As マスタ登録_多目的_Basis = Nothing 'マスタ登録画面

        Dim result As DialogResult 'マスタ登録画面閉じた際の結果
        ' Maps the button's master ID to a dialog class; an ID not listed leaves f as Nothing and
        ' the click does nothing. Only the "00" dialog receives this form as a constructor
        ' argument.
        Select Case btn.SqlMasterID
            Case "00" : f = New マスタ登録_多目的_S_00目次(Me)
            Case "03" : f = New マスタ登録_多目的_S_03投票方法()
            Case "04" : f = New マスタ登録_多目的_S_04投票事由()
            Case "07" : f = New マスタ登録_多目的_S_07施設分類()
            Case "09" : f = New マスタ登録_多目的_S_09請求区分()
            Case "12" : f = New マスタ登録_多目的_S_12投票状態()
            Case "13" : f = New マスタ登録_多目的_S_13入場券返送()
            Case "14" : f = New マスタ登録_多目的_S_14修正理由()
            Case "15" : f = New マスタ登録_多目的_S_15選挙人属性()
            Case "16" : f = New マスタ登録_多目的_S_16施設区分()
            Case "21" : f = New マスタ登録_多目的_S_21選挙区分()
            Case "25" : f = New マスタ登録_多目的_S_25名簿区分()
            Case "31" : f = New マスタ登録_多目的_S_31不在受理結果()
            Case "37" : f = New マスタ登録_多目的_S_37代理投票事由()
            Case "38" : f = New マスタ登録_多目的_S_38和暦()
            Case "A1" : f = New マスタ登録_多目的_S_A1続柄()
            Case "A5" : f = New マスタ登録_多目的_S_A5町丁目()
            Case "R1" : f = New マスタ登録_多目的_S_R1国籍区分()
            Case "R3" : f = New マスタ登録_多目的_S_R3拒否理由()
            Case "R4" : f = New マスタ登録_多目的_S_R4不在請求者区分()
            Case "R5" : f = New マスタ登録_多目的_S_R5不在交付方法()
            Case "R6" : f = New マスタ登録_多目的_S_R6不在受理方法()
            Case "R7" : f = New マスタ登録_多目的_S_R7受付区分()
            Case "R8" : f = New マスタ登録_多目的_S_R8返票事由()
            Case "R9" : f = New マスタ登録_多目的_S_R9入場券再発行()
        End Select
        If f IsNot Nothing Then
            ' Copies the button's code text, label, master ID, table name and order field onto the
            ' dialog before showing it modally with this form as owner.
            f.ItemCodeText = btn.ItemCodeText
            f.ItemName = btn.ItemName
            f.SqlMasterID = btn.SqlMasterID
            f.SqlMasterName = btn.SqlMasterName
            f.SqlOrderField = btn.SqlOrderField
            result = f.ShowDialog(Me)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' once the result has been read.
            If Not f.IsDisposed Then
                f.Dispose()
            End If
            f = Nothing
            ' Only an OK from the "00" dialog re-reads 目次マスタ, and only for panel 0 (intStart =
            ' intEnd = 0).
            If btn.SqlMasterID.Equals("00") And result = Windows.Forms.DialogResult.OK Then
                Call Me.setMenuButtonState(0, 0)
            End If
        End If
    End Sub
    Private Sub BtnMenuG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim btn As ControlButtonMasterEditMenu = DirectCast(sender, ControlButtonMasterEditMenu)
        Dim f As マスタ登録_多目的_Basis = Nothing 'マスタ登録画面
        Dim [result] As DialogResult 'マスタ登録画面閉じた際の結果

        ' Same dispatch as BtnMenuS_Click for panel 1; SET00 comes from CID_MST_OPR_ADMMST and is
        ' the only dialog that gets this form as an argument.
        Select Case btn.SqlMasterID
            Case CID_MST_OPR_ADMMST : f = New マスタ登録_多目的_G_SET00管理マスタ(Me)
            Case "AGE10" : f = New マスタ登録_多目的_G_AGE10年代()
            Case "CHR00" : f = New マスタ登録_多目的_G_CHR00異動事由住基()
            Case "CHR01" : f = New マスタ登録_多目的_G_CHR01異動事由一般()
            Case "CHR11" : f = New マスタ登録_多目的_G_CHR11異動事由農業()
            Case "CHR21" : f = New マスタ登録_多目的_G_CHR21異動事由海区()
            Case "CHR31" : f = New マスタ登録_多目的_G_CHR31異動事由財産()
            Case "CHR41" : f = New マスタ登録_多目的_G_CHR41異動事由土地()
            Case "CHR91" : f = New マスタ登録_多目的_G_CHR91異動事由国民()
            Case "CHS00" : f = New マスタ登録_多目的_G_CHS00異動事由短縮()
            Case "CHT00" : f = New マスタ登録_多目的_G_CHT00異動事由抄本()
            Case "LBM00" : f = New マスタ登録_多目的_G_LBM00ラベル項目()
            Case "PLY00" : f = New マスタ登録_多目的_G_PLY00帳票レイアウト()
            Case "SCH12" : f = New マスタ登録_多目的_G_SCH12ホスト変換投票状態()
            Case "SCH25" : f = New マスタ登録_多目的_G_SCH25ホスト変換名簿区分()
            Case "SCHR7" : f = New マスタ登録_多目的_G_SCHR7ホスト変換受付区分()
            Case "TIM10" : f = New マスタ登録_多目的_G_TIM10速報集計時刻()
            Case "TJO00" : f = New マスタ登録_多目的_G_TJO00投票状態抄本表記()

            Case "PBT01" : f = New マスタ登録_多目的_G_PBT01期日前帳票リスト関連()
            Case "PBT02" : f = New マスタ登録_多目的_G_PBT02期日前帳票統計関連()
            Case "PBT03" : f = New マスタ登録_多目的_G_PBT03期日前帳票提出関連()
            Case "PBT04" : f = New マスタ登録_多目的_G_PBT04期日前帳票その他()
            Case "PBT11" : f = New マスタ登録_多目的_G_PBT11当日帳票状況関連()
            Case "PBT12" : f = New マスタ登録_多目的_G_PBT12当日帳票投票数関連()
        End Select
        If f IsNot Nothing Then
            f.ItemCodeText = btn.ItemCodeText
            f.ItemName = btn.ItemName
            f.SqlMasterID = btn.SqlMasterID
            f.SqlMasterName = btn.SqlMasterName
            f.SqlOrderField = btn.SqlOrderField
            [result] = f.ShowDialog(Me)
            If Not f.IsDisposed Then
                f.Dispose()
            End If
            f = Nothing
            ' An OK from the SET00 dialog re-reads 管理マスタ for panel 1 only.
            If btn.SqlMasterID.Equals(CID_MST_OPR_ADMMST) And [result] = Windows.Forms.DialogResult.OK Then
                Call Me.setMenuButtonState(1, 1) '汎用\ 操作管理用上書
            End If
        End If
    End Sub
    ''' <summary>
    ''' メニューボタン表示、使用可否設定（ぐるぐるマウスカーソル処理あり）
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setMenuButtonState(ByRef intStart As Integer, ByRef intEnd As Integer) As Boolean
        ' Updates panels intStart to intEnd: (0,1) means both, (0,0) only the first, (1,1) only
        ' the second. Returns False if the database read fails, after showing the error.
        Dim isAdministrator As Boolean
        Dim [result] As Boolean = True
        ' Remembers whether the form was enabled and restores only that state; during Form_Shown
        ' the form is already disabled, so it stays disabled until Form_Shown enables it.
        Dim bln As Boolean = Me.Enabled
        If Me.Enabled Then
            Me.Enabled = False
        End If

        isAdministrator = AppGlobal.User.IsAdministrator()
        ' First pass sets the baseline of administrator OR DefaultEnabled, so the buttons have a
        ' defined state even if the query below throws.
        For i As Integer = intStart To intEnd
            For ii As Integer = 0 To mMenuButtonRef(i).Count - 1
                Dim bt As ControlButtonMasterEditMenu = _
                            DirectCast(mMenuButtonRef(i)(ii), ControlButtonMasterEditMenu)
                bt.Enabled = (isAdministrator Or bt.DefaultEnabled)
            Next
        Next

        Dim dt As DataTable = Nothing
        Dim sql As String = Nothing
        Try
            For i As Integer = intStart To intEnd
                Dim sqlcodefield As String
                Dim sqldatafield As String
                ' Panel 0 reads 目次マスタ, matched on c_key with the label in c_data; panel 1 reads
                ' 管理マスタ, matched on CodeS with the label in DataS.
                If i = 0 Then
                    sql = "SELECT * FROM 目次マスタ ORDER BY [c_id],[c_key],[c_skey];"
                    sqlcodefield = "c_key"
                    sqldatafield = "c_data"
                Else
                    sql = "SELECT * FROM 管理マスタ ORDER BY [ID],[CodeI],[CodeS];"
                    sqlcodefield = "CodeS"
                    sqldatafield = "DataS"
                End If 'If i = 0 Then
                ' The whole table is loaded once per panel and then filtered in memory for each
                ' button.
                dt = AppGlobal.DB.GetDataTable(sql)
                For ii As Integer = 0 To mMenuButtonRef(i).Count - 1
                    Dim btn As ControlButtonMasterEditMenu = _
                                    DirectCast(mMenuButtonRef(i)(ii), ControlButtonMasterEditMenu)
                    Dim txt As String = Nothing
                    Dim btnEnabled As Boolean = (isAdministrator Or btn.DefaultEnabled)
                    If Not String.IsNullOrEmpty(btn.SqlMasterID) Then
                        ' Builds a DataTable.Select filter; for example a panel-0 button with ID
                        ' "03" gives [c_key]='03', and the first match in c_id, c_key, c_skey
                        ' order is used.
                        sql = "[" & sqlcodefield & "]='" & btn.SqlMasterID & "'"
                        Dim r() As DataRow = dt.Select(sql)
                        If r.Length > 0 Then
                            ' The label is replaced only when the trimmed text is non-empty;
                            ' buttons with no ID or no matching row keep their label and the
                            ' baseline Enabled.
                            txt = Me.GetString(r(0)(sqldatafield)).Trim
                            ' For non-administrators a matching row overrides DefaultEnabled: on
                            ' panel 0 c_swk must trim to exactly "*", and on panel 1 DataI must be
                            ' at least 0 (for example -1 disables and 0 enables).
                            If Not isAdministrator Then
                                If i = 0 Then '目次マスタ
                                    btnEnabled = Me.GetString(r(0)("c_swk")).Trim.Equals("*")
                                Else  '汎用管理マスタ
                                    btnEnabled = (Me.GetInteger(r(0)("DataI")) >= 0)
                                End If
                            End If
                        End If
                    End If
                    If Not String.IsNullOrEmpty(txt) Then
                        btn.ItemName = txt
                    End If
                    btn.Enabled = btnEnabled
                Next
                ' Disposed for each panel; the Finally block covers a table left open by an
                ' exception.
                dt.Dispose()
                dt = Nothing
            Next
        Catch ex As Exception
            ' sql holds whichever text was built last, which is either the table query or a row
            ' filter.
            Call Me.ShowErrorBox(AppGlobal.User, "管理マスタデータの取得中にエラーが発生しました。", ex, sql)
            [result] = False
        Finally
            If dt IsNot Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
        End Try

        If bln Then
            Me.Enabled = True
        End If
        Return [result]
    End Function
#End Region
#Region "CSV"

    ''' <summary>
    ''' ＣＳＶ出力ボタンクリック時の処理
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnOutputCsv_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles BtnOutputCsv.Click
        Dim filePath As String = Nothing '出力先ファイルパス
        Dim strDefaultDir As String = Me.mCsvOutputPath
        ' mCsvOutputPath normally names a file, so the dialog starts in its folder; if it names an
        ' existing folder, that folder is used as is.
        If Not Directory.Exists(Me.mCsvOutputPath) Then
            strDefaultDir = Path.GetDirectoryName(Me.mCsvOutputPath)
        End If
        Dim strDefaultFile As String = Path.GetFileName(Me.mCsvOutputPath)
        ' Dialog errors are reported here and leave filePath as Nothing, so no export runs.
        Try
            filePath = Me.getSaveCsvFilePath(strDefaultDir, strDefaultFile)
        Catch ex As Exception
            Call Me.ShowErrorBox(AppGlobal.User, "ファイル指定時にエラーが発生しました。", ex)
        End Try
        ' A cancelled dialog returns an empty string. An accepted path is stored before the
        ' export, so it is kept even if writing then fails.
        If Not String.IsNullOrEmpty(filePath) Then
            Me.mCsvOutputPath = filePath
            Call Me.createCsvFile(Me.mCsvOutputPath)
        End If
    End Sub
    ''' <summary>
    ''' テーブル内容をCSVファイルで出力する。
    ''' </summary>
    ''' <param name="strFilePath">CSVファイル出力先ファイルパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function createCsvFile(ByRef strFilePath As String) As Boolean
        ' Guard for a call with an empty path; the message asks the user to choose an output
        ' location.
        If String.IsNullOrEmpty(strFilePath) Then
            Me.ShowInformationBox(Me, "出力先が選択されていません。")
            Return False
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' DoEvents keeps the window painting during the export, so the panels, CSV button and
        ' close button are disabled to stop re-entry or closing; they are turned back on at the
        ' end whatever the result.
        Me.PnlSencom.Enabled = False
        Me.PnlGeneral.Enabled = False
        Me.BtnOutputCsv.Enabled = False
        Me.BtnClose.Enabled = False

        Me.PrgCsv.Value = 0
        ' One progress step per table: buttons on both panels plus the extra views; for example 20
        ' and 15 buttons give 20+15+3+7 = 45.
        Me.PrgCsv.Maximum = Me.mMenuButtonRef(0).Count + Me.mMenuButtonRef(1).Count
        Me.PrgCsv.Maximum += CSV_OTHER_SENCOM.Length + CSV_OTHER_GENERAL.Length
        ' "事前準備 " is 5 characters, so padding to 8 adds three dots.
        Me.LblStateCsv.Text = "事前準備 ".PadRight(8, CSV_PROGRESS_CHAR)
        Me.LblStateCsv.Visible = True
        Application.DoEvents()

        Dim result As Boolean = True
        Dim objWriter As System.IO.StreamWriter = Nothing
        Try
            'CSVファイル生成（データサイズ大きい場合 Textbox.AppendText では "OutOfMemoey" が発生するためStreamWriterを使用する。）
            objWriter = New System.IO.StreamWriter(strFilePath, False, CSV_TEXT_ENCODEING)
            objWriter.WriteLine("◆＝＝＝＝＝＝＝＝＝＝＝＝＝【注意】＝＝＝＝＝＝＝＝＝＝＝＝＝◆")
            objWriter.WriteLine("◆　CSVファイルをExcelではなくメモ帳かテキストエディターから　◆")
            objWriter.WriteLine("◆　 　開いた場合は区切りの『コンマ』を【Tab】に置換してから　◆")
            objWriter.WriteLine("◆　　　　　　　　　　SQL Serverに貼り付けが可能となります。　◆")
            objWriter.WriteLine("◆＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝◆")
            objWriter.WriteLine(String.Empty)
        Catch ex As Exception
            Call Me.ShowErrorBox(AppGlobal.User, "CSVファイルの出力準備中にエラーが発生しました。", ex)
            result = False
        End Try

        'メインテーブルの出力
        If result Then
            ' Sections are chained on result, so the first failing section stops the rest. Order:
            ' SENCOM buttons, general buttons, then the two lists of extra views.
            result = Me.createCsvFile_Output(objWriter, "SENCOM", True, Me.mMenuButtonRef(0))
        End If
        If result Then
            result = Me.createCsvFile_Output(objWriter, "汎用マスタ", False, Me.mMenuButtonRef(1))
        End If

        'その他のテーブルの出力
        If result Then
            ' With five arguments this resolves to the string-array overload with strItemCodes =
            ' Nothing, so each table gets a "※ " line and the status shows dots only.
            result = Me.createCsvFile_Output(objWriter, "その他のビュー：SENCOM", True, Nothing, Me.CSV_OTHER_SENCOM)
        End If
        If result Then
            result = Me.createCsvFile_Output(objWriter, "その他のビュー：汎用マスタ", False, Nothing, Me.CSV_OTHER_GENERAL)
        End If

        If result Then
            ' "最終作業 " is padded to 8 characters like the first status.
            Me.LblStateCsv.Text = "最終作業 ".PadRight(8, CSV_PROGRESS_CHAR)
            Thread.Sleep(CSV_SLEEP_COMPLETE)
            Application.DoEvents()
        End If

        ' Close flushes and releases the file on success and failure alike, so a failed export
        ' leaves whatever was written up to that point.
        If objWriter IsNot Nothing Then
            objWriter.Close()
            objWriter = Nothing
        End If
        If result Then
            Me.ShowInformationBox(Me, "正常に終了しました。")
            Me.LblStateCsv.Text = "CSV出力 済み"
            ' On success the bar is filled; on error it is reset to 0.
            Me.PrgCsv.Value = Me.PrgCsv.Maximum
        Else
            Me.LblStateCsv.Text = "CSV出力 エラー"
            Me.PrgCsv.Value = 0
        End If

        Me.PnlSencom.Enabled = True
        Me.PnlGeneral.Enabled = True
        Me.BtnOutputCsv.Enabled = True
        Me.BtnClose.Enabled = True

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        Return result
    End Function
    ''' <summary>
    ''' テーブル内容をCSVファイルで出力する。
    ''' </summary>
    ''' <param name="ioWriter">出力ファイルへのSreamWriter。呼び出し側でClose</param>
    ''' <param name="strItemTitle">見出し表示項目名</param>
    ''' <param name="isSencom">true:SENCOM,false:汎用</param>
    ''' <param name="objMenuButtons">出力するテーブルの情報を格納したコントロール</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function createCsvFile_Output(ByRef ioWriter As StreamWriter, _
                        ByRef strItemTitle As String, _
                        ByRef isSencom As Boolean, _
                        ByRef objMenuButtons As ArrayList) As Boolean

        ' Turns the button list into parallel arrays of item code and table name (SqlMasterName),
        ' in panel sort order. An empty list gives zero-length arrays, for which the other
        ' overload writes nothing and returns True.
        Dim itemCodes(objMenuButtons.Count - 1) As String
        Dim itemTables(objMenuButtons.Count - 1) As String
        For i As Integer = 0 To objMenuButtons.Count - 1
            Dim mb As ControlButtonMasterEditMenu
            mb = DirectCast(objMenuButtons(i), ControlButtonMasterEditMenu)
            itemCodes(i) = mb.ItemCodeText
            itemTables(i) = mb.SqlMasterName
        Next

        Return Me.createCsvFile_Output(ioWriter, strItemTitle, isSencom, _
                        itemCodes, itemTables)
    End Function
    ''' <summary>
    ''' テーブル内容をCSVファイルで出力する。
    ''' </summary>
    ''' <param name="ioWriter">出力ファイルへのSreamWriter。呼び出し側でClose</param>
    ''' <param name="strItemTitle">見出し表示項目名</param>
    ''' <param name="isSencom">true:SENCOM,false:汎用</param>
    ''' <param name="strItemCodes">項目コードのString配列</param>
    ''' <param name="strItemTables">出力するテーブル名のString配列</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function createCsvFile_Output(ByRef ioWriter As StreamWriter, _
                        ByRef strItemTitle As String, _
                        ByRef isSencom As Boolean, _
                        ByRef strItemCodes() As String, _
                        ByRef strItemTables() As String) As Boolean

        ' A missing or empty table list writes no heading and counts as success. When strItemCodes
        ' is given, it must have at least as many entries as strItemTables, because it is indexed
        ' by the same i.
        If strItemTables Is Nothing Then
            Return True
        ElseIf strItemTables.Length < 1 Then
            Return True
        End If

        Dim sepIndex As Integer

        Dim txt_title As String = strItemTitle
        ' The status label uses only the text before the full-width colon; for example
        ' "その他のビュー：SENCOM" shows as "その他のビュー", while the file heading keeps the whole title.
        sepIndex = strItemTitle.IndexOf("："c)
        If sepIndex >= 0 Then
            txt_title = strItemTitle.Substring(0, sepIndex).Trim
        End If
        Me.LblStateCsv.Text = txt_title & "のデータ取得準備中"
        Application.DoEvents()
        Thread.Sleep(CSV_SLEEP_ITEM_START)

        Dim result As Boolean = True
        Dim dt As DataTable = Nothing
        Dim sql As String = Nothing
        Dim csvLine As String
        Try
            ioWriter.WriteLine("●＝＝＝＝＝＝＝＝＝＝＝＝＝【" & strItemTitle & "】＝＝＝＝＝＝＝＝＝＝＝＝＝●")
            For i As Integer = 0 To strItemTables.Length - 1
                If strItemCodes IsNot Nothing Then
                    ' The status shows the item code followed by dots that cycle with i (see
                    ' getCsvProgressText).
                    Me.LblStateCsv.Text = strItemCodes(i) & Me.getCsvProgressText(i)
                Else
                    Me.LblStateCsv.Text = Me.getCsvProgressText(i)
                End If
                Application.DoEvents()

                'データ取得
                If isSencom Then
                    ' The table name is wrapped in SQL Server bracket quotes with any "]" doubled;
                    ' rows are ordered by the key columns of the chosen layout.
                    sql = "SELECT * FROM [" & Replace(strItemTables(i), "]", "]]") & "] ORDER BY c_key ASC, c_skey ASC;"
                Else
                    sql = "SELECT * FROM [" & Replace(strItemTables(i), "]", "]]") & "] ORDER BY CodeI ASC,CodeS ASC;"
                End If
                dt = AppGlobal.DB.GetDataTable(sql)
                If strItemCodes IsNot Nothing Then
                    ' Sub-heading for each table: "code：table" for button tables, "※ table" for
                    ' the extra views.
                    ioWriter.WriteLine(strItemCodes(i) & "：" & strItemTables(i))
                Else
                    ioWriter.WriteLine("※ " & strItemTables(i))
                End If

                ' Each row becomes one line of trimmed fields joined by plain commas in a fixed
                ' column order; a column the table lacks makes the DataRow indexer throw, which is
                ' caught below.
                For ii As Integer = 0 To dt.Rows.Count - 1
                    If isSencom Then
                        ' SENCOM layout: 11 columns, c_id through c_ad2.
                        csvLine = _
                            Me.GetString(dt.Rows(ii)("c_id")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_key")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_skey")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_data")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_wk")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_swk")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_ad")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_seki")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_scd")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_ad1")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("c_ad2")).Trim
                    Else
                        ' General layout: 9 columns, ID through UpdateUser.
                        csvLine = _
                            Me.GetString(dt.Rows(ii)("ID")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("設定端末")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("CodeI")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("CodeS")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("DataI")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("DataS")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("DataD")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("UpdateTime")).Trim & "," & _
                            Me.GetString(dt.Rows(ii)("UpdateUser")).Trim
                    End If
                    ioWriter.WriteLine(csvLine)
                    Application.DoEvents()
                Next

                dt.Dispose()
                dt = Nothing
                ' Clearing sql keeps a later error message from showing the previous table's
                ' query.
                sql = String.Empty
                ' A blank line separates one table from the next.
                ioWriter.WriteLine(String.Empty)
                Thread.Sleep(CSV_SLEEP_ITEM)
                ' One step per finished table, which matches the total set in createCsvFile.
                Me.PrgCsv.Value += 1
            Next
            Me.LblStateCsv.Text = txt_title & "のデータ取得完了"
            Application.DoEvents()
            Thread.Sleep(CSV_SLEEP_ITEM_END)
        Catch ex As Exception
            ' Rows already written stay in the file; returning False makes createCsvFile skip the
            ' remaining sections.
            Call Me.ShowErrorBox(AppGlobal.User, "CSVファイルの出力中にエラーが発生しました。", ex, sql)
            result = False
            If dt IsNot Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
        End Try

        Return result
    End Function

    Private Function getCsvProgressText(ByRef intIndex As Integer) As String
        ' "処理中 " is 4 characters, so the width (|i| mod 6)+4 adds 0 to 5 dots; for example i=3
        ' gives three dots and i=6 gives none again.
        Return "処理中 ".PadRight((System.Math.Abs(intIndex) Mod 6) + 4, CSV_PROGRESS_CHAR)
    End Function
    ''' <summary>
    ''' Returns the chosen path, or an empty string if the user cancels. Any exception is held, the
    ''' dialog is disposed, and then the exception is rethrown to the caller.
    ''' </summary>
    Private Function getSaveCsvFilePath(ByRef strDefaultDir As String, ByVal strDefaultFile As String) As String
        Dim filePath As String = String.Empty '出力先ファイルパス

        Dim ex As Exception = Nothing '出力先指定でエラー発生時の例外
        Dim saveFile As SaveFileDialog
        saveFile = New SaveFileDialog ' クラスのインスタンスを作成
        Try
            ' 保存ダイアログボックスのタイトルを指定する
            saveFile.Title = "書き込みCSVファイルを選択もしくはファイル名を入力"
            ' 『ファイルの種類』に表示する選択肢を指定する
            saveFile.Filter = "CSVファイル(*.csv)|*.csv"
            ' デフォルトのファイル名を指定する
            saveFile.FileName = strDefaultFile
            ' はじめに表示するフォルダを指定する
            saveFile.InitialDirectory = strDefaultDir
            ' 存在しないパスが指定されたとき警告を表示するかを設定
            saveFile.CheckPathExists = True
            ' 存在しないファイルを指定されたとき警告を表示するか
            saveFile.CheckFileExists = False
            ' 既に存在するファイル名を指定したとき警告メッセージを表示するかを設定する
            saveFile.OverwritePrompt = False
            ' ダイアログボックスを閉じる前に現ディレクトリを復元する
            saveFile.RestoreDirectory = True

            ' Only an OK result yields a path; any other result leaves filePath empty.
            If saveFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                filePath = saveFile.FileName
            End If
        Catch ex2 As Exception
            ex = ex2
        End Try
        ' Disposal runs both on success and before the held exception is rethrown.
        saveFile.Dispose()
        saveFile = Nothing

        If ex IsNot Nothing Then
            Throw ex '例外発生時にはスロー
        End If
        Return filePath
    End Function
#End Region

End Class
