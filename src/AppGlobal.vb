''' <summary>
''' Holds application-wide shared state for the program: the TEXT_CRLF constant, a debug flag, and
''' references to the login and menu forms. It also keeps single shared instances of the database,
''' formatter, settings, user, message, election and elector objects, created when the class is
''' first used.
''' </summary>
Public Class AppGlobal

    Public Const TEXT_CRLF As String = "↓"

    Public Shared RunDebug As Boolean = False

    Public Shared LoginRef As Login = Nothing       ' ログインフォーム
    Public Shared BackRef As Background = Nothing   ' メニューフォーム

    Public Shared DB As New Database()                  ' 有権者データベース
    Public Shared Format As New FormatValue()           ' 表示用書式作成

    Public Shared System As New SystemSetting()         ' 現在選択中の選挙名
    Public Shared Terminal As New TerminalSetting()     ' 端末の初期設定情報
    Public Shared User As New UserAccount()             ' ユーザーデータ
    Public Shared Msg As New MessageSetting()           ' メッセージデータ

    Public Shared Election As New ElectionInformation() ' 選挙情報
    Public Shared Elector As New ElectorCount()

End Class
