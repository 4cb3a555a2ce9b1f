' Field-only record classes with no behaviour. Each String field starts as String.Empty, each
' Color as Color.Empty, and each list as a new empty ArrayList, so a freshly created instance
' holds no Nothing references.
#Region "================================================== INFOs"
Friend Class ConstituencyInfo
    Public Const TEMP_CODE_CHAR As Char = "*"c

    Public Code As String = String.Empty
    Public CodeShow As String = String.Empty
    Public Kind As ElectionKind = ElectionKind.NONE
    Public Name As String = String.Empty
    Public Color As Color = Color.Empty
    ''' <summary>
    ''' The field initializer runs for every new object, so each instance gets its own list. It is
    ''' an untyped ArrayList, so any object can be added and readers must cast its items.
    ''' </summary>
    Public Counting As New ArrayList
End Class

Friend Class WardInfo
    Public Const TEMP_CODE_CHAR As Char = "*"c

    Public Const CODE_LENGTH_FIX As Integer = 5

    Public Code As String = String.Empty
    Public Name As String = String.Empty
    Public Chairperson As String = String.Empty
    Public Color As Color = Color.Empty
    Public Counting As New ArrayList
End Class

Friend Class CountingInfo
    Public Const TEMP_CODE_CHAR As Char = "*"c

    Public Code As String = String.Empty
    Public Name As String = String.Empty
    Public ShortName As String = String.Empty
    Public Color As Color = Color.Empty
    Public PdfPath As String = String.Empty
    Public Polls As New ArrayList
    ''' <summary>
    ''' Starts at Integer.MinValue rather than 0, so a new instance can be told apart from one that
    ''' was set to index 0.
    ''' </summary>
    Public SpecifyIndex As Integer = Integer.MinValue
End Class

Friend Class PollsInfo
    Public Code As String = String.Empty
    Public Name As String = String.Empty
    Public PlaceName As String = String.Empty
    Public PlaceOpenTime As String = String.Empty
    Public PlaceAdd As String = String.Empty
    Public PlaceTel As String = String.Empty
    Public PlaceFax As String = String.Empty
    Public Color As Color = Color.Empty
End Class

Friend Class AcceptInfo
    Public Code As String = String.Empty
    Public Name As String = String.Empty
    Public Color As Color = Color.Empty
    Public Counting As New ArrayList
End Class
#End Region
