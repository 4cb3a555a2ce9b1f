Imports System.IO

''' <summary>
''' ホストデータ取込画面の基本フォームです。
''' </summary>
''' <remarks>
''' ホストから受け取ったファイル（ＣＳＶまたは固定長）を、取込レイアウトに従って１行ずつ識別・変換し
''' （Cホスト項目設定管理）、選挙人台帳に登録する（C選挙人台帳管理）。結果は取込ログに出力する
''' （Cホストデータ取り込みログ）。名簿データ取込（新規）がこれを継承する（帳票_Basis が名前を挙げる異動データ取込は型だけ）。
''' 取込レイアウトはテーブル「ホスト取込設定情報」（レイアウト番号, 項目コード, 設定値：設定１項目１行）と
''' 「ホスト取込項目情報」（レイアウト番号, 項目コード＝行番号, 先頭, 取込項目コード, 項目名, 幅, 属性,
''' 個別属性, 型, 該当値, 必須, 代替, 結合, 結合区切り）に保存する。
''' </remarks>
Partial Public Class ホスト連携_データ取込Basis
    Inherits FormBasisContents

    ''' <summary>新規異動区分</summary>
    Protected Enum 新規異動区分enum As Integer
        ''' <summary>新規（名簿データ）</summary>
        新規 = 0
        ''' <summary>異動（異動データ）</summary>
        異動 = 1
    End Enum

    ''' <summary>取込データの新規異動区分（継承先のコンストラクタで設定する）</summary>
    Protected mint新規異動区分 As 新規異動区分enum = 新規異動区分enum.異動

    '***********************************************************************************************
    '　初期色設定（この画面から開く帳票画面も使用する）
    '***********************************************************************************************
    Public BUTTON_BACK_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-13382503)
    Public BUTTON_FORE_COLOR As System.Drawing.Color = Color.White
    Public BUTTON_FORCUS_FORE_COLOR_BOLD As System.Drawing.Color = System.Drawing.Color.FromArgb(-65383)
    Private TEXT_FORCUS_BACK_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-3675397)
    Private TEXT_FORCUS_FORE_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-16748142)

    ''' <summary>処理件数表示・中止確認の間隔（件）</summary>
    Private Const 表示間隔 As Integer = 100

    ''' <summary>
    ''' Dedicated connection opened in Load and closed in Disposed; layout queries, layout updates
    ''' and the per-line import transactions all go through it.
    ''' </summary>
    Private mobjAdoDB As CDB = Nothing
    ''' <summary>取込先名簿（執行日コンボの並び順）</summary>
    Private mobj名簿 As New List(Of ElectionData)
    ''' <summary>レイアウト番号（レイアウトコンボの並び順、末尾の空欄は未登録のレイアウト）</summary>
    Private mintレイアウト番号 As New List(Of Integer)
    ''' <summary>
    ''' Set by the 中止 button and tested by the import loop before each line; 画面処理中設定 resets it to
    ''' False.
    ''' </summary>
    Private mbln中止 As Boolean = False
    ''' <summary>
    ''' Path of the latest import log, set after a run; cmdログ表示 opens it only if the file exists.
    ''' </summary>
    Private mstr取込ログ As String = ""

    ''' <summary>
    ''' ホストデータ取込画面の新しいインスタンスを生成します。
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>新規異動区分が異動（異動データ取込）か</summary>
    Private ReadOnly Property Is異動() As Boolean
        Get
            ' Passed to the item settings and to 選挙人登録 for every imported line.
            Return mint新規異動区分 = 新規異動区分enum.異動
        End Get
    End Property

#Region "画面イベント"
    ''' <summary>
    ''' Prepares the screen, opens the dedicated connection and fills both combos; if any of that
    ''' fails, the update, delete and import buttons are disabled.
    ''' </summary>
    Private Sub ホスト連携_データ取込Basis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeErrorBox(Me, AppGlobal.System)
        色設定(Me)

        cmbファイル形式.SelectedIndex = 0
        ' The combo's items follow the EncodingEnum values, because the enum value is used
        ' directly as the index here and read back with CType in 取込実行.
        cmb文字コード.SelectedIndex = Cテキストベース.EncodingEnum.ShiftJis
        Try
            ' 処理速度のため専用の接続を使う（ホスト転送と同じ）
            If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                mobjAdoDB = New CDB_SqlServer
                mobjAdoDB.MyConnection.ConnectionString = AppGlobal.DB.GetConnectionStringSql(-1).ConnectionString
            Else
                mobjAdoDB = New CDB_Jet
                mobjAdoDB.MyConnection.ConnectionString = AppGlobal.DB.GetConnectionStringMdb(0).ConnectionString
            End If
            ' The connection stays open for the lifetime of the form.
            mobjAdoDB.MyConnection.Open()
            執行日コンボ設定()
            レイアウトコンボ設定(-1)
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "データ取込画面の初期設定でエラーが発生しました。", New ExceptionDbSelect(ex.Message, ex))
            cmd設定更新.Enabled = False
            cmd設定削除.Enabled = False
            cmd取込実行.Enabled = False
        End Try
    End Sub

    Private Sub ホスト連携_データ取込Basis_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DisposeErrorBox()
        ' Closes the connection only if Load got as far as creating it.
        If mobjAdoDB IsNot Nothing Then
            mobjAdoDB.MyConnection.Close()
        End If
    End Sub

    Private Sub ホスト連携_データ取込Basis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' 取込中は閉じない（中止ボタンで止める）
        If cmd中止.Enabled Then
            e.Cancel = True
        End If
    End Sub

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    Private Sub cmd中止_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd中止.Click
        ' Only raises the flag; the loop sees the click at its next DoEvents, which comes every
        ' 表示間隔 lines.
        mbln中止 = True
    End Sub

    Private Sub cmd参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd参照.Click
        Dim objFD As New Cファイルダイアログ
        Dim strFolder As String = ""
        Dim strFile As String = ""

        ' 入力済みのファイルのフォルダとファイル名を初期表示する
        If txt取込ファイル.Text <> "" Then
            strFolder = Path.GetDirectoryName(txt取込ファイル.Text)
            strFile = Path.GetFileName(txt取込ファイル.Text)
        End If
        objFD.ダイアログタイトル = "取り込むファイルを選択してください"
        If objFD.ファイル選択(strFolder, strFile) Then
            txt取込ファイル.Text = strFile
        End If
    End Sub

    Private Sub cmdログ表示_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdログ表示.Click
        If File.Exists(mstr取込ログ) Then
            ' Mono は文書を種類で開かない（Report.ExecProc と同じ）: xdg-open に名前で渡す
            If Type.GetType("Mono.Runtime") Is Nothing Then
                Process.Start(mstr取込ログ)
            Else
                Process.Start("xdg-open", """" & mstr取込ログ & """")
            End If
        End If
    End Sub

    Private Sub cmbレイアウト_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbレイアウト.SelectedIndexChanged
        ' Ignores the -1 step and any change made while レイアウトコンボ設定 refills the combo with it
        ' disabled.
        If cmbレイアウト.SelectedIndex < 0 OrElse Not cmbレイアウト.Enabled Then Exit Sub
        Try
            レイアウト表示(mintレイアウト番号(cmbレイアウト.SelectedIndex))
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "取込レイアウトの取得でエラーが発生しました。", New ExceptionDbSelect(ex.Message, ex))
        End Try
    End Sub

    Private Sub cmd設定更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd設定更新.Click
        Dim strMsg As String = ""
        ' Math.Max maps no selection (-1) to the first entry; the number is 0 when the trailing
        ' blank entry is selected.
        Dim intレイアウト番号 As Integer = mintレイアウト番号(Math.Max(cmbレイアウト.SelectedIndex, 0))

        If txtレイアウト名.Text.Trim = "" Then
            strMsg = "レイアウト名を入力してください。"
        ElseIf Not 取込項目チェック(strMsg) Then
            TabControl1.SelectedIndex = 1
        End If
        If strMsg <> "" Then
            ShowErrorBox(AppGlobal.User, strMsg)
            Exit Sub
        End If

        ' The blank entry (number 0) or the save-as checkbox forces a new layout; otherwise the
        ' selected layout is replaced in place.
        If chk別名保存.Checked OrElse intレイアウト番号 = 0 Then
            intレイアウト番号 = 0
            strMsg = "新しいレイアウトとして追加登録します。"
        Else
            strMsg = "登録済みのレイアウトを更新します。"
        End If
        If Not ShowQuestionBox(Me, strMsg & vbNewLine & "よろしいですか？", True) Then Exit Sub

        Try
            ' Returns the number actually used, so a newly added layout is the one selected when
            ' the combo is rebuilt.
            intレイアウト番号 = レイアウト登録(intレイアウト番号)
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "取込レイアウトのデータベースへの登録でエラーが発生しました。", New ExceptionDbUpdate(ex.Message, ex))
            Exit Sub
        End Try
        chk別名保存.Checked = False
        レイアウトコンボ設定(intレイアウト番号)
        ShowInformationBox(Me, "取込レイアウトを登録しました。")
    End Sub

    Private Sub cmd設定削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd設定削除.Click
        Dim intレイアウト番号 As Integer = mintレイアウト番号(Math.Max(cmbレイアウト.SelectedIndex, 0))

        ' 0 is the trailing blank entry, which has no rows in either table.
        If intレイアウト番号 = 0 Then
            ShowInformationBox(Me, "表示されているレイアウトは未登録の状態です。")
            Exit Sub
        End If
        If Not ShowQuestionBox(Me, "表示されているレイアウトを削除します。" & vbNewLine & "よろしいですか？", False) Then Exit Sub

        Try
            ' Both tables are cleared in one transaction, so a layout never keeps settings without
            ' items or the reverse; on failure the rollback leaves both as they were.
            mobjAdoDB.BeginTransaction()
            mobjAdoDB.ExecuteNonQuery("DELETE FROM ホスト取込項目情報 WHERE レイアウト番号 = ?", intレイアウト番号)
            mobjAdoDB.ExecuteNonQuery("DELETE FROM ホスト取込設定情報 WHERE レイアウト番号 = ?", intレイアウト番号)
            mobjAdoDB.Commit()
        Catch ex As Exception
            mobjAdoDB.Rollback()
            ShowErrorBox(AppGlobal.User, "取込レイアウトの削除でエラーが発生しました。", New ExceptionDbUpdate(ex.Message, ex))
            Exit Sub
        End Try
        レイアウトコンボ設定(-1)
        ShowInformationBox(Me, "取込レイアウトを削除しました。")
    End Sub

    Private Sub cmd取込実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd取込実行.Click
        Dim strMsg As String = ""
        Dim obj項目設定 As Cホスト項目設定管理 = Nothing
        Dim str名簿登録日 As String = ""
        Dim dat名簿登録日 As Date

        ' Checks run in this order, and the first failure is shown with tab 0 selected.
        If txt取込ファイル.Text = "" OrElse Not File.Exists(txt取込ファイル.Text) Then
            strMsg = "取込ファイルが見つかりません。"
        ElseIf cmb執行日.SelectedIndex < 0 Then
            strMsg = "取込先の名簿を選択してください。"
        ElseIf txt名簿登録日.Enabled AndAlso txt名簿登録日.Text.Trim <> "" AndAlso _
               Not AppGlobal.Format.TryParseDate(txt名簿登録日.Text, dat名簿登録日) Then
            strMsg = "名簿登録日が正しくありません。"
        End If
        If strMsg <> "" Then
            TabControl1.SelectedIndex = 0
            ShowErrorBox(AppGlobal.User, strMsg)
            Exit Sub
        End If
        ' Uses the same condition as the date check above, so dat名簿登録日 is used only after TryParse
        ' succeeded; a blank or disabled field leaves str名簿登録日 empty.
        If txt名簿登録日.Enabled AndAlso txt名簿登録日.Text.Trim <> "" Then
            str名簿登録日 = dat名簿登録日.ToString("yyyyMMdd")
        End If

        ' Short-circuit: 項目設定作成 builds obj項目設定 only after the grid passes the cell checks, and
        ' either failure shows the item tab.
        If Not 取込項目チェック(strMsg) OrElse Not 項目設定作成(obj項目設定, strMsg) Then
            TabControl1.SelectedIndex = 1
            ShowErrorBox(AppGlobal.User, strMsg)
            Exit Sub
        End If

        If Not ShowQuestionBox(Me, "データ取込を実行します。" & vbNewLine & "よろしいですか？", True) Then Exit Sub

        取込実行(obj項目設定, mobj名簿(cmb執行日.SelectedIndex), str名簿登録日)
    End Sub
#End Region

#Region "画面設定"
    ''' <summary>ボタン、テキスト、コンボの色を初期色に設定します。</summary>
    Private Sub 色設定(ByVal ctlParent As Control)
        ' Recurses into every child, so controls inside tab pages and other containers get the
        ' colors too.
        For Each ctl As Control In ctlParent.Controls
            If TypeOf ctl Is ControlBasisButton Then
                With DirectCast(ctl, ControlBasisButton)
                    .ForeColor = BUTTON_FORE_COLOR
                    .BackColor = BUTTON_BACK_COLOR
                    .BackFocus = BUTTON_BACK_COLOR
                    .ForeFocusColor = BUTTON_FORCUS_FORE_COLOR_BOLD
                End With
            ElseIf TypeOf ctl Is ControlBasisTextbox Then
                DirectCast(ctl, ControlBasisTextbox).BackFocusColor = TEXT_FORCUS_BACK_COLOR
                DirectCast(ctl, ControlBasisTextbox).ForeFocusColor = TEXT_FORCUS_FORE_COLOR
            ElseIf TypeOf ctl Is ControlBasisCombobox Then
                DirectCast(ctl, ControlBasisCombobox).BackFocusColor = TEXT_FORCUS_BACK_COLOR
                DirectCast(ctl, ControlBasisCombobox).ForeFocusColor = TEXT_FORCUS_FORE_COLOR
            End If
            色設定(ctl)
        Next
    End Sub

    ''' <summary>取込先名簿（執行日と名簿区分の組）をコンボに設定します。</summary>
    Private Sub 執行日コンボ設定()
        Dim objアイテム As New Cコンボアイテム

        mobj名簿.Clear()
        For Each objElection As ElectionData In AppGlobal.Election.GetElectionDataArray()
            ' Keeps the first election for each ExecuteDay and ListCode pair, so several elections
            ' on the same day and list appear once; each combo item's value is its index in
            ' mobj名簿.
            If Not mobj名簿.Exists(Function(o As ElectionData) o.ExecuteDay = objElection.ExecuteDay AndAlso o.ListCode = objElection.ListCode) Then
                mobj名簿.Add(objElection)
                objアイテム.アイテム追加(AppGlobal.Format.ToJP(objElection.ExecuteDay) & "     " & objElection.ListName, mobj名簿.Count - 1, False)
            End If
        Next
        objアイテム.コンボ設定(cmb執行日)
        ' Selects the last pair; with no elections this is -1, which 取込実行 rejects.
        cmb執行日.SelectedIndex = mobj名簿.Count - 1
    End Sub

    ''' <summary>
    ''' 取込レイアウトをコンボに設定し、指定のレイアウトを表示します。
    ''' </summary>
    ''' <param name="int選択レイアウト番号">表示するレイアウト番号（-1 は先頭）</param>
    Private Sub レイアウトコンボ設定(ByVal int選択レイアウト番号 As Integer)
        Dim objアイテム As New Cコンボアイテム
        Dim tbl As DataTable

        mintレイアウト番号.Clear()
        ' Layout names are the 設定値 of each layout's レイアウト名 row, so the combo and mintレイアウト番号 share
        ' one index. Example: layouts 3 and 5 give [3, 5, 0], where the trailing 0 is the blank
        ' entry.
        tbl = mobjAdoDB.GetDataTable("SELECT レイアウト番号, 設定値 FROM ホスト取込設定情報 WHERE 項目コード = ? ORDER BY レイアウト番号", "レイアウト名")
        For Each row As DataRow In tbl.Rows
            mintレイアウト番号.Add(CInt(row("レイアウト番号")))
            objアイテム.アイテム追加(CDB.NullToSpace(row("設定値")).ToString, CInt(row("レイアウト番号")), False)
        Next
        mintレイアウト番号.Add(0)
        objアイテム.アイテム追加("", 0, False)

        ' Disabled while filling, so cmbレイアウト_SelectedIndexChanged returns early.
        cmbレイアウト.Enabled = False
        objアイテム.コンボ設定(cmbレイアウト)
        cmbレイアウト.Enabled = True
        ' Resetting to -1 first makes the next assignment raise SelectedIndexChanged even when the
        ' index is unchanged, so the layout is always redisplayed. IndexOf gives -1 for an unknown
        ' number, and Math.Max turns that into 0. Example: selecting 5 from [3, 5, 0] gives index
        ' 1.
        cmbレイアウト.SelectedIndex = -1
        cmbレイアウト.SelectedIndex = Math.Max(mintレイアウト番号.IndexOf(int選択レイアウト番号), 0)
    End Sub

    ''' <summary>取込レイアウトの設定１項目とその画面項目（チェックボックス、コンボ、テキスト）</summary>
    Private Function 設定項目() As Dictionary(Of String, Control)
        ' This key order is the order in which settings are read in レイアウト表示 and written in
        ' レイアウト登録; each key is a 項目コード in ホスト取込設定情報, next to the separate レイアウト名 row.
        Dim dic As New Dictionary(Of String, Control)
        dic.Add("ファイル形式", cmbファイル形式)
        dic.Add("文字コード", cmb文字コード)
        dic.Add("取込ファイル", txt取込ファイル)
        dic.Add("強制登録", chk強制登録)
        dic.Add("論理エラーログ", chk論理エラーログ)
        dic.Add("日付エラー修正", chk日付エラー修正)
        dic.Add("住所１分割", chk住所１分割)
        dic.Add("全角変換", chk全角変換)
        dic.Add("自治体住所削除", chk自治体住所削除)
        dic.Add("異動先住所", chk異動先住所)
        dic.Add("カナ氏名変換", chkカナ氏名変換)
        Return dic
    End Function

    ''' <summary>ホスト取込設定情報からレイアウトの設定（項目コード→設定値）を読み込みます。</summary>
    Private Function レイアウト設定読込(ByVal intレイアウト番号 As Integer) As Dictionary(Of String, String)
        Dim dic As New Dictionary(Of String, String)
        For Each row As DataRow In mobjAdoDB.GetDataTable("SELECT 項目コード, 設定値 FROM ホスト取込設定情報 WHERE レイアウト番号 = ?", intレイアウト番号).Rows
            ' Indexer assignment means a duplicated 項目コード keeps the last row read; layout 0 gives
            ' an empty dictionary.
            dic(CDB.NullToSpace(row("項目コード")).ToString) = CDB.NullToSpace(row("設定値")).ToString
        Next
        Return dic
    End Function

    ''' <summary>
    ''' レイアウトの設定と取込項目を画面に表示します（レイアウト番号 0 は空のレイアウト）。
    ''' </summary>
    Private Sub レイアウト表示(ByVal intレイアウト番号 As Integer)
        Dim dic設定 As Dictionary(Of String, String) = レイアウト設定読込(intレイアウト番号)
        Dim str値 As String = Nothing

        ' The name comes from the combo's displayed text, so the blank entry gives an empty name.
        txtレイアウト名.Text = cmbレイアウト.Text
        For Each kv As KeyValuePair(Of String, Control) In 設定項目()
            ' A missing setting becomes an empty string: the checkbox is unchecked, the combo goes
            ' to index 0 (Val of an empty string is 0) and the text is empty.
            If Not dic設定.TryGetValue(kv.Key, str値) Then str値 = ""
            If TypeOf kv.Value Is CheckBox Then
                DirectCast(kv.Value, CheckBox).Checked = (str値 = "1")
            ElseIf TypeOf kv.Value Is ComboBox Then
                DirectCast(kv.Value, ComboBox).SelectedIndex = CInt(Val(str値))
            Else
                kv.Value.Text = str値
            End If
        Next

        dgv取込項目.Rows.Clear()
        For Each row As DataRow In mobjAdoDB.GetDataTable( _
                "SELECT 先頭, 取込項目コード, 項目名, 幅, 属性, 個別属性, 型, 該当値, 必須, 代替, 結合, 結合区切り" & _
                " FROM ホスト取込項目情報 WHERE レイアウト番号 = ? ORDER BY 項目コード", intレイアウト番号).Rows
            ' Rows.Add places values by grid column position, so the SELECT order must match the
            ' grid's column order; index 8 is 必須, turned from text "1" into a Boolean for the
            ' checkbox cell.
            Dim obj値(row.ItemArray.Length - 1) As Object
            For i As Integer = 0 To obj値.Length - 1
                obj値(i) = CDB.NullToSpace(row(i)).ToString
            Next
            obj値(8) = (obj値(8).ToString = "1")
            dgv取込項目.Rows.Add(obj値)
        Next
    End Sub

    ''' <summary>
    ''' 画面のレイアウトを登録（レイアウト単位で置き換え）します。
    ''' </summary>
    ''' <param name="intレイアウト番号">レイアウト番号（0 は新しいレイアウトとして追加）</param>
    ''' <returns>登録したレイアウト番号</returns>
    Private Function レイアウト登録(ByVal intレイアウト番号 As Integer) As Integer
        Dim strSql As String

        Try
            mobjAdoDB.BeginTransaction()
            If intレイアウト番号 = 0 Then
                ' The new number is the current maximum plus one (for example 4 gives 5), taken
                ' inside the same transaction that inserts it.
                intレイアウト番号 = CInt(Val(CDB.NullToSpace(mobjAdoDB.ExecuteScalar("SELECT MAX(レイアウト番号) FROM ホスト取込設定情報")).ToString)) + 1
            End If
            ' Deleting and then inserting replaces the whole layout, so removed settings and grid
            ' rows don't remain.
            mobjAdoDB.ExecuteNonQuery("DELETE FROM ホスト取込設定情報 WHERE レイアウト番号 = ?", intレイアウト番号)
            mobjAdoDB.ExecuteNonQuery("DELETE FROM ホスト取込項目情報 WHERE レイアウト番号 = ?", intレイアウト番号)

            strSql = "INSERT INTO ホスト取込設定情報 (レイアウト番号, 項目コード, 設定値) VALUES (?, ?, ?)"
            ' レイアウト名 is stored as its own setting row; レイアウトコンボ設定 lists layouts by this row.
            mobjAdoDB.ExecuteNonQuery(strSql, intレイアウト番号, "レイアウト名", txtレイアウト名.Text.Trim)
            For Each kv As KeyValuePair(Of String, Control) In 設定項目()
                Dim str値 As String
                If TypeOf kv.Value Is CheckBox Then
                    ' Checkboxes are stored as "1" or "0" and combos as their index, the forms
                    ' that レイアウト表示 reads back.
                    str値 = IIf(DirectCast(kv.Value, CheckBox).Checked, "1", "0").ToString
                ElseIf TypeOf kv.Value Is ComboBox Then
                    str値 = DirectCast(kv.Value, ComboBox).SelectedIndex.ToString
                Else
                    str値 = kv.Value.Text
                End If
                mobjAdoDB.ExecuteNonQuery(strSql, intレイアウト番号, kv.Key, str値)
            Next

            strSql = "INSERT INTO ホスト取込項目情報 (レイアウト番号, 項目コード, 先頭, 取込項目コード, 項目名, 幅, 属性, 個別属性, 型, 該当値, 必須, 代替, 結合, 結合区切り)" & _
                     " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            For Each row As DataGridViewRow In 取込項目行()
                ' 項目コード is the 1-based grid position, so ORDER BY 項目コード in レイアウト表示 restores the
                ' row order; numbers skip the positions of rows that 取込項目行 left out.
                mobjAdoDB.ExecuteNonQuery(strSql, intレイアウト番号, row.Index + 1, セル(row, col先頭), セル(row, col項目コード), _
                                          セル(row, col項目名), セル(row, col幅), セル(row, col属性), セル(row, col個別属性), _
                                          セル(row, col型), セル(row, col該当値), IIf(Is必須(row), "1", "0"), _
                                          セル(row, col代替), セル(row, col結合), セル(row, col結合区切り))
            Next
            mobjAdoDB.Commit()
        Catch
            ' Any failure rolls back both tables and rethrows, so cmd設定更新 can report it.
            mobjAdoDB.Rollback()
            Throw
        End Try
        Return intレイアウト番号
    End Function

    ''' <summary>取込項目の行（新規入力行と項目コードが空の行を除く）</summary>
    Private Function 取込項目行() As List(Of DataGridViewRow)
        Dim lst As New List(Of DataGridViewRow)
        For Each row As DataGridViewRow In dgv取込項目.Rows
            ' Rows without an item code are treated as empty and are not checked, saved or
            ' imported.
            If Not row.IsNewRow AndAlso セル(row, col項目コード) <> "" Then lst.Add(row)
        Next
        Return lst
    End Function

    ''' <summary>セルの値（前後の空白を除く、空は空文字）</summary>
    Private Function セル(ByVal row As DataGridViewRow, ByVal col As DataGridViewColumn) As String
        Return GetString(row.Cells(col.Index).Value).Trim
    End Function

    Private Function Is必須(ByVal row As DataGridViewRow) As Boolean
        ' An untouched checkbox cell holds Nothing, which is read as not required.
        Return CBool(IIf(row.Cells(col必須.Index).Value Is Nothing, False, row.Cells(col必須.Index).Value))
    End Function
#End Region

#Region "取込処理"
    ''' <summary>
    ''' 取込項目の入力チェック（先頭・属性は必須、固定長の幅は必須、数値項目は数値）を行い、誤りのあるセルを赤くします。
    ''' </summary>
    Private Function 取込項目チェック(ByRef strメッセージ As String) As Boolean
        Dim bln固定長 As Boolean = (cmbファイル形式.SelectedIndex = Cホスト項目設定管理.ファイル形式enum.固定長)
        Dim intValue As Integer
        Dim blnError As Boolean = False

        ' Clears earlier red marks on every cell first, so only the errors from this pass show.
        For Each row As DataGridViewRow In dgv取込項目.Rows
            For Each cell As DataGridViewCell In row.Cells
                cell.Style.BackColor = Color.Empty
            Next
        Next
        For Each row As DataGridViewRow In 取込項目行()
            ' 先頭 must be a positive integer, and so must 幅 in fixed-length files; 代替 and 結合, and 幅
            ' in CSV, may be blank, but if filled they must be integers of 0 or more. Example: 先頭
            ' "0" or "A" turns red, 代替 "" passes, 代替 "-1" turns red, and 幅 "" turns red only for
            ' fixed length.
            For Each col As DataGridViewColumn In New DataGridViewColumn() {col先頭, col幅, col代替, col結合}
                Dim bln必須 As Boolean = (col Is col先頭) OrElse (col Is col幅 AndAlso bln固定長)
                If (bln必須 OrElse セル(row, col) <> "") AndAlso _
                   (Not Integer.TryParse(セル(row, col), intValue) OrElse intValue < 0 OrElse (bln必須 AndAlso intValue = 0)) Then
                    row.Cells(col.Index).Style.BackColor = Color.Red
                    blnError = True
                End If
            Next
            If セル(row, col属性) = "" Then
                row.Cells(col属性.Index).Style.BackColor = Color.Red
                blnError = True
            End If
        Next

        ' An empty item list takes priority over the cell-error message; the result is True only
        ' when no message was set, so callers pass an empty strメッセージ.
        If 取込項目行().Count = 0 Then
            strメッセージ = "取込項目が設定されていません。"
        ElseIf blnError Then
            strメッセージ = "取込項目の入力に誤りがあります。" & vbNewLine & _
                          "先頭と属性（固定長の場合は幅も）を入力し、数値の欄には数値を入力してください。"
        End If
        Return strメッセージ = ""
    End Function

    ''' <summary>
    ''' 取込項目からホスト項目設定を作成してチェックし、誤りのある行を赤くします。
    ''' </summary>
    Private Function 項目設定作成(ByRef obj項目設定 As Cホスト項目設定管理, ByRef strメッセージ As String) As Boolean
        Dim enm形式 As Cホスト項目設定管理.ファイル形式enum = CType(cmbファイル形式.SelectedIndex, Cホスト項目設定管理.ファイル形式enum)
        ' Sized to every grid row, including skipped rows and the new-entry row, so error entry i
        ' lines up with grid row i, the index passed as int行番号.
        Dim objエラー(dgv取込項目.Rows.Count - 1) As Cホスト項目設定管理.st項目設定エラー

        obj項目設定 = New Cホスト項目設定管理(mobjAdoDB)
        ' If 初期設定 fails, the object's own error text is reported and no settings are built.
        If Not obj項目設定.初期設定() Then
            strメッセージ = "取込用マスタの取得でエラーが発生しました。" & vbNewLine & obj項目設定.エラー内容
            Return False
        End If

        ' Cleared first so the settings hold only the rows added below, each filed under its 先頭
        ' value.
        obj項目設定.設定クリア()
        For Each row As DataGridViewRow In 取込項目行()
            Dim st As New Cホスト項目設定管理.st項目設定
            st.str項目CD = セル(row, col項目コード)
            st.str項目名 = セル(row, col項目名)
            st.bln必須 = Is必須(row)
            st.str属性 = セル(row, col属性)
            st.str個別属性 = セル(row, col個別属性)
            st.str型 = セル(row, col型)
            st.str幅 = セル(row, col幅)
            st.str該当値 = セル(row, col該当値)
            st.int行番号 = row.Index
            ' Val of a blank cell gives 0 for 代替 and 結合.
            st.int代替 = CInt(Val(セル(row, col代替)))
            st.int結合 = CInt(Val(セル(row, col結合)))
            st.str結合区切り = セル(row, col結合区切り)
            obj項目設定.設定追加(セル(row, col先頭), st)
        Next

        If obj項目設定.設定チェック(enm形式, objエラー) Then Return True

        ' Whole rows with any of these error flags turn red; the message below covers them all.
        For i As Integer = 0 To objエラー.Length - 1
            With objエラー(i)
                If .bln先頭重複 OrElse .bln幅不統一 OrElse .bln項目重なり OrElse .bln該当値未設定_複数項目 OrElse _
                   .bln該当値未設定_フラグ項目 OrElse .bln該当値桁数オーバー OrElse .bln該当値同一 OrElse .bln該当値入力不正 Then
                    dgv取込項目.Rows(i).DefaultCellStyle.BackColor = Color.Red
                End If
            End With
        Next
        strメッセージ = "取込項目の設定に誤りがあります。" & vbNewLine & _
                      "（同じ先頭の項目は幅を揃えて該当値で区別し、フラグ・異動事由の項目には該当値を、固定長では項目が重ならないように設定してください）"
        Return False
    End Function

    ''' <summary>
    ''' 取込ファイルを１行ずつ識別して選挙人台帳に登録し、結果を取込ログと取込結果に出力します。
    ''' </summary>
    Private Sub 取込実行(ByVal obj項目設定 As Cホスト項目設定管理, ByVal obj名簿 As ElectionData, ByVal str名簿登録日 As String)
        Dim objファイル As New Cテキスト読込
        Dim objログ As New Cホストデータ取り込みログ
        Dim obj台帳 As New C選挙人台帳管理(mobjAdoDB)
        ' The list code is passed as the text of its integer value.
        Dim str名簿区分 As String = CInt(obj名簿.ListCode).ToString
        Dim str執行日ID As String
        Dim bln固定長 As Boolean = (cmbファイル形式.SelectedIndex = Cホスト項目設定管理.ファイル形式enum.固定長)
        Dim strLine As String = Nothing
        Dim int行番号 As Integer = 0
        Dim int新規 As Integer = 0, int更新 As Integer = 0, int論理エラー As Integer = 0
        Dim int登録エラー As Integer = 0, int未登録 As Integer = 0
        Dim sb結果 As New System.Text.StringBuilder

        ' Options are copied into obj項目設定 before the file opens; if the file won't open, the run
        ' stops before the screen changes.
        With obj項目設定
            .オプション_日付エラー修正 = chk日付エラー修正.Checked
            .オプション_住所１分割 = chk住所１分割.Checked
            .オプション_全角変換 = chk全角変換.Checked
            .オプション_自治体住所削除 = chk自治体住所削除.Checked
            .オプション_異動先住所 = chk異動先住所.Checked
            .オプション_カナ氏名変換 = chkカナ氏名変換.Checked
            .Is異動データ処理 = Is異動
            .Is強制登録処理 = chk強制登録.Checked
            .選挙情報取得(obj名簿.ExecuteDay, obj名簿.ListCode)
        End With
        objログ.ホストデータファイル = txt取込ファイル.Text
        ' 取込ログはエラーログのフォルダに出力する（無ければ作る）
        MessageDialogError.ReadyLogDirectory(AppGlobal.System.ErrorLogDirFullPath)
        objログ.Is論理エラーログ出力 = chk論理エラーログ.Checked

        If Not objファイル.Open(txt取込ファイル.Text, CType(cmb文字コード.SelectedIndex, Cテキストベース.EncodingEnum)) Then
            ShowErrorBox(AppGlobal.User, "取込ファイルを開けません。" & vbNewLine & objファイル.エラー内容)
            Exit Sub
        End If

        画面処理中設定(True)
        Try
            str執行日ID = CDB.NullToSpace(mobjAdoDB.ExecuteScalar("SELECT CodeI FROM 執行日IDマスタ WHERE DataD = ?", obj名簿.ExecuteDay)).ToString

            ' Stops between lines when 中止 is set or the file ends; int行番号 also counts blank lines,
            ' so the line numbers in the log match the file.
            Do While Not mbln中止 AndAlso objファイル.テキスト１行読込(strLine)
                int行番号 += 1
                If strLine.Trim = "" Then Continue Do

                ' Fixed-length splitting uses the item lengths from the settings and the file's
                ' encoding, so byte-based cutting matches how the line was read.
                Dim str項目() As String = 項目分割(strLine, bln固定長, obj項目設定.項目長配列, objファイル.文字エンコーディング)
                Dim objエラー() As Cホスト項目設定管理.st取込エラー = Nothing
                ' Starts as the checkbox value and is read again after 取込データ識別 to decide whether
                ' an unidentified line may still be registered.
                Dim bln強制登録可 As Boolean = chk強制登録.Checked
                Dim bln識別 As Boolean = obj項目設定.取込データ識別(str項目, objエラー, bln強制登録可)

                ' An unidentified line is always logged and counted as a logic error; it is
                ' registered only if forcing is allowed, otherwise it is counted in 未登録, which is
                ' part of 論理エラー.
                If Not bln識別 Then
                    int論理エラー += 1
                    論理エラー出力(objログ, int行番号, str項目, objエラー, obj項目設定.項目名配列, bln強制登録可)
                End If

                If bln識別 OrElse bln強制登録可 Then
                    Try
                        ' Each line has its own transaction: a failed registration is rolled back
                        ' and logged with the SQL that ran, and the loop moves on to the next
                        ' line.
                        mobjAdoDB.BeginTransaction()
                        If obj台帳.選挙人登録(obj項目設定.ＤＢ登録データ, str名簿区分, obj名簿.ExecuteDay, str執行日ID, str名簿登録日, Is異動) Then
                            int新規 += 1
                        Else
                            int更新 += 1
                        End If
                        mobjAdoDB.Commit()
                    Catch ex As Exception
                        mobjAdoDB.Rollback()
                        int登録エラー += 1
                        objログ.登録エラーログ出力(int行番号, str項目, ex.Message, obj台帳.実行SQL)
                    End Try
                Else
                    int未登録 += 1
                End If

                ' Every 表示間隔 lines (100, 200, …) the count and progress are shown, and DoEvents
                ' lets the 中止 click and repaints run.
                If int行番号 Mod 表示間隔 = 0 Then
                    lbl処理件数.Text = int行番号.ToString & " 行処理しました。"
                    pgb処理.Value = objファイル.読込率
                    Application.DoEvents()
                End If
            Loop
            ' Sets the final progress after the last line, because the loop updates only every 100
            ' lines.
            pgb処理.Value = objファイル.読込率
        Catch ex As Exception
            ' Any error outside a line's own registration, such as a read error, ends the run; the
            ' counts so far still go to the log.
            ShowErrorBox(AppGlobal.User, int行番号.ToString & " 行目の取込でエラーが発生しました。", ex)
            sb結果.AppendLine("エラーにより取込を中断しました。（" & int行番号.ToString & " 行目）")
        Finally
            ' The file is closed and the screen re-enabled even after an error.
            objファイル.Close()
            画面処理中設定(False)
        End Try

        If mbln中止 Then sb結果.AppendLine("取込を中止しました。")
        sb結果.AppendLine("取込ファイル　" & txt取込ファイル.Text)
        sb結果.AppendLine("読込行数　　　" & int行番号.ToString)
        sb結果.AppendLine("新規登録件数　" & int新規.ToString)
        sb結果.AppendLine("更新件数　　　" & int更新.ToString)
        sb結果.AppendLine("論理エラー件数" & int論理エラー.ToString & "（うち未登録 " & int未登録.ToString & "）")
        sb結果.AppendLine("登録エラー件数" & int登録エラー.ToString)
        ' The summary is written to the log before the log path is appended, so the path appears
        ' only on screen.
        objログ.単純ログ出力(sb結果.ToString)
        objログ.ファイルClose()
        mstr取込ログ = objログ.パス_取込ログ
        sb結果.AppendLine("取込ログ　　　" & objログ.パス_取込ログ)
        ' Registration-error log paths are shown only when path A is not empty.
        If objログ.パス_登録エラーログA <> "" Then
            sb結果.AppendLine("登録エラーログ" & objログ.パス_登録エラーログA & "　" & objログ.パス_登録エラーログB)
        End If

        txt取込結果.Text = sb結果.ToString
        ' The log button is enabled only if the log file now exists.
        cmdログ表示.Enabled = File.Exists(mstr取込ログ)
        lbl処理件数.Text = int行番号.ToString & " 行処理しました。"
        TabControl1.SelectedIndex = 3
        ShowInformationBox(Me, "データ取込を終了しました。")
    End Sub

    ''' <summary>取込中は中止以外の操作をできなくします。</summary>
    Private Sub 画面処理中設定(ByVal bln処理中 As Boolean)
        ' Resets the stop flag both when a run starts and when it ends.
        mbln中止 = False
        TabControl1.Enabled = Not bln処理中
        cmd設定更新.Enabled = Not bln処理中
        cmd設定削除.Enabled = Not bln処理中
        cmd取込実行.Enabled = Not bln処理中
        cmd戻る.Enabled = Not bln処理中
        ' 中止 is the only enabled button while a run is in progress; FormClosing relies on its
        ' state to refuse closing.
        cmd中止.Enabled = bln処理中
        pgb処理.Value = 0
        Me.Cursor = IIf(bln処理中, Cursors.WaitCursor, Cursors.Default)
    End Sub

    ''' <summary>
    ''' １行を項目に分けます（ＣＳＶはカンマ区切りでダブルクォートを外す、固定長は項目長で区切る）。
    ''' </summary>
    ''' <remarks>固定長の項目長は Shift_JIS ではバイト数、それ以外は文字数とする。</remarks>
    Private Function 項目分割(ByVal strLine As String, ByVal bln固定長 As Boolean, ByVal int項目長() As Integer, _
                              ByVal objEncoding As System.Text.Encoding) As String()
        Dim lst As New List(Of String)

        If bln固定長 Then
            ' Code page 932 is Shift_JIS, where lengths count bytes; for other encodings lengths
            ' count characters.
            Dim blnByte As Boolean = (objEncoding.CodePage = 932)
            Dim bytLine() As Byte = objEncoding.GetBytes(strLine)
            Dim intLength As Integer = IIf(blnByte, bytLine.Length, strLine.Length)
            Dim intPos As Integer = 0
            For Each int長 As Integer In int項目長
                ' Each length is clamped to what remains, so a short line gives shorter or empty
                ' trailing items rather than an error. Example: the Shift_JIS line 山田ABC (7 bytes)
                ' with lengths 4, 3, 2 gives 山田, ABC and an empty item.
                Dim int取得長 As Integer = Math.Max(Math.Min(int長, intLength - intPos), 0)
                If blnByte Then
                    lst.Add(objEncoding.GetString(bytLine, intPos, int取得長))
                Else
                    lst.Add(strLine.Substring(intPos, int取得長))
                End If
                intPos += int取得長
            Next
        Else
            Dim sb As New System.Text.StringBuilder
            Dim blnQuote As Boolean = False
            For i As Integer = 0 To strLine.Length - 1
                Dim c As Char = strLine(i)
                ' A doubled quote inside a quoted field becomes one quote; any other quote toggles
                ' quoting, so commas inside quotes stay in the item. Example: a,"b,""c""",d gives
                ' a, then b,"c", then d.
                If c = """"c Then
                    If blnQuote AndAlso i + 1 < strLine.Length AndAlso strLine(i + 1) = """"c Then
                        sb.Append(c)
                        i += 1
                    Else
                        blnQuote = Not blnQuote
                    End If
                ElseIf c = ","c AndAlso Not blnQuote Then
                    lst.Add(sb.ToString)
                    sb.Length = 0
                Else
                    sb.Append(c)
                End If
            Next
            ' The last item is added after the loop, so a line without commas gives one item and a
            ' trailing comma gives an empty last item.
            lst.Add(sb.ToString)
        End If
        Return lst.ToArray
    End Function

    ''' <summary>項目ごとの取込エラーを論理エラーログに出力します。</summary>
    Private Sub 論理エラー出力(ByVal objログ As Cホストデータ取り込みログ, ByVal int行番号 As Integer, ByVal str項目() As String, _
                               ByVal objエラー() As Cホスト項目設定管理.st取込エラー, ByVal str項目名() As String, ByVal bln強制登録可 As Boolean)
        Dim objDummy As New Cホスト項目設定管理.st取込エラー
        ' Only items reported as errors are logged, with the item name when the names array is
        ' long enough; the parameterless call follows once after the per-item entries.
        For i As Integer = 0 To objエラー.Length - 1
            If objエラー(i).Isエラー(objDummy) Then
                Dim str列名 As String = ""
                If i < str項目名.Length Then str列名 = str項目名(i)
                objログ.論理エラーログ出力(int行番号, i, str列名, str項目, 取込エラー内容(objエラー(i)), True, bln強制登録可)
            End If
        Next
        objログ.論理エラーログ出力()
    End Sub

    ''' <summary>取込エラーの内容を文字列にします。</summary>
    Private Function 取込エラー内容(ByVal st As Cホスト項目設定管理.st取込エラー) As String
        ' Flags are listed in this fixed order and joined with 、; when no flag is set the result
        ' is an empty string.
        Dim lst As New List(Of String)
        If st.bln必須項目未設定 Then lst.Add("必須項目未設定")
        If st.bln該当値以外 Then lst.Add("該当値以外")
        If st.bln日付形式不一致 Then lst.Add("日付形式不一致")
        If st.blnデータ長オーバー Then lst.Add("データ長オーバー")
        If st.bln項目コード未登録 Then lst.Add("項目コード未登録")
        If st.bln異動事由なし Then lst.Add("異動事由なし")
        If st.bln全角項目半角あり Then lst.Add("全角項目に半角文字あり")
        If st.bln非数値データ Then lst.Add("数値以外のデータ")
        If st.bln取込項目マスタ不正 Then lst.Add("取込項目の設定不正")
        Return String.Join("、", lst.ToArray)
    End Function
#End Region

End Class
