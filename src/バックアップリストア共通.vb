' Provides the shared steps for backup and restore: packing files into a zip and extracting one
' named entry with the java.util.zip stream classes, marking which requested table names exist in
' the database, and storing or reading the backup folder in the 汎用マスタ row with ID BUP00 and CodeI
' 0. The Friend methods report failures through a returned stエラー情報, where a default value (Isエラー
' False) means success, and use a step label to say which phase failed. EpochToDate and
' DateToEpoch convert between .NET dates and Java millisecond timestamps so zip entries keep the
' files' last-write times. The constructor resolves the database kind once and stores it with a
' connection string in IsSqlServer and サーバー接続文字列.
Imports java.util.zip '20110119
''' <summary>
''' バックアップリストア共通クラスです。
''' </summary>
''' <remarks>
''' バックアップとリストアの共通処理を提供するクラスです。
''' </remarks>
Public Class バックアップリストア共通
#Region "メンバー定数宣言"
    ''' <summary>
    ''' The ID of the 汎用マスタ row (with CodeI 0) that holds the backup folder. It is used by both the
    ''' save and the read methods.
    ''' </summary>
    Private Const mstrID_バックアップ As String = "BUP00"
    ''' <summary>
    ''' Prefix that テーブル存在チェック puts in front of each requested table name found in the database.
    ''' </summary>
    Friend Const バックアップ対象マーク As String = "●"
#End Region

#Region "メンバー構造体宣言＆変数宣言"

#Region "エラー情報構造体の宣言"
    ''' <summary>
    ''' エラー情報を定義します。
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure stエラー情報
        ''' <summary>
        ''' A default-initialised structure has Isエラー False, so a method that never enters its Catch
        ''' returns a success value.
        ''' </summary>
        Public Isエラー As Boolean
        Public strメッセージ As String
        Public objException As Exception
        ''' <summary>
        ''' Every method in this class sets it to "".
        ''' </summary>
        Public strエラーSql As String
    End Structure
#End Region

#End Region

