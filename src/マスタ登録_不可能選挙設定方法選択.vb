''' <summary>
''' 不可能選挙の設定方法(開票区ごと・選挙区ごと)を選ぶ画面
''' </summary>
''' <remarks>選んだ方法を SelectKind に返す。閉じるで閉じた場合は NONE のまま。</remarks>
Public Class マスタ登録_不可能選挙設定方法選択
    Inherits マスタ登録_Basis

    ''' <summary>選んだ設定方法(選ばなかった場合は NONE)</summary>
    Public Property SelectKind As WayOfNoElectionKind = WayOfNoElectionKind.NONE

    ''' <summary>
    ''' The fields are WithEvents so that the Handles clauses on the click methods bind to these
    ''' instances.
    ''' </summary>
    Private WithEvents LblMessage As Label
    Private WithEvents BtnCounting As ControlBasisButton
    Private WithEvents BtnConstituency As ControlBasisButton
    Private WithEvents BtnClose As ControlBasisButton

    ''' <summary>
    ''' Controls are built in code. The caller reads SelectKind after this form closes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LblMessage = New Label
        Me.BtnCounting = New ControlBasisButton
        Me.BtnConstituency = New ControlBasisButton
        Me.BtnClose = New ControlBasisButton
        Me.SuspendLayout()

        Me.LblMessage.Location = New Point(12, 12)
        Me.LblMessage.Size = New Size(416, 48)
        Me.LblMessage.Font = New Font("MS UI Gothic", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.LblMessage.Text = "実施しない選挙をどの単位で指定するかを選んでください。"

        setButton(Me.BtnCounting, "開票区ごとに指定", New Point(12, 70), New Size(200, 40), 0)
        setButton(Me.BtnConstituency, "選挙区ごとに指定", New Point(228, 70), New Size(200, 40), 1)
        setButton(Me.BtnClose, "閉じる", New Point(308, 126), New Size(120, 40), 2)

        Me.ClientSize = New Size(440, 178)
        Me.Controls.Add(Me.LblMessage)
        Me.Controls.Add(Me.BtnCounting)
        Me.Controls.Add(Me.BtnConstituency)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "不可能選挙の設定方法"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' All three buttons share the same colours and fonts; only the text, position, size and tab
    ''' order differ.
    ''' </summary>
    Private Sub setButton(ByVal btn As ControlBasisButton, ByVal strText As String, ByVal pos As Point, ByVal sz As Size, ByVal intTab As Integer)
        btn.BackColor = Color.FromArgb(51, 153, 255)
        btn.BackFocus = Color.FromArgb(51, 153, 255)
        btn.Font = New Font("MS UI Gothic", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        btn.FocusFont = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        btn.ForeColor = Color.White
        btn.ForeFocusColor = Color.Yellow
        btn.Location = pos
        btn.Size = sz
        btn.TabIndex = intTab
        btn.Text = strText
        btn.UseVisualStyleBackColor = False
    End Sub

    Private Sub BtnCounting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCounting.Click
        ' SelectKind is set before Close, so the value is already in place when the caller reads
        ' it after closing.
        Me.SelectKind = WayOfNoElectionKind.COUNTING
        Me.Close()
    End Sub

    Private Sub BtnConstituency_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnConstituency.Click
        Me.SelectKind = WayOfNoElectionKind.CONSTITUENCY
        Me.Close()
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

End Class
