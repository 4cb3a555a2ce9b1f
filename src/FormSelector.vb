''' <summary>
''' 画面から別の画面を開く窓口
''' </summary>
''' <remarks>
''' このプログラムにない画面(当日・期日前の投票所受付、宣誓書、窓口別の帳票)は開かず、
''' その旨をメッセージボックスで知らせます。
''' </remarks>
Public Class FormSelector

    ''' <summary>
    ''' {0} receives the screen name passed to showNotAvailable.
    ''' </summary>
    Private Const TEXT_NOT_AVAILABLE As String = "「{0}」の画面はこのシステムでは使用できません。"

    ''' <summary>
    ''' 異動者一覧(帳票)を開く
    ''' </summary>
    ''' <param name="strAttribute">選挙人属性(初期選択)</param>
    ''' <param name="datExecuteDay">執行日</param>
    ''' <param name="frmOwner">呼び出し元の画面</param>
    Public Shared Sub Show_06_異動者一覧(ByVal strAttribute As String, ByVal datExecuteDay As Date, ByVal frmOwner As Form)
        ' The report is shown modally, and Using disposes it once ShowDialog returns; nothing is
        ' passed back to the caller.
        Using frm As New _06_異動者一覧()
            ' A Nothing attribute is passed on as an empty string.
            frm.p_Zok = If(strAttribute, String.Empty)
            frm.p_sDayVal = datExecuteDay
            frm.ShowDialog(frmOwner)
        End Using
    End Sub

    ''' <summary>
    ''' 投票状況(帳票)を開く
    ''' </summary>
    ''' <param name="datExecuteDay">執行日</param>
    ''' <param name="frmOwner">呼び出し元の画面</param>
    Public Shared Sub Show_投票状況(ByVal datExecuteDay As Date, ByVal frmOwner As Form)
        Using frm As New 投票状況()
            frm.p_sDayVal = datExecuteDay
            frm.ShowDialog(frmOwner)
        End Using
    End Sub

    ''' <summary>
    ''' 投票所(当日・不在者)の受付画面を開く(この画面はこのシステムにない)
    ''' </summary>
    Public Shared Sub Show_投票所受付(ByVal lngPersonNumber As Long, ByVal strListKind As String, ByVal datExecuteDay As Date, ByVal datAcceptDay As Date, ByVal bolAbsence As Boolean, ByVal bolFromAfterSearch As Boolean)
        ' Every argument is ignored, and the owner of the message is left for showNotAvailable to
        ' choose.
        showNotAvailable(Nothing, "投票所受付")
    End Sub

    ''' <summary>
    ''' 期日前投票の受付画面を開く(この画面はこのシステムにない)
    ''' </summary>
    Public Shared Sub Show_期日前投票受付(ByVal lngPersonNumber As Long, ByVal strListKind As String, ByVal datExecuteDay As Date, ByVal datAcceptDay As Date, ByVal bolFromAfterSearch As Boolean)
        showNotAvailable(Nothing, "期日前投票受付")
    End Sub

    ''' <summary>
    ''' 宣誓書の印刷画面を開く(この画面はこのシステムにない)
    ''' </summary>
    Public Shared Sub Show_36_宣誓書(ByVal strPersonNumber As String, ByVal strListKind As String, ByVal datExecuteDay As Date, ByVal lstInfo As ArrayList, ByVal datCheck As Date, ByVal frmOwner As Form, ByVal strReason As String)
        showNotAvailable(frmOwner, "宣誓書")
    End Sub

    ''' <summary>
    ''' 窓口別の帳票画面を開く(この画面はこのシステムにない)
    ''' </summary>
    Public Shared Sub Show_14_窓口別(ByVal datFrom As Date, ByVal datTo As Date, ByVal intKind As Integer, ByVal datToday As Date, ByVal strAcceptPlaceCode As String, ByVal frmOwner As Form)
        showNotAvailable(frmOwner, "窓口別")
    End Sub

    ''' <summary>
    ''' 画面がないことをメッセージボックスで知らせる
    ''' </summary>
    Private Shared Sub showNotAvailable(ByVal frmOwner As Form, ByVal strName As String)
        ' The owner falls back to the active form; the message is shown through a FormBasis, which
        ' is the owner itself or else BackRef, then LoginRef.
        If frmOwner Is Nothing Then frmOwner = Form.ActiveForm
        Dim frmBasis As FormBasis = TryCast(frmOwner, FormBasis)
        If frmBasis Is Nothing Then frmBasis = AppGlobal.BackRef
        If frmBasis Is Nothing Then frmBasis = AppGlobal.LoginRef
        frmBasis.ShowInformationBox(frmOwner, String.Format(TEXT_NOT_AVAILABLE, strName))
    End Sub

End Class
