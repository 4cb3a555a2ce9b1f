Imports System.IO

''' <summary>
''' テキストファイル読込クラスです。
''' </summary>
''' <remarks>
''' 指定の文字コードでテキストファイルを開き、１行ずつ読み込む。
''' </remarks>
Public Class Cテキスト読込
    Inherits Cテキストベース

    ''' <summary>
    ''' Holds Nothing until Open succeeds, and the properties and テキスト１行読込 use it directly, so call
    ''' them only between a successful Open and Close.
    ''' </summary>
    Private mReader As StreamReader = Nothing

    ''' <summary>読み込みに使用している文字コード</summary>
    Public ReadOnly Property 文字エンコーディング() As System.Text.Encoding
        Get
            ' BOM detection is on, so once the reader has read from the file this reports the
            ' encoding of the BOM, which may differ from the one requested.
            Return mReader.CurrentEncoding
        End Get
    End Property

    ''' <summary>読み込んだ位置（ファイル全体に対する百分率）</summary>
    Public ReadOnly Property 読込率() As Integer
        Get
            ' An empty file reports 100, which also avoids dividing by zero.
            If mReader.BaseStream.Length = 0 Then Return 100
            ' The position belongs to the underlying stream, which runs ahead of the lines
            ' returned because StreamReader reads in blocks. Integer division truncates, so 512 of
            ' 2048 bytes gives 25.
            Return CInt(mReader.BaseStream.Position * 100 \ mReader.BaseStream.Length)
        End Get
    End Property

    ''' <summary>
    ''' テキストファイルを開きます。
    ''' </summary>
    ''' <param name="strPath">ファイルのフルパス</param>
    ''' <param name="enmEncoding">文字コード（BOM がある場合は BOM の文字コードで読む）</param>
    ''' <returns>True:成功 False:失敗（エラー内容に理由）</returns>
    Public Function Open(ByVal strPath As String, ByVal enmEncoding As EncodingEnum) As Boolean
        Try
            Me.Close()
            ' The True argument turns on BOM detection, and a BOM that is present overrides the
            ' requested encoding.
            mReader = New StreamReader(strPath, GetEncoding(enmEncoding), True)
            Return True
        Catch ex As Exception
            mReader = Nothing
            mstrエラー内容 = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' テキストを１行読み込みます。
    ''' </summary>
    ''' <param name="strLine">読み込んだ行（改行は含まない）</param>
    ''' <returns>True:読み込んだ False:ファイルの終わり</returns>
    Public Function テキスト１行読込(ByRef strLine As String) As Boolean
        strLine = mReader.ReadLine()
        ' ReadLine returns Nothing only at end of file, and an empty line comes back as an empty
        ' string, so it still returns True.
        Return strLine IsNot Nothing
    End Function

    ''' <summary>
    ''' ファイルを閉じます。
    ''' </summary>
    Public Sub Close()
        If mReader IsNot Nothing Then
            mReader.Close()
            mReader = Nothing
        End If
    End Sub

End Class
