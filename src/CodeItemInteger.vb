''' <summary>
''' コンボボックス・リストボックス用の項目（数値コード）
''' Integer.MinValue as Code marks the "(共通)" / "(制限しない)" item. ToString gives the shown text.
''' </summary>
Public Class CodeItemInteger

    Private mCode As Integer = 0
    Private mText As String = String.Empty

    Public Sub New()
    End Sub

    ''' <param name="strText">表示文字列</param>
    ''' <param name="intCode">コード</param>
    Public Sub New(ByVal strText As String, ByVal intCode As Integer)
        mText = strText
        mCode = intCode
    End Sub

    ''' <summary>コード</summary>
    Public Property Code() As Integer
        Get
            Return mCode
        End Get
        Set(ByVal value As Integer)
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

    Public Overrides Function ToString() As String
        Return mText
    End Function

End Class
