' Builds a modal-style selection dialog on top of FormBasis and prepares its controls. Each
' constructor records the caller's target kind (the second overload also a date and an all-flag),
' resets the shared result state (ResultCode, ResultName, mEnabled, mMstHome, mResult) and decides
' which action buttons are visible. It then copies colours from the reference button and textbox
' passed in, or applies fixed defaults. Form_Load runs next: it empties the search text and both
' lists, sets enabled states from mEnabled, and leaves the form disabled under a wait cursor.
' Form_FormClosed runs last: it disposes mMstHome and returns mResult as the DialogResult.
Option Explicit On

Partial Public Class 施設一覧
    Inherits FormBasis

    ''' <summary>
    ''' Each new form instance starts this index at zero. The shown code never changes it.
    ''' </summary>
    Private DistrictIndex As Int32 = 0
    ''' <summary>
    ''' Also starts at zero per instance, alongside DistrictIndex.
    ''' </summary>
    Private FacilitiesIndex As Int32 = 0

    ''' <summary>
    ''' Constructor for callers that have no execution date or all-flag. btnColorRef decides whether
    ''' the Delete/Import/Export buttons are shown and supplies the button colours. txtColorRef
    ''' supplies the input colours and the top-level form name that is checked. Either reference may
    ''' be Nothing, and then the fixed default colours apply. Although the parameters are ByRef,
    ''' none of them is assigned here, so the caller's variables come back unchanged.
    ''' </summary>
    Public Sub New(ByRef enmTarget As TargetKind, ByRef btnColorRef As ControlBasisButton, ByRef txtColorRef As ControlBasisTextbox)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mTarget = enmTarget

        ' Result fields start empty and mResult starts at Cancel. A dialog that closes without any
        ' of them being set therefore reports Cancel with an empty code and name.
        ResultCode = String.Empty
        ResultName = String.Empty
        ' mEnabled is True here, so Form_Load will enable the search controls and then hold the
        ' whole form disabled under a wait cursor.
        mEnabled = True
        ' No mMstHome object exists yet. Form_FormClosed disposes it only when it is not Nothing.
        mMstHome = Nothing
        mResult = DialogResult.Cancel

        ' The visibility rule applies only when a reference button was passed. Without one, the
        ' Else branch hides Delete, Import and Export unconditionally.
        If Not btnColorRef Is Nothing Then
            ' The condition uses And, not AndAlso, so both sides are always evaluated. When the
            ' caller's top-level form is not named "マスタ登録_施設" and the user is a power user, all
            ' three maintenance buttons are hidden. In every other case only Delete is forced
            ' visible, and Import/Export keep their designer visibility.
            If txtColorRef.TopLevelControl.Name.Equals("マスタ登録_施設") = False And AppGlobal.User.IsPowerUser() = True Then
                BtnDelete.Visible = False
                BtnImportCSV.Visible = False
                BtnExportCSV.Visible = False
            Else
                ' This branch is reached when the caller's top-level form is "マスタ登録_施設", or when
                ' the user is not a power user. Only BtnDelete is changed here.
                BtnDelete.Visible = True
            End If
        Else
            ' With no reference button there is no caller context, so all three maintenance
            ' buttons stay hidden.
            BtnDelete.Visible = False
            BtnImportCSV.Visible = False
            BtnExportCSV.Visible = False
        End If

        ' Every action button copies all four colour properties of the reference button: back,
        ' back-focus, fore and fore-focus. The dialog then matches the calling screen. Any button
        ' added to the form needs the same four lines here and in the Else branch.
        If Not btnColorRef Is Nothing Then
            '他の色にもってく場合はコメントにする
            SearchButton.BackColor = btnColorRef.BackColor
            SearchButton.BackFocus = btnColorRef.BackFocus
            SearchButton.ForeColor = btnColorRef.ForeColor
            SearchButton.ForeFocusColor = btnColorRef.ForeFocusColor
            SetButton.BackColor = btnColorRef.BackColor
            SetButton.BackFocus = btnColorRef.BackFocus
            SetButton.ForeColor = btnColorRef.ForeColor
            SetButton.ForeFocusColor = btnColorRef.ForeFocusColor
            CloseButton.BackColor = btnColorRef.BackColor
            CloseButton.BackFocus = btnColorRef.BackFocus
            CloseButton.ForeColor = btnColorRef.ForeColor
            CloseButton.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnPrint.BackColor = btnColorRef.BackColor
            BtnPrint.BackFocus = btnColorRef.BackFocus
            BtnPrint.ForeColor = btnColorRef.ForeColor
            BtnPrint.ForeFocusColor = btnColorRef.ForeFocusColor
            AutoNumberButton.BackColor = btnColorRef.BackColor
            AutoNumberButton.BackFocus = btnColorRef.BackFocus
            AutoNumberButton.ForeColor = btnColorRef.ForeColor
            AutoNumberButton.ForeFocusColor = btnColorRef.ForeFocusColor
            AddressSelectButton.BackColor = btnColorRef.BackColor
            AddressSelectButton.BackFocus = btnColorRef.BackFocus
            AddressSelectButton.ForeColor = btnColorRef.ForeColor
            AddressSelectButton.ForeFocusColor = btnColorRef.ForeFocusColor
            PostSelectButton.BackColor = btnColorRef.BackColor
            PostSelectButton.BackFocus = btnColorRef.BackFocus
            PostSelectButton.ForeColor = btnColorRef.ForeColor
            PostSelectButton.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnImportCSV.BackColor = btnColorRef.BackColor
            BtnImportCSV.BackFocus = btnColorRef.BackFocus
            BtnImportCSV.ForeColor = btnColorRef.ForeColor
            BtnImportCSV.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnExportCSV.BackColor = btnColorRef.BackColor
            BtnExportCSV.BackFocus = btnColorRef.BackFocus
            BtnExportCSV.ForeColor = btnColorRef.ForeColor
            BtnExportCSV.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnUpdate.BackColor = btnColorRef.BackColor
            BtnUpdate.BackFocus = btnColorRef.BackFocus
            BtnUpdate.ForeColor = btnColorRef.ForeColor
            BtnUpdate.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnDelete.BackColor = btnColorRef.BackColor
            BtnDelete.BackFocus = btnColorRef.BackFocus
            BtnDelete.ForeColor = btnColorRef.ForeColor
            BtnDelete.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnClear.BackColor = btnColorRef.BackColor
            BtnClear.BackFocus = btnColorRef.BackFocus
            BtnClear.ForeColor = btnColorRef.ForeColor
            BtnClear.ForeFocusColor = btnColorRef.ForeFocusColor

        Else
            SearchButton.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            SearchButton.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            SearchButton.ForeColor = System.Drawing.Color.White
            SearchButton.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            SetButton.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            SetButton.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            SetButton.ForeColor = System.Drawing.Color.White
            SetButton.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            CloseButton.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            CloseButton.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            CloseButton.ForeColor = System.Drawing.Color.White
            CloseButton.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            BtnPrint.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnPrint.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnPrint.ForeColor = System.Drawing.Color.White
            BtnPrint.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            AutoNumberButton.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            AutoNumberButton.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            AutoNumberButton.ForeColor = System.Drawing.Color.White
            AutoNumberButton.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            AddressSelectButton.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            AddressSelectButton.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            AddressSelectButton.ForeColor = System.Drawing.Color.White
            AddressSelectButton.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            PostSelectButton.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            PostSelectButton.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            PostSelectButton.ForeColor = System.Drawing.Color.White
            PostSelectButton.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            BtnImportCSV.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnImportCSV.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnImportCSV.ForeColor = System.Drawing.Color.White
            BtnImportCSV.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            BtnExportCSV.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnExportCSV.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnExportCSV.ForeColor = System.Drawing.Color.White
            BtnExportCSV.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            BtnUpdate.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnUpdate.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnUpdate.ForeColor = System.Drawing.Color.White
            BtnUpdate.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            BtnDelete.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnDelete.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnDelete.ForeColor = System.Drawing.Color.White
            BtnDelete.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)
            BtnClear.BackColor = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnClear.BackFocus = System.Drawing.Color.FromArgb(&HFF33CC99I)
            BtnClear.ForeColor = System.Drawing.Color.White
            BtnClear.ForeFocusColor = System.Drawing.Color.FromArgb(&HFFFF0099I)

        End If
        ' Inputs, lists and combo boxes copy back, fore, back-focus and fore-focus colours from
        ' the reference textbox. This runs independently of the button block, so one reference can
        ' be supplied without the other.
        If Not txtColorRef Is Nothing Then
            '他の色にもってく場合はコメントにする
            FacilitiesNameRetrievalText.BackColor = txtColorRef.BackColor
            FacilitiesNameRetrievalText.ForeColor = txtColorRef.ForeColor
            FacilitiesNameRetrievalText.BackFocusColor = txtColorRef.BackFocusColor
            FacilitiesNameRetrievalText.ForeFocusColor = txtColorRef.ForeFocusColor
            DistrictList.BackColor = txtColorRef.BackColor
            DistrictList.ForeColor = txtColorRef.ForeColor
            DistrictList.BackFocusColor = txtColorRef.BackFocusColor
            DistrictList.ForeFocusColor = txtColorRef.ForeFocusColor
            FacilitiesList.BackColor = txtColorRef.BackColor
            FacilitiesList.ForeColor = txtColorRef.ForeColor
            FacilitiesList.BackFocusColor = txtColorRef.BackFocusColor
            FacilitiesList.ForeFocusColor = txtColorRef.ForeFocusColor
            DistrictCombobox.BackColor = txtColorRef.BackColor
            DistrictCombobox.ForeColor = txtColorRef.ForeColor
            DistrictCombobox.BackFocusColor = txtColorRef.BackFocusColor
            DistrictCombobox.ForeFocusColor = txtColorRef.ForeFocusColor
            HomeDivideCombobox.BackColor = txtColorRef.BackColor
            HomeDivideCombobox.ForeColor = txtColorRef.ForeColor
            HomeDivideCombobox.BackFocusColor = txtColorRef.BackFocusColor
            HomeDivideCombobox.ForeFocusColor = txtColorRef.ForeFocusColor
            HonorificCombobox.BackColor = txtColorRef.BackColor
            HonorificCombobox.ForeColor = txtColorRef.ForeColor
            HonorificCombobox.BackFocusColor = txtColorRef.BackFocusColor
            HonorificCombobox.ForeFocusColor = txtColorRef.ForeFocusColor
            HomeCodeTextbox.BackColor = txtColorRef.BackColor
            HomeCodeTextbox.ForeColor = txtColorRef.ForeColor
            HomeCodeTextbox.BackFocusColor = txtColorRef.BackFocusColor
            HomeCodeTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            HomeNameTextbox.BackColor = txtColorRef.BackColor
            HomeNameTextbox.ForeColor = txtColorRef.ForeColor
            HomeNameTextbox.BackFocusColor = txtColorRef.BackFocusColor
            HomeNameTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            ZIPCodeOneTextboxNumberOnly.BackColor = txtColorRef.BackColor
            ZIPCodeOneTextboxNumberOnly.ForeColor = txtColorRef.ForeColor
            ZIPCodeOneTextboxNumberOnly.BackFocusColor = txtColorRef.BackFocusColor
            ZIPCodeOneTextboxNumberOnly.ForeFocusColor = txtColorRef.ForeFocusColor
            ZIPCodeTwoTextboxNumberOnly.BackColor = txtColorRef.BackColor
            ZIPCodeTwoTextboxNumberOnly.ForeColor = txtColorRef.ForeColor
            ZIPCodeTwoTextboxNumberOnly.BackFocusColor = txtColorRef.BackFocusColor
            ZIPCodeTwoTextboxNumberOnly.ForeFocusColor = txtColorRef.ForeFocusColor
            AddressOneTextbox.BackColor = txtColorRef.BackColor
            AddressOneTextbox.ForeColor = txtColorRef.ForeColor
            AddressOneTextbox.BackFocusColor = txtColorRef.BackFocusColor
            AddressOneTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            AddressTwoTextbox.BackColor = txtColorRef.BackColor
            AddressTwoTextbox.ForeColor = txtColorRef.ForeColor
            AddressTwoTextbox.BackFocusColor = txtColorRef.BackFocusColor
            AddressTwoTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            TelephoneNumberTextboxNumberOnly.BackColor = txtColorRef.BackColor
            TelephoneNumberTextboxNumberOnly.ForeColor = txtColorRef.ForeColor
            TelephoneNumberTextboxNumberOnly.BackFocusColor = txtColorRef.BackFocusColor
            TelephoneNumberTextboxNumberOnly.ForeFocusColor = txtColorRef.ForeFocusColor
            VoteManagerTextbox.BackColor = txtColorRef.BackColor
            VoteManagerTextbox.ForeColor = txtColorRef.ForeColor
            VoteManagerTextbox.BackFocusColor = txtColorRef.BackFocusColor
            VoteManagerTextbox.ForeFocusColor = txtColorRef.ForeFocusColor

        Else
            ' Default input palette: white background, black text, and fixed ARGB values for the
            ' focused back and fore colours. Every input control listed in the If branch is given
            ' the same four values.
            FacilitiesNameRetrievalText.BackColor = System.Drawing.Color.White
            FacilitiesNameRetrievalText.ForeColor = System.Drawing.Color.Black
            FacilitiesNameRetrievalText.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            FacilitiesNameRetrievalText.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            DistrictList.BackColor = System.Drawing.Color.White
            DistrictList.ForeColor = System.Drawing.Color.Black
            DistrictList.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            DistrictList.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            FacilitiesList.BackColor = System.Drawing.Color.White
            FacilitiesList.ForeColor = System.Drawing.Color.Black
            FacilitiesList.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            FacilitiesList.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            DistrictCombobox.BackColor = System.Drawing.Color.White
            DistrictCombobox.ForeColor = System.Drawing.Color.Black
            DistrictCombobox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            DistrictCombobox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            HomeDivideCombobox.BackColor = System.Drawing.Color.White
            HomeDivideCombobox.ForeColor = System.Drawing.Color.Black
            HomeDivideCombobox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            HomeDivideCombobox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            HonorificCombobox.BackColor = System.Drawing.Color.White
            HonorificCombobox.ForeColor = System.Drawing.Color.Black
            HonorificCombobox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            HonorificCombobox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            HomeCodeTextbox.BackColor = System.Drawing.Color.White
            HomeCodeTextbox.ForeColor = System.Drawing.Color.Black
            HomeCodeTextbox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            HomeCodeTextbox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            HomeNameTextbox.BackColor = System.Drawing.Color.White
            HomeNameTextbox.ForeColor = System.Drawing.Color.Black
            HomeNameTextbox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            HomeNameTextbox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            ZIPCodeOneTextboxNumberOnly.BackColor = System.Drawing.Color.White
            ZIPCodeOneTextboxNumberOnly.ForeColor = System.Drawing.Color.Black
            ZIPCodeOneTextboxNumberOnly.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            ZIPCodeOneTextboxNumberOnly.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            ZIPCodeTwoTextboxNumberOnly.BackColor = System.Drawing.Color.White
            ZIPCodeTwoTextboxNumberOnly.ForeColor = System.Drawing.Color.Black
            ZIPCodeTwoTextboxNumberOnly.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            ZIPCodeTwoTextboxNumberOnly.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            AddressOneTextbox.BackColor = System.Drawing.Color.White
            AddressOneTextbox.ForeColor = System.Drawing.Color.Black
            AddressOneTextbox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            AddressOneTextbox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            AddressTwoTextbox.BackColor = System.Drawing.Color.White
            AddressTwoTextbox.ForeColor = System.Drawing.Color.Black
            AddressTwoTextbox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            AddressTwoTextbox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            TelephoneNumberTextboxNumberOnly.BackColor = System.Drawing.Color.White
            TelephoneNumberTextboxNumberOnly.ForeColor = System.Drawing.Color.Black
            TelephoneNumberTextboxNumberOnly.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            TelephoneNumberTextboxNumberOnly.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)
            VoteManagerTextbox.BackColor = System.Drawing.Color.White
            VoteManagerTextbox.ForeColor = System.Drawing.Color.Black
            VoteManagerTextbox.BackFocusColor = System.Drawing.Color.FromArgb(&HFFD1FDF0I)
            VoteManagerTextbox.ForeFocusColor = System.Drawing.Color.FromArgb(&HFF3CA47DI)

        End If
        ' AndAlso stops the Text reads when btnColorRef is Nothing. Or joins the two text
        ' comparisons. If the caller's button text is "交付" or "受付施設一覧", focus is requested on
        ' DistrictList so the district list is active first.
        If Not btnColorRef Is Nothing AndAlso (btnColorRef.Text = "交付" Or btnColorRef.Text = "受付施設一覧") Then
            'フォーカス移動
            DistrictList.Select()
        End If

    End Sub

    ''' <summary>
    ''' Overload that also takes an execution date and an all-flag. Unlike the first constructor, it
    ''' always hides Delete/Import/Export. It has no default-colour fallback, so controls keep their
    ''' designer colours when a reference is Nothing. None of the ByRef arguments is written back.
    ''' </summary>
    Public Sub New(ByRef enmTarget As TargetKind, ByRef btnColorRef As ControlBasisButton, ByRef txtColorRef As ControlBasisTextbox, ByRef exeDay As DateTime, ByRef f_All As Boolean)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mTarget = enmTarget
        ' The date and flag are stored for later use by the form. mf_All also drives the
        ' visibility changes below.
        mExeDay = exeDay
        ' When this is True, the dialog becomes read-only: editing buttons are hidden and the edit
        ' panel is disabled.
        mf_All = f_All

        ResultCode = String.Empty
        ResultName = String.Empty
        mEnabled = True
        mMstHome = Nothing
        mResult = DialogResult.Cancel

        ' In all-mode, every button that changes or prints a record is hidden. Search, Set and
        ' Close keep their designer state.
        If mf_All = True Then
            BtnPrint.Visible = False
            AutoNumberButton.Visible = False
            AddressSelectButton.Visible = False
            PostSelectButton.Visible = False
            BtnUpdate.Visible = False
            BtnClear.Visible = False
            ' Disabling the panel also disables every control inside it, so its fields cannot be
            ' edited even though they stay visible.
            EditPanel.Enabled = False
        End If

        ' This overload never offers delete or CSV import/export, whatever the caller or user.
        BtnDelete.Visible = False
        BtnImportCSV.Visible = False
        BtnExportCSV.Visible = False

        ' Same colour copy as the first constructor, minus BtnDelete, which is always hidden in
        ' this overload. If btnColorRef is Nothing, nothing here runs, including the
        ' print-visibility check below.
        If Not btnColorRef Is Nothing Then
            '他の色にもってく場合はコメントにする
            SearchButton.BackColor = btnColorRef.BackColor
            SearchButton.BackFocus = btnColorRef.BackFocus
            SearchButton.ForeColor = btnColorRef.ForeColor
            SearchButton.ForeFocusColor = btnColorRef.ForeFocusColor
            SetButton.BackColor = btnColorRef.BackColor
            SetButton.BackFocus = btnColorRef.BackFocus
            SetButton.ForeColor = btnColorRef.ForeColor
            SetButton.ForeFocusColor = btnColorRef.ForeFocusColor
            CloseButton.BackColor = btnColorRef.BackColor
            CloseButton.BackFocus = btnColorRef.BackFocus
            CloseButton.ForeColor = btnColorRef.ForeColor
            CloseButton.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnPrint.BackColor = btnColorRef.BackColor
            BtnPrint.BackFocus = btnColorRef.BackFocus
            BtnPrint.ForeColor = btnColorRef.ForeColor
            BtnPrint.ForeFocusColor = btnColorRef.ForeFocusColor
            AutoNumberButton.BackColor = btnColorRef.BackColor
            AutoNumberButton.BackFocus = btnColorRef.BackFocus
            AutoNumberButton.ForeColor = btnColorRef.ForeColor
            AutoNumberButton.ForeFocusColor = btnColorRef.ForeFocusColor
            AddressSelectButton.BackColor = btnColorRef.BackColor
            AddressSelectButton.BackFocus = btnColorRef.BackFocus
            AddressSelectButton.ForeColor = btnColorRef.ForeColor
            AddressSelectButton.ForeFocusColor = btnColorRef.ForeFocusColor
            PostSelectButton.BackColor = btnColorRef.BackColor
            PostSelectButton.BackFocus = btnColorRef.BackFocus
            PostSelectButton.ForeColor = btnColorRef.ForeColor
            PostSelectButton.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnImportCSV.BackColor = btnColorRef.BackColor
            BtnImportCSV.BackFocus = btnColorRef.BackFocus
            BtnImportCSV.ForeColor = btnColorRef.ForeColor
            BtnImportCSV.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnExportCSV.BackColor = btnColorRef.BackColor
            BtnExportCSV.BackFocus = btnColorRef.BackFocus
            BtnExportCSV.ForeColor = btnColorRef.ForeColor
            BtnExportCSV.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnUpdate.BackColor = btnColorRef.BackColor
            BtnUpdate.BackFocus = btnColorRef.BackFocus
            BtnUpdate.ForeColor = btnColorRef.ForeColor
            BtnUpdate.ForeFocusColor = btnColorRef.ForeFocusColor
            BtnClear.BackColor = btnColorRef.BackColor
            BtnClear.BackFocus = btnColorRef.BackFocus
            BtnClear.ForeColor = btnColorRef.ForeColor
            BtnClear.ForeFocusColor = btnColorRef.ForeFocusColor

            ' Reached only when a reference button exists. Not mf_All and Not PrintLabelAbsentS
            ' are combined with And, so BtnPrint is hidden when the dialog is not in all-mode and
            ' the terminal's PrintLabelAbsentS setting is False. Example: mf_All = False with
            ' PrintLabelAbsentS = True keeps Print visible. mf_All = True already hid it above.
            If Not mf_All And Not AppGlobal.Terminal.PrintLabelAbsentS Then BtnPrint.Visible = False

        End If
        ' Input colours come from the reference textbox only. With no reference, the designer
        ' colours remain, because this overload has no Else fallback.
        If Not txtColorRef Is Nothing Then
            '他の色にもってく場合はコメントにする
            FacilitiesNameRetrievalText.BackColor = txtColorRef.BackColor
            FacilitiesNameRetrievalText.ForeColor = txtColorRef.ForeColor
            FacilitiesNameRetrievalText.BackFocusColor = txtColorRef.BackFocusColor
            FacilitiesNameRetrievalText.ForeFocusColor = txtColorRef.ForeFocusColor
            DistrictList.BackColor = txtColorRef.BackColor
            DistrictList.ForeColor = txtColorRef.ForeColor
            DistrictList.BackFocusColor = txtColorRef.BackFocusColor
            DistrictList.ForeFocusColor = txtColorRef.ForeFocusColor
            FacilitiesList.BackColor = txtColorRef.BackColor
            FacilitiesList.ForeColor = txtColorRef.ForeColor
            FacilitiesList.BackFocusColor = txtColorRef.BackFocusColor
            FacilitiesList.ForeFocusColor = txtColorRef.ForeFocusColor
            DistrictCombobox.BackColor = txtColorRef.BackColor
            DistrictCombobox.ForeColor = txtColorRef.ForeColor
            DistrictCombobox.BackFocusColor = txtColorRef.BackFocusColor
            DistrictCombobox.ForeFocusColor = txtColorRef.ForeFocusColor
            HomeDivideCombobox.BackColor = txtColorRef.BackColor
            HomeDivideCombobox.ForeColor = txtColorRef.ForeColor
            HomeDivideCombobox.BackFocusColor = txtColorRef.BackFocusColor
            HomeDivideCombobox.ForeFocusColor = txtColorRef.ForeFocusColor
            HonorificCombobox.BackColor = txtColorRef.BackColor
            HonorificCombobox.ForeColor = txtColorRef.ForeColor
            HonorificCombobox.BackFocusColor = txtColorRef.BackFocusColor
            HonorificCombobox.ForeFocusColor = txtColorRef.ForeFocusColor
            HomeCodeTextbox.BackColor = txtColorRef.BackColor
            HomeCodeTextbox.ForeColor = txtColorRef.ForeColor
            HomeCodeTextbox.BackFocusColor = txtColorRef.BackFocusColor
            HomeCodeTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            HomeNameTextbox.BackColor = txtColorRef.BackColor
            HomeNameTextbox.ForeColor = txtColorRef.ForeColor
            HomeNameTextbox.BackFocusColor = txtColorRef.BackFocusColor
            HomeNameTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            ZIPCodeOneTextboxNumberOnly.BackColor = txtColorRef.BackColor
            ZIPCodeOneTextboxNumberOnly.ForeColor = txtColorRef.ForeColor
            ZIPCodeOneTextboxNumberOnly.BackFocusColor = txtColorRef.BackFocusColor
            ZIPCodeOneTextboxNumberOnly.ForeFocusColor = txtColorRef.ForeFocusColor
            ZIPCodeTwoTextboxNumberOnly.BackColor = txtColorRef.BackColor
            ZIPCodeTwoTextboxNumberOnly.ForeColor = txtColorRef.ForeColor
            ZIPCodeTwoTextboxNumberOnly.BackFocusColor = txtColorRef.BackFocusColor
            ZIPCodeTwoTextboxNumberOnly.ForeFocusColor = txtColorRef.ForeFocusColor
            AddressOneTextbox.BackColor = txtColorRef.BackColor
            AddressOneTextbox.ForeColor = txtColorRef.ForeColor
            AddressOneTextbox.BackFocusColor = txtColorRef.BackFocusColor
            AddressOneTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            AddressTwoTextbox.BackColor = txtColorRef.BackColor
            AddressTwoTextbox.ForeColor = txtColorRef.ForeColor
            AddressTwoTextbox.BackFocusColor = txtColorRef.BackFocusColor
            AddressTwoTextbox.ForeFocusColor = txtColorRef.ForeFocusColor
            TelephoneNumberTextboxNumberOnly.BackColor = txtColorRef.BackColor
            TelephoneNumberTextboxNumberOnly.ForeColor = txtColorRef.ForeColor
            TelephoneNumberTextboxNumberOnly.BackFocusColor = txtColorRef.BackFocusColor
            TelephoneNumberTextboxNumberOnly.ForeFocusColor = txtColorRef.ForeFocusColor
            VoteManagerTextbox.BackColor = txtColorRef.BackColor
            VoteManagerTextbox.ForeColor = txtColorRef.ForeColor
            VoteManagerTextbox.BackFocusColor = txtColorRef.BackFocusColor
            VoteManagerTextbox.ForeFocusColor = txtColorRef.ForeFocusColor

        End If

        ' Same focus rule as the first constructor: a caller button labelled "交付" or "受付施設一覧"
        ' sends initial focus to DistrictList.
        If Not btnColorRef Is Nothing AndAlso (btnColorRef.Text = "交付" Or btnColorRef.Text = "受付施設一覧") Then
            'フォーカス移動
            DistrictList.Select()
        End If

    End Sub

