'************************************************************************************************
'　処理内容 ：サーバー管理系画面（初期化、バックアップ、リストア）の基底フォーム。
'************************************************************************************************
Public Class サーバー管理_Basis
    Inherits FormBasisContents

    ''' <summary>
    ''' Shown を発生させた場合、True
    ''' </summary>
    Private mShownRaised As Boolean = False

    ''' <summary>
    ''' Shown は最初に表示した時だけ発生させます。
    ''' 初期化はパスワード確認の間 Visible を False にし、戻した後も Shown が続かない前提のため
    ''' （Mono は表示に戻すたびに Shown を発生させます）。
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        If mShownRaised Then Return
        mShownRaised = True
        MyBase.OnShown(e)
    End Sub

End Class
