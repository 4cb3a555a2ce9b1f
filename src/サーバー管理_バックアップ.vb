' Backs up the application's database to a user-chosen .mdb or .zip file from a Windows Forms
' screen. Load fills in a default folder and file name, either from a saved backup location or
' from the data source of the first MDB connection string. The execute button validates the
' destination, asks for confirmation and builds a work MDB next to the executable. That MDB is
' either a plain copy of the file named by mobj共通.サーバー接続文字列 or, when mobj共通.IsSqlServer is true, a
' template MDB filled table by table by BackupToMdb, Index削除 and StoM_共通. The work file is zipped
' if requested, copied to the destination, and then deleted; per-table results, a log opened for
' the run, and timing lines that every step appends to mstr処理時間 record the progress.
Option Explicit On 

Imports System.Text

Public Class サーバー管理_バックアップ

    '処理時間ログ
    Private mstr処理時間 As String = ""
    'バックアップフォルダ
    Private mstrバックアップフォルダ As String = ""
    'バックアップリストア共通
    Private mobj共通 As バックアップリストア共通 = Nothing
    '処理ログ
    Private mobjログ As Cホストデータ取り込みログ = Nothing
    'エラー情報
    Private mobjエラー情報 As バックアップリストア共通.stエラー情報 = Nothing

    ' -----------------------------------------------------------------------------
    ' 処理概要       : フォーム　Disposed
    ' -----------------------------------------------------------------------------
    ' 引数　　       : ByVal    sender As System.Object
    ' 　　　　       : ByVal    e As System.EventArgs
    ' -----------------------------------------------------------------------------
    Private Sub Form_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Releases what InitializeErrorBox set up in Form_Load, so the error box lives exactly as
        ' long as the form.
        Me.DisposeErrorBox()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : フォームロード
    ''' -----------------------------------------------------------------------------
    ''' <param name="sender" type="System.Object">(I)イベント発生オブジェクト</param>
    ''' <param name="e" type="System.EventArgs">(I)イベント発生情報</param>
    ''' -----------------------------------------------------------------------------
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'エラーボックス初期化
        InitializeErrorBox(Me, AppGlobal.System)
        'バックアップリストア共通インスタンス作成
        mobj共通 = New バックアップリストア共通
        lbl状態.Text = ""
        ' The two branches choose the default destination differently: one asks mobj共通 for the
        ' saved backup folder, the other derives it from the connection string's data source.
        If AppGlobal.System.SystemBefore Then
            'MDBの場合
            mobjエラー情報 = mobj共通.バックアップ先取得(mstrバックアップフォルダ)
            ' An empty folder string means nothing usable was saved, so the executable's directory
            ' is used instead.
            If mstrバックアップフォルダ <> "" Then
                '取得できた場合
                txtフォルダ.Text = mstrバックアップフォルダ
            Else
                '取得できなかった場合
                txtフォルダ.Text = My.Application.Info.DirectoryPath
            End If
            ' The default file name is the text ToGG produces for the current time with the
            ' pattern yyyyMMddHHmm, plus ".mdb".
            txtファイル.Text = AppGlobal.Format.ToGG(Now, "yyyyMMddHHmm") & ".mdb"
        Else
            'MDBでない場合
            Dim 接続文字列 As Data.OleDb.OleDbConnectionStringBuilder
            接続文字列 = AppGlobal.DB.GetConnectionStringMdb(0)
            ' The default folder is the directory part of the DataSource in connection string 0.
            txtフォルダ.Text = System.IO.Path.GetDirectoryName(接続文字列.DataSource)
            ' For a data source such as C:\Data\Main.mdb, this gives folder C:\Data and name
            ' Main_<timestamp>.mdb.
            txtファイル.Text = System.IO.Path.GetFileNameWithoutExtension(接続文字列.DataSource) & _
                        "_" & AppGlobal.Format.ToGG(Now, "yyyyMMddHHmm") & ".mdb"
            'ファイル参照、ファイル名は入力不可
            Me.cmd参照_ファイル.Enabled = False
            ' In this branch the file name cannot be edited or browsed. コントールEnabled only
            ' re-enables cmd参照_ファイル under SystemBefore, so both controls stay disabled after a
            ' run.
            Me.txtファイル.Enabled = False
        End If
        'デフォルトMDB
        optMDB.Checked = True
        'フォーカス変更
        Me.ActiveControl = Me.txtフォルダ
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : フォーム Shown
    ''' -----------------------------------------------------------------------------
    ''' <param name="sender" type="System.Object">(I)イベント発生オブジェクト</param>
    ''' <param name="e" type="System.EventArgs">(I)イベント発生情報</param>
    ''' -----------------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'エラー処理
        If mobjエラー情報.Isエラー Then
            ' Any failure from バックアップ先取得 during Load is reported here, once the form is on screen.
            Me.ShowErrorBox(AppGlobal.User, mobjエラー情報.strメッセージ, mobjエラー情報.objException)
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : 戻る
    ''' -----------------------------------------------------------------------------
    ''' <param name="sender" type="System.Object">(I)イベント発生オブジェクト</param>
    ''' <param name="e" type="System.EventArgs">(I)イベント発生情報</param>
    ''' -----------------------------------------------------------------------------
    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        ' Closing the form raises Disposed, which releases the error box.
        Me.Close()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : フォルダ参照
    ''' -----------------------------------------------------------------------------
    ''' <param name="sender" type="System.Object">(I)イベント発生オブジェクト</param>
    ''' <param name="e" type="System.EventArgs">(I)イベント発生情報</param>
    ''' -----------------------------------------------------------------------------
    Private Sub cmd参照_フォルダ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd参照_フォルダ.Click
        Dim strフォルダー As String     'フォルダー
        Dim strエラー情報 As String     'エラーメッセージ
        Dim strデフォルト As String     'デフォルト値
        Dim str選択フォルダー As String    '選択フォルダー
        Dim blnExistFolder As Boolean   'フォルダーの存在

        strフォルダー = ""
        strデフォルト = ""
        str選択フォルダー = ""

        'フォルダ存在チェック
        blnExistFolder = System.IO.Directory.Exists(txtフォルダ.Text)
        ' Only an existing folder is passed as the dialog's start point; otherwise フォルダ参照 receives
        ' "" and starts in the executable's folder.
        If blnExistFolder Then
            strデフォルト = txtフォルダ.Text
        End If

        ' フォルダ参照 returns "" when the dialog is cancelled, so the textbox keeps its current value.
        str選択フォルダー = フォルダ参照(strデフォルト)
        'フォルダ選択出来ない場合は元のフォルダ名を表示
        If str選択フォルダー <> "" Then
            txtフォルダ.Text = str選択フォルダー
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : フォルダー選択ダイアローグを表示する。
    ''' -----------------------------------------------------------------------------
    ''' <param name="wDir">(I)既定のフォルダー</param>
    ''' -----------------------------------------------------------------------------
    Private Function フォルダ参照(ByRef wDir As String) As String
        Dim objFolderDialog As FolderBrowserDialog

        'フォルダー格納文字列初期化
        フォルダ参照 = ""
        ' wDir is ByRef, so trimming here also trims the caller's variable.
        wDir = wDir.Trim()
        objFolderDialog = New FolderBrowserDialog()
        With objFolderDialog
            .Description = "バックアップ先のフォルダを指定してください"
            .RootFolder = Environment.SpecialFolder.Desktop
            If wDir = "" Then
                ' A trailing backslash is appended to the executable's folder before it is used as
                ' the initial selection.
                .SelectedPath = My.Application.Info.DirectoryPath & "\"
            Else
                .SelectedPath = wDir
            End If
            .ShowNewFolderButton = True
            ' Only an OK result returns a path; cancel leaves the function result as "".
            If (.ShowDialog() = DialogResult.OK) Then
                フォルダ参照 = .SelectedPath
            End If
        End With
        ' The dialog is disposed on every path because ShowDialog is not inside a Try.
        objFolderDialog.Dispose()
    End Function

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : 参照
    ''' 備考           : 参照ボタン押下イベント
    ''' -----------------------------------------------------------------------------
    ''' <param name="sender" type="System.Object">(I)イベント発生オブジェクト</param>
    ''' <param name="e" type="System.EventArgs">(I)イベント発生情報</param>
    ''' -----------------------------------------------------------------------------
    Private Sub cmd参照_ファイル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd参照_ファイル.Click
        Dim strファイル名 As String     '保存ファイル名
        Dim strデフォルト As String     'デフォルト値
        Dim strファイル選択 As String   'エラーメッセージ


        strファイル名 = ""
        strデフォルト = ""
        strファイル選択 = ""

        'フォルダ存在チェック
        If System.IO.Directory.Exists(txtフォルダ.Text) Then
            strデフォルト = txtフォルダ.Text
        End If

        ' strファイル名 is passed empty, so the dialog opens without a preset name. optMDB decides
        ' which filter is selected first.
        If ファイル参照(optMDB.Checked, strデフォルト, strファイル名, strファイル選択) Then
            'ファイル選択出来た場合は入力ありを保存
            txtフォルダ.Text = System.IO.Path.GetDirectoryName(strファイル名)
            ' The chosen path is split back into folder and file name. The extension stays in the
            ' name and is validated later by バックアップ先チェック.
            txtファイル.Text = System.IO.Path.GetFileName(strファイル名)
        Else
            'ファイル選択出来ない場合は元のファイル名を表示
            If strファイル選択 <> "" Then
                ' strファイル選択 is filled only when ファイル参照 caught an exception, so a cancelled dialog
                ' shows nothing.
                Me.ShowErrorBox(AppGlobal.User, "ファイル指定時にエラーが発生しました" & vbCrLf & "(" & strファイル選択 & ")")
            End If
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : 対象ファイルを選択するダイアローグを表示する。
    ''' -----------------------------------------------------------------------------
    ''' <param name="blnMDB">(I)MDBの場合True</param>
    ''' <param name="str保存先フォルダー">(I)基点フォルダー</param>
    ''' <param name="str保存ファイル名">(O)選択されたバックアップファイル名</param>
    ''' <param name="strエラー情報">(O)エラーメッセージ</param>
    ''' -----------------------------------------------------------------------------
    ''' <returns>
    ''' True : ファイルが選択された。
    ''' False: 操作がキャンセルされた。
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Private Function ファイル参照( _
                         ByVal blnMDB As Boolean _
                      , ByVal str保存先フォルダー As String _
                      , ByRef str保存ファイル名 As String _
                      , ByRef strエラー情報 As String _
                    ) As Boolean

        ' The result stays False for a cancel and for an exception, and becomes True only on OK.
        Dim objReturn As Boolean = False    'リターン

        'ＳＡＶＥＦＩＬＥＤＩＡＬＯＧオブジェクトインスタンス作成
        Dim dlgファイル選択 As New SaveFileDialog

        Try
            With dlgファイル選択
                .Title = "バックアップ先の選択"
                .Filter = _
                           "ＭＤＢファイル(*.mdb)|*.mdb|ＺＩＰファイル(*.zip)|*.zip"
                ' FilterIndex is 1-based: 1 selects the MDB entry of the filter and 2 the ZIP
                ' entry.
                .FilterIndex = _
                            IIf(blnMDB, 1, 2)
                .FileName = str保存ファイル名
                .InitialDirectory = str保存先フォルダー
                .CheckPathExists = True
                .CheckFileExists = False
                ' The dialog does not warn about overwriting. バックアップ先チェック asks about an existing
                ' file before the run starts.
                .OverwritePrompt = False
                .RestoreDirectory = True

                'ダイアログ表示
                If .ShowDialog() = DialogResult.OK Then
                    str保存ファイル名 = .FileName
                    objReturn = True
                End If
            End With
        Catch ex As Exception
            ' Any exception becomes the message in strエラー情報, and the function returns False.
            strエラー情報 = ex.Message
        Finally
            ' Finally disposes the dialog whether ShowDialog succeeded or threw.
            dlgファイル選択.Dispose()
        End Try
        Return objReturn
    End Function

    ''' ------------------------------------------------------------------------
    ''' 処理概要       : 実行ボタンをクリックしたときのイベント
    ''' ------------------------------------------------------------------------
    ''' <param name="sender">(I)イベント発生オブジェクト</param>
    ''' <param name="e">(I)イベント発生情報</param>
    ''' ------------------------------------------------------------------------
    Private Sub cmd実行_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd実行.Click
        Dim bln正常 As Boolean = True       '処理用フラグ
        Dim blnキャンセル As Boolean = False    'キャンセル
        Dim strメッセージ As String = ""    'メッセージ
        Dim strエラー部 As String = ""      'エラー発生処理名
        Dim objエラー As New バックアップリストア共通.stエラー情報

        Dim strバックアップMDB As String    'バックアップ先指定保持用
        Dim strSTOMMDB As String            's→m変換用データベース
        Dim strバックアップMDBFile As String    'バックアップMDB保持用
        Dim strバックアップZipFile As String    'バックアップZip保持用
        Dim strバックアップフォルダ As String   'バックアップフォルダ
        Dim strバックアップファイル As String   'ファイル名
        Dim strバックアップ拡張子 As String     '拡張子
        Dim ctlエラー As Control            'エラーコントロール

        ' The template MDB and both work files have fixed paths under the executable's folder, so
        ' every run reuses and replaces the same files.
        strSTOMMDB = My.Application.Info.DirectoryPath & "\Master\ValroVio.mdb"
        strバックアップMDBFile = My.Application.Info.DirectoryPath & "\BackupWk.mdb"
        strバックアップZipFile = My.Application.Info.DirectoryPath & "\BackupWk.Zip"
        strバックアップMDB = ""   '元データバックアップファイル名
        strバックアップフォルダ = ""
        strバックアップファイル = ""
        strバックアップ拡張子 = ""
        ctlエラー = Nothing

        'デフォルト
        Me.lst処理結果.Items.Clear()
        ' The result list and progress bar are cleared before validation, so an earlier run's
        ' output disappears even when the input is rejected.
        Me.pgb処理中.Value = 0

        '入力チェック（エラーがあるとメッセージは空白以外）
        strメッセージ = バックアップ先チェック _
                            (strバックアップフォルダ, strバックアップファイル, strバックアップ拡張子, ctlエラー)

        ' Every branch of バックアップ先チェック that returns a message also sets ctlエラー, so the Focus call
        ' below always has a control.
        If strメッセージ <> "" Then
            '入力チェックエラー
            ShowInformationBox(Me, strメッセージ)

            'フォーカス設定
            ctlエラー.Focus()

        Else
            ' optMDB was just re-synchronized with the file's extension by バックアップ先チェック, so the
            ' confirmation matches the format actually produced.
            If Me.optMDB.Checked Then
                'MDBの場合
                strメッセージ = "ＭＤＢファイルの形式でバックアップします。"
            Else
                'ZIPの場合
                strメッセージ = "圧縮ファイルの形式でバックアップします。"
            End If
            'メッセージ
            strメッセージ = strメッセージ & vbCrLf & vbCrLf & "開始してよろしいですか？"
            ' The backup continues only when ShowQuestionBox returns True. Controls are disabled
            ' because 状態表示 calls DoEvents, which would otherwise let the user click buttons
            ' mid-run.
            If ShowQuestionBox(Me, strメッセージ, True) Then
                'コントロール押下不可
                コントールEnabled(False)
                Me.Cursor = Cursors.WaitCursor

                ' Only in the SystemBefore case is the chosen folder saved, which is where
                ' Form_Load reads it back through バックアップ先取得.
                If AppGlobal.System.SystemBefore Then
                    'MDBの場合、バックアップフォルダ名保存
                    objエラー = mobj共通.バックアップ先保存(strバックアップフォルダ)
                    'エラーチェック
                    If objエラー.Isエラー Then
                        Me.ShowErrorBox(AppGlobal.User, objエラー.strメッセージ, objエラー.objException)
                        strメッセージ = "バックアップ先のフォルダ名の保存ができませんでした。"
                        strメッセージ = strメッセージ & vbCrLf & "バックアップを中止しますか？"
                        ' A True answer here cancels the backup; otherwise the run continues even
                        ' though the folder could not be saved.
                        blnキャンセル = ShowQuestionBox(Me, strメッセージ, True)
                    End If
                End If

                If blnキャンセル Then
                    'バックアップキャンセル
                    strメッセージ = "バックアップを中止しました。"
                    Me.Cursor = Cursors.Default
                Else
                    strメッセージ = ""
                    ' The folder comes back from バックアップ先チェック without a trailing backslash, so one
                    ' is added before the file name and extension are joined to it.
                    strバックアップフォルダ = strバックアップフォルダ & "\"
                    Try
                        'ログインスタンスの作成
                        mobjログ = New Cホストデータ取り込みログ
                        With mobjログ
                            'ログオープン
                            If Not .ファイル名指定初期設定("バックアップ", "") Then
                                strメッセージ = "バックアップ処理ログの出力でエラーが発生しました。"
                                strメッセージ = strメッセージ & vbCrLf & vbCrLf & .エラー内容
                                Me.ShowErrorBox(AppGlobal.User, strメッセージ)
                                strメッセージ = ""
                                bln正常 = False
                            Else
                                'ログ出力
                                .単純ログ出力("バックアップファイル：" & strバックアップフォルダ & strバックアップファイル & strバックアップ拡張子)
                                .単純ログ出力("開始：" & Now.ToLongTimeString)
                            End If
                        End With

                        If bln正常 Then
                            '作業用ＭＤＢファイルが有ったら消す
                            strエラー部 = "作業用ＭＤＢの削除"
                            ' Any work MDB left by an earlier failed run is deleted before it is
                            ' replaced.
                            If System.IO.File.Exists(strバックアップMDBFile) Then
                                System.IO.File.Delete(strバックアップMDBFile)
                            End If

                            ' Timing lines restart here; BackupToMdb, StoM_共通 and the zip step all
                            ' append to mstr処理時間.
                            mstr処理時間 = ""
                            Me.状態表示("", False)

                            'SQLSERVERの場合、変換したMDBにコピーする
                            'ファイルコピー（MDBバージョン）
                            If Me.mobj共通.IsSqlServer Then
                                strエラー部 = "作業用ＭＤＢの作成"
                                ' The template MDB is copied to the work path and then filled by
                                ' BackupToMdb, which also sets the message shown at the end.
                                FileCopy(strSTOMMDB, strバックアップMDBFile)

                                bln正常 = BackupToMdb _
                                        (strバックアップMDBFile, strメッセージ)
                            Else
                                strエラー部 = "作業用ＭＤＢへのコピー"
                                ' In this branch サーバー接続文字列 is used directly as a file path, and
                                ' the work MDB is a byte copy of it.
                                FileCopy(Me.mobj共通.サーバー接続文字列, strバックアップMDBFile)
                                strメッセージ = "バックアップしました。"
                                bln正常 = True
                            End If
                        End If

                        If bln正常 Then
                            '圧縮（ZIPの場合のみ）
                            Dim str圧縮ファイル名 As String = ""
                            If optZip.Checked Then
                                mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & "圧縮開始 " & vbCrLf
                                strエラー部 = "ＺＩＰファイルの作成"
                                Me.状態表示("", False)
                                'バックアップＭＤＢファイルをＺＩＰファイルに保存
                                Dim strFile() As String
                                ' Zip圧縮 receives parallel arrays of source files and names inside
                                ' the archive, each with one element here.
                                strFile = New String() {strバックアップMDBFile}

                                Dim strArchiveName() As String
                                ' The archive entry takes the destination's base name with ".MDB"
                                ' appended. For destination Main_x.zip, BackupWk.Zip contains
                                ' Main_x.MDB.
                                strArchiveName = New String() {strバックアップファイル & ".MDB"}

                                'Zip圧縮
                                objエラー = _
                                    mobj共通.Zip圧縮(strバックアップZipFile, strFile, strArchiveName)
                                '圧縮成功した場合は圧縮ZIPFILEをセット
                                If objエラー.Isエラー Then
                                    bln正常 = False
                                    strメッセージ = objエラー.strメッセージ
                                Else
                                    str圧縮ファイル名 = strバックアップZipFile
                                End If
                                mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & "圧縮終了 " & vbCrLf
                            Else
                                'Zipでない場合は圧縮ファイルがバックアップＭＤＢ
                                str圧縮ファイル名 = strバックアップMDBFile
                            End If

                            '圧縮に成功してた場合バックアップをコピー
                            If bln正常 Then
                                strエラー部 = "バックアップファイルの作成"
                                Me.状態表示("", False)
                                ' The destination is folder + "\" + base name + extension.
                                ' FileCopy replaces an existing file, which the user already
                                ' agreed to in バックアップ先チェック.
                                FileCopy(str圧縮ファイル名, _
                                         strバックアップフォルダ & strバックアップファイル & strバックアップ拡張子)

                                mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & "コピー終了 " & vbCrLf
                            End If
                        End If

                        'バックアップＭＤＢとＺＩＰファイルは排除
                        If bln正常 Then
                            If System.IO.File.Exists(strバックアップMDBFile) Then
                                System.IO.File.Delete(strバックアップMDBFile)
                            End If
                            If System.IO.File.Exists(strバックアップZipFile) Then
                                System.IO.File.Delete(strバックアップZipFile)
                            End If
                        End If

                        '表示戻す
                        Me.状態表示("", False)
                        Me.Cursor = Cursors.Default
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        ' strエラー部 is updated before each risky step, so the error box names the
                        ' step that threw.
                        Me.ShowErrorBox(AppGlobal.User, strエラー部 & "でエラーが発生しました。", ex)
                        ' Clearing the message means only the error box is shown for an exception,
                        ' not the final information box.
                        strメッセージ = ""
                        bln正常 = False
                    Finally
                        'ログ
                        mobjログ.単純ログ出力("終了：" & Now.ToLongTimeString)
                        mobjログ.ファイルClose()
                        mobjログ = Nothing
                    End Try
                End If

                'コントロール押下可
                コントールEnabled(True)

                '処理時間　設定
                txt処理時間.Text = mstr処理時間

                'メッセージ出力
                If strメッセージ <> "" Then
                    ShowInformationBox(Me, strメッセージ)
                End If
            End If
        End If
    End Sub

    ''' ------------------------------------------------------------------------
    ''' 処理概要       : ボタン・ラジオボタン等の押下可否を制御する
    ''' ------------------------------------------------------------------------
    ''' <param name="blnEnabled">(I)コントロール状態(T:押下可 F:押下不可)</param>
    ''' ------------------------------------------------------------------------
    Private Sub コントールEnabled(ByVal blnEnabled As Boolean)

        ' Switches the buttons and the format group together, so that during a run nothing can
        ' start another action.
        cmd参照_フォルダ.Enabled = blnEnabled
        If AppGlobal.System.SystemBefore Then
            ' In the other mode cmd参照_ファイル is disabled by Form_Load, so it is left alone here.
            cmd参照_ファイル.Enabled = blnEnabled
        End If

        cmd実行.Enabled = blnEnabled
        cmd戻る.Enabled = blnEnabled
        GrpFileType.Enabled = blnEnabled

    End Sub

    ''' ----------------------------------------------------------------------
    ''' 処理概要       : バックアップ先のチェック
    ''' ----------------------------------------------------------------------
    ''' <param name="strバックアップフォルダ">(O)指定されたフォルダ名</param>
    ''' <param name="strバックアップファイル">(O)指定されたファイル名(拡張子を除く)</param>
    ''' <param name="strバックアップ拡張子">(O)指定された拡張子</param>
    ''' <param name="ctlエラー">(O)エラー部位</param>
    ''' ----------------------------------------------------------------------
    ''' <returns>
    ''' エラーメッセージ（エラーが無い場合は空白）
    ''' </returns>
    ''' ----------------------------------------------------------------------
    Private Function バックアップ先チェック( _
                            ByRef strバックアップフォルダ As String, _
                            ByRef strバックアップファイル As String, _
                            ByRef strバックアップ拡張子 As String, _
                            ByRef ctlエラー As Control _
                            ) As String

        Dim strメッセージ As String = ""    'メッセージ用　エラー発生時に格納
        Dim strフォルダー As String = ""  'フォルダパス
        Dim strファイル名 As String = ""   'ファイル名
        Dim str拡張子 As String = ""  '拡張子

        ' Both inputs are trimmed before checking. The checks run in order (empty folder, missing
        ' folder, empty file name), and only the first failure is reported.
        strフォルダー = txtフォルダ.Text.Trim
        strファイル名 = txtファイル.Text.Trim

        'フォルダ取得
        If strフォルダー = "" Then
            'フォルダー入力が空の場合、メッセージを格納し処理終了
            strメッセージ = "バックアップ先のフォルダを指定してください。"
            ctlエラー = txtフォルダ

        ElseIf System.IO.Directory.Exists(strフォルダー) = False Then
            'フォルダー取得失敗
            strメッセージ = "指定のフォルダは存在しません。"
            ctlエラー = txtフォルダ

        ElseIf strファイル名 = "" Then
            strメッセージ = "バックアップ先のファイルを指定してください。"
            ctlエラー = txtファイル

        Else
            '拡張子の有無確認
            If strファイル名.IndexOf(".") < 0 Then

                '拡張子がない場合、選択されたラジオボタンから設定
                If optMDB.Checked Then
                    str拡張子 = ".mdb"
                Else
                    str拡張子 = ".zip"
                End If
                'ファイル名に拡張子追加
                strファイル名 = strファイル名 & str拡張子
                'テキストに拡張子追加
                txtファイル.Text = strファイル名

            Else
                '拡張子がある場合、ファイル名から抽出
                str拡張子 = Microsoft.VisualBasic.Right(strファイル名, 4).ToLower()

            End If

            'ファイル有無チェック

            If str拡張子 = ".mdb" OrElse str拡張子 = ".zip" Then
                'フォルダの後ろに バックスラッシュを追加
                If strフォルダー.EndsWith("\") = False Then
                    ' A trailing backslash is added only temporarily, to build the full path for
                    ' the existence check.
                    strフォルダー = strフォルダー & "\"
                End If
                'ファイル名に拡張子がくっついている可能性があるため、拡張子削除します。
                strファイル名 = strファイル名.Substring(0, strファイル名.Length - 4)
                ' An existing file is allowed only if the user confirms overwriting. Declining
                ' returns a message and points focus at the file name.
                If System.IO.File.Exists(strフォルダー & strファイル名 & str拡張子) Then
                    strメッセージ = "指定のファイルは既に存在します。"
                    strメッセージ = strメッセージ & vbCrLf & vbCrLf & "上書きしてもよろしいですか？"
                    If Not ShowQuestionBox(Me, strメッセージ, True) Then
                        strメッセージ = "別のファイルを指定してください。"
                        ctlエラー = txtファイル
                    Else
                        strメッセージ = ""
                    End If
                End If

                'フォルダの後ろに バックスラッシュは不要のため削除
                If strフォルダー.EndsWith("\") Then
                    ' The backslash is removed again because cmd実行_Click appends its own.
                    strフォルダー = strフォルダー.Substring(0, strフォルダー.Length - 1)
                End If

                '戻り値セット
                strバックアップフォルダ = strフォルダー
                strバックアップファイル = strファイル名
                strバックアップ拡張子 = str拡張子

                ' The radio buttons are set from the extension, so a typed ".zip" produces a zip
                ' backup even if MDB was selected.
                optMDB.Checked = (str拡張子 = ".mdb")
                optZip.Checked = (str拡張子 = ".zip")

            Else
                strメッセージ = "MDBファイルまたはZIPファイルを指定してください。"
                ctlエラー = txtファイル
            End If
        End If

        Return strメッセージ
    End Function

    ''' ------------------------------------------------------------------------
    ''' 処理概要       : 状態表示
    ''' 補足説明       : 処理状況を表示する
    ''' ------------------------------------------------------------------------
    ''' <param name="str状態">(I)表示する内容</param>
    ''' <param name="blnインジケーター更新">(I)進捗状況表示有の場合True無の場合はFalseを設定する</param>
    ''' ------------------------------------------------------------------------
    Private Sub 状態表示(ByVal str状態 As String, Optional ByVal blnインジケーター更新 As Boolean = False)

        lbl状態.Text = str状態
        If blnインジケーター更新 Then
            ' Each call with True advances the bar by one; BackupToMdb sets Maximum to the number
            ' of tables.
            pgb処理中.Value += 1
        End If
        ' DoEvents lets the label and progress bar repaint during the long synchronous backup on
        ' the UI thread.
        Application.DoEvents()

    End Sub

    ''' ------------------------------------------------------------------------
    ''' 処理概要       : 指定されたバックアップMDBファイルにデータを取り込む
    ''' ------------------------------------------------------------------------
    ''' <param name="strバックアップMDB">(I)接続するMDB</param>
    ''' <param name="strメッセージ">(O)コントロールに表示するためのメッセージ</param>
    ''' ------------------------------------------------------------------------
    ''' <returns>
    ''' False:ERROR発生
    ''' True:ERROR以外
    ''' </returns>
    ''' ------------------------------------------------------------------------
    Private Function BackupToMdb(ByVal strバックアップMDB As String, ByRef strメッセージ As String) As Boolean

        'リターン
        Dim bln処理 As Boolean = False

        'カウント用
        Dim intOK As Integer = 0      '正常件数
        Dim intERR As Integer = 0     'エラー件数

        'バックアップＭＤＢオブジェクト
        Dim objクラスMDB As clsOperateMDB
        Dim objCMD As System.Data.OleDb.OleDbCommand

        'エラー関連
        Dim objエラー As New stエラー情報  'エラー
        Dim objMDB単体エラー As バックアップリストア共通.stエラー情報

        objMDB単体エラー = Nothing

        Dim obj取り込みテーブル() As String
        'エラー用文字列
        Dim strLogTest As String
        Dim strログ As String
        Dim intレコード数 As Integer   'レコード数
        Dim strログ文字列 As String

        Dim i As Integer
        Dim tbl As String                       '取り込み元・先テーブル名

        ' These names are used for index removal, the existence check and the copy loop, so all
        ' three steps work on the same set.
        Dim rBackupTables() As String = { _
        "選挙人台帳" _
        , "選挙人台帳付帯情報" _
        , "選挙人異動情報" _
        , "入場券返送情報" _
        , "選挙情報" _
        , "投票者数情報" _
        , "投票録情報" _
        , "投票立会人情報" _
        , "投票録集計情報" _
        , "投票録投票者情報" _
        , "投票情報" _
        , "ユーザー情報" _
        , "グループ情報" _
        , "汎用マスタ" _
        , "ホスト取込設定情報" _
        , "ホスト取込項目情報" _
        , "ホスト連携情報" _
        , "ホスト転送設定情報" _
        , "ホスト転送項目情報" _
        , "外字変換マスタ" _
        , "メッセージマスタ" _
        , "KEN_ADD2" _
        , "KEN_ADD" _
        , "SENCOM" _
        , "投票区情報" _
        , "開票区情報" _
        , "選挙区情報" _
        , "受付場所情報" _
        , "選挙区内開票区情報" _
        , "受付可能開票区情報" _
                                }
        '実施施設情報追加対応
        obj取り込みテーブル = rBackupTables
        If AppGlobal.System.EnforceInstiTrans Then
            ' ReDim Preserve allocates a one-longer copy and adds one extra table name at the end,
            ' leaving rBackupTables unchanged.
            ReDim Preserve obj取り込みテーブル(obj取り込みテーブル.GetUpperBound(0) + 1)
            obj取り込みテーブル(obj取り込みテーブル.GetUpperBound(0)) = "実施施設振込情報"
        End If
        'ログ
        mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & " ＭＤＢ　Ｏｐｅｎ" & vbCrLf

        'オブジェクト初期化
        objCMD = New System.Data.OleDb.OleDbCommand
        objクラスMDB = New clsOperateMDB

        '作業用ＭＤＢ接続オープン
        bln処理 = objクラスMDB.OpenConnection(strバックアップMDB)
        If Not bln処理 Then
            '接続失敗
            strメッセージ = "作業用ＭＤＢのＯＰＥＮでエラーが発生しました。" & vbCrLf & vbCrLf & _
                                objクラスMDB.ErrorMessage
        Else
            '接続設定
            objCMD.Connection = objクラスMDB.mConnection

            'インデックス削除
            objエラー = Index削除(objCMD, obj取り込みテーブル)

            'エラーチェック
            If Not objエラー.Isエラー Then
                bln処理 = True
            Else
                'エラーの場合
                bln処理 = False
                strメッセージ = "バックアップできませんでした。" & vbCrLf & vbCrLf & objエラー.strメッセージ

                'ログ準備
                strLogTest = ""
                strLogTest = strLogTest & vbCrLf
                strLogTest = strLogTest & objエラー.strメッセージ & vbCrLf
                strLogTest = strLogTest & "エラー内容：" & objエラー.objException.ToString & vbCrLf
                strLogTest = strLogTest & "エラーSQL：" & objエラー.strエラーSql & vbCrLf
                'ログ
                mobjログ.単純ログ出力(strLogTest)
            End If
        End If

        If bln処理 Then
            'バックアップ対象のテーブルを取得
            'ログ
            mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & " テーブル存在チェック" & vbCrLf
            ' The existence check in mobj共通 runs only if index removal succeeded, and its failure
            ' also ends the backup.
            objMDB単体エラー = mobj共通.テーブル存在チェック(obj取り込みテーブル)
            If Not objMDB単体エラー.Isエラー Then
                bln処理 = True
            Else
                'エラーの場合
                bln処理 = False
                strメッセージ = "バックアップできませんでした。" & vbCrLf & vbCrLf & objMDB単体エラー.strメッセージ

                'ログ準備
                strログ = ""
                strログ = strログ & vbCrLf
                strログ = strログ & objMDB単体エラー.strメッセージ & vbCrLf
                strログ = strログ & "エラー内容：" & objMDB単体エラー.objException.ToString & vbCrLf
                strログ = strログ & "エラーSQL：" & objMDB単体エラー.strエラーSql & vbCrLf
                'ログ
                mobjログ.単純ログ出力(strログ)
            End If
        End If

        '--------------------------------------------
        'S→ｍデータ取り込みループ
        '--------------------------------------------
        If bln処理 Then

            ' One progress step per table in the list, matching the single increment in each
            ' StoM_共通 call.
            Me.pgb処理中.Maximum = obj取り込みテーブル.Length
            Me.pgb処理中.Value = 0

            'ログ設定
            strログ文字列 = ""
            For i = 0 To obj取り込みテーブル.Length - 1

                '単位：テーブル単位でS→ｍ取り込み
                tbl = obj取り込みテーブル(i)
                If tbl.StartsWith("●") Then
                    tbl = tbl.Substring(1)

                    '開始ログ
                    strログ文字列 = vbTab & "開始：" & vbTab & Now.ToLongTimeString
                    'データ取り込み本体のコール
                    objエラー = StoM_共通(objCMD, tbl, intレコード数)

                    '結果ログ追加
                    strログ文字列 = strログ文字列 & vbTab & "終了：" & vbTab & _
                                    Now.ToLongTimeString
                    strログ文字列 = strログ文字列 & vbTab & tbl

                    strログ文字列 = strログ文字列 & vbTab & "件数：" & vbTab & intレコード数.ToString

                    If Not objエラー.Isエラー Then
                        intOK += 1
                    Else
                        intERR += 1

                        strログ文字列 = strログ文字列 & vbCrLf
                        strログ文字列 = strログ文字列 & objエラー.strメッセージ & vbCrLf
                        strログ文字列 = strログ文字列 & "エラー内容：" & objエラー.objException.ToString & vbCrLf
                        strログ文字列 = strログ文字列 & "エラーSQL：" & objエラー.strエラーSql & vbCrLf
                    End If
                    'ログ
                    mobjログ.単純ログ出力(strログ文字列)
                End If
            Next i

            '件数ログ準備
            strログ文字列 = vbCrLf & "バックアップ正常テーブル数：" & intOK.ToString
            strログ文字列 = strログ文字列 & vbCrLf & "バックアップ異常テーブル数：" & intERR.ToString
            mobjログ.単純ログ出力(strログ文字列)

            '判定
            If intOK = 0 Then
                '全テーブルエラー
                bln処理 = False
                strメッセージ = "バックアップできませんでした。"
            Else
                'テーブル単位エラーの場合がある
                bln処理 = True
                If intERR <> 0 Then
                    '一部テーブル単位エラーあり
                    strメッセージ = "一部のテーブルのバックアップができませんでした。"
                Else
                    '全OK
                    strメッセージ = "全テーブルをバックアップしました。"
                End If
            End If

        End If

        'ログ
        mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & " ＭＤＢ　Ｃｌｏｓｅ" & vbCrLf
        'オープンで指定されたファイルを閉じる
        objクラスMDB.CloseConnection()
        'MDBクラスオブジェクト破棄
        objクラスMDB.Dispose()
        objクラスMDB = Nothing

        Return bln処理

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : インデックス削除
    ''' -----------------------------------------------------------------------------
    ''' <param name="objCMD">(I)A_データベースオブジェクト(OleDbアクセス用)</param>
    ''' <param name="strテーブル名">(I)テーブル名</param>
    ''' -----------------------------------------------------------------------------
    ''' <returns>
    ''' stエラー情報
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Private Function Index削除(ByRef objCMD As System.Data.OleDb.OleDbCommand, ByRef strテーブル名() As String) As stエラー情報

        'カウント
        Dim i先 As Integer
        Dim int件数処理 As Integer      'レコード数

        'エラー
        Dim objエラー As New stエラー情報  'エラー
        Dim strSQL As New StringBuilder         'SQL文
        Dim strIndex名 As String
        Dim str対象テーブル名 As String

        Dim ryouIndex As Data.DataRow() = Nothing
        Dim rsteiIndex As System.Data.DataTable
        Dim strテーブル名処理中 As String

        'テーブル名
        str対象テーブル名 = ""
        'Index
        strIndex名 = ""

        Try
            'Indexのスキーマ取得
            rsteiIndex = objCMD.Connection.GetOleDbSchemaTable(Data.OleDb.OleDbSchemaGuid.Indexes, New Object() {})

            ' Sorting by table and index name places the rows of one index next to each other,
            ' since the schema has one row per indexed column.
            ryouIndex = rsteiIndex.Select("", "TABLE_NAME DESC,INDEX_NAME DESC")

            strテーブル名処理中 = ""

            For i先 = 0 To ryouIndex.Length - 1

                str対象テーブル名 = ryouIndex(i先)("TABLE_NAME").ToString.ToUpper
                ' The upper-cased table name must match an entry of the array exactly for its
                ' indexes to be dropped.
                If Array.IndexOf(strテーブル名, str対象テーブル名) >= 0 Then

                    strIndex名 = ryouIndex(i先)("INDEX_NAME").ToString

                    ' A table-plus-index key remembers the last index dropped. A three-column
                    ' index therefore has three schema rows, but only the first issues DROP INDEX.
                    If strテーブル名処理中 <> str対象テーブル名 & strIndex名 Then
                        'インデックス削除SQL作成
                        strSQL.Length = 0
                        strSQL.Append("DROP INDEX " & strIndex名 & " ON " & str対象テーブル名)
                        'SQL保持
                        objCMD.CommandText = strSQL.ToString
                        'インデックス削除実行
                        int件数処理 = objCMD.ExecuteNonQuery()
                    End If
                    strテーブル名処理中 = str対象テーブル名 & strIndex名

                End If

            Next i先
        Catch ex As Exception
            'ERROR報告
            objエラー.Isエラー = True
            ' The first failing statement ends the loop. The message names the table being
            ' processed, and strエラーSql holds the last SQL built.
            objエラー.strメッセージ = str対象テーブル名 & "テーブルのインデックス削除でエラーが発生しました。"
            objエラー.objException = ex
            objエラー.strエラーSql = strSQL.ToString

        End Try

        Return objエラー

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : Ｓ→Ｍコピーする関数(共通)
    ''' -----------------------------------------------------------------------------
    ''' <param name="objCMD">(I)A_データベースオブジェクト(OleDbアクセス用)</param>
    ''' <param name="strテーブル名">(I)テーブル名</param>
    ''' <param name="intバックアップ件数">(O)バックアップ件数</param>
    ''' -----------------------------------------------------------------------------
    ''' <returns>
    ''' stエラー情報
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Private Function StoM_共通(ByRef objCMD As System.Data.OleDb.OleDbCommand, ByVal strテーブル名 As String, ByRef intバックアップ件数 As Integer) As stエラー情報

        'エラー
        Dim objエラー As New stエラー情報  'エラー
        Dim strMessage As String = ""       'メッセージ
        Dim strSQL As New StringBuilder         'SQL文
        Dim strログ文字列 As String        '結果表示用

        intバックアップ件数 = 0
        'バックアップテーブルの状態を表示する
        Me.状態表示("バックアップ中　" & strテーブル名, True)

        strSQL.Length = 0
        ' Builds an INSERT … SELECT * that reads the same-named table from the source given in
        ' brackets. For 選挙情報 it reads [<サーバー接続文字列>].[選挙情報], so the template table needs matching
        ' columns.
        strSQL.Append("INSERT INTO " & strテーブル名)
        strSQL.Append(" SELECT * FROM")
        strSQL.Append("[")
        strSQL.Append(mobj共通.サーバー接続文字列)
        strSQL.Append("].[" & strテーブル名 & "]")
        'ログ
        mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & strテーブル名 & " 開始" & vbCrLf

        'データバックアップＳＱＬを実行

        Try
            objCMD.CommandText = strSQL.ToString
            'バックアップスタート
            strMessage = strテーブル名 & "データのバックアップ"
            ' ExecuteNonQuery returns the inserted row count, which is returned as the backup
            ' count.
            intバックアップ件数 = objCMD.ExecuteNonQuery()

        Catch ex As Exception
            'ERROR報告
            objエラー.Isエラー = True
            ' strMessage is set just before execution, so the error text names the table whose
            ' copy failed.
            objエラー.strメッセージ = strMessage & "でエラーが発生しました。"
            objエラー.objException = ex
            objエラー.strエラーSql = strSQL.ToString
        End Try

        ' Each table gets a ○ (success) or × (failure) line in the on-screen result list and in
        ' the timing text.
        strログ文字列 = IIf(objエラー.Isエラー, "×", "○").ToString
        Me.lst処理結果.Items.Add(strログ文字列 & " " & strテーブル名)

        'ログ
        mstr処理時間 = mstr処理時間 & Now.ToLongTimeString & vbTab & strログ文字列 & vbCrLf

        Return objエラー

    End Function

    ''' ------------------------------------------------------------------------
    ''' 処理概要       : 拡張子".mdb"を選択された場合の表示制御
    ''' ------------------------------------------------------------------------
    ''' <param name="sender">(I)イベント発生オブジェクト</param>
    ''' <param name="e">(I)イベント発生情報</param>
    ''' ------------------------------------------------------------------------
    Private Sub optMDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMDB.Click

        拡張子変更(".zip", ".mdb")

    End Sub

    ''' ------------------------------------------------------------------------
    ''' 処理概要       : 拡張子".zip"を選択された場合の表示制御
    ''' ------------------------------------------------------------------------
    ''' <param name="sender">(I)イベント発生オブジェクト</param>
    ''' <param name="e">(I)イベント発生情報</param>
    ''' ------------------------------------------------------------------------
    Private Sub optZip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optZip.Click

        拡張子変更(".mdb", ".zip")

    End Sub

    ''' ------------------------------------------------------------------------
    ''' 処理概要       : 拡張子変更
    ''' 補足説明       : 選択された内容にて拡張子を変更する
    ''' ------------------------------------------------------------------------
    ''' <param name="str変更前">(I)変更前の拡張子</param>
    ''' <param name="str変更後">(I)変更後の拡張子</param>
    ''' ------------------------------------------------------------------------
    Private Sub 拡張子変更(ByVal str変更前 As String, ByVal str変更後 As String)

        Dim strファイル名 As String

        ' Only a name that ends in the old extension, in any case, is changed. For example,
        ' "Main.MDB" becomes "Main.zip" when Zip is clicked, while a name without that ending is
        ' left as is.
        strファイル名 = txtファイル.Text
        '拡張子チェック
        If (Microsoft.VisualBasic.Right(strファイル名, 4).ToLower() = str変更前) Then
            '変更前の拡張子が見付かった場合は変更後の拡張子に変更
            txtファイル.Text = strファイル名.Substring(0, strファイル名.Length - 4) & str変更後
        End If

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' 処理概要       : インデックス付加
    ''' -----------------------------------------------------------------------------
    ''' <param name="objCMD">(I)A_データベースオブジェクト(OleDbアクセス用)</param>
    ''' <param name="strテーブル名">(I)テーブル名</param>
    ''' -----------------------------------------------------------------------------
    ''' <returns>
    ''' stエラー情報
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Private Function Index付加(ByRef objCMD As System.Data.OleDb.OleDbCommand, ByRef strテーブル名() As String) As stエラー情報

        'カウント
        Dim i先 As Integer
        Dim int件数処理 As Integer      'レコード数

        'エラー
        Dim objエラー As New stエラー情報  'エラー
        Dim strSQL As New StringBuilder         'SQL文
        Dim strIndex名 As String
        Dim strIndex付加 As String  'Indexの付加でキーの指定に使用する
        Dim str対象テーブル名 As String

        Dim ryouIndex As Data.DataRow() = Nothing
        Dim rsteiIndex As System.Data.DataTable
        Dim strテーブル名処理中 As String

        'テーブル名
        str対象テーブル名 = ""
        'キー項目
        strIndex付加 = ""
        'Index
        strIndex名 = ""

        Try
            'Indexのスキーマ取得
            rsteiIndex = objCMD.Connection.GetOleDbSchemaTable(Data.OleDb.OleDbSchemaGuid.Indexes, New Object() {})

            ryouIndex = rsteiIndex.Select("", "TABLE_NAME DESC,INDEX_NAME DESC")

            strテーブル名処理中 = ""

            For i先 = 0 To ryouIndex.Length - 1

                str対象テーブル名 = ryouIndex(i先)("TABLE_NAME").ToString.ToUpper
                If Array.IndexOf(strテーブル名, str対象テーブル名) >= 0 Then

                    strSQL.Length = 0

                    ' Maps each table name to the column list of its primary key; 汎用マスタ gets an
                    ' empty list.
                    Select Case str対象テーブル名
                        Case "選挙人台帳", "選挙人台帳付帯情報", "入場券返送情報"
                            strIndex付加 = "個人番号, 名簿区分, 執行日"
                        Case "選挙人異動情報"
                            strIndex付加 = "個人番号, 名簿区分, 執行日, 異動事由種別, 異動事由コード"
                        Case "選挙情報", "KEN_ADD", "ユーザー情報"
                            strIndex付加 = "ID"
                        Case "投票者数情報"
                            strIndex付加 = "種別, 選挙ID, 選挙区コード, 投票場所, 投票日, 性別"
                        Case "投票録情報"
                            strIndex付加 = "選挙ID, 投票日, 投票場所"
                        Case "投票立会人情報"
                            strIndex付加 = "選挙ID, 投票日, 投票場所, 選任種別, 立会人ID"
                        Case "投票録集計情報"
                            strIndex付加 = "選挙ID, 投票日, 投票場所, 項目ID"
                        Case "投票録投票者情報"
                            strIndex付加 = "選挙ID, 投票日, 投票場所, 項目ID, 投票者ID"
                        Case "投票情報"
                            strIndex付加 = "個人番号, 名簿区分, 執行日, 選挙ID, 処理ID"
                        Case "グループ情報"
                            strIndex付加 = "グループ"
                        Case "汎用マスタ"
                            strIndex付加 = ""
                        Case "ホスト取込設定情報", "ホスト取込項目情報", "ホスト転送設定情報"
                            strIndex付加 = "レイアウト番号, 項目コード"
                        Case "ホスト転送項目情報"
                            strIndex付加 = "レイアウト番号, 項目コード, 変換区分"
                        Case "外字変換マスタ"
                            strIndex付加 = "外字ID"
                        Case "メッセージマスタ"
                            strIndex付加 = "ID, 画面種別"
                        Case "KEN_ADD2"
                            strIndex付加 = "h1"
                        Case "SENCOM", "ホスト連携情報"
                            strIndex付加 = "c_id, c_key, c_skey"
                        Case "投票区情報"
                            strIndex付加 = "投票区コード"
                        Case "開票区情報"
                            strIndex付加 = "開票区コード"
                        Case "選挙区情報"
                            strIndex付加 = "選挙区コード"
                        Case "受付場所情報"
                            strIndex付加 = "受付場所コード"
                        Case "選挙区内開票区情報"
                            strIndex付加 = "選挙区コード, 開票区コード"
                        Case "受付可能開票区情報"
                            strIndex付加 = "受付場所コード, 開票区コード"
                    End Select

                    'インデックス付加SQL作成
                    strSQL.Append("ALTER TABLE " & str対象テーブル名 & " ADD PRIMARY KEY(" & strIndex付加 & ")")

                    'SQL保持
                    objCMD.CommandText = strSQL.ToString
                    'インデックス付加実行
                    int件数処理 = objCMD.ExecuteNonQuery()

                End If

            Next i先
        Catch ex As Exception
            'ERROR報告
            objエラー.Isエラー = True
            ' The first failing statement stops the loop, and the table name and SQL at that point
            ' are recorded.
            objエラー.strメッセージ = str対象テーブル名 & "テーブルのインデックス付加でエラーが発生しました。"
            objエラー.objException = ex
            objエラー.strエラーSql = strSQL.ToString

        End Try

        Return objエラー

    End Function

    ''' -----------------------------------------------------------------------------
    ''' クラス名       : stエラー情報
    ''' 処理概要       : エラー情報及び、エラーメッセージ保持
    ''' -----------------------------------------------------------------------------
    Private Structure stエラー情報
        'Isエラー       エラー有の場合はT 無の場合はF
        Dim Isエラー As Boolean
        'strメッセージ  エラーメッセージ格納
        Dim strメッセージ As String
        'objException   例外メッセージ格納
        Dim objException As Exception
        'strエラーSql   エラーの発生したSql格納
        Dim strエラーSql As String

    End Structure

End Class
