''' <summary>
''' ジャーナル(受付画面での検索・受付の記録)画面
''' </summary>
''' <remarks>
''' 受付画面の所有フォームとして表示し、検索と受付・取消のたびに1行ずつ追加します。
''' 最新の行が常に見えるようにします。
''' </remarks>
Public Class Journal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is only the initial client size, because the tool window border can be resized.
    ''' </summary>
    Private Const JOURNAL_WIDTH As Integer = 560
    Private Const JOURNAL_HEIGHT As Integer = 300
    ''' <summary>処理欄が空の場合の表示(検索による表示)</summary>
    Private Const TEXT_SEARCH As String = "検索"

    ''' <summary>
    ''' The flag is Shared, so one value covers every Journal. AddItem does not read it, so the flag
    ''' is for callers to check.
    ''' </summary>
    Private Shared mIsUsable As Boolean = True
    Private mListJournal As ListView

    ''' <summary>
    ''' ジャーナル画面を使用できる場合、True(ジャーナル印刷準備中は False)
    ''' </summary>
    Public Shared Property IsUsable() As Boolean
        Get
            Return mIsUsable
        End Get
        Set(ByVal value As Boolean)
            mIsUsable = value
        End Set
    End Property

    ''' <param name="fntFamily">表示に使うフォントファミリー(受付画面の氏名と同じもの)</param>
    ''' <param name="frmOwner">記録の対象となる受付画面</param>
    Public Sub New(ByVal fntFamily As FontFamily, ByVal frmOwner As Form)
        MyBase.New()

        Me.SuspendLayout()
        Me.Text = "ジャーナル"
        ' The owner's title is appended when it has one, giving for example "ジャーナル - 受付".
        If frmOwner IsNot Nothing AndAlso frmOwner.Text.Length > 0 Then
            Me.Text = Me.Text & " - " & frmOwner.Text
        End If
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        ' Manual start position is required so that the Location computed at the end of the
        ' constructor is honoured.
        Me.StartPosition = FormStartPosition.Manual
        Me.ClientSize = New Size(JOURNAL_WIDTH, JOURNAL_HEIGHT)
        ' Without a family, the form keeps its default font.
        If fntFamily IsNot Nothing Then
            Me.Font = New Font(fntFamily, 10.0F, FontStyle.Regular, GraphicsUnit.Point)
        End If

        mListJournal = New ListView()
        mListJournal.Dock = DockStyle.Fill
        mListJournal.View = View.Details
        mListJournal.FullRowSelect = True
        mListJournal.GridLines = True
        mListJournal.HeaderStyle = ColumnHeaderStyle.Nonclickable
        mListJournal.MultiSelect = False
        mListJournal.Columns.Add("時刻", 70)
        mListJournal.Columns.Add("個人番号", 90, HorizontalAlignment.Right)
        mListJournal.Columns.Add("名簿", 40)
        mListJournal.Columns.Add("執行日", 90)
        mListJournal.Columns.Add("氏名", 150)
        mListJournal.Columns.Add("処理", 100)
        Me.Controls.Add(mListJournal)
        ' ResumeLayout(False) skips an immediate layout pass, and the docked list is laid out when
        ' the form is shown.
        Me.ResumeLayout(False)

        ' 受付画面の右下に重ならないように置く
        If frmOwner IsNot Nothing Then
            ' Left is the owner's right edge unless the journal would run past the working area;
            ' top lines the journal's bottom up with the owner's bottom. With an area right of
            ' 1920, an owner Right of 1500 and a width of 576, left is Min(1500, 1344) = 1344. The
            ' Max calls keep the top-left corner inside the area.
            Dim area As Rectangle = Screen.FromControl(frmOwner).WorkingArea
            Dim intLeft As Integer = Math.Min(frmOwner.Right, area.Right - Me.Width)
            Dim intTop As Integer = Math.Min(frmOwner.Bottom - Me.Height, area.Bottom - Me.Height)
            Me.Location = New Point(Math.Max(area.Left, intLeft), Math.Max(area.Top, intTop))
        End If
    End Sub

    ''' <summary>
    ''' 記録を1行追加する
    ''' </summary>
    ''' <param name="lngPersonNumber">個人番号</param>
    ''' <param name="strListKind">名簿区分</param>
    ''' <param name="datExecuteDay">執行日</param>
    ''' <param name="datTime">処理日時</param>
    ''' <param name="strName">氏名</param>
    ''' <param name="strText">処理(受付、取消等)。省略時は検索</param>
    Public Sub AddItem(ByVal lngPersonNumber As Long, ByVal strListKind As String, ByVal datExecuteDay As Date, ByVal datTime As Date, ByVal strName As String, Optional ByVal strText As String = Nothing)
        ' After the window has been closed and disposed, calls are silently ignored.
        If Me.IsDisposed Then Return

        Dim strExecuteDay As String = String.Empty
        ' Date.MinValue and Long.MinValue act as "no value" markers, and each produces an empty
        ' cell.
        If datExecuteDay <> Date.MinValue Then
            strExecuteDay = AppGlobal.Format.ToJP(datExecuteDay, "gyy.MM.dd")
        End If
        Dim strPerson As String = String.Empty
        If lngPersonNumber <> Long.MinValue Then
            strPerson = lngPersonNumber.ToString()
        End If
        If String.IsNullOrEmpty(strText) Then strText = TEXT_SEARCH

        ' Only the time of day from datTime is shown.
        Dim item As New ListViewItem(datTime.ToString("HH:mm:ss"))
        item.SubItems.Add(strPerson)
        ' Sub-items must be added in the same order as the columns created in the constructor.
        item.SubItems.Add(If(strListKind, String.Empty))
        item.SubItems.Add(strExecuteDay)
        item.SubItems.Add(If(strName, String.Empty))
        item.SubItems.Add(strText)
        mListJournal.Items.Add(item)
        ' The list scrolls so that the newly added last row is visible.
        item.EnsureVisible()
    End Sub

End Class
