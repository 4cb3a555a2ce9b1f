Imports System.Text

''' <summary>
''' テキストファイル入出力の基本クラスです。
''' </summary>
''' <remarks>
''' 文字コードの指定とエラー内容を共通で提供する。
''' </remarks>
Public Class Cテキストベース

    ''' <summary>文字コード</summary>
    Public Enum EncodingEnum As Integer
        ''' <summary>Shift_JIS</summary>
        ShiftJis = 0
        ''' <summary>UTF-16（リトルエンディアン）BOMあり</summary>
        Unicode
        ''' <summary>UTF-16（リトルエンディアン）BOMなし</summary>
        Unicode_WithoutBOM
        ''' <summary>UTF-16（ビッグエンディアン）BOMあり</summary>
        UnicodeBigEndian
        ''' <summary>UTF-16（ビッグエンディアン）BOMなし</summary>
        UnicodeBigEndian_WithoutBOM
        ''' <summary>UTF-8 BOMあり</summary>
        UTF8
        ''' <summary>UTF-8 BOMなし</summary>
        UTF8_WithoutBOM
    End Enum

    ''' <summary>
    ''' This is Protected so that derived readers and writers can record their own error text here.
    ''' </summary>
    Protected mstrエラー内容 As String = ""

    ''' <summary>最後に発生したエラーの内容</summary>
    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property

    ''' <summary>
    ''' 文字コードの指定から Encoding を取得します。
    ''' </summary>
    ''' <param name="enmEncoding">文字コード</param>
    ''' <returns>BOM の有無を含めた Encoding</returns>
    Protected Shared Function GetEncoding(ByVal enmEncoding As EncodingEnum) As Encoding
        Select Case enmEncoding
            Case EncodingEnum.Unicode
                ' The UnicodeEncoding arguments are bigEndian and then byteOrderMark, so this is
                ' little-endian with a BOM.
                Return New UnicodeEncoding(False, True)
            Case EncodingEnum.Unicode_WithoutBOM
                Return New UnicodeEncoding(False, False)
            Case EncodingEnum.UnicodeBigEndian
                Return New UnicodeEncoding(True, True)
            Case EncodingEnum.UnicodeBigEndian_WithoutBOM
                Return New UnicodeEncoding(True, False)
            Case EncodingEnum.UTF8
                ' UTF8Encoding(True) emits the UTF-8 BOM preamble, and the variant below emits
                ' none.
                Return New UTF8Encoding(True)
            Case EncodingEnum.UTF8_WithoutBOM
                Return New UTF8Encoding(False)
            Case Else
                ' ShiftJis and any value outside the enum fall here, to the Shift_JIS code page.
                Return Encoding.GetEncoding(932)
        End Select
    End Function

End Class
