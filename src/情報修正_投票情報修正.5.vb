''' <summary>
''' 情報修正(投票情報) の概要の説明です。
''' </summary>
''' <remarks></remarks>
Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

    Public WithEvents LblSex As System.Windows.Forms.Label
    Protected WithEvents LblHSex As System.Windows.Forms.Label
    Public WithEvents LblAge As System.Windows.Forms.Label
    Protected WithEvents LblHAge As System.Windows.Forms.Label
    Protected WithEvents LblHAddress As System.Windows.Forms.Label
    Protected WithEvents LblHBirthday As System.Windows.Forms.Label
    Protected WithEvents BtnReBtnSearch As ValroVio.ControlBasisButton
    Protected WithEvents BtnConditionClearness As ValroVio.ControlBasisButton
    Protected WithEvents LblElectionList As System.Windows.Forms.Label
    Protected WithEvents LblIcoBookNum As System.Windows.Forms.Label
    Protected WithEvents LblPollsCode As System.Windows.Forms.Label
    Protected WithEvents TxtSexCode As ValroVio.ControlBasisTextboxNumberOnly
    Protected WithEvents LblSexCode As System.Windows.Forms.Label
    Protected WithEvents LblHPollsName As System.Windows.Forms.Label
    Protected WithEvents TxtExeDayID As ValroVio.ControlBasisTextboxNumberOnly
    Protected WithEvents LblExeDayID As System.Windows.Forms.Label
    Protected WithEvents PnlPolls As ValroVio.CustomPanel
    Protected WithEvents TxtLineNum As ValroVio.ControlBasisTextboxNumberOnly
    Protected WithEvents TxtPageNum As ValroVio.ControlBasisTextboxNumberOnly
    Protected WithEvents TxtBookNum As ValroVio.ControlBasisTextboxNumberOnly
    Protected WithEvents LblLineNum As System.Windows.Forms.Label
    Protected WithEvents LblPageNum As System.Windows.Forms.Label
    Protected WithEvents LblBookNum As System.Windows.Forms.Label
    Protected WithEvents TxtPollsCode As ValroVio.ControlBasisTextboxCodeOnly
    Protected WithEvents LblIcoPollsCode As System.Windows.Forms.Label
    Protected WithEvents PnlPersonal As ValroVio.CustomPanel
    Protected WithEvents LblHNameKanji As System.Windows.Forms.Label
    Protected WithEvents LblHNameKana As System.Windows.Forms.Label
    Protected WithEvents BtnUpdate As ValroVio.ControlBasisButton
    Protected WithEvents BtnReturn As ValroVio.ControlBasisButton
    Public WithEvents LblPollsName As System.Windows.Forms.Label
    Public WithEvents LblNameKanji As System.Windows.Forms.Label
    Public WithEvents LblAddress1 As System.Windows.Forms.Label
    Public WithEvents LblAddress2 As System.Windows.Forms.Label
    Protected WithEvents BtnSearch As ValroVio.ControlBasisButton
    Public WithEvents lblElectionName As System.Windows.Forms.Label
    Protected WithEvents BtnCopy As ValroVio.ControlBasisButton


    'マスタデータ用　定数
    '----------------------------------------------------------------------------------- ADD 2014/06/02 Start
    Private ReadOnly PERSONAL_BORDER_COLOR_M As System.Drawing.Color = System.Drawing.Color.FromArgb(-16730129)
    ''' <summary>
    ''' Declared ReadOnly instead of Const because a Color structure cannot be a Visual Basic
    ''' constant; each colour is built once per form instance from a packed ARGB integer, alongside
    ''' the male colour above.
    ''' </summary>
    Private ReadOnly PERSONAL_BORDER_COLOR_F As System.Drawing.Color = System.Drawing.Color.FromArgb(-1761893)
    Private ReadOnly PERSONAL_BORDER_WIDTH_S As Integer = 5
    '----------------------------------------------------------------------------------- ADD 2014/06/02 End


    '追加 2014/06/10 Start ---------------------------------------------------------------------------------
    '受付区分〜拒否理由 + 不在交付、不在受理、不在返票一括処理ID + カウンタ + 滞在地転送先 〒、住所1、住所2
    Private p_strGridKoumoku() As String =
    New String() {"受付区分", "投票状態", "投票事由", "名簿対象処理日時", "名簿対象処理端末", "投票日", "投票方法", "投票結果",
                  "投票場所", "投票処理日時", "投票処理端末", "請求日", "請求方法", "請求者区分", "交付日", "交付方法",
                  "交付場所", "交付処理日時", "交付処理端末", "受理日", "受理方法", "受理結果", "受理場所", "受理処理日時",
                  "受理処理端末", "不在証明発行", "投票立会人1", "投票立会人2", "代理事由", "代理補助者氏名1", "代理補助者氏名2",
                  "返票事由", "返票受付日", "返票受付場所", "返票受付処理日時", "返票受付処理端末", "拒否理由", "施設番号",
                  "不在交付一括処理ID", "不在受理一括処理ID", "不在返票一括処理ID", "カウンタ", "滞在地転送先 〒", "滞在地転送先　住所1", "滞在地転送先　住所2"}
    '追加 2014/06/10 End -----------------------------------------------------------------------------------

    'ユーザーコントロールが表示操作される順番
    '一番目のコントロールからSetActiveControlをおこなわないと
    'うまく最小化ができない
    Private p_iActiveFocus As Integer = 0


    ''' <summary>
    ''' Auto-implemented property whose default is a one-element array; callers may assign a
    ''' different array before the form uses it.
    ''' </summary>
    Public Property USE_POLLS_CODE() As [String]() = New [String]() {"02"}


    ''' <summary>
    ''' Defaults to eleven codes; as a public property it can be replaced as a whole by the caller.
    ''' </summary>
    Public Property USE_WINDOW_CODE() As [String]() = New [String]() {"01", "11", "12", "13", "14", "15", "16", "51", "52", "53", "54"}


    ''' <summary>
    ''' Search-key fields start as String.Empty rather than Nothing, so length or equality checks on
    ''' them never meet a null reference.
    ''' </summary>
    Private mstrKeyPollsCode As String = String.Empty
    Private mstrKeyBookNum As String = String.Empty
    Private mstrKeyPageNum As String = String.Empty
    Private mstrKeyLineNum As String = String.Empty

    Private mstrKeySexCode As String = String.Empty
    Private mstrKeyExeDayID As String = String.Empty

    Private mstrKeyNameKana As String = String.Empty
    Private mstrKeyBirthday As String = String.Empty

    ''' <summary>
    ''' Text values for the result labels, kept apart from the label controls themselves.
    ''' </summary>
    Private mstrLblPollsName As String = String.Empty

    Private mstrLblNameKanji As String = String.Empty
    Private mstrLblAge As String = String.Empty
    Private mstrLblLblSex As String = String.Empty
    Private mstrLblAddress1 As String = String.Empty
    Private mstrLblAddress2 As String = String.Empty

    ''' <summary>
    ''' 名前検索用 フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private mbinput As Boolean = True

    ''' <summary>
    ''' Kept in step with BtnReBtnSearch.Enabled; Form_Load sets both to False together.
    ''' </summary>
    Private bBtnReSearchEnableFlg As Boolean = False

    '再度検索ボタンクリック時に保存検索インスタンスを作る
    Private mCurrentSearchCondSql As String = String.Empty

    ''' <summary>
    ''' Created with the form, so these lists are never Nothing.
    ''' </summary>
    Private numList執行日 As New List(Of String)
    Private numList選挙ID As New List(Of String)
    Private numList処理ID As New List(Of String)

#Region "フラグフォーム閉鎖もしくは削除"

    'newがされるときと,IsDisposeの間の時フラグをたてます
    Private VoteFlg As Boolean = False

#End Region

#Region "フラグフォーム閉鎖もしくは削除"

    '再度検索ボタンクリック時に保存インスタンス生成を行います

    Private NoVote選挙ID As Integer = Integer.MinValue
    ''' <summary>
    ''' MinValue acts as the "not set" marker here, matching how the constructor treats
    ''' Long.MinValue and Date.MinValue for missing keys.
    ''' </summary>
    Private NoVote執行日 As DateTime = DateTime.MinValue
    Private NoVote処理ID As Integer = Integer.MinValue
#End Region


    ''' <summary>
    ''' The ByRef arguments are only read, never assigned, so the caller's variables are left
    ''' unchanged. Fixed-person mode needs all three keys: for example, lngKeyPerson = Long.MinValue
    ''' makes mIsPersonFix False whatever the other two hold.
    ''' </summary>
    Public Sub New(ByRef lngKeyPerson As Long, ByRef strKeyList As String, ByRef datKeyExecute As Date)

        ' この呼び出しは、Windows フォーム デザイナに必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        mIsPersonFix = ((lngKeyPerson <> Long.MinValue) And (strKeyList.Length > 0) And (datKeyExecute <> Date.MinValue))
        mKeyPersonNumber = lngKeyPerson
        mKeyListKindCode = strKeyList
        mKeyExecuteDay = datKeyExecute
        ' Until an update succeeds, the form reports Cancel and holds no vote information.
        Me.VoteInfo = Nothing
        Me.mUpdated = Windows.Forms.DialogResult.Cancel

        ' The return button's caption tells the user which mode the form opened in: a fixed person
        ' or a free search.
        If mIsPersonFix Then
            BtnReturn.Text = RETURN_BUTTON_TEXT_FIX
        Else
            BtnReturn.Text = RETURN_BUTTON_TEXT_SEARCH
        End If
    End Sub


    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Records the panel's starting border colour and width before any later code on the form
        ' changes them.
        PERSONAL_BORDER_COLOR = PnlPersonal.BorderColor
        PERSONAL_BORDER_WIDTH = PnlPersonal.BorderWidth

        Dim strAryMessage As String = String.Empty

        ' The error box is set up before any step that could report a message.
        InitializeErrorBox(Me, AppGlobal.System)


        '処理中なのでコントロールの使用を禁止
        Me.Enabled = False
        '待ちカーソルに変更
        Me.Cursor = Cursors.WaitCursor
        ' The form is disabled and shows a wait cursor while it clears its fields and loads master
        ' data.
        Me.UseWaitCursor = True

        ' The inputs and labels are cleared first, so the button states set below start from an
        ' empty form.
        clearControlSearch()
        clearControlInput(True)
        clearSearchLabel()

        '検索ボタン
        BtnSearch.Enabled = True
        'クリアボタン
        BtnConditionClearness.Enabled = True

        '閉じるボタン
        BtnReturn.Enabled = True

        '再度検索ボタン
        BtnReBtnSearch.Enabled = False
        ' The re-search flag must change together with the button so that the two stay consistent.
        bBtnReSearchEnableFlg = False

        '修正ボタン
        BtnUpdate.Enabled = False

        'リスト上部
        DgvElectionList.Columns(0).ReadOnly = True
        ' The first two grid columns are locked, and the grey background below marks them visually
        ' as not editable.
        DgvElectionList.Columns(1).ReadOnly = True

        DgvElectionList.Columns(0).DefaultCellStyle.BackColor = Color.LightGray
        DgvElectionList.Columns(1).DefaultCellStyle.BackColor = Color.LightGray


        'コンボボックス
        GetMasterDataBarcode()

        ' Runs after GetMasterDataBarcode, so the number panel is set up once the master data has
        ' been read.
        initializeNumberPanel()

        ' SetFontForPersonal is applied to the name and address labels after everything else on
        ' the form has been initialised.
        SetFontForPersonal(LblNameKanji, LblAddress1, LblAddress2)
    End Sub

End Class
