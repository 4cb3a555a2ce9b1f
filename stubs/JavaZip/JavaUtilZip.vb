' Stand-in for the J# class library's java.util.zip (vjslib), which is not available here. Only the
' members that バックアップリストア共通 calls are given; they hand on to System.IO.Compression.ZipArchive
' (assembly System.IO.Compression).
Imports System.IO
Imports System.IO.Compression

Namespace Global.java.util.zip

    ''' <summary>
    ''' ＺＩＰ内の１ファイル（java.util.zip.ZipEntry の代わり）
    ''' </summary>
    Public Class ZipEntry

        ''' <summary>
        ''' 圧縮方式「Deflated」
        ''' </summary>
        Public Const DEFLATED As Integer = 8

        Private ReadOnly mName As String
        Private mMethod As Integer = DEFLATED
        ''' <summary>
        ''' 更新日時（1970/01/01 UTC からのミリ秒）。-1 は未設定
        ''' </summary>
        Private mTime As Long = -1

        Public Sub New(ByVal name As String)
            mName = name
        End Sub

        Public Function getName() As String
            Return mName
        End Function

        ''' <summary>
        ''' フォルダのエントリ（名前が / で終わる）かどうか
        ''' </summary>
        Public Function isDirectory() As Boolean
            Return mName.EndsWith("/")
        End Function

        Public Sub setMethod(ByVal method As Integer)
            mMethod = method
        End Sub

        Friend ReadOnly Property Method() As Integer
            Get
                Return mMethod
            End Get
        End Property

        Public Sub setTime(ByVal time As Long)
            mTime = time
        End Sub

        Public Function getTime() As Long
            Return mTime
        End Function

    End Class

    ''' <summary>
    ''' ＺＩＰファイルを書き出すストリーム（java.util.zip.ZipOutputStream の代わり）
    ''' </summary>
    Public Class ZipOutputStream

        Private ReadOnly mArchive As ZipArchive
        Private mEntryStream As Stream = Nothing

        Public Sub New(ByVal out As java.io.FileOutputStream)
            mArchive = New ZipArchive(out.BaseStream, ZipArchiveMode.Create)
        End Sub

        ''' <summary>
        ''' 新しいエントリを始めます。前のエントリが開いていれば閉じます。
        ''' </summary>
        Public Sub putNextEntry(ByVal e As ZipEntry)
            closeEntry()
            ' Any method other than DEFLATED is written uncompressed, and no size or CRC has to be
            ' set first; Java's ZipOutputStream throws a ZipException for a STORED entry whose
            ' size and CRC are not set before putNextEntry.
            Dim level As CompressionLevel = If(e.Method = ZipEntry.DEFLATED, CompressionLevel.Optimal, CompressionLevel.NoCompression)
            Dim entry As ZipArchiveEntry = mArchive.CreateEntry(e.getName(), level)
            If e.getTime() <> -1 Then
                entry.LastWriteTime = DateTimeOffset.FromUnixTimeMilliseconds(e.getTime()).ToLocalTime()
            End If
            mEntryStream = entry.Open()
        End Sub

        ''' <summary>
        ''' 今のエントリへバッファの off から len バイトを書き込みます。
        ''' </summary>
        Public Sub write(ByVal b() As SByte, ByVal off As Integer, ByVal len As Integer)
            ' If no entry has been started, or closeEntry has ended the current one, mEntryStream
            ' is Nothing and this throws a NullReferenceException; Java's ZipOutputStream throws a
            ' ZipException saying there is no current entry.
            mEntryStream.Write(java.io.FileOutputStream.ToBytes(b, off, len), 0, len)
        End Sub

        ''' <summary>
        ''' 今のエントリを閉じます。
        ''' </summary>
        Public Sub closeEntry()
            If mEntryStream IsNot Nothing Then
                mEntryStream.Dispose()
                mEntryStream = Nothing
            End If
        End Sub

        ''' <summary>
        ''' ＺＩＰファイルを書き終えて、元のストリームごと閉じます。
        ''' </summary>
        Public Sub close()
            closeEntry()
            mArchive.Dispose()
        End Sub

    End Class

    ''' <summary>
    ''' ＺＩＰファイルを読み込むストリーム（java.util.zip.ZipInputStream の代わり）
    ''' </summary>
    Public Class ZipInputStream

        Private ReadOnly mArchive As ZipArchive
        Private mIndex As Integer = -1
        Private mEntryStream As Stream = Nothing

        Public Sub New(ByVal [in] As java.io.FileInputStream)
            mArchive = New ZipArchive([in].BaseStream, ZipArchiveMode.Read)
        End Sub

        ''' <summary>
        ''' 次のエントリへ進み、その読み込みを始めます。
        ''' </summary>
        ''' <returns>次のエントリ。もう無ければ Nothing</returns>
        Public Function getNextEntry() As ZipEntry
            closeEntry()
            mIndex += 1
            If mIndex >= mArchive.Entries.Count Then
                Return Nothing
            End If
            Dim entry As ZipArchiveEntry = mArchive.Entries(mIndex)
            Dim result As New ZipEntry(entry.FullName)
            result.setTime(entry.LastWriteTime.ToUnixTimeMilliseconds())
            If Not result.isDirectory() Then
                mEntryStream = entry.Open()
            End If
            Return result
        End Function

        ''' <summary>
        ''' 今のエントリから最大 len バイトをバッファの off から読み込みます。
        ''' </summary>
        ''' <returns>読み込んだバイト数。エントリの終わりでは -1</returns>
        Public Function read(ByVal b() As SByte, ByVal off As Integer, ByVal len As Integer) As Integer
            If mEntryStream Is Nothing Then
                Return -1
            End If
            Return java.io.FileInputStream.ReadInto(mEntryStream, b, off, len)
        End Function

        Private Sub closeEntry()
            If mEntryStream IsNot Nothing Then
                mEntryStream.Dispose()
                mEntryStream = Nothing
            End If
        End Sub

        ''' <summary>
        ''' ＺＩＰファイルを閉じます（元のストリームも閉じます）。
        ''' </summary>
        Public Sub close()
            closeEntry()
            mArchive.Dispose()
        End Sub

    End Class

End Namespace
