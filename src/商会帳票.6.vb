' Partial form class that holds a report screen's control fields and two event handlers: one
' switches a group of twenty checkboxes between all cleared and all checked, and one clean-up call
' runs when the form closes. The toggle reads and writes the shared field chk_sw, so each press of
' the image flips the direction used by the next press. The class inherits 帳票_Basis, and only the
' Windows Forms behaviour used here is relied on.
Option Strict Off
Option Explicit On
Partial Public Class 商会帳票
    Inherits 帳票_Basis

#Region "Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Control fields are declared WithEvents so that handler methods can attach to them with a
    ''' Handles clause, as _Image2_0 and the form itself do below.
    ''' </summary>
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _i_day_1 As ControlBasisTextboxDate
    Public WithEvents _i_day_0 As ControlBasisTextboxDate
    Public WithEvents _opt_day_2 As System.Windows.Forms.RadioButton
    Public WithEvents _opt_day_1 As System.Windows.Forms.RadioButton
    Public WithEvents _opt_day_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Image1_1 As System.Windows.Forms.PictureBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Image2_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Frame3_1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The twenty _chkTaisho_ boxes, suffixes 0 through 19, are the set the image handler toggles.
    ''' They are declared out of numeric order, but the handler names each one directly, so
    ''' declaration order has no effect on the toggle.
    ''' </summary>
    Public WithEvents _chkTaisho_11 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_10 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_9 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_6 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_5 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_7 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_8 As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Public WithEvents _chkTaisho_19 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_18 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_17 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_16 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_15 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_14 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_13 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTaisho_12 As System.Windows.Forms.CheckBox
    Public WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' chk_Yuko is not one of the _chkTaisho_ boxes, so the image toggle never changes it.
    ''' </summary>
    Public WithEvents chk_Yuko As System.Windows.Forms.CheckBox
    Public WithEvents RadioButton5 As System.Windows.Forms.RadioButton
#End Region

    ''' <summary>
    ''' The name ends in Click, but the Handles clause binds MouseDown, so the toggle fires when any
    ''' mouse button is pressed, before it is released. Results depend on chk_sw. For example, with
    ''' chk_sw at 0, the first press clears every eligible box and sets chk_sw to 1. The second
    ''' press takes the Else branch, checks them all and sets chk_sw back to 0. The switch tracks
    ''' presses, not the boxes' actual state, so boxes the user changed by hand are simply
    ''' overwritten.
    ''' </summary>
    Private Sub _Image2_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Image2_0.MouseDown

        ' Only exactly 0 selects the clearing branch. Any other value in chk_sw, not just 1, falls
        ' through to the checking branch.
        If chk_sw = 0 Then
            ' A box changes only when it is both Enabled and Visible, so disabled or hidden boxes
            ' keep whatever state they had. After a toggle they can differ from the rest. The And
            ' operator does not short-circuit, so both properties are read on every line. Each box
            ' whose state actually changes raises its CheckState and Checked change events during
            ' this loop.
            If _chkTaisho_0.Enabled = True And _chkTaisho_0.Visible = True Then _chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_1.Enabled = True And _chkTaisho_1.Visible = True Then _chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_2.Enabled = True And _chkTaisho_2.Visible = True Then _chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_3.Enabled = True And _chkTaisho_3.Visible = True Then _chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_4.Enabled = True And _chkTaisho_4.Visible = True Then _chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_5.Enabled = True And _chkTaisho_5.Visible = True Then _chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_6.Enabled = True And _chkTaisho_6.Visible = True Then _chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_7.Enabled = True And _chkTaisho_7.Visible = True Then _chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_8.Enabled = True And _chkTaisho_8.Visible = True Then _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_9.Enabled = True And _chkTaisho_9.Visible = True Then _chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_10.Enabled = True And _chkTaisho_10.Visible = True Then _chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_11.Enabled = True And _chkTaisho_11.Visible = True Then _chkTaisho_11.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_12.Enabled = True And _chkTaisho_12.Visible = True Then _chkTaisho_12.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_13.Enabled = True And _chkTaisho_13.Visible = True Then _chkTaisho_13.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_14.Enabled = True And _chkTaisho_14.Visible = True Then _chkTaisho_14.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_15.Enabled = True And _chkTaisho_15.Visible = True Then _chkTaisho_15.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_16.Enabled = True And _chkTaisho_16.Visible = True Then _chkTaisho_16.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_17.Enabled = True And _chkTaisho_17.Visible = True Then _chkTaisho_17.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_18.Enabled = True And _chkTaisho_18.Visible = True Then _chkTaisho_18.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_19.Enabled = True And _chkTaisho_19.Visible = True Then _chkTaisho_19.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' chk_sw is updated only after all twenty boxes are set, so any change handlers raised
            ' above still see the value from before this press.
            chk_sw = 1
        Else
            ' The checking branch mirrors the clearing branch box for box, applying the same
            ' Enabled and Visible test. Any box added to one branch needs a matching line in the
            ' other, or it would only ever move one way.
            If _chkTaisho_0.Enabled = True And _chkTaisho_0.Visible = True Then _chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_1.Enabled = True And _chkTaisho_1.Visible = True Then _chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_2.Enabled = True And _chkTaisho_2.Visible = True Then _chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_3.Enabled = True And _chkTaisho_3.Visible = True Then _chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_4.Enabled = True And _chkTaisho_4.Visible = True Then _chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_5.Enabled = True And _chkTaisho_5.Visible = True Then _chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_6.Enabled = True And _chkTaisho_6.Visible = True Then _chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_7.Enabled = True And _chkTaisho_7.Visible = True Then _chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_8.Enabled = True And _chkTaisho_8.Visible = True Then _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_9.Enabled = True And _chkTaisho_9.Visible = True Then _chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_10.Enabled = True And _chkTaisho_10.Visible = True Then _chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_11.Enabled = True And _chkTaisho_11.Visible = True Then _chkTaisho_11.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_12.Enabled = True And _chkTaisho_12.Visible = True Then _chkTaisho_12.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_13.Enabled = True And _chkTaisho_13.Visible = True Then _chkTaisho_13.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_14.Enabled = True And _chkTaisho_14.Visible = True Then _chkTaisho_14.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_15.Enabled = True And _chkTaisho_15.Visible = True Then _chkTaisho_15.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_16.Enabled = True And _chkTaisho_16.Visible = True Then _chkTaisho_16.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_17.Enabled = True And _chkTaisho_17.Visible = True Then _chkTaisho_17.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_18.Enabled = True And _chkTaisho_18.Visible = True Then _chkTaisho_18.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_19.Enabled = True And _chkTaisho_19.Visible = True Then _chkTaisho_19.CheckState = System.Windows.Forms.CheckState.Checked
            ' Resetting to 0 makes the next press clear the boxes again. Nothing else shown here
            ' writes chk_sw, so the form's opening value decides which direction the first press
            ' takes.
            chk_sw = 0
        End If

    End Sub


    ''' <summary>
    ''' The method name does not match the class name, but Handles Me.FormClosed binds it to this
    ''' form's own FormClosed event. It therefore runs once the form has already closed, not during
    ''' FormClosing, so it cannot cancel the close.
    ''' </summary>
    Private Sub 署名簿帳票_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' DisposeErrorBox is called with no arguments after closing, so whatever it releases is no
        ' longer needed by this form's controls at that point.
        Call DisposeErrorBox()
    End Sub
End Class
