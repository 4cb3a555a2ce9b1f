Partial Class 施設一覧
    Inherits FormBasis

    Friend WithEvents SetButton As ValroVio.ControlBasisButton
    Friend WithEvents FacilitiesNameRetrievalLabel As System.Windows.Forms.Label
    Friend WithEvents FacilitiesNameRetrievalText As ValroVio.ControlBasisTextbox
    Friend WithEvents SearchButton As ValroVio.ControlBasisButton
    Friend WithEvents CloseButton As ValroVio.ControlBasisButton
    Friend WithEvents DistrictListLabel As System.Windows.Forms.Label
    Friend WithEvents FacilitiesListLabel As System.Windows.Forms.Label
    Friend WithEvents DistrictList As ValroVio.ControlBasisListbox
    Friend WithEvents FacilitiesList As ValroVio.ControlBasisListbox
    Friend WithEvents BtnPrint As ValroVio.ControlBasisButton
    Friend WithEvents HomeDivideCombobox As ValroVio.ControlBasisCombobox
    Friend WithEvents HomeDivideLabal As System.Windows.Forms.Label
    Friend WithEvents DistrictLabel As System.Windows.Forms.Label
    Friend WithEvents DistrictCombobox As ValroVio.ControlBasisCombobox
    Friend WithEvents HomeCodeTextbox As ValroVio.ControlBasisTextboxNumberOnly
    Friend WithEvents AutoNumberButton As ValroVio.ControlBasisButton
    Friend WithEvents HomeNameTextbox As ValroVio.ControlBasisTextbox
    Friend WithEvents PnlHome As ValroVio.CustomPanel
    Friend WithEvents HomeNameLabel As System.Windows.Forms.Label
    Friend WithEvents HomeCodeLabal As System.Windows.Forms.Label
    Friend WithEvents AddressTwoTextbox As ValroVio.ControlBasisTextbox
    Friend WithEvents PostSelectButton As ValroVio.ControlBasisButton
    Friend WithEvents HonorificCombobox As ValroVio.ControlBasisCombobox
    Friend WithEvents HonorificLabel As System.Windows.Forms.Label
    Friend WithEvents ZIPCodeTwoTextboxNumberOnly As ValroVio.ControlBasisTextboxNumberOnly
    Friend WithEvents ZIPCodeOneTextboxNumberOnly As ValroVio.ControlBasisTextboxNumberOnly
    Friend WithEvents TelephoneNumberTextboxNumberOnly As ValroVio.ControlBasisTextbox
    Friend WithEvents AddressColumnLabel As System.Windows.Forms.Label
    Friend WithEvents VoteManagerTextbox As ValroVio.ControlBasisTextbox
    Friend WithEvents VoteManagerLabel As System.Windows.Forms.Label
    Friend WithEvents TelephoneNumberLabel As System.Windows.Forms.Label
    Friend WithEvents AddressOneTextbox As ValroVio.ControlBasisTextbox
    Friend WithEvents AddressSelectButton As ValroVio.ControlBasisButton
    Friend WithEvents HaihunLabel As System.Windows.Forms.Label
    Friend WithEvents PostLabel As System.Windows.Forms.Label
    Friend WithEvents PnlAddress As ValroVio.CustomPanel
    Friend WithEvents FacilitiesEntryLabel As System.Windows.Forms.Label
    Friend WithEvents BtnUpdate As ValroVio.ControlBasisButton
    Friend WithEvents BtnClear As ValroVio.ControlBasisButton
    Friend WithEvents BtnImportCSV As ValroVio.ControlBasisButton
    Friend WithEvents BtnDelete As ValroVio.ControlBasisButton
    Friend WithEvents EditPanel As ValroVio.CustomPanel
    Friend WithEvents BtnExportCSV As ValroVio.ControlBasisButton

End Class
