''' <summary>
''' ファイルダイアログ制御クラスです。
''' </summary>
''' <remarks>
''' ファイル選択ダイアログ、ファイル保存ダイアログ、フォルダ選択子ダイアログを表示して、
''' 対象ファイル名、フォルダ名を取得するクラスです。
''' </remarks>
Public Class Cファイルダイアログ

#Region "メンバー変数宣言－－－－－－－－－－－－－－－－－－－－－－－－－－－"

    ''' <summary>
    ''' Only ファイル保存 writes the exception message here. ファイル選択 and フォルダ選択 have no Catch, so their
    ''' exceptions reach the caller and this field keeps whatever value it had before.
    ''' </summary>
    Friend strエラー情報 As String = ""        'エラー情報
    ''' <summary>
    ''' Shared by all three dialogs. When empty, each method uses its own default text; フォルダ選択 shows
    ''' it as the Description rather than as a window title.
    ''' </summary>
    Friend ダイアログタイトル As String = ""   'ダイアログタイトル
    ''' <summary>
    ''' Pipe-separated pairs of description|pattern, in the same form as the constants below. When
    ''' empty, ファイル保存 and ファイル選択 each fall back to their own built-in filter.
    ''' </summary>
    Friend フィルター As String = ""           '拡張子別フィルター
    ''' <summary>
    ''' Read only when フィルター is non-empty and passed straight to FilterIndex, which counts pairs
    ''' from 1. For example, 2 selects the second description|pattern pair.
    ''' </summary>
    Friend フィルターデフォルトNo As Integer = 0 '拡張子フィルターデフォルト No

#End Region
#Region "拡張子フィルター"
    ''' <summary>
    ''' These constants are ready-made values to assign to フィルター. Each one ends with an all-files
    ''' pair, so that pair's index equals the number of pairs.
    ''' </summary>
    Friend Const フィルター_all As String = "すべてのファイル(*.*)|*.*"

    Friend Const フィルター_txt As String = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
    Friend Const フィルター_dat_csv As String = "ＤＡＴファイル(*.dat)|*.dat|ＣＳＶファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
    ''' <summary>
    ''' This filter has four pairs, so フィルターデフォルトNo = 4 preselects all files and 1 preselects the
    ''' .dat files.
    ''' </summary>
    Friend Const フィルター_dat_csv_txt As String = "ＤＡＴファイル(*.dat)|*.dat|ＣＳＶファイル(*.csv)|*.csv|テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
    Friend Const フィルター_txt_csv As String = "テキストファイル(*.txt)|*.txt|ＣＳＶファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"

#End Region
#Region "コンストラクタ－－－－－－－－－－－－－－－－－－－－－－－－－－－－－"
    ''' <summary>
    ''' ファイルダイアログ制御クラスの新しいインスタンスを生成します。
    ''' </summary>
    ''' <remarks>
    ''' ファイルダイアログ制御クラスの新しいインスタンスを生成します。
    ''' </remarks>
    Public Sub New()

    End Sub
#End Region
#Region "スタートアップ－－－－－－－－－－－－－－－－－－－－－－－－－－－－－"
    ''' <summary>
    ''' ファイル保存ダイアログを表示して、出力対象ファイルを選択します。
    ''' </summary>
    ''' <param name="str保存先フォルダー">既定となるフォルダーを指定します。</param>
    ''' <param name="str保存ファイル名">どの名前のファイルを保存するか指定します。</param>
    ''' <returns>True:ファイルを選択した False:選択しなかった。</returns>
    ''' <remarks></remarks>
    Friend Function ファイル保存(ByVal str保存先フォルダー As String, _
                                  ByRef str保存ファイル名 As String) As Boolean

        ファイル保存 = False

        ' The dialog is disposed in Finally, so it is released even when a setting or ShowDialog
        ' throws.
        Dim dlgSave As New SaveFileDialog
        Try
            With dlgSave

                'ダイアログのタイトル設定
                If ダイアログタイトル = "" Then
                    .Title = "ファイル出力先の選択"
                Else
                    .Title = ダイアログタイトル
                End If

                'フィルターの指定
                If フィルター = "" Then
                    .Filter = フィルター_txt
                    ' The fallback filter フィルター_txt has two pairs, so index 1 is the .txt pair.
                    .FilterIndex = 1    '=テキストファイル(*.txt)
                Else
                    .Filter = フィルター
                    .FilterIndex = フィルターデフォルトNo
                End If

                '初期表示時に表示する ファイル名
                .FileName = str保存ファイル名

                '初期表示時に表示するフォルダ
                If str保存先フォルダー.Length <> 0 Then
                    .InitialDirectory = str保存先フォルダー
                Else
                    ' An empty folder argument starts the dialog in the user's Documents folder.
                    .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If

                ' The process current directory is put back after the dialog closes, so browsing
                ' in the dialog does not change the base for later relative paths.
                .RestoreDirectory = True

                ' The ByRef file name is overwritten only on OK. On cancel, the caller's value
                ' stays as it was passed in.
                If .ShowDialog() = DialogResult.OK Then
                    str保存ファイル名 = .FileName
                    ファイル保存 = True
                End If

            End With
        Catch ex As Exception
            'エラー処理
            strエラー情報 = ex.Message
        Finally
            dlgSave.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' ファイル選択ダイアログを表示して、使用するファイルを選択します。
    ''' </summary>
    ''' <param name="str指定フォルダー">ダイアログ上に初期表示されるフォルダを指定します</param>
    ''' <param name="str指定ファイル名">ダイアログ上に初期表示されるファイル名を指定します</param>
    ''' <returns>True:ファイルを選択した False:選択しなかった。</returns>
    ''' <remarks></remarks>
    Friend Function ファイル選択(ByVal str指定フォルダー As String, _
                                 ByRef str指定ファイル名 As String) As Boolean
        ファイル選択 = False

        'ファイル選択ダイアログの設定-------------------------------
        Dim dlg As New OpenFileDialog

        '初期表示時に表示するファイル
        With dlg
            '名前
            .FileName = str指定ファイル名
            'ディレクトリ
            If str指定フォルダー.Length <> 0 Then
                .InitialDirectory = str指定フォルダー
            Else
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If
            'フィルター
            If フィルター = "" Then
                ' The text matches フィルター_dat_csv, which has three pairs, so index 3 preselects all
                ' files instead of .dat.
                .Filter = "ＤＡＴファイル(*.dat)|*.dat|ＣＳＶファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
                .FilterIndex = 3 'すべてのファイル(*.*)"
            Else
                .Filter = フィルター
                .FilterIndex = フィルターデフォルトNo
            End If

            'ダイアログのタイトル設定
            If ダイアログタイトル = "" Then
                .Title = "使用するファイルを選択してください"
            Else
                .Title = ダイアログタイトル
            End If
            'ダイアログを閉じる前に現在のフォルダを記憶する
            .RestoreDirectory = True
            'ファイルが存在しない場合に、警告を表示する
            .CheckFileExists = True
            'パスが存在しない場合に、警告メッセージを表示する
            .CheckPathExists = True

            ' As in ファイル保存, the ByRef name changes only when the user confirms. CheckFileExists
            ' makes the dialog itself refuse names that do not exist.
            If .ShowDialog() = DialogResult.OK Then
                str指定ファイル名 = .FileName
                ファイル選択 = True
            End If
        End With

        'ファイル選択ダイアログ破棄
        dlg.Dispose()

    End Function

    ''' <summary>
    ''' フォルダ選択ダイアログを表示して、フォルダを選択します。
    ''' </summary>
    ''' <param name="strパス">どのフォルダを選択するか指定します。</param>
    ''' <returns>True:フォルダを選択した False:選択しなかった。</returns>
    ''' <remarks></remarks>
    Friend Function フォルダ選択(ByRef strパス As String) As Boolean

        フォルダ選択 = False

        'ダイアログの設定-------------------------------------------------------
        'ダイアログオブジェクト生成
        Dim folderDlg As New System.Windows.Forms.FolderBrowserDialog

        With folderDlg
            'ダイアログのタイトル設定
            If ダイアログタイトル = "" Then
                .Description = "フォルダを選択してください"
            Else
                .Description = ダイアログタイトル
            End If

            'ルートフォルダの指定（デスクトップ）
            .RootFolder = System.Environment.SpecialFolder.Desktop

            '既定の選択フォルダの設定
            '未設定ならマイドキュメント
            If strパス = "" Then
                ' An empty path preselects the Documents folder. Because RootFolder is the
                ' desktop, the tree is browsed from the desktop down.
                .SelectedPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Else
                .SelectedPath = strパス
            End If

            '[新しいフォルダ]ボタンを表示
            .ShowNewFolderButton = True

            '実際にダイアログを表示する-----------------------------------------
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The ByRef path is replaced only on OK. A cancel leaves the caller's starting
                ' path untouched.
                strパス = .SelectedPath
                フォルダ選択 = True
            End If

        End With

        'フォルダ選択ダイアログ破棄
        folderDlg.Dispose()

    End Function
#End Region

End Class