#Region "全てのライブラリで使用する処理"


    ''' <summary>
    ''' ＺＩＰファイルに圧縮する
    ''' </summary>
    ''' <param name="zipPath">ｚｉｐファイルの出力先（フルパス）</param>
    ''' <param name="filePaths">圧縮するファイル（フルパス）</param>
    ''' <param name="fileNames">圧縮したファイルの中での名前</param>
    ''' <returns>stエラー情報</returns>
    Friend Function Zip圧縮(ByVal zipPath As String, ByVal filePaths() As String, ByVal fileNames() As String) As stエラー情報
        ' The streams are declared outside Try so Finally can close whichever ones were opened
        ' before a failure.
        Dim fos As java.io.FileOutputStream = Nothing
        Dim zos As ZipOutputStream = Nothing
        Dim fis As java.io.FileInputStream = Nothing
        Dim data() As SByte
        Dim len As Integer
        Dim i As Integer
        Dim entryName As String
        Dim entry As ZipEntry
        Dim lastWriteTime As Date
        Dim stエラー As stエラー情報 = Nothing
        ' Names the current phase, so the error message tells preparation (opening the output)
        ' apart from compression.
        Dim step_info As String = ""

        Try
            step_info = "ＺＩＰ圧縮の準備"
            fos = New java.io.FileOutputStream(zipPath)
            zos = New ZipOutputStream(fos)
            step_info = "ＺＩＰ圧縮"
            '圧縮するファイル数分ループ
            For i = 0 To filePaths.Length - 1
                'ZOEに格納するデータのファイル名を定義
                entryName = fileNames(i)
                'ZOEを生成
                entry = New ZipEntry(entryName)
                '圧縮方式に「Deflated」を指定
                entry.setMethod(ZipEntry.DEFLATED)
                '日付情報を取得
                lastWriteTime = System.IO.File.GetLastWriteTime(filePaths(i))
                'ZOEに設定
                entry.setTime(DateToEpoch(lastWriteTime))
                'ZOSにZOEを設定する
                zos.putNextEntry(entry)
                'ＺＩＰ化するファイルを読み込む
                fis = New java.io.FileInputStream(filePaths(i))
                ' An 8 KB buffer. It is SByte because the Java stream methods work with signed
                ' bytes.
                data = New SByte(8192 - 1) {}
                ' 書き込みファイル読み込み・書き込みループ
                Do
                    ' ファイル読み込み
                    len = fis.read(data, 0, data.Length)
                    ' 読み込みファイルの終端まで読んだ場合、ループを抜ける
                    If (len <= 0) Then
                        ' read returns -1 at the end of the file, so any value ≤ 0 ends the copy
                        ' for this file.
                        Exit Do
                    End If
                    ' 書き込みファイルに書き込み
                    zos.write(data, 0, len)
                Loop
                fis.close()
                ' The entry is closed after each file, before putNextEntry starts the next one.
                ' fileNames must have at least as many elements as filePaths.
                zos.closeEntry()
            Next
            ' Closing zos writes the zip directory and also closes fos. The later closes repeat
            ' that harmlessly.
            zos.close()
            fos.close()
        Catch ex As Exception
            stエラー.Isエラー = True
            stエラー.strメッセージ = step_info & "でエラーが発生しました。"
            stエラー.objException = ex
            stエラー.strエラーSql = ""
        Finally
            ' Each close has its own Try, so a failing close cannot skip the others or replace the
            ' error already recorded.
            Try
                If fis IsNot Nothing Then fis.close()
            Catch
            End Try
            Try
                If zos IsNot Nothing Then zos.close()
            Catch
            End Try
            Try
                If fos IsNot Nothing Then fos.close()
            Catch
            End Try
        End Try
        Return stエラー
    End Function

    ''' <summary>
    ''' ｚｉｐファイルを解凍する
    ''' </summary>
    ''' <param name="zipPath">ｚｉｐファイルのフルパス</param>
    ''' <param name="extractFileName">解凍するファイル名</param>
    ''' <param name="isExists">解凍するファイルが存在するか</param>
    ''' <param name="filePath">出力先のパス</param>
    ''' <param name="fileName">出力するファイル名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function Zip解凍(ByVal zipPath As String, ByVal extractFileName As String, _
                          ByRef isExists As Boolean, _
                          Optional ByVal filePath As String = "", Optional ByVal fileName As String = "") As stエラー情報
        Dim step_info As String = ""
        Dim stエラー As New stエラー情報
        ' Reset first, so the caller sees False unless a matching entry is actually found.
        isExists = False
        Dim fis As java.io.FileInputStream = Nothing
        Dim zis As java.util.zip.ZipInputStream = Nothing
        Dim fos As java.io.FileOutputStream = Nothing
        Try
            step_info = "ＺＩＰ解凍の準備"
            fis = New java.io.FileInputStream(zipPath)
            zis = New java.util.zip.ZipInputStream(fis)
            Dim entry As java.util.zip.ZipEntry
            Dim name As String
            Dim lastUpdateTime As Long
            Dim len As Integer
            Dim data() As SByte
            Dim streamDate As String
            Do
                step_info = "ＺＩＰ内のファイルチェック"
                entry = zis.getNextEntry()
                If entry Is Nothing Then Exit Do
                If entry.isDirectory = False Then
                    '解凍出来るファイル
                    name = IO.Path.GetFileName(entry.getName)
                    ' Only the last path part of the entry name is compared, case-insensitively.
                    ' For example, an entry named data/A.DAT matches extractFileName a.dat.
                    If name.ToUpper = extractFileName.ToUpper Then
                        'ファイル名が一致した場合
                        isExists = True
                        ' An empty filePath turns the call into an existence check. The method
                        ' stops with isExists True and writes nothing.
                        If filePath = "" Then
                            'チェックのみ
                            Exit Do
                        End If
                        step_info = "ＺＩＰファイルの解凍"
                        'ファイル作成
                        streamDate = IO.Path.Combine(filePath, fileName)
                        ' The output goes to filePath combined with fileName, so the extracted
                        ' file can have a different name from the entry.
                        fos = New java.io.FileOutputStream(streamDate)
                        data = New SByte(8192 - 1) {}
                        Do
                            ' Reads only the current entry's data. It returns -1 at the end of
                            ' that entry, not at the end of the zip.
                            len = zis.read(data, 0, data.Length)
                            If len <= 0 Then
                                Exit Do
                            End If
                            fos.write(data, 0, len)
                        Loop
                        fos.close()
                        ' The entry's millisecond time is applied after fos is closed, so the
                        ' final write does not overwrite the restored timestamp.
                        lastUpdateTime = entry.getTime()
                        'ファイルのタイムスタンプを更新
                        IO.File.SetLastWriteTime(streamDate, EpochToDate(lastUpdateTime))
                        ' Only the first matching entry is extracted. Any later entries with the
                        ' same name are ignored.
                        Exit Do
                    End If
                End If
            Loop
            zis.close()
            fis.close()
        Catch ex As Exception
            stエラー.Isエラー = True
            stエラー.strメッセージ = step_info & "でエラーが発生しました。"
            stエラー.objException = ex
            stエラー.strエラーSql = ""
        Finally
            Try
                If fos IsNot Nothing Then fos.close()
            Catch
            End Try
            Try
                If zis IsNot Nothing Then zis.close()
            Catch
            End Try
            Try
                If fis IsNot Nothing Then fis.close()
            Catch
            End Try
        End Try
        Return stエラー
    End Function

    ''' <summary>
    ''' Converts Java milliseconds since 1970 UTC into a local Date. One millisecond is 10,000
    ''' ticks, so 86,400,000 ms adds 864,000,000,000 ticks and gives 1970-01-02 00:00, which
    ''' ToLocalTime treats as UTC and shifts to local time.
    ''' </summary>
    Private Function EpochToDate(ByVal lngEpoch As Long) As Date
        Dim ticks As Long
        Dim unixEpochTicks As Long
        Dim dt As Date = CDate("1970/01/01 00:00:00.000")
        unixEpochTicks = dt.Ticks
        ' ミリ秒単位を100ナノ秒単位に変換してUnix epochに加算
        ticks = lngEpoch * 10000L + unixEpochTicks
        ' Dateへ変換して、更にローカル時刻に変換
        dt = New Date(ticks)
        EpochToDate = dt.ToLocalTime()
    End Function

    ''' <summary>
    ''' The inverse of EpochToDate: the local date goes to UTC, the 1970 base is subtracted, and the
    ''' result is divided down to milliseconds.
    ''' </summary>
    Private Function DateToEpoch(ByVal datDate As Date) As Long
        Dim javaDate As java.util.Date
        Dim ticks As Long
        Dim utcTicks As Long
        Dim unixEpochTicks As Long = CDate("1970/01/01 00:00:00.000").Ticks
        ' Dateから処理系のEpochであるDateTime.MinValueより経過した
        ' ミリ秒単位の時刻を得て、Unix epochを減じる
        utcTicks = datDate.ToUniversalTime().Ticks
        ' Integer division drops sub-millisecond ticks. For example, 1970-01-01 00:00:01.0000005
        ' UTC gives 1000.
        ticks = (utcTicks - unixEpochTicks) \ 10000L
        ' Dateからjava.util.Dateへ変換
        javaDate = New java.util.Date(ticks)
        Return ticks
    End Function

    ''' <summary>
    ''' 対象テーブルの存在チェックを行います。
    ''' </summary>
    ''' <param name="strテーブル名">対象テーブルを指定します。</param>
    ''' <returns>stエラー情報</returns>
    ''' <remarks></remarks>
    Friend Function テーブル存在チェック(ByRef strテーブル名() As String) As stエラー情報
        Dim i As Integer
        Dim cnDB As Data.Common.DbConnection
        Dim dataTable As Data.DataTable
        Dim stエラー As stエラー情報

        stエラー = Nothing

        Dim strStep As String = ""
        cnDB = Nothing
        dataTable = Nothing

        Dim intOK As Integer
        Try
            'DBオープン
            AppGlobal.DB.OpenConnection()

            'コネクション取得
            cnDB = AppGlobal.DB.GetConnection()
            ' With the standard SQL Server schema restrictions, the fourth value is the table
            ' type, so BASE TABLE leaves views out.
            dataTable = cnDB.GetSchema("Tables", {Nothing, Nothing, Nothing, "BASE TABLE"})


            '存在するテーブル数分ループ
            For i = 0 To dataTable.Rows.Count - 1

                With dataTable.Rows(i)
                    ' Database names are upper-cased, but Array.IndexOf compares exactly. The
                    ' caller's names must therefore already be upper case: {"COW"} becomes
                    ' {"●COW"} when a table named Cow exists.
                    strStep = dataTable.Rows(i).Item("TABLE_NAME").ToString.ToUpper

                    intOK = Array.IndexOf(strテーブル名, strStep)

                    '対象テーブル名の場合
                    If intOK >= 0 Then
                        ' Marking changes the element, so a name that is already marked cannot
                        ' match again. Only the first of duplicate names gets the mark.
                        strテーブル名(intOK) = バックアップ対象マーク & strテーブル名(intOK)
                    End If
                End With
            Next

        Catch ex As Exception
            stエラー.Isエラー = True
            ' strStep still holds the last table name read, which places the failure in the
            ' message.
            stエラー.strメッセージ = strStep & "テーブル情報の取得でエラーが発生しました。"
            stエラー.objException = ex
            stエラー.strエラーSql = ""
        End Try

        'DBクローズ
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()
        'コネクション破棄
        If cnDB IsNot Nothing Then cnDB = Nothing
        'データテーブル破棄
        If dataTable IsNot Nothing Then dataTable.Dispose() : dataTable = Nothing
        Return stエラー
    End Function

    ''' <summary>
    ''' バックアップ先を保存します。
    ''' </summary>
    ''' <param name="strバックアップ先">バックアップ先を指定します。</param>
    ''' <returns>stエラー情報</returns>
    ''' <remarks></remarks>
    Friend Function バックアップ先保存(ByVal strバックアップ先 As String) As stエラー情報
        Dim i As Integer
        Dim sqlcms() As Data.Common.DbCommand
        Dim stエラー As stエラー情報
        Dim 成功 As Boolean = True
        Dim strStep As String = ""
        Dim 更新件数 As Integer
        ' One transaction per database connection. GetDataCommand returns commands that are paired
        ' with transactions by index.
        Dim iso酪農() As Data.Common.DbTransaction
        Dim ex As Exception = Nothing
        iso酪農 = Nothing
        sqlcms = Nothing

        Dim strID As String
        Dim strSql As String = ""
        Dim strNowSql As String
        Dim strユーザーID As String
        Try
            strStep = "バックアップ先の保存準備中にエラーが発生しました。"

            'DB接続
            AppGlobal.DB.OpenConnection()

            'トランザクション取得
            iso酪農 = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)

            'データコマンド取得
            sqlcms = AppGlobal.DB.GetDataCommand()

            '酪農DB用
            For i = 0 To iso酪農.Length - 1
                sqlcms(i).Transaction = iso酪農(i)
            Next

            strID = "'" & mstrID_バックアップ & "'"
            ' Quotes are doubled and the whole value is wrapped as an SQL literal. For example,
            ' D:\a'b becomes 'D:\a''b'.
            strバックアップ先 = "'" & Replace(strバックアップ先, "'", "''") & "'"
            ' A server-side expression for the current time. It is inserted unquoted into both
            ' statements.
            strNowSql = AppGlobal.DB.GetServerNowSql
            strユーザーID = "'" & Replace(AppGlobal.User.UserID, "'", "''") & "'"

            strStep = "バックアップ先の保存中にエラーが発生しました。"

            '酪農DB用
            For i = 0 To iso酪農.Length - 1

                'テーブルの列を取得し、SQL文を構築
                strSql = "UPDATE [汎用マスタ] SET"
                strSql &= " [DataS]=" & strバックアップ先
                strSql &= ",[UpdateTime]= " & strNowSql
                strSql &= ",[UpdateUser]= " & strユーザーID
                strSql &= " WHERE [ID]=" & strID
                strSql &= " AND [CodeI]= 0"

                'SQL文を設定
                sqlcms(i).CommandText = strSql

                更新件数 = sqlcms(i).ExecuteNonQuery

                ' Works as an upsert. If the UPDATE touches no row, the ID and CodeI 0 row does
                ' not exist yet, so it is inserted.
                If 更新件数 < 1 Then
                    strSql = "INSERT INTO [汎用マスタ]"
                    strSql &= " (ID,CodeI,DataS,UpdateTime,UpdateUser)"
                    strSql &= " VALUES("
                    strSql &= strID
                    strSql &= ",0"
                    strSql &= "," & strバックアップ先
                    strSql &= "," & strNowSql
                    strSql &= "," & strユーザーID
                    strSql &= ")"

                    'SQL文を設定
                    sqlcms(i).CommandText = strSql

                    更新件数 = sqlcms(i).ExecuteNonQuery
                End If
            Next

            'コミット
            If iso酪農 IsNot Nothing Then
                ' The commits run only after every connection's statement has succeeded. A failure
                ' anywhere jumps past them to the rollback below.
                For i = 0 To iso酪農.Length - 1
                    iso酪農(i).Commit()
                Next
            End If

        Catch ex
            成功 = False
            stエラー.Isエラー = True
            stエラー.strメッセージ = strStep
            stエラー.objException = ex
            stエラー.strエラーSql = ""
        End Try

        'ロールバック
        If 成功 = False AndAlso iso酪農 IsNot Nothing Then
            ' Rollback failures are swallowed, so the returned error still describes the original
            ' problem.
            Try
                For i = 0 To iso酪農.Length - 1
                    iso酪農(i).Rollback()
                Next
            Catch ex1 As Exception
                'ロールバックに失敗した場合は、ここに来る
            End Try
        End If

        'DBクローズ
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()
        'コマンド破棄
        If sqlcms IsNot Nothing Then
            ' The commands are disposed after the connection is closed, whether the save succeeded
            ' or failed.
            For i = 0 To sqlcms.Length - 1
                sqlcms(i).Dispose()
                sqlcms(i) = Nothing
            Next
            sqlcms = Nothing
        End If
        'トランザクション破棄
        If iso酪農 IsNot Nothing Then
            For i = 0 To iso酪農.Length - 1
                iso酪農(i).Dispose()
                iso酪農(i) = Nothing
            Next
            iso酪農 = Nothing
        End If

        Return stエラー
    End Function

    ''' <summary>
    ''' バックアップ先を取得します。
    ''' </summary>
    ''' <param name="strバックアップ先">取得したバックアップ先を設定する変数を指定します。</param>
    ''' <returns>stエラー情報</returns>
    ''' <remarks></remarks>
    Friend Function バックアップ先取得(ByRef strバックアップ先 As String) As stエラー情報
        Dim strSQL As String = ""
        Dim dataTable As System.Data.DataTable = Nothing
        Dim ex As Exception = Nothing
        Dim stエラー As stエラー情報 = Nothing
        Dim objバックアップ先 As Object = Nothing

        strSQL = "SELECT DataS FROM 汎用マスタ "
        strSQL &= " WHERE ID = '" & mstrID_バックアップ & "'"
        strSQL &= " AND CodeI = 0"

        Try
            dataTable = AppGlobal.DB.GetDataTable(strSQL)
            ' With no matching row, strバックアップ先 keeps the value the caller passed in. A database
            ' NULL becomes "".
            If dataTable.Rows.Count > 0 Then
                objバックアップ先 = dataTable.Rows(0).Item(0)
                If IsDBNull(objバックアップ先) Then
                    strバックアップ先 = ""
                Else
                    strバックアップ先 = objバックアップ先.ToString
                End If

            End If
        Catch ex
            stエラー.Isエラー = True
            stエラー.strメッセージ = "バックアップ先の取得でエラーが発生しました。"
            stエラー.objException = ex
            stエラー.strエラーSql = ""
        Finally
            If dataTable IsNot Nothing Then dataTable.Dispose() : dataTable = Nothing
        End Try

        Return stエラー

    End Function
