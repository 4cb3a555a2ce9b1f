' Holds the form's control fields, each declared WithEvents so that handlers written with Handles
' clauses in the class's other partial parts attach to whichever control instance is currently
' assigned to the field. The class inherits from ValroVio.ホスト連携_Basis. Access differs per field:
' Friend fields are reachable only within the assembly, Protected fields from derived forms, and
' Public fields from any caller holding the form.
Partial Public Class ホスト連携_ホスト転送
    Inherits ValroVio.ホスト連携_Basis

    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents pgb取込 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents opt選挙人条件_修正日 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Protected, so a derived form can read or replace this date box; because the field is
    ''' WithEvents, assigning a new instance moves any Handles-bound handlers to the new control.
    ''' </summary>
    Protected WithEvents txt日付条件_台帳 As ValroVio.ControlBasisTextboxDate
    Friend WithEvents opt選挙人条件_異動日 As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents pnl読み込み中 As System.Windows.Forms.Panel
    Friend WithEvents chk補正登録分 As System.Windows.Forms.CheckBox
    Friend WithEvents opt投票条件_交付受理済 As System.Windows.Forms.RadioButton
    Friend WithEvents pnl基本抽出条件_選挙人台帳 As System.Windows.Forms.Panel
    Friend WithEvents opt選挙人条件_全件 As System.Windows.Forms.RadioButton
    Friend WithEvents opt投票条件_全件 As System.Windows.Forms.RadioButton
    Friend WithEvents chk区分変換 As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents lst選挙人台帳後半 As System.Windows.Forms.ListBox
    Friend WithEvents lst選挙人台帳前半 As System.Windows.Forms.ListBox
    Friend WithEvents cmd行挿入 As ValroVio.ControlBasisButton
    Friend WithEvents cmd行削除 As ValroVio.ControlBasisButton
    Friend WithEvents cmd行追加 As ValroVio.ControlBasisButton
    Friend WithEvents tab台帳 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Public, so code outside the form can reach this listbox directly, not only through the
    ''' form's own methods.
    ''' </summary>
    Public WithEvents lst選挙人台帳 As ValroVio.ControlBasisListbox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Public WithEvents cmb選挙 As ValroVio.ControlBasisCombobox
    Public WithEvents lst投票台帳 As ValroVio.ControlBasisListbox
    Public WithEvents lst変換区分 As ValroVio.ControlBasisListbox
    ''' <summary>
    ''' Declaring the grid WithEvents lets handlers elsewhere in the class subscribe with Handles
    ''' dgv転送項目.&lt;event&gt;.
    ''' </summary>
    Protected WithEvents dgv転送項目 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Cell-level events are raised by the owning DataGridView, not by these column objects, so
    ''' handlers for cell edits belong on the grid field.
    ''' </summary>
    Friend WithEvents col項目CD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col必須 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col桁 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col選挙 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col項目名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col型 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col開始 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colフラグ事項 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col表示順 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colソート As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Protected WithEvents txt日付条件_投票 As ValroVio.ControlBasisTextboxDate
    Public WithEvents cmb文字数バイト数 As ValroVio.ControlBasisCombobox
    Friend WithEvents cmd抽出中止 As ValroVio.ControlBasisButton
    Friend WithEvents cmd転送ﾌｧｲﾙ表示 As ValroVio.ControlBasisButton
    ''' <summary>
    ''' Typed as ValroVio.ControlBasisTextboxNumberOnly rather than the general text box type used
    ''' elsewhere in this class, and Protected so derived forms can reach it.
    ''' </summary>
    Protected WithEvents txt文字数 As ValroVio.ControlBasisTextboxNumberOnly
    Friend WithEvents txt処理時間 As ValroVio.ControlBasisTextbox
    Public WithEvents cmb改行有無 As ValroVio.ControlBasisCombobox
    Friend WithEvents txt連結ファイル As ValroVio.ControlBasisTextbox
    Friend WithEvents cmd連結開始 As ValroVio.ControlBasisButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmd設定削除 As ValroVio.ControlBasisButton
    Friend WithEvents chk別名保存 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chk全て返す As System.Windows.Forms.CheckBox
    Friend WithEvents chkどちらか As System.Windows.Forms.CheckBox
    Friend WithEvents cmd設定更新 As ValroVio.ControlBasisButton
End Class
