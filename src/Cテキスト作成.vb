Imports System.IO

''' <summary>
''' テキストファイル作成クラスです。
''' </summary>
''' <remarks>
''' 指定の文字コードでテキストファイルを新規作成（既存のファイルは上書き）し、１行ずつ出力する。
''' </remarks>
Public Class Cテキスト作成
    Inherits Cテキストベース

    ''' <summary>
    ''' Holds Nothing until Open succeeds and again after Close, and every write goes through this
    ''' one writer, so an instance has at most one output file open at a time.
    ''' </summary>
    Private mWriter As StreamWriter = Nothing

    ''' <summary>
    ''' テキストファイルを作成して開きます。
    ''' </summary>
    ''' <param name="strPath">ファイルのフルパス</param>
    ''' <param name="enmEncoding">文字コード</param>
    ''' <returns>True:成功 False:失敗（エラー内容に理由）</returns>
    Public Function Open(ByVal strPath As String, ByVal enmEncoding As EncodingEnum) As Boolean
        Try
            ' Closing first means a second Open flushes and releases the earlier file instead of
            ' leaving its writer open.
            Me.Close()
            ' The False append argument truncates an existing file, and the encoding comes from
            ' the base class's mapping of the enum.
            mWriter = New StreamWriter(strPath, False, GetEncoding(enmEncoding))
            Return True
        Catch ex As Exception
            ' A failed Open leaves the instance closed, which is the same state Close produces.
            mWriter = Nothing
            mstrエラー内容 = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' テキストを１行出力します。
    ''' </summary>
    ''' <param name="strLine">出力する文字列</param>
    ''' <param name="bln改行">True:行末に改行（CR+LF）を付ける False:付けない（改行はデータ側で指定）</param>
    ''' <returns>True:成功 False:失敗（エラー内容に理由）</returns>
    Public Function テキスト１行出力(ByVal strLine As String, ByVal bln改行 As Boolean) As Boolean
        Try
            ' When Open was never called or failed, mWriter is Nothing, so this call throws, the
            ' message is recorded, and the method returns False.
            mWriter.Write(strLine)
            If bln改行 Then
                ' CR+LF is written explicitly rather than through WriteLine, so the line ending
                ' does not depend on the writer's NewLine setting.
                mWriter.Write(ControlChars.CrLf)
            End If
            Return True
        Catch ex As Exception
            mstrエラー内容 = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 項目の配列をＣＳＶ形式の１行に編集します。
    ''' </summary>
    ''' <param name="strItems">項目の配列</param>
    ''' <returns>カンマ区切りの文字列（カンマ、ダブルクォート、改行を含む項目はダブルクォートで囲む）</returns>
    Public Function テキスト１行ＣＳＶ形式編集(ByVal strItems() As String) As String
        ' The output array has one slot per input item, so an empty input array gives an empty
        ' string from Join.
        Dim strOut(strItems.Length - 1) As String
        For i As Integer = 0 To strItems.Length - 1
            Dim strItem As String = strItems(i)
            ' Nothing items become empty fields instead of failing in IndexOfAny.
            If strItem Is Nothing Then strItem = ""
            ' Example: the item ab"c contains a quote, so it becomes "ab""c", with the inner quote
            ' doubled and the whole field quoted, while the item abc is left bare.
            If strItem.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                strItem = """" & strItem.Replace("""", """""") & """"
            End If
            strOut(i) = strItem
        Next
        Return String.Join(",", strOut)
    End Function

    ''' <summary>
    ''' ファイルを閉じます（未出力のデータを書き込みます）。
    ''' </summary>
    Public Sub Close()
        If mWriter IsNot Nothing Then
            ' StreamWriter.Close flushes the buffered text before it releases the file, so output
            ' written since the last flush reaches the file only through this call.
            mWriter.Close()
            mWriter = Nothing
        End If
    End Sub

End Class
