''' <summary>
''' コンボボックス・リストボックス用の項目（文字列コード）
''' Items go straight into ComboBox/ListBox.Items, so ToString gives the shown text. Text and Code
''' are properties because DataGridViewComboBoxCell binds them as DisplayMember/ValueMember.
''' </summary>
Public Class CodeItemString

    Private mCode As String = String.Empty
    Private mText As String = String.Empty
    Private mTextWithCode As Boolean = False

    Public Sub New()
    End Sub

    ''' <param name="strText">表示文字列</param>
    ''' <param name="strCode">コード</param>
    Public Sub New(ByVal strText As String, ByVal strCode As String)
        mText = strText
        mCode = strCode
    End Sub

    ''' <summary>コード</summary>
    Public Property Code() As String
        Get
            Return mCode
        End Get
        Set(ByVal value As String)
            mCode = value
        End Set
    End Property

    ''' <summary>表示文字列</summary>
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

    ''' <summary>True なら「コード 表示文字列」で表示する</summary>
    Public Property TextWithCode() As Boolean
        Get
            Return mTextWithCode
        End Get
        Set(ByVal value As Boolean)
            mTextWithCode = value
        End Set
    End Property

    Public Function Clone() As CodeItemString
        Return DirectCast(Me.MemberwiseClone(), CodeItemString)
    End Function

    Public Overrides Function ToString() As String
        If mTextWithCode Then Return mCode & " " & mText
        Return mText
    End Function

End Class
