' Declares part of a report form derived from 帳票_Basis: its buttons, combo boxes and check boxes,
' plus a helper that turns the chk_Yuko check box state and a status value into a yes/no for
' building the record condition.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class _06_異動者一覧
	Inherits 帳票_Basis

#Region "Windows フォーム デザイナで生成されたコード "
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events.
    ''' </summary>
    Friend WithEvents _Command2_0 As ControlBasisButton
    Friend WithEvents _Command2_2 As ControlBasisButton
    Public WithEvents _CmbKu_1 As ControlBasisCombobox
    Public WithEvents _CmbKu_0 As ControlBasisCombobox
    Friend WithEvents Bx_senkyo As ControlBasisCombobox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents chk_jType_0 As System.Windows.Forms.CheckBox
    Public WithEvents chk_jType_1 As System.Windows.Forms.CheckBox
    Public WithEvents chk21 As System.Windows.Forms.CheckBox
    Public WithEvents chk22 As System.Windows.Forms.CheckBox
    Public WithEvents _chk_opt_4 As System.Windows.Forms.CheckBox
    Public WithEvents chk_Yuko As System.Windows.Forms.CheckBox
#End Region 
	
	'2004/05/25 GUI
    Private Function CheckVoteStatus(ByVal pStatus As Integer) As Boolean
        '有効投票のみのときは、登録区分(status)が無効(0)のレコードは対象としない
        '--戻り値をTrueにする場合、レコード条件式に加える--
        Dim RstVoteStatus As Boolean = False
        ' Only CheckState.Checked counts here; Indeterminate is treated like Unchecked.
        If (chk_Yuko.CheckState = System.Windows.Forms.CheckState.Checked) Then
            ' With the box checked, pStatus 0 gives True and pStatus 1 gives False.
            If pStatus = 0 Then
                RstVoteStatus = True
            End If
        Else
            ' With the box not checked, the result is True for every pStatus.
            RstVoteStatus = True
        End If
        Return RstVoteStatus
    End Function

End Class
