' Stand-in for the Windows Script Host network object (COM ProgID "WScript.Network"), which does not
' exist here. Only the member the program calls is given: SetDefaultPrinter, which has no printer
' to switch, so it records the printer name asked for.
Imports System.Runtime.InteropServices

Namespace Global.WScript

    ''' <summary>
    ''' WScript.Network の代わり（既定のプリンタの切り替え）
    ''' </summary>
    <ComVisible(True), ProgId("WScript.Network")>
    Public Class Network

        ''' <summary>
        ''' 最後に既定にするよう求められたプリンタ名（まだ無ければ空）
        ''' </summary>
        Public Shared ReadOnly Property RequestedDefaultPrinter() As String
            Get
                Return mRequestedDefaultPrinter
            End Get
        End Property
        Private Shared mRequestedDefaultPrinter As String = String.Empty

        ''' <summary>
        ''' 既定のプリンタを指定されたプリンタにするよう求めます。
        ''' </summary>
        ''' <param name="Printer">プリンタ名</param>
        Public Sub SetDefaultPrinter(ByVal Printer As String)
            mRequestedDefaultPrinter = Printer
        End Sub

    End Class

End Namespace