#Region "イベント処理"

    ''' <summary>
    ''' Runs after the form has closed. mMstHome is disposed and cleared only when it exists, and
    ''' setting it to Nothing keeps a repeated close from disposing it twice. The form's
    ''' DialogResult is then overwritten with mResult. The value the caller sees is therefore
    ''' whatever mResult holds at close, which is Cancel unless it was changed after construction.
    ''' </summary>
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'メモリ解放
        If Not mMstHome Is Nothing Then
            ' The disposed object is cleared on the next line so that no one can reuse it.
            mMstHome.Dispose()
            mMstHome = Nothing
        End If
        '戻り値セット
        Me.DialogResult = mResult
    End Sub

    ''' <summary>
    ''' Runs once before the form first appears, after the constructor has set mEnabled. The error
    ''' display is initialised before any control is touched, so later validation can report into
    ''' it.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '初期エラー設定
        Call InitializeErrorBox(Me, AppGlobal.System)
        '入力項目初期化
        FacilitiesNameRetrievalText.Text = String.Empty
        ' Both lists start empty on every load. Any items added at design time or during
        ' construction are discarded.
        DistrictList.Items.Clear()
        FacilitiesList.Items.Clear()
        '入力項目制御
        FacilitiesNameRetrievalText.Enabled = mEnabled
        SearchButton.Enabled = mEnabled
        DistrictList.Enabled = mEnabled
        FacilitiesList.Enabled = mEnabled
        ' Set and Print always start disabled, whatever mEnabled is.
        SetButton.Enabled = False
        BtnPrint.Enabled = False
        '表示直前待機
        If mEnabled = True Then
            ' The whole form is disabled and the wait cursor is shown before it appears. Load does
            ' not undo this. Me.Enabled must be set back to True and UseWaitCursor cleared before
            ' the user can act on the dialog.
            Me.Enabled = False
            ' Both the form cursor and UseWaitCursor are set, so child controls show the wait
            ' cursor as well.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.UseWaitCursor = True
        End If

    End Sub

#End Region

End Class
