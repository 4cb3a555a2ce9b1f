' Stand-in for the J# class library's java.io file streams (vjslib), which is not available here.
' Only the members that バックアップリストア共通 calls are given; they hand on to System.IO.FileStream.
Imports System.IO

Namespace Global.java.io

    ''' <summary>
    ''' ファイルへ書き込むストリーム（java.io.FileOutputStream の代わり）
    ''' </summary>
    Public Class FileOutputStream

        Friend ReadOnly BaseStream As FileStream

        ''' <summary>
        ''' ファイルを新しく作って（既存のファイルは上書きして）開きます。
        ''' </summary>
        Public Sub New(ByVal name As String)
            BaseStream = New FileStream(name, FileMode.Create, FileAccess.Write)
        End Sub

        ''' <summary>
        ''' バッファの off から len バイトを書き込みます。
        ''' </summary>
        Public Sub write(ByVal b() As SByte, ByVal off As Integer, ByVal len As Integer)
            BaseStream.Write(ToBytes(b, off, len), 0, len)
        End Sub

        ''' <summary>
        ''' ストリームを閉じます。
        ''' </summary>
        Public Sub close()
            BaseStream.Dispose()
        End Sub

        ''' <summary>
        ''' Java の符号付きバイト列の一部を .NET のバイト列にします。
        ''' </summary>
        Friend Shared Function ToBytes(ByVal b() As SByte, ByVal off As Integer, ByVal len As Integer) As Byte()
            Dim bytes(len - 1) As Byte
            Buffer.BlockCopy(b, off, bytes, 0, len)
            Return bytes
        End Function

    End Class

    ''' <summary>
    ''' ファイルを読み込むストリーム（java.io.FileInputStream の代わり）
    ''' </summary>
    Public Class FileInputStream

        Friend ReadOnly BaseStream As FileStream

        ''' <summary>
        ''' 既存のファイルを読み込み用に開きます。
        ''' </summary>
        Public Sub New(ByVal name As String)
            BaseStream = New FileStream(name, FileMode.Open, FileAccess.Read)
        End Sub

        ''' <summary>
        ''' 最大 len バイトをバッファの off から読み込みます。
        ''' </summary>
        ''' <returns>読み込んだバイト数。ファイルの終わりでは -1</returns>
        Public Function read(ByVal b() As SByte, ByVal off As Integer, ByVal len As Integer) As Integer
            Return ReadInto(BaseStream, b, off, len)
        End Function

        ''' <summary>
        ''' ストリームを閉じます。
        ''' </summary>
        Public Sub close()
            BaseStream.Dispose()
        End Sub

        ''' <summary>
        ''' .NET のストリームから Java の符号付きバイト列へ読み込みます（終わりでは -1）。
        ''' </summary>
        Friend Shared Function ReadInto(ByVal source As Stream, ByVal b() As SByte, ByVal off As Integer, ByVal len As Integer) As Integer
            Dim bytes(len - 1) As Byte
            Dim count As Integer = source.Read(bytes, 0, len)
            If count <= 0 Then
                Return -1
            End If
            Buffer.BlockCopy(bytes, 0, b, off, count)
            Return count
        End Function

    End Class

End Namespace

Namespace Global.java.util

    ''' <summary>
    ''' 日時（java.util.Date の代わり）。1970/01/01 UTC からのミリ秒を保持します。
    ''' </summary>
    Public Class [Date]

        Private ReadOnly mTime As Long

        Public Sub New(ByVal time As Long)
            mTime = time
        End Sub

    End Class

End Namespace
