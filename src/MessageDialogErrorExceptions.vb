''' <summary>
''' 一般処理で発生したエラー
''' </summary>
Public Class ExceptionCommon
    Inherits MessageDialogErrorException

    ''' <summary>
    ''' Each constructor passes its arguments to MessageDialogErrorException unchanged; the four
    ''' classes here differ only in the ActionKind they report.
    ''' </summary>
    Public Sub New(ByVal strMessage As String)
        MyBase.New(strMessage)
    End Sub
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception)
        MyBase.New(strMessage, expError)
    End Sub
    ''' <summary>
    ''' The third form also carries SQL text, as SettingStore.Save does through ExceptionDbUpdate
    ''' with the last statement it built.
    ''' </summary>
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception, ByVal strSQL As String)
        MyBase.New(strMessage, expError, strSQL)
    End Sub

    ''' <summary>
    ''' A read-only override with no stored state, so code holding the base type can tell this class
    ''' apart by COMMON without a type test.
    ''' </summary>
    Public Overrides ReadOnly Property ActionKind() As ErrorActionKind
        Get
            Return ErrorActionKind.COMMON
        End Get
    End Property
End Class

''' <summary>
''' データベース接続時に発生したエラー
''' </summary>
Public Class ExceptionDbConnect
    Inherits MessageDialogErrorException

    Public Sub New(ByVal strMessage As String)
        MyBase.New(strMessage)
    End Sub
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception)
        MyBase.New(strMessage, expError)
    End Sub
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception, ByVal strSQL As String)
        MyBase.New(strMessage, expError, strSQL)
    End Sub

    Public Overrides ReadOnly Property ActionKind() As ErrorActionKind
        Get
            ' Only this constant changes between the classes here, so adding a new kind of error
            ' means adding a new class with its own override.
            Return ErrorActionKind.DB_CONNECT
        End Get
    End Property
End Class

''' <summary>
''' 対象データの取得時に発生したエラー
''' </summary>
Public Class ExceptionDbSelect
    Inherits MessageDialogErrorException

    Public Sub New(ByVal strMessage As String)
        MyBase.New(strMessage)
    End Sub
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception)
        MyBase.New(strMessage, expError)
    End Sub
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception, ByVal strSQL As String)
        MyBase.New(strMessage, expError, strSQL)
    End Sub

    Public Overrides ReadOnly Property ActionKind() As ErrorActionKind
        Get
            ' The message, inner exception and SQL given to the constructors are left entirely to
            ' the base class; this class adds only the DB_SELECT kind.
            Return ErrorActionKind.DB_SELECT
        End Get
    End Property
End Class

''' <summary>
''' データ更新時に発生したエラー
''' </summary>
Public Class ExceptionDbUpdate
    Inherits MessageDialogErrorException

    Public Sub New(ByVal strMessage As String)
        MyBase.New(strMessage)
    End Sub
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception)
        MyBase.New(strMessage, expError)
    End Sub
    Public Sub New(ByVal strMessage As String, ByVal expError As Exception, ByVal strSQL As String)
        MyBase.New(strMessage, expError, strSQL)
    End Sub

    Public Overrides ReadOnly Property ActionKind() As ErrorActionKind
        Get
            ' SettingStore.Save wraps any exception that is not already a
            ' MessageDialogErrorException in this class, so failed setting saves surface with
            ' DB_UPDATE.
            Return ErrorActionKind.DB_UPDATE
        End Get
    End Property
End Class