#End Region

#Region "内部処理"
    ''' <summary>
    ''' Both fields are filled by DB接続情報編集 when the object is constructed.
    ''' </summary>
    Friend IsSqlServer As Boolean = False
    Friend サーバー接続文字列 As String = ""

    Private Sub DB接続情報編集()
        Dim DBType As DatabaseKind = AppGlobal.DB.GetSettingDatabaseKind() 'DBの種類を取得

        Dim odbc As String = ""
        'DB種類チェック
        Select Case DBType
            ' SqlServer and the two Jet kinds are kept as they are. Any other kind is mapped by
            ' AppGlobal.System.SystemBefore: True maps to SqlServer, otherwise to MdbJet.
            Case DatabaseKind.SqlServer
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble

            Case Else
                'それ以外はビルド前形状に応じて
                If AppGlobal.System.SystemBefore = True Then
                    DBType = DatabaseKind.SqlServer
                Else
                    DBType = DatabaseKind.MdbJet
                End If
        End Select

        If DBType = DatabaseKind.SqlServer Then
            Dim sb As System.Data.SqlClient.SqlConnectionStringBuilder = AppGlobal.DB.GetConnectionStringSql(-1)

            With sb
                ' Builds an ODBC-style string from the SQL Server settings. It uses Integrated
                ' Security=SSPI when Windows authentication is set, and the uid and pwd values
                ' otherwise.
                odbc = "odbc;Driver=sql server;"
                odbc &= "server=" & .DataSource & ";"
                odbc &= "database=" & .InitialCatalog & ";"
                If .IntegratedSecurity Then
                    odbc &= "Integrated Security=SSPI;"
                Else
                    odbc &= "uid=" & .UserID & ";"
                    odbc &= "pwd=" & .Password & ";"
                End If
            End With
        Else
            Dim sb As System.Data.OleDb.OleDbConnectionStringBuilder = AppGlobal.DB.GetConnectionStringMdb(0)
            With sb
                ' For Jet kinds, the stored value is only the database file path taken from
                ' DataSource.
                odbc = .DataSource
            End With
        End If
        IsSqlServer = (DBType = DatabaseKind.SqlServer)
        サーバー接続文字列 = odbc

    End Sub
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' バックアップリストア共通クラスの新しいインスタンスを生成します。
    ''' </summary>
    ''' <remarks>
    ''' バックアップリストア共通クラスの新しいインスタンスを生成します。
    ''' </remarks>
    Public Sub New()
        ' Runs the connection setup at construction, so IsSqlServer and サーバー接続文字列 are ready before
        ' any method is called.
        DB接続情報編集()
    End Sub
#End Region


End Class
