' Restores application data from a backup file the user picks, either a plain MDB or a ZIP holding
' one. The run button first validates the typed path with バックアップ先チェック and, for ZIP files, confirms
' the archive holds the expected MDB. After the user confirms, it copies or extracts the backup to
' a working BackupWk.mdb beside the executable and opens a restore log. It then either copies the
' file over the target given by サーバー接続文字列 or, when the shared helper reports SQL Server, calls
' RestoreToServer. RestoreToServer runs MtoS_共通 for each marked table, which truncates the server
' table and refills it from the working MDB. The form-level timing text and the log object are
' shared by these methods during one run.
Imports System.Text
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.IO

Public Class サーバー管理_リストア
    Inherits サーバー管理_Basis

    ''' <summary>
    ''' Error result of one table copy, filled by MtoS_共通 and written to the restore log by
    ''' RestoreToServer; the failed SQL text is kept so the log shows which statement broke.
    ''' </summary>
    Private Structure stエラー情報
        Public Isエラー As Boolean
        Public strメッセージ As String
        Public objException As System.Exception
        Public strエラーSql As String
    End Structure

    ''' <summary>
    ''' Step timing text for the current run: cleared in cmd実行_Click before the first copy, appended
    ''' by RestoreToServer and MtoS_共通, and shown in txt処理時間 when the run ends.
    ''' </summary>
    Private mstr処理時間 As String = ""
    ''' <summary>
    ''' Shared backup/restore helper, created in Form_Load; it supplies ZIP extraction, the table
    ''' existence check, the SQL Server flag and the target connection string.
    ''' </summary>
    Private mobj共通 As バックアップリストア共通 = Nothing
    ''' <summary>
    ''' Restore log for a single run; it exists only between its creation in cmd実行_Click and its
    ''' release in that method's Finally block, and RestoreToServer writes to it in between.
    ''' </summary>
    Private mobjログ As Cホストデータ取り込みログ = Nothing

    Private Sub Form_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Releases the error box set up by InitializeErrorBox in Form_Load.
        Me.DisposeErrorBox()
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        InitializeErrorBox(Me, AppGlobal.System)
        mobj共通 = New バックアップリストア共通

        Me.lbl状態.Text = ""
        ' The trailing backslash makes the box start as a folder, so cmd参照 opens the dialog there
        ' and バックアップ先チェック rejects it until a file name is added.
        Me.txtファイル.Text = My.Application.Info.DirectoryPath & "\"
        Me.optMdb.Checked = True

    End Sub
    ''' <summary>
    ''' 戻る
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmd戻る_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 参照
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmd参照_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd参照.Click

        Dim strファイル名 As String = ""
        Dim strフォルダー As String = ""
        Dim strエラー情報 As String = ""

        ' When the box holds a full file path, its containing folder becomes the dialog's starting
        ' folder.
        If System.IO.Directory.Exists(txtファイル.Text) Then
            strフォルダー = txtファイル.Text
        Else
            strフォルダー = System.IO.Path.GetDirectoryName(txtファイル.Text)
        End If

        ' ファイル参照 returns False both on cancel and on error; an error message is shown only when
        ' error text came back, so a cancel stays silent.
        If ファイル参照(optMdb.Checked, strフォルダー, strファイル名, strエラー情報) Then
            Me.txtファイル.Text = strファイル名

        ElseIf strエラー情報 <> "" Then
            Me.ShowErrorBox(AppGlobal.User, "ファイル指定時にエラーが発生しました" & vbCrLf & "(" & strエラー情報 & ")")
        End If

    End Sub

    ''' <summary>
    ''' ファイル選択
    ''' </summary>
    ''' <param name="blnMDB"></param>
    ''' <param name="str保存先フォルダー"></param>
    ''' <param name="str保存ファイル名"></param>
    ''' <param name="strエラー情報"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ファイル参照(ByVal blnMDB As Boolean, ByVal str保存先フォルダー As String, ByRef str保存ファイル名 As String, ByRef strエラー情報 As String) As Boolean

        Dim blnRet As Boolean = False
        Dim dlgSelect As New System.Windows.Forms.OpenFileDialog

        With dlgSelect

            ' cmd参照_Click passes an empty name, so the dialog opens with no preselected file.
            .FileName = str保存ファイル名

            If str保存先フォルダー.Length <> 0 Then
                .InitialDirectory = str保存先フォルダー
            Else
                .InitialDirectory = My.Application.Info.DirectoryPath & "\"
            End If

            .Filter = "ＭＤＢファイル(*.mdb)|*.mdb|ＺＩＰファイル(*.zip)|*.zip|すべてのファイル(*.*)|*.*"
            ' Filter entry 1 is *.mdb and entry 2 is *.zip, matching the file type chosen by the
            ' option buttons.
            .FilterIndex = CInt(IIf(blnMDB = True, 1, 2))
            .Title = "リストアするファイルを選択してください"
            ' RestoreDirectory puts the process current directory back after the dialog closes.
            .RestoreDirectory = True
            .CheckFileExists = True
            .CheckPathExists = True

            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                str保存ファイル名 = .FileName
                blnRet = True
            End If
        End With

        Return blnRet

    End Function

    ''' <summary>
    ''' 実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmd実行_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd実行.Click

        ' Run handler: each stage runs only while blnSuccess is still True, so the first failing
        ' check skips every later stage without throwing.
        Dim blnSuccess As Boolean = True
        Dim blnZip解凍 As Boolean
        Dim stdクラス戻り As バックアップリストア共通.stエラー情報

        Dim strメッセージ As String
        Dim strマスタMDB As String
        Dim strMDB作成 As String
        Dim strMDB作成パス As String
        Dim strMDB解凍パス As String
        Dim strリストア処理 As String = ""
        Dim strマスタファイル名 As String = ""
        Dim strバックアップMDB As String
        Dim strバックアップファイル As String

        Dim strバックアップ拡張子 As String

        stdクラス戻り = New バックアップリストア共通.stエラー情報

        ' Fixed working paths in the application folder; every run overwrites them.
        strマスタMDB = My.Application.Info.DirectoryPath & "\Master\ValroVio.mdb"
        strMDB作成パス = My.Application.Info.DirectoryPath & "\BackupWk.mdb"
        strMDB解凍パス = My.Application.Info.DirectoryPath & "\BackupWk.Zip"

        strメッセージ = ""
        strバックアップMDB = ""
        strバックアップファイル = ""
        strバックアップ拡張子 = ""

        blnZip解凍 = False

        Me.lst処理結果.Items.Clear()
        Me.pgb処理中.Value = 0

        ' An empty return means the path is valid; on success the three ByRef outputs hold folder
        ' (with trailing backslash), bare file name and lowercase extension.
        strマスタファイル名 = バックアップ先チェック(strバックアップMDB, strバックアップファイル, strバックアップ拡張子)
        If strマスタファイル名 <> "" Then
            Me.ShowInformationBox(Me, strマスタファイル名)
            Me.txtファイル.Focus()
            blnSuccess = False
        End If

        '●Zip解凍
        If blnSuccess Then

            If optZip.Checked = True Then

                stdクラス戻り = mobj共通.Zip解凍(strバックアップMDB & strバックアップファイル & strバックアップ拡張子, strバックアップファイル & ".MDB", blnZip解凍, "", "")

                If stdクラス戻り.Isエラー Then

                    Me.ShowErrorBox(AppGlobal.User, stdクラス戻り.strメッセージ, stdクラス戻り.objException)
                    blnSuccess = False

                ElseIf blnZip解凍 = False Then
                    'エラーではないＺＩＰのなかにＭＤＢがない時

                    strマスタファイル名 = "指定のＺｉＰファイル内にはバックアップしたＭＤＢファイルがありません。"
                    Me.ShowInformationBox(Me, strマスタファイル名)
                    blnSuccess = False

                End If
            End If
        End If

        If blnSuccess Then

            strマスタファイル名 = "指定のファイルからリストアします。"
            strマスタファイル名 = strマスタファイル名 & vbCrLf & vbCrLf & "開始してよろしいですか？"

            ' Everything below runs only after the user confirms the prompt.
            If Me.ShowQuestionBox(Me, strマスタファイル名, True) Then

                ' Controls are disabled because 状態表示 calls DoEvents, which would otherwise let a
                ' second click start another run.
                Me.コントールEnabled(False)
                Cursor = Cursors.WaitCursor
                strマスタファイル名 = ""

                Try
                    mobjログ = New Cホストデータ取り込みログ
                    With mobjログ
                        ' If the log file cannot be opened, the restore is abandoned before any
                        ' working file is touched.
                        If .ファイル名指定初期設定("リストア", "") = False Then
                            strマスタファイル名 = "リストア処理ログの出力でエラーが発生しました。"
                            strマスタファイル名 = strマスタファイル名 & vbCrLf & vbCrLf & .エラー内容
                            Me.ShowErrorBox(AppGlobal.User, strマスタファイル名)
                            strマスタファイル名 = ""
                            blnSuccess = False
                        Else
                            .単純ログ出力("バックアップファイル：" & strバックアップMDB & strバックアップファイル & strバックアップ拡張子)
                            .単純ログ出力("開始：" & Now.ToLongTimeString)
                        End If
                    End With

                    If blnSuccess Then

                        ' strリストア処理 names the current step so that the Catch message says where
                        ' the exception happened; it is updated before each risky call.
                        strリストア処理 = "作業用ＭＤＢの削除"
                        ' A leftover working MDB from an earlier run is removed so FileCopy and
                        ' extraction start from a clean state.
                        If System.IO.File.Exists(strMDB作成パス) Then
                            System.IO.File.Delete(strMDB作成パス)
                        End If
                        Me.mstr処理時間 = ""

                        Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & " 指定ファイル　コピー" & vbCrLf


                        If optZip.Checked = True Then

                            FileCopy(strバックアップMDB & strバックアップファイル & strバックアップ拡張子, strMDB解凍パス)

                            strリストア処理 = "ＺＩＰファイルの解凍"
                            状態表示("")
                            Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & " 指定ファイル　解凍" & vbCrLf


                            strMDB作成 = strバックアップファイル & ".MDB"
                            stdクラス戻り = mobj共通.Zip解凍(strMDB解凍パス, strMDB作成, blnZip解凍, My.Application.Info.DirectoryPath, "BackupWk.mdb")

                            If stdクラス戻り.Isエラー Then
                                Me.ShowErrorBox(AppGlobal.User, stdクラス戻り.strメッセージ, stdクラス戻り.objException)
                                blnSuccess = False
                            End If
                        Else
                            strリストア処理 = "作業用ＭＤＢの作成"
                            FileCopy(strバックアップMDB & strバックアップファイル & strバックアップ拡張子, strMDB作成パス)
                        End If

                    End If

                    If blnSuccess Then
                        ' Either way the work reads the working MDB path. With SQL Server, tables
                        ' are copied row by row; otherwise the whole MDB file replaces the file
                        ' named by サーバー接続文字列.
                        If mobj共通.IsSqlServer Then
                            blnSuccess = RestoreToServer(strMDB作成パス, strマスタファイル名)
                        Else
                            strリストア処理 = "作業用ＭＤＢからのコピー"
                            FileCopy(strMDB作成パス, mobj共通.サーバー接続文字列)
                            strマスタファイル名 = "リストアしました。"
                            blnSuccess = True
                        End If
                    End If

                    ' Working files are deleted only after success; after a failure or exception
                    ' they stay in the application folder until the next run deletes the MDB.
                    If blnSuccess Then
                        If System.IO.File.Exists(strMDB作成パス) Then
                            System.IO.File.Delete(strMDB作成パス)
                        End If
                        If System.IO.File.Exists(strMDB解凍パス) Then
                            System.IO.File.Delete(strMDB解凍パス)
                        End If
                    End If

                    状態表示("")
                    Cursor = Cursors.Default

                Catch objException As System.Exception
                    Cursor = Cursors.Default
                    Me.ShowErrorBox(AppGlobal.User, strリストア処理 & "でエラーが発生しました。", objException)

                Finally
                    ' The end time is logged and the log closed on every path after confirmation,
                    ' including exceptions, and the controls are enabled again.
                    mobjログ.単純ログ出力("終了：" & Now.ToLongTimeString)
                    mobjログ.ファイルClose()
                    mobjログ = Nothing
                    Me.コントールEnabled(True)
                End Try

                txt処理時間.Text = Me.mstr処理時間

                ' Holds the completion or failure text from the copy branch or RestoreToServer; it
                ' is cleared after a log-open error so no second box appears.
                If strマスタファイル名 <> "" Then
                    Me.ShowInformationBox(Me, strマスタファイル名)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' コントロール活性
    ''' </summary>
    ''' <param name="blnEnabled"></param>
    ''' <remarks></remarks>
    Private Sub コントールEnabled(ByVal blnEnabled As Boolean)
        ' Also disables the file type group, so the option handlers cannot change the path while a
        ' restore runs.
        Me.cmd参照.Enabled = blnEnabled
        Me.cmd実行.Enabled = blnEnabled
        Me.cmd戻る.Enabled = blnEnabled
        Me.GrpFileType.Enabled = blnEnabled
    End Sub
    Private Function バックアップ先チェック(ByRef strバックアップフォルダ As String,
                                         ByRef strバックアップファイル As String,
                                         ByRef strバックアップ拡張子 As String) As String
        ' Validates the path in txtファイル and returns a user message, or "" when the file is usable.
        ' For example, C:\Bk\data with ZIP selected becomes C:\Bk\data.zip in the box and returns
        ' folder C:\Bk\, name data and extension .zip, provided that file exists.
        Dim str戻り As String = ""

        Dim strフォルダPath As String
        Dim strファイル名 As String
        Dim str拡張子 As String
        Dim strSelFile As String

        strフォルダPath = ""
        strファイル名 = ""
        str拡張子 = ""
        strSelFile = ""

        strSelFile = txtファイル.Text.Trim

        If strSelFile = "" Then
            str戻り = "リストアするファイルを指定してください。"

        ElseIf strSelFile.EndsWith("\") Then
            str戻り = "リストアするファイルを指定してください。"

        ElseIf System.IO.Directory.Exists(strSelFile) Then
            str戻り = "リストアするファイルを指定してください。"
        Else
            ' Both backslash and forward slash count as separators.
            Dim i As Integer = strSelFile.LastIndexOfAny(New Char() {"\"c, "/"c})

            ' A separator at index 0 or 1 means there is no drive-like folder part. "a\b" (i = 1)
            ' is rejected, while "C:\x.mdb" (i = 2) passes.
            If i < 2 Then
                str戻り = "リストアするファイルを指定してください。"
            Else

                strフォルダPath = strSelFile.Substring(0, i + 1)
                If System.IO.Directory.Exists(strフォルダPath) = False Then
                    str戻り = "指定のフォルダは存在しません。"
                Else
                    strファイル名 = strSelFile.Substring(i + 1)

                    ' A name without a dot gets the extension of the selected option, and the box
                    ' is rewritten to show the full name.
                    If strファイル名.IndexOf(".") < 0 Then
                        If optMdb.Checked = True Then
                            str拡張子 = ".mdb"

                        Else
                            str拡張子 = ".zip"
                        End If

                        strファイル名 = strファイル名 & str拡張子
                        Me.txtファイル.Text = strフォルダPath & strファイル名

                    Else
                        ' With a dot present, the last four characters are lowercased, so Data.MDB
                        ' gives .mdb, while data.mdbx gives "mdbx" and is rejected below.
                        str拡張子 = Microsoft.VisualBasic.Right(strファイル名, 4).ToLower

                    End If

                    If str拡張子 = ".mdb" OrElse str拡張子 = ".zip" Then
                        ' Both accepted extensions are four characters long, so cutting four
                        ' leaves the bare name that the ZIP entry name is built from.
                        strファイル名 = strファイル名.Substring(0, strファイル名.Length - 4)

                        If System.IO.File.Exists(strフォルダPath & strファイル名 & str拡張子) = False Then
                            str戻り = "指定のファイは存在しません。"

                        Else
                            strバックアップフォルダ = strフォルダPath
                            strバックアップファイル = strファイル名
                            strバックアップ拡張子 = str拡張子
                            ' The option buttons are synced to the actual extension, so the ZIP
                            ' branch in cmd実行_Click follows the file and not the earlier
                            ' selection.
                            optMdb.Checked = (str拡張子 = ".mdb")
                            optZip.Checked = (str拡張子 = ".zip")

                        End If
                    Else
                        str戻り = "MDBファイルまたはZIPファイルを指定してください。"

                    End If
                End If
            End If
        End If

        Return str戻り

    End Function


    ''' <summary>
    ''' 状況表示
    ''' </summary>
    ''' <param name="str状態"></param>
    ''' <param name="blnインジケーター更新"></param>
    ''' <remarks></remarks>
    Private Sub 状態表示(ByVal str状態 As String, Optional ByVal blnインジケーター更新 As Boolean = False)

        lbl状態.Text = str状態
        If blnインジケーター更新 = True Then
            ' Each call with the flag set advances the bar by one; RestoreToServer sets the
            ' maximum to the table count before the per-table calls.
            Me.pgb処理中.Value += 1
        End If
        ' DoEvents lets the label and progress bar repaint while the restore runs synchronously on
        ' the UI thread.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    '　サーバーにリストア（テーブル作成、値セット）
    Private Function RestoreToServer(ByVal strバックアップMDB As String,
                                     ByRef strメッセージ As String) As Boolean

        ' Checks the target tables, opens the server connection and the working MDB, and copies
        ' the marked tables one by one. Per-table errors are counted and logged without stopping
        ' the loop, and the result text goes back through strメッセージ.
        Dim blnSuccess As Boolean = False
        Dim intSuccess件数, intエラー件数 As Integer
        Dim strエラー情報 As New stエラー情報
        Dim ErrInfo As New バックアップリストア共通.stエラー情報
        Dim strTables() As String

        intSuccess件数 = 0
        intエラー件数 = 0

        ' Table names as used on the server and in the MDB. Only entries that begin with ● are
        ' copied by the loop below.
        strTables = {"選挙人台帳", "選挙人台帳付帯情報", "選挙人異動情報", "入場券返送情報",
                     "選挙情報", "投票者数情報",
                     "投票録情報", "投票立会人情報", "投票録集計情報", "投票録投票者情報",
                     "投票情報",
                     "ユーザー情報", "グループ情報",
                     "汎用マスタ",
                     "ホスト取込設定情報", "ホスト取込項目情報", "ホスト連携情報", "ホスト転送設定情報", "ホスト転送項目情報",
                     "外字変換マスタ",
                     "メッセージマスタ",
                     "KEN_ADD2", "KEN_ADD", "SENCOM", "投票区情報", "開票区情報", "投票区情報", "選挙区情報", "受付場所情報", "選挙区内開票区情報", "受付可能開票区情報"}

        Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & " テーブル存在チェック" & vbCrLf
        ' If the existence check reports an error, nothing is opened, and the failure is logged
        ' with its exception and SQL.
        ErrInfo = mobj共通.テーブル存在チェック(strTables)
        If ErrInfo.Isエラー Then
            blnSuccess = False
            strメッセージ = "リストアできませんでした。" & vbCrLf & vbCrLf & ErrInfo.strメッセージ

            Dim strログ情報 As String = ""
            strログ情報 = strログ情報 & vbCrLf
            strログ情報 = strログ情報 & ErrInfo.strメッセージ & vbCrLf
            strログ情報 = strログ情報 & "エラー内容：" & ErrInfo.objException.ToString & vbCrLf
            strログ情報 = strログ情報 & "エラーSQL：" & ErrInfo.strエラーSql & vbCrLf
            Me.mobjログ.単純ログ出力(strログ情報)
        Else
            blnSuccess = True
        End If

        If blnSuccess Then

            Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & " ＭＤＢ　Ｏｐｅｎ" & vbCrLf

            Dim clsHon As clsOperateMDB

            Dim Command() As DbCommand = Nothing
            Dim CMD As System.Data.OleDb.OleDbCommand

            ' The server connection supplies Command(0), which MtoS_共通 uses for TRUNCATE; it is
            ' closed and the commands disposed after the loop.
            AppGlobal.DB.OpenConnection()

            Command = AppGlobal.DB.GetDataCommand

            CMD = New System.Data.OleDb.OleDbCommand

            '■マスタＭＤＢ（バックアップファイル）接続用
            clsHon = New clsOperateMDB
            ' The OleDb command is attached to the working MDB connection, so the INSERT … SELECT
            ' runs on the MDB side.
            blnSuccess = clsHon.OpenConnection(strバックアップMDB)
            If blnSuccess = False Then
                strメッセージ = "作業用ＭＤＢのＯＰＥＮでエラーが発生しました。" & vbCrLf & vbCrLf & clsHon.ErrorMessage

            Else
                ' この後にＣＭＤ使用するので系列変更する
                CMD.Connection = clsHon.mConnection

                Dim intTableCnt As Integer
                Dim strログ As String
                Dim intリストア件数 As Integer

                Dim strテーブル名 As String

                ' One progress step per list entry.
                Me.pgb処理中.Maximum = strTables.Length
                Me.pgb処理中.Value = 0

                strログ = ""

                For intTableCnt = 0 To CInt(strTables.Length - 1)
                    strテーブル名 = strTables(intTableCnt)

                    ' The ● prefix is removed before the name is used in SQL and in the result
                    ' list.
                    If strテーブル名.StartsWith("●") Then
                        strテーブル名 = strテーブル名.Substring(1)

                        strログ = vbTab & "開始：" & vbTab & Now.ToLongTimeString

                        strエラー情報 = MtoS_共通(Command(0), CMD, strテーブル名, intリストア件数)
                        strログ = strログ & vbTab & "終了：" & vbTab & Now.ToLongTimeString
                        strログ = strログ & vbTab & strテーブル名
                        strログ = strログ & vbTab & "件数：" & vbTab & intリストア件数.ToString

                        If strエラー情報.Isエラー = False Then
                            intSuccess件数 += 1
                        Else
                            intエラー件数 += 1

                            strログ = strログ & vbCrLf
                            strログ = strログ & strエラー情報.strメッセージ & vbCrLf
                            strログ = strログ & "エラー内容：" & strエラー情報.objException.ToString & vbCrLf
                            strログ = strログ & "エラーSQL：" & strエラー情報.strエラーSql & vbCrLf
                        End If
                        Me.mobjログ.単純ログ出力(strログ)
                    End If
                Next

                strログ = vbCrLf & "リストア正常テーブル数：" & intSuccess件数.ToString
                strログ = strログ & vbCrLf & "リストア異常テーブル数：" & intエラー件数.ToString
                Me.mobjログ.単純ログ出力(strログ)

                ' The message is chosen from the counts: no success gives "could not restore",
                ' some errors give "some tables failed", and otherwise all tables were restored.
                If intSuccess件数 = 0 Then
                    strメッセージ = "リストアできませんでした。"
                Else
                    blnSuccess = True
                    If intエラー件数 <> 0 Then
                        strメッセージ = "一部のテーブルのリストアができませんでした。"
                    Else
                        strメッセージ = "全テーブルをリストアしました。"
                    End If
                End If
            End If
            Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & " ＭＤＢ　Ｃｌｏｓｅ" & vbCrLf
            ' The MDB connection is closed and disposed whether or not any table was copied.
            clsHon.CloseConnection()
            clsHon.Dispose()
            clsHon = Nothing

            If AppGlobal.DB.IsOpened Then
                AppGlobal.DB.CloseConnection()
            End If
            If Not Command Is Nothing Then
                Dim i As Integer
                For i = 0 To Command.Length - 1
                    Command(i).Dispose()
                    Command(i) = Nothing
                Next
                Command = Nothing
            End If
        End If

        Return blnSuccess

    End Function

    Private Function MtoS_共通(ByRef wCommand As System.Data.Common.DbCommand,
                               ByRef objCMD As OleDbCommand,
                               ByVal strテーブル名 As String,
                               ByRef intリストア件数 As Integer) As stエラー情報

        ' Copies one table: truncates the server table through wCommand, then runs INSERT INTO
        ' [サーバー接続文字列].[table] SELECT * FROM table through the MDB command. Any exception becomes a
        ' returned error record instead of propagating, and each call adds a ○ or × line to the
        ' result list.
        Dim lngコピー件数 As Integer

        Dim sb As StringBuilder
        Dim strエラー内容 As String

        Dim stdクラスエラー情報 As New stエラー情報

        strエラー内容 = ""
        sb = New StringBuilder
        ' Reset first, so a failing table reports 0 copied rows to the caller's log.
        intリストア件数 = 0

        状態表示("リストア中　" & strテーブル名, True)

        Try
            Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & "削除 " & strテーブル名 & vbCrLf
            ' Set before each execution so the error message names the step that failed: delete or
            ' restore.
            strエラー内容 = strテーブル名 & "データの削除"

            '■サーバーSQL
            With sb
                .Length = 0
                .Append("TRUNCATE TABLE " & strテーブル名)
            End With
            wCommand.CommandText = sb.ToString
            ' The TRUNCATE gets a 180-second timeout; the INSERT keeps the command's default.
            wCommand.CommandTimeout = 180
            lngコピー件数 = wCommand.ExecuteNonQuery

            ' The buffer is reused, so if the INSERT fails, the logged SQL is the INSERT text; if
            ' the TRUNCATE fails, it is the TRUNCATE text.
            With sb
                .Length = 0
                .Append("INSERT INTO ")
                .Append("[")
                .Append(mobj共通.サーバー接続文字列)
                .Append("].[" & strテーブル名 & "]")
                .Append(" SELECT * FROM " & strテーブル名)
            End With

            Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & "開始 " & strテーブル名 & vbCrLf
            objCMD.CommandText = sb.ToString
            strエラー内容 = strテーブル名 & "データのリストア"
            ' The affected row count is returned to RestoreToServer and written to the per-table
            ' log line.
            intリストア件数 = objCMD.ExecuteNonQuery


        Catch ex As Exception
            stdクラスエラー情報.Isエラー = True
            stdクラスエラー情報.strメッセージ = strエラー内容 & "でエラーが発生しました。"
            stdクラスエラー情報.objException = ex
            stdクラスエラー情報.strエラーSql = sb.ToString
        End Try


        Dim strエラー As String
        ' ○ marks success and × marks failure, both in the list box and in the timing text.
        strエラー = IIf(stdクラスエラー情報.Isエラー, "×", "○").ToString
        lst処理結果.Items.Add(strエラー & " " & strテーブル名)
        Me.mstr処理時間 = Me.mstr処理時間 & Now.ToLongTimeString & vbTab & "終了 " & strエラー & vbCrLf
        Return stdクラスエラー情報

    End Function

    Private Sub optMDB_Click(sender As Object, e As System.EventArgs) Handles optMdb.Click
        拡張子変更(".zip", ".mdb")
    End Sub

    Private Sub optZip_Click(sender As Object, e As System.EventArgs) Handles optZip.Click
        拡張子変更(".mdb", ".zip")
    End Sub

    ''' <summary>
    ''' Swaps the path's extension when the file type option changes, if the last four characters
    ''' match the old one (case-insensitive). With ZIP chosen, C:\Bk\data.mdb becomes
    ''' C:\Bk\data.zip; a path without .mdb is left alone.
    ''' </summary>
    Private Sub 拡張子変更(ByVal str変更前 As String, ByVal str変更後 As String)
        Dim strSelFile As String = txtファイル.Text
        If Microsoft.VisualBasic.Right(strSelFile, 4).ToLower = str変更前 Then
            Me.txtファイル.Text = strSelFile.Substring(0, strSelFile.Length - 4) & str変更後
        End If
    End Sub

End Class
