Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Base form for report printing screens. On load it applies the default colours below to its own
''' controls, then derived screens can switch buttons, combo boxes, text boxes and list boxes to the
''' colour theme of the form that owns them. On close it releases its background image and disposes
''' itself.
''' </summary>
Public Class 帳票_Basis
    Inherits FormBasisContents

    ''' <summary>
    ''' Values passed as wOwnerInfo to pick a fixed colour set when the owner is not recognised by
    ''' type or name. 0 means none.
    ''' </summary>
    Private Enum eOWNERINFO As Byte
        ''' <summary>
        ''' Value 1 picks a fixed colour set in the button, combo box and text box methods, each
        ''' with its own colours for that control kind.
        ''' </summary>
        e交付_滞在地投票_送付先登録 = 1
        ''' <summary>
        ''' Value 2 picks a fixed set in the button and text box methods only; SetFocusCmbColor has
        ''' no branch for it, so a combo box passed with 2 and an unmatched owner keeps the colours
        ''' it already had.
        ''' </summary>
        e時間別投票状況表 = 2
    End Enum

    '***********************************************************************************************
    '　初期色設定
    '***********************************************************************************************
    Public TEXT_BACK_COLOR As System.Drawing.Color = Color.White
    ''' <summary>
    ''' The TEXT_* fields are what the Load pass gives combo boxes, text boxes and list boxes. They
    ''' are public fields, and a derived screen's constructor runs after these initialisers, so it
    ''' can replace any of them and the Load pass will use the new values.
    ''' </summary>
    Public TEXT_FORE_COLOR As System.Drawing.Color = Color.Black
    ''' <summary>
    ''' The two TEXT_FORCUS_* colours are applied as BackFocusColor and ForeFocusColor, so they show
    ''' only while the control has focus.
    ''' </summary>
    Public TEXT_FORCUS_BACK_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-3015184)
    Public TEXT_FORCUS_FORE_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-12802947)

    ''' <summary>
    ''' Buttons found by the Load pass get this as BackColor, and BUTTON_FORCUS_BACK_COLOR starts
    ''' out equal to it.
    ''' </summary>
    Public BUTTON_BACK_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-13382503)
    Public BUTTON_FORE_COLOR As System.Drawing.Color = Color.White
    ''' <summary>
    ''' Field initialisers run in declaration order, so this takes BUTTON_BACK_COLOR as it is at
    ''' construction. Color is a structure, so a later change to BUTTON_BACK_COLOR does not carry
    ''' over here.
    ''' </summary>
    Public BUTTON_FORCUS_BACK_COLOR As System.Drawing.Color = BUTTON_BACK_COLOR
    ''' <summary>
    ''' Focus fore colour for buttons whose FocusFont is Nothing or not bold.
    ''' </summary>
    Public BUTTON_FORCUS_FORE_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-16764109)
    ''' <summary>
    ''' Used instead of BUTTON_FORCUS_FORE_COLOR for buttons whose FocusFont is bold.
    ''' SetFocusBtnColor also reads this field from two named owner forms, whatever the button's
    ''' font.
    ''' </summary>
    Public BUTTON_FORCUS_FORE_COLOR_BOLD As System.Drawing.Color = System.Drawing.Color.FromArgb(-65383)

    '***********************************************************************************************
    '　による初期
    '***********************************************************************************************
    Const CLIANT_WIDTH As Integer = 600
    Const CLIANT_HEIGHT As Integer = 600

    Const IMAGE_DIRECTORY As String = "Image"
    Const IMAGE_DIRECTORY_SUB As String = "Menu"
    Const IMAGE_FILE_EXT As String = ".png"

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)
    End Sub

    ''' <summary>
    ''' The base call comes first because it raises FormClosed, so FormClosed handlers still see the
    ''' background image before it is disposed below.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        ' Disposing releases the image's resources. Clearing the property then stops the form from
        ' holding on to a disposed image.
        If Me.BackgroundImage IsNot Nothing Then
            Me.BackgroundImage.Dispose()
            Me.BackgroundImage = Nothing
        End If
        ' Closing also disposes the form. The check skips the call when the form has already been
        ' disposed.
        If Not Me.IsDisposed Then
            ' A form shown with ShowDialog is not disposed by the framework when it closes, so for
            ' such a form this call is what releases it; a disposed form cannot be shown again.
            Dispose()
        End If
    End Sub

    '***********************************************************************************************
    '　コントロールの初期設定
    '***********************************************************************************************
    Protected Overloads Sub SetFocusBtnColor(ByRef cntControl As ControlBasisButton, _
                                             Optional ByRef wOwnerInfo As Byte = 0)

        ' Copies a theme onto one button: ForeColor, BackColor, BackFocus and ForeFocusColor. Only
        ' properties of the button are set and the ByRef parameter is never reassigned, so the
        ' caller's variable still points at the same button. If no branch matches, the button
        ' keeps its colours.
        If cntControl Is Nothing Then
            Exit Sub
        End If

        ' Without an owner there is no theme to copy, so the button keeps the colours set on load.
        If Me.Owner Is Nothing Then
            Exit Sub
        End If

        ' objOwner is set only by the first two branches; the later branches read colours from
        ' their own locals or use fixed values.
        Dim objOwner As FormBasisAccept = Nothing

        ' The branches are tested in order and the first match wins. wOwnerInfo is read only when
        ' the owner matches none of the type and name checks, and never when there is no owner,
        ' because of the exit above.
        If TypeOf Me.Owner Is FormBasisAccept Then

            ' The TypeOf test just above means this cast cannot fail.
            objOwner = CType(Owner, FormBasisAccept)

            cntControl.ForeColor = objOwner.ThemaForeColor
            cntControl.BackColor = objOwner.ThemaColor
            ' BackFocus is set to the same value as BackColor, so the background stays the same on
            ' focus and only the fore colour marks the focused button.
            cntControl.BackFocus = cntControl.BackColor
            ' The owner's ThemaFocusColor becomes only the focused fore colour; unfocused, the
            ' button shows ThemaForeColor on ThemaColor.
            cntControl.ForeFocusColor = objOwner.ThemaFocusColor

        ElseIf TypeOf Me.Owner Is AcceptSelectList Then

            Dim objAcceptSelectList As AcceptSelectList = Nothing
            objAcceptSelectList = CType(Owner, AcceptSelectList)
            ' Colours come from the form that owns the select list, not from the list itself. That
            ' owner must be a FormBasisAccept, or the cast or the colour reads fail.
            objOwner = CType(objAcceptSelectList.Owner, FormBasisAccept)

            cntControl.ForeColor = objOwner.ThemaForeColor
            cntControl.BackColor = objOwner.ThemaColor
            cntControl.BackFocus = cntControl.BackColor
            cntControl.ForeFocusColor = objOwner.ThemaFocusColor

        ElseIf Me.Owner.Name = "ホスト連携_異動データ取込" Then

            Dim frmData As ホスト連携_異動データ取込 = Nothing
            ' The Name test is the only check before this cast, so a form with this Name must also
            ' be a ホスト連携_異動データ取込, or CType throws InvalidCastException. The colours come from that
            ' form's public BUTTON_* fields.
            frmData = CType(Owner, ホスト連携_異動データ取込)

            cntControl.ForeColor = frmData.BUTTON_FORE_COLOR
            cntControl.BackColor = frmData.BUTTON_BACK_COLOR
            cntControl.BackFocus = cntControl.BackColor
            ' The bold focus colour is taken whatever this button's FocusFont is, unlike the Load
            ' pass, which chooses between the bold and normal focus colours by FocusFont.
            cntControl.ForeFocusColor = frmData.BUTTON_FORCUS_FORE_COLOR_BOLD

        ElseIf Me.Owner.Name = "情報修正_二重登録一括" Then

            Dim frmData As 情報修正_二重登録一括 = Nothing
            ' As in the branch above, a form with this Name must also be a 情報修正_二重登録一括 for the
            ' cast to work.
            frmData = CType(Owner, 情報修正_二重登録一括)

            cntControl.ForeColor = frmData.BUTTON_FORE_COLOR
            cntControl.BackColor = frmData.BUTTON_BACK_COLOR
            cntControl.BackFocus = cntControl.BackColor
            cntControl.ForeFocusColor = frmData.BUTTON_FORCUS_FORE_COLOR_BOLD

        ElseIf Me.Owner.Name = "Background" And Me.Name = "_22_時間別投票状況" Then

            Dim frmData As Background = Nothing

            ' The colours are fixed, and nothing is read from the owner. The four values match the
            ' wOwnerInfo = 2 branch below. With owner "Background", this form named "_22_時間別投票状況"
            ' and wOwnerInfo 2, this branch wins because it is tested first, and the button looks
            ' the same either way.
            cntControl.ForeColor = Color.White
            cntControl.BackColor = Color.FromArgb(-26368)
            ' BackFocus equals BackColor here too, so only the fore colour changes on focus.
            cntControl.BackFocus = Color.FromArgb(-26368)
            cntControl.ForeFocusColor = Color.FromArgb(-16728320)

        ElseIf TypeOf Me.Owner Is 投票用紙交付数 Then

            Dim objData As 投票用紙交付数 = Nothing

            ' This owner is matched by type here, while the combo box and text box methods match
            ' it by Name, so a form of this type with a different Name is handled here but not
            ' there.
            objData = CType(Owner, 投票用紙交付数)
            ' The owner's THEMABTN* members give the button theme, with THEMABTNCOLOR used for
            ' both the normal and the focused background.
            cntControl.ForeColor = objData.THEMABTNFORECOLOR
            cntControl.BackColor = objData.THEMABTNCOLOR
            cntControl.BackFocus = objData.THEMABTNCOLOR
            cntControl.ForeFocusColor = objData.THEMABTNFOCUSCOLOR

        ElseIf wOwnerInfo = eOWNERINFO.e交付_滞在地投票_送付先登録 Then

            cntControl.ForeColor = Color.White
            ' FromArgb(alpha, red, green, blue) with alpha 255 gives a fully opaque colour;
            ' BackFocus gets the same value, so again only the fore colour marks focus.
            cntControl.BackColor = Color.FromArgb((CType(255, Byte)), (CType(248, Byte)), (CType(78, Byte)), (CType(107, Byte)))
            cntControl.BackFocus = Color.FromArgb((CType(255, Byte)), (CType(248, Byte)), (CType(78, Byte)), (CType(107, Byte)))
            cntControl.ForeFocusColor = Color.Indigo

        ElseIf wOwnerInfo = eOWNERINFO.e時間別投票状況表 Then

            ' Same four values as the Background branch above.
            cntControl.ForeColor = Color.White
            cntControl.BackColor = Color.FromArgb(-26368)
            cntControl.BackFocus = Color.FromArgb(-26368)
            cntControl.ForeFocusColor = Color.FromArgb(-16728320)

        End If

    End Sub


    '***********************************************************************************************
    '　コントロールの初期設定
    '***********************************************************************************************
    Protected Overloads Sub SetFocusCmbColor(ByRef cntControl As System.Windows.Forms.ComboBox, _
                                             Optional ByRef wOwnerInfo As Byte = 0)

        ' Sets only BackFocusColor and ForeFocusColor on a combo box, so the unfocused colours
        ' from the Load pass stay. Here the owner is checked before the control, the reverse of
        ' the button method, but either missing value leaves the combo box unchanged.
        If Me.Owner Is Nothing Then
            Exit Sub
        End If

        If cntControl Is Nothing Then
            Exit Sub
        End If

        ' Only ControlBasisCombobox has focus colours. A plain ComboBox is left as it is.
        If Not TypeOf cntControl Is ControlBasisCombobox Then
            Exit Sub
        End If

        ' As in the button method, only the first two branches set objOwner.
        Dim objOwner As FormBasisAccept = Nothing

        If TypeOf Me.Owner Is FormBasisAccept Then

            ' The TypeOf test at the start of the method means this cast cannot fail.
            Dim cmbData As ControlBasisCombobox = CType(cntControl, ControlBasisCombobox)
            objOwner = CType(Owner, FormBasisAccept)
            ' Combo boxes take the owner's text focus colours, not its Thema button colours.
            cmbData.BackFocusColor = objOwner.TextFocusBackColor
            cmbData.ForeFocusColor = objOwner.TextFocusForeColor

        ElseIf TypeOf Me.Owner Is AcceptSelectList Then

            Dim cmbData As ControlBasisCombobox = CType(cntControl, ControlBasisCombobox)
            Dim objAcceptSelectList As AcceptSelectList = Nothing
            objAcceptSelectList = CType(Owner, AcceptSelectList)
            ' As in the button method, the select list's own owner must be a FormBasisAccept for
            ' this cast and the colour reads to work.
            objOwner = CType(objAcceptSelectList.Owner, FormBasisAccept)
            cmbData.BackFocusColor = objOwner.TextFocusBackColor
            cmbData.ForeFocusColor = objOwner.TextFocusForeColor

        ElseIf Me.Owner.Name = "Background" And Me.Name = "_22_時間別投票状況" Then

            Dim cmbData As ControlBasisCombobox = CType(cntControl, ControlBasisCombobox)

            ' These two colours match the wOwnerInfo = 2 branch of SetFocusTxtColor, so combo
            ' boxes and text boxes on that screen show the same focus colours, one matched by name
            ' and the other by flag.
            cmbData.BackFocusColor = Color.FromArgb((CType(255, Byte)), (CType(255, Byte)), (CType(229, Byte)), (CType(191, Byte)))
            cmbData.ForeFocusColor = Color.FromArgb((CType(255, Byte)), (CType(177, Byte)), (CType(46, Byte)), (CType(3, Byte)))

        ElseIf Me.Owner.Name = "ホスト連携_異動データ取込" Or Me.Owner.Name = "情報修正_二重登録一括" Then

            Dim cmbData As ControlBasisCombobox = CType(cntControl, ControlBasisCombobox)
            ' One branch serves both named owners with fixed colours. Nothing is read from the
            ' owner, so unlike the button method no cast of Owner is made here.
            cmbData.BackFocusColor = Color.FromArgb(-3675397)
            cmbData.ForeFocusColor = Color.FromArgb(-16748142)

        ElseIf Me.Owner.Name = "投票用紙交付数" Then

            Dim objData As 投票用紙交付数 = Nothing
            Dim cmbData As ControlBasisCombobox = CType(cntControl, ControlBasisCombobox)
            ' The owner is matched only by Name here, so a form with this Name must also be a
            ' 投票用紙交付数, or the cast throws InvalidCastException.
            objData = CType(Owner, 投票用紙交付数)
            ' The owner's FOCUSTEXT* members, not its THEMABTN* ones, are used for combo boxes.
            cmbData.BackFocusColor = objData.FOCUSTEXTBACKCOLOR
            cmbData.ForeFocusColor = objData.FOCUSTEXTFORECOLOR

        ElseIf wOwnerInfo = eOWNERINFO.e交付_滞在地投票_送付先登録 Then

            Dim cmbData As ControlBasisCombobox = CType(cntControl, ControlBasisCombobox)
            ' Same two colours as the wOwnerInfo = 1 branch of SetFocusTxtColor.
            cmbData.BackFocusColor = Color.FromArgb((CType(255, Byte)), (CType(245, Byte)), (CType(147, Byte)), (CType(147, Byte)))
            cmbData.ForeFocusColor = Color.FromArgb((CType(255, Byte)), (CType(171, Byte)), (CType(40, Byte)), (CType(62, Byte)))

        End If

    End Sub

    '***********************************************************************************************
    '　テキストコントロールの初期設定
    '***********************************************************************************************
    Protected Overloads Sub SetFocusTxtColor(ByRef cntControl As TextBox, _
                                             Optional ByRef wOwnerInfo As Byte = 0)

        ' Sets the focus colours of a ControlBasis text box from its owner. Unlike the combo box
        ' method, it has no branch that checks for an owner named "Background", so on that screen
        ' text boxes get their colours only through wOwnerInfo = 2.
        If cntControl Is Nothing Then
            Exit Sub
        End If

        If Me.Owner Is Nothing Then
            Exit Sub
        End If


        ' Each accepted type is cast to ControlBasisTextbox below, so each must be a
        ' ControlBasisTextbox. Any other TextBox is left unchanged.
        If Not (TypeOf cntControl Is ControlBasisTextbox _
        Or TypeOf cntControl Is ControlBasisTextboxDate _
        Or TypeOf cntControl Is ControlBasisTextboxNumberOnly _
        Or TypeOf cntControl Is ControlBasisTextboxCodeOnly) Then
            Exit Sub
        End If

        Dim objOwner As FormBasisAccept = Nothing

        If TypeOf Me.Owner Is FormBasisAccept Then

            ' The type test before the branches means this cast cannot fail for any of the four
            ' accepted types.
            Dim txtData As ControlBasisTextbox = CType(cntControl, ControlBasisTextbox)
            objOwner = CType(Owner, FormBasisAccept)
            txtData.BackFocusColor = objOwner.TextFocusBackColor
            txtData.ForeFocusColor = objOwner.TextFocusForeColor

        ElseIf TypeOf Me.Owner Is AcceptSelectList Then

            Dim txtData As ControlBasisTextbox = CType(cntControl, ControlBasisTextbox)
            Dim objAcceptSelectList As AcceptSelectList = Nothing
            objAcceptSelectList = CType(Owner, AcceptSelectList)
            ' The select list's owner must be a FormBasisAccept here, as in the other two methods.
            objOwner = CType(objAcceptSelectList.Owner, FormBasisAccept)
            txtData.BackFocusColor = objOwner.TextFocusBackColor
            txtData.ForeFocusColor = objOwner.TextFocusForeColor

        ElseIf Me.Owner.Name = "ホスト連携_異動データ取込" Or Me.Owner.Name = "情報修正_二重登録一括" Then

            Dim txtData As ControlBasisTextbox = CType(cntControl, ControlBasisTextbox)
            ' Same fixed colours as the combo box branch for these two owners, so text boxes and
            ' combo boxes on their child screens look the same when focused.
            txtData.BackFocusColor = Color.FromArgb(-3675397)
            txtData.ForeFocusColor = Color.FromArgb(-16748142)

        ElseIf Me.Owner.Name = "投票用紙交付数" Then

            Dim objData As 投票用紙交付数 = Nothing
            Dim txtData As ControlBasisTextbox = CType(cntControl, ControlBasisTextbox)
            ' Matched by Name only, as in the combo box method, so the form must also be a 投票用紙交付数
            ' for the cast.
            objData = CType(Owner, 投票用紙交付数)
            txtData.BackFocusColor = objData.FOCUSTEXTBACKCOLOR
            txtData.ForeFocusColor = objData.FOCUSTEXTFORECOLOR

        ElseIf wOwnerInfo = eOWNERINFO.e交付_滞在地投票_送付先登録 Then

            ' This is the only branch that also sets the unfocused back and fore colours. The
            ' other branches change only the focus colours.
            Dim txtData As ControlBasisTextbox = CType(cntControl, ControlBasisTextbox)
            txtData.BackColor = Color.White
            txtData.ForeColor = Color.Black
            ' Same focus colours as the combo box branch for value 1. The unfocused colours set
            ' above are the same as the TEXT_* defaults unless a derived screen changed those
            ' fields.
            txtData.BackFocusColor = Color.FromArgb((CType(255, Byte)), (CType(245, Byte)), (CType(147, Byte)), (CType(147, Byte)))
            txtData.ForeFocusColor = Color.FromArgb((CType(255, Byte)), (CType(171, Byte)), (CType(40, Byte)), (CType(62, Byte)))

        ElseIf wOwnerInfo = eOWNERINFO.e時間別投票状況表 Then

            Dim txtData As ControlBasisTextbox = CType(cntControl, ControlBasisTextbox)

            ' Same two colours as the Background branch of SetFocusCmbColor.
            txtData.BackFocusColor = Color.FromArgb((CType(255, Byte)), (CType(255, Byte)), (CType(229, Byte)), (CType(191, Byte)))
            txtData.ForeFocusColor = Color.FromArgb((CType(255, Byte)), (CType(177, Byte)), (CType(46, Byte)), (CType(3, Byte)))

        End If

    End Sub
    ''' <summary>
    ''' Only a FormBasisAccept owner changes anything here. With any other owner, or none, the list
    ''' keeps its colours.
    ''' </summary>
    Protected Overloads Sub SetFocusListColor(ByRef cntControl As ListBox)

        Dim cntType As Type

        cntType = cntControl.GetType()
        Dim objOwner As FormBasisAccept = Nothing
        Dim objOwnerAcceptSelectList As AcceptSelectList = Nothing

        ' An AcceptSelectList owner is not handled here, unlike in the other three SetFocus
        ' methods.
        If Not Owner Is Nothing Then
            If TypeOf Owner Is FormBasisAccept Then
                objOwner = CType(Owner, FormBasisAccept)
                If Not cntControl Is Nothing Then
                    ' The cast requires the list to be a ControlBasisListbox.
                    Dim ctlData As ControlBasisListbox = CType(cntControl, ControlBasisListbox)
                    ' Like combo boxes and text boxes, lists take the owner's text focus colours.
                    ctlData.BackFocusColor = objOwner.TextFocusBackColor
                    ctlData.ForeFocusColor = objOwner.TextFocusForeColor
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every colour set on these controls before this handler runs is overwritten, so
    ''' owner-specific colours from the SetFocus methods have to be applied after Load.
    ''' </summary>
    Private Sub 帳票_Basis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The default colour pass runs once each time Load is raised.
        setStateControlKeyFocus()
    End Sub
    ''' <summary>
    ''' Applies the default colour fields to ControlBasis buttons, combo boxes, text boxes and lists
    ''' at each level. Each level repeats the same four type tests, and they are separate If blocks,
    ''' not ElseIf, so a control that passes more than one test gets each block's colours in turn,
    ''' and the last one wins.
    ''' </summary>
    Private Sub setStateControlKeyFocus()

        ' Only four levels are covered: the form's own controls and three levels of nested
        ' containers. Controls nested deeper keep the colours they already have.
        For Each objCnt As System.Windows.Forms.Control In Me.Controls

            If TypeOf objCnt Is ControlBasisButton Then
                Dim objBtn As ControlBasisButton = CType(objCnt, ControlBasisButton)
                objBtn.BackColor = BUTTON_BACK_COLOR
                objBtn.ForeColor = BUTTON_FORE_COLOR

                ' Unless a derived screen changed it, BUTTON_FORCUS_BACK_COLOR equals
                ' BUTTON_BACK_COLOR, so the button background does not change on focus.
                objBtn.BackFocus = BUTTON_FORCUS_BACK_COLOR
                ' Buttons whose focus font is bold get the bold focus fore colour. Buttons with no
                ' focus font, or a regular one, get the normal focus fore colour.
                If objBtn.FocusFont Is Nothing Then
                    objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                ElseIf objBtn.FocusFont.Bold = True Then
                    objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR_BOLD
                Else
                    objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                End If
            End If

            If TypeOf objCnt Is ControlBasisCombobox Then
                Dim objCmb As ControlBasisCombobox = CType(objCnt, ControlBasisCombobox)
                ' Combo boxes, text boxes and lists all share the TEXT_* colours.
                objCmb.BackColor = TEXT_BACK_COLOR
                objCmb.ForeColor = TEXT_FORE_COLOR
                objCmb.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                objCmb.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
            End If

            ' The date, number-only and code-only text boxes are handled through the same
            ' ControlBasisTextbox cast, so they share the text colours.
            If TypeOf objCnt Is ControlBasisTextbox _
            Or TypeOf objCnt Is ControlBasisTextboxDate _
            Or TypeOf objCnt Is ControlBasisTextboxCodeOnly _
            Or TypeOf objCnt Is ControlBasisTextboxNumberOnly Then

                Dim objTxt As ControlBasisTextbox = CType(objCnt, ControlBasisTextbox)
                objTxt.BackColor = TEXT_BACK_COLOR
                objTxt.ForeColor = TEXT_FORE_COLOR
                objTxt.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                objTxt.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
            End If

            If TypeOf objCnt Is ControlBasisListbox Then

                Dim objList As ControlBasisListbox = CType(objCnt, ControlBasisListbox)
                objList.BackColor = TEXT_BACK_COLOR
                objList.ForeColor = TEXT_FORE_COLOR
                objList.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                objList.ForeFocusColor = TEXT_FORCUS_FORE_COLOR

            End If

            ' Every control's children are visited, whether or not the control matched a test
            ' above, so controls inside panels, group boxes or a ControlBasis control are reached.
            ' A control with no children gives an empty loop.
            For Each objCnt2 As System.Windows.Forms.Control In objCnt.Controls

                If TypeOf objCnt2 Is ControlBasisButton Then
                    Dim objBtn As ControlBasisButton = CType(objCnt2, ControlBasisButton)
                    objBtn.BackColor = BUTTON_BACK_COLOR
                    objBtn.ForeColor = BUTTON_FORE_COLOR

                    objBtn.BackFocus = BUTTON_FORCUS_BACK_COLOR
                    If objBtn.FocusFont Is Nothing Then
                        objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                    ElseIf objBtn.FocusFont.Bold = True Then
                        objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR_BOLD
                    Else
                        objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                    End If
                End If

                If TypeOf objCnt2 Is ControlBasisCombobox Then
                    Dim objCmb As ControlBasisCombobox = CType(objCnt2, ControlBasisCombobox)
                    objCmb.BackColor = TEXT_BACK_COLOR
                    objCmb.ForeColor = TEXT_FORE_COLOR
                    objCmb.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                    objCmb.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
                End If

                If TypeOf objCnt2 Is ControlBasisTextbox _
                Or TypeOf objCnt2 Is ControlBasisTextboxDate _
                Or TypeOf objCnt2 Is ControlBasisTextboxCodeOnly _
                Or TypeOf objCnt2 Is ControlBasisTextboxNumberOnly Then

                    Dim objTxt As ControlBasisTextbox = CType(objCnt2, ControlBasisTextbox)
                    objTxt.BackColor = TEXT_BACK_COLOR
                    objTxt.ForeColor = TEXT_FORE_COLOR
                    objTxt.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                    objTxt.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
                End If

                If TypeOf objCnt2 Is ControlBasisListbox Then

                    Dim objList As ControlBasisListbox = CType(objCnt2, ControlBasisListbox)
                    objList.BackColor = TEXT_BACK_COLOR
                    objList.ForeColor = TEXT_FORE_COLOR
                    objList.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                    objList.ForeFocusColor = TEXT_FORCUS_FORE_COLOR

                End If

                ' Third level: for example, a button inside a GroupBox inside a Panel on the form
                ' is reached here.
                For Each objCnt3 As System.Windows.Forms.Control In objCnt2.Controls

                    If TypeOf objCnt3 Is ControlBasisButton Then
                        Dim objBtn As ControlBasisButton = CType(objCnt3, ControlBasisButton)
                        objBtn.BackColor = BUTTON_BACK_COLOR
                        objBtn.ForeColor = BUTTON_FORE_COLOR

                        objBtn.BackFocus = BUTTON_FORCUS_BACK_COLOR
                        If objBtn.FocusFont Is Nothing Then
                            objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                        ElseIf objBtn.FocusFont.Bold = True Then
                            objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR_BOLD
                        Else
                            objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                        End If
                    End If

                    If TypeOf objCnt3 Is ControlBasisCombobox Then
                        Dim objCmb As ControlBasisCombobox = CType(objCnt3, ControlBasisCombobox)
                        objCmb.BackColor = TEXT_BACK_COLOR
                        objCmb.ForeColor = TEXT_FORE_COLOR
                        objCmb.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                        objCmb.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
                    End If

                    If TypeOf objCnt3 Is ControlBasisTextbox _
                    Or TypeOf objCnt3 Is ControlBasisTextboxDate _
                    Or TypeOf objCnt3 Is ControlBasisTextboxCodeOnly _
                    Or TypeOf objCnt3 Is ControlBasisTextboxNumberOnly Then

                        Dim objTxt As ControlBasisTextbox = CType(objCnt3, ControlBasisTextbox)
                        objTxt.BackColor = TEXT_BACK_COLOR
                        objTxt.ForeColor = TEXT_FORE_COLOR
                        objTxt.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                        objTxt.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
                    End If

                    If TypeOf objCnt3 Is ControlBasisListbox Then

                        Dim objList As ControlBasisListbox = CType(objCnt3, ControlBasisListbox)
                        objList.BackColor = TEXT_BACK_COLOR
                        objList.ForeColor = TEXT_FORE_COLOR
                        objList.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                        objList.ForeFocusColor = TEXT_FORCUS_FORE_COLOR

                    End If


                    ' Fourth and deepest level. The children of objCnt4 are not visited, so a
                    ' control five containers down keeps its colours.
                    For Each objCnt4 As System.Windows.Forms.Control In objCnt3.Controls

                        If TypeOf objCnt4 Is ControlBasisButton Then
                            Dim objBtn As ControlBasisButton = CType(objCnt4, ControlBasisButton)
                            objBtn.BackColor = BUTTON_BACK_COLOR
                            objBtn.ForeColor = BUTTON_FORE_COLOR

                            objBtn.BackFocus = BUTTON_FORCUS_BACK_COLOR
                            If objBtn.FocusFont Is Nothing Then
                                objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                            ElseIf objBtn.FocusFont.Bold = True Then
                                objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR_BOLD
                            Else
                                objBtn.ForeFocusColor = BUTTON_FORCUS_FORE_COLOR
                            End If
                        End If

                        If TypeOf objCnt4 Is ControlBasisCombobox Then
                            Dim objCmb As ControlBasisCombobox = CType(objCnt4, ControlBasisCombobox)
                            objCmb.BackColor = TEXT_BACK_COLOR
                            objCmb.ForeColor = TEXT_FORE_COLOR
                            objCmb.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                            objCmb.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
                        End If

                        If TypeOf objCnt4 Is ControlBasisTextbox _
                        Or TypeOf objCnt4 Is ControlBasisTextboxDate _
                        Or TypeOf objCnt4 Is ControlBasisTextboxCodeOnly _
                        Or TypeOf objCnt4 Is ControlBasisTextboxNumberOnly Then

                            Dim objTxt As ControlBasisTextbox = CType(objCnt4, ControlBasisTextbox)
                            objTxt.BackColor = TEXT_BACK_COLOR
                            objTxt.ForeColor = TEXT_FORE_COLOR
                            objTxt.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                            objTxt.ForeFocusColor = TEXT_FORCUS_FORE_COLOR
                        End If

                        If TypeOf objCnt4 Is ControlBasisListbox Then

                            Dim objList As ControlBasisListbox = CType(objCnt4, ControlBasisListbox)
                            objList.BackColor = TEXT_BACK_COLOR
                            objList.ForeColor = TEXT_FORE_COLOR
                            objList.BackFocusColor = TEXT_FORCUS_BACK_COLOR
                            objList.ForeFocusColor = TEXT_FORCUS_FORE_COLOR

                        End If

                    Next

                Next

            Next

        Next


    End Sub
End Class
