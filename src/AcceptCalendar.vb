'************************************************************************************************
'　処理内容 ：カレンダーから日付を選び、呼び出し元のグリッドのセル又はテキストボックスへ設定する画面。
'　　　　　　 セル又はテキストボックスの日付を初期表示し、決定で日付を書き戻します。
'　　　　　　 日時の値（「日付 時刻」）は時刻部分を残し、日付部分だけを置き換えます。
'************************************************************************************************
Public Class AcceptCalendar
    Inherits FormBasis

#Region " 変数 "

    ''' <summary>日付を設定するセル（テキストボックスから呼ばれた場合は Nothing）</summary>
    Private mCell As DataGridViewCell = Nothing
    ''' <summary>日付を設定するテキストボックス（セルから呼ばれた場合は Nothing）</summary>
    Private mTextbox As ControlBasisTextbox = Nothing
    ''' <summary>元の値の時刻部分（先頭の空白を含む。日付だけの場合は空文字）</summary>
    Private mTimeText As String = String.Empty

    ''' <summary>
    ''' InitializeComponent limits CalDate to one selected day, so SelectionStart is the chosen
    ''' date.
    ''' </summary>
    Friend WithEvents CalDate As System.Windows.Forms.MonthCalendar
    Friend WithEvents BtnDecision As ValroVio.ControlBasisButton
    Friend WithEvents BtnCancel As ValroVio.ControlBasisButton

#End Region

#Region " 初期処理 "

    ''' <summary>
    ''' グリッドのセルへ日付を設定するカレンダーを作成します。
    ''' </summary>
    ''' <param name="cell">日付を設定するセル</param>
    ''' <param name="frmOwner">呼び出し元</param>
    Public Sub New(ByVal cell As DataGridViewCell, ByVal frmOwner As Form)
        MyBase.New()
        Me.InitializeComponent()
        ' Only one of mCell and mTextbox is set, depending on which constructor ran;
        ' BtnDecision_Click writes to whichever it is.
        Me.mCell = cell
        Me.Owner = frmOwner
        ' With no cell the calendar keeps its default date and mTimeText stays empty.
        If cell IsNot Nothing Then
            Me.setInitialDate(Me.GetString(cell.Value))
        End If
    End Sub

    ''' <summary>
    ''' テキストボックスへ日付を設定するカレンダーを作成します。
    ''' </summary>
    ''' <param name="txt">日付を設定するテキストボックス</param>
    ''' <param name="frmOwner">呼び出し元</param>
    Public Sub New(ByVal txt As ControlBasisTextbox, ByVal frmOwner As Form)
        MyBase.New()
        Me.InitializeComponent()
        Me.mTextbox = txt
        Me.Owner = frmOwner
        If txt IsNot Nothing Then
            Me.setInitialDate(txt.Text)
        End If
    End Sub

    Private Sub InitializeComponent()
        Me.CalDate = New System.Windows.Forms.MonthCalendar
        Me.BtnDecision = New ValroVio.ControlBasisButton
        Me.BtnCancel = New ValroVio.ControlBasisButton
        Me.SuspendLayout()
        '
        'CalDate
        '
        Me.CalDate.Location = New System.Drawing.Point(9, 9)
        Me.CalDate.MaxSelectionCount = 1
        Me.CalDate.Name = "CalDate"
        Me.CalDate.ShowTodayCircle = True
        Me.CalDate.TabIndex = 0
        '
        'BtnDecision
        '
        Me.BtnDecision.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.BtnDecision.Location = New System.Drawing.Point(9, 180)
        Me.BtnDecision.Name = "BtnDecision"
        Me.BtnDecision.Size = New System.Drawing.Size(110, 34)
        Me.BtnDecision.TabIndex = 1
        Me.BtnDecision.Text = "決　定"
        '
        'BtnCancel
        '
        Me.BtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.Location = New System.Drawing.Point(125, 180)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(110, 34)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "戻　る"
        '
        'AcceptCalendar
        '
        Me.AcceptButton = Me.BtnDecision
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(244, 223)
        Me.Controls.Add(Me.CalDate)
        Me.Controls.Add(Me.BtnDecision)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AcceptCalendar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "カレンダー"
        Me.ResumeLayout(False)
    End Sub

#End Region

#Region " コントロール・イベント "

    ''' <summary>
    ''' 決定ボタン。選んだ日付を書き戻して閉じます。
    ''' </summary>
    Private Sub BtnDecision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDecision.Click
        ' In a custom format, / is the current culture's date separator; the formatted text is
        ' then passed through AppGlobal.Format.ActionDateControlLostFocus and its result is what
        ' gets written.
        Dim strValue As String = AppGlobal.Format.ActionDateControlLostFocus(Me.CalDate.SelectionStart.ToString("yyyy/MM/dd"))
        ' The saved time part keeps its leading space, so a value such as 'D 10:30' becomes the
        ' new date plus ' 10:30'; with no time part, Trim leaves the date alone.
        strValue = (strValue & Me.mTimeText).Trim()

        If Me.mCell IsNot Nothing Then
            Me.mCell.Value = strValue
        ElseIf Me.mTextbox IsNot Nothing Then
            Me.mTextbox.Text = strValue
        End If

        ' OK tells a ShowDialog caller that a value was written; the back button sets Cancel
        ' instead.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' 戻るボタン。何も設定しないで閉じます。
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region " 内部メソッド "

    ''' <summary>
    ''' 元の値から初期表示の日付と残す時刻部分を取り出します。
    ''' 日付として読めない値（空を含む）の場合は今日を表示します。
    ''' </summary>
    ''' <param name="strValue">セル又はテキストボックスの値</param>
    Private Sub setInitialDate(ByVal strValue As String)
        ' StrConv Narrow turns full-width characters into half-width, so a full-width space before
        ' the time is found by the IndexOf below.
        Dim strDate As String = StrConv(strValue.Trim(), VbStrConv.Narrow)
        Dim datValue As Date

        '「日付 時刻」の場合は時刻部分を分ける
        Dim iPos As Integer = strDate.IndexOf(" "c)
        ' After Trim the text cannot start with a space, so a positive index means a time part
        ' follows; everything from the first space on is kept as the time.
        If iPos > 0 Then
            Me.mTimeText = strDate.Substring(iPos)
            strDate = strDate.Substring(0, iPos)
        End If

        If strDate.Length > 0 AndAlso AppGlobal.Format.TryParseDate(strDate, datValue) Then
            Me.CalDate.SetDate(datValue)
        Else
            ' An unreadable date also drops the time, so no leftover text is appended to the date
            ' picked later.
            Me.mTimeText = String.Empty
            Me.CalDate.SetDate(Date.Today)
        End If
    End Sub

#End Region

End Class
