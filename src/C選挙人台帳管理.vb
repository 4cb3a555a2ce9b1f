''' <summary>
''' 選挙人台帳管理クラスです。
''' </summary>
''' <remarks>
''' ホストデータ取込で作成した選挙人１人分のデータ（st選挙人台帳）を、選挙人台帳、選挙人台帳付帯情報、
''' 選挙人異動情報、投票情報に登録する。トランザクションは呼出し元が CDB で管理する。
''' </remarks>
Public Class C選挙人台帳管理

    ''' <summary>異動情報（異動事由）</summary>
    Public Structure st異動情報
        ''' <summary>
        ''' Both values are converted with CInt when stored, so they must be numeric, and 異動情報登録
        ''' skips any entry whose 異動事由コード is empty.
        ''' </summary>
        Public 異動事由種別 As String
        Public 異動事由コード As String
    End Structure

    ''' <summary>投票情報（選挙ごと）</summary>
    Public Structure st投票情報
        ''' <summary>
        ''' A value of 0 marks an unused slot, which 投票情報登録 skips.
        ''' </summary>
        Public 選挙ID As Integer
        Public 投票状態 As String
        ''' <summary>
        ''' Accepted as yyyyMMdd or yyyy/MM/dd, and any other text leaves both date columns of the
        ''' new row Null.
        ''' </summary>
        Public 投票日 As String
        ''' <summary>
        ''' This is parsed with TimeSpan.TryParse and added to the vote date, and it is ignored when
        ''' the date is missing or the time does not parse.
        ''' </summary>
        Public 投票時刻 As String
    End Structure

    ''' <summary>選挙人１人分の登録データ（未設定の項目は Nothing）</summary>
    Public Structure st選挙人台帳
        ''' <summary>データ設定中（True の間は項目の上書き・結合を判定しない）</summary>
        Public データ設定 As Boolean
        ''' <summary>
        ''' 選挙人登録 converts this with CLng first, so a Nothing or non-numeric value throws before
        ''' anything is written.
        ''' </summary>
        Public 個人番号 As String
        Public バーコード As String
        Public 名簿登録日 As String
        Public 投票区 As String
        Public 簿冊番号 As String
        Public 頁番号 As String
        Public 行番号 As String
        Public 性別 As String
        Public カナ氏名 As String
        Public 漢字氏名 As String
        Public 生年月日 As String
        ''' <summary>
        ''' These name parts are used only to build カナ氏名 or 漢字氏名 when that field is Nothing.
        ''' </summary>
        Public カナ氏 As String
        Public カナ名 As String
        Public 漢字氏 As String
        Public 漢字名 As String
        ''' <summary>
        ''' This code is joined with 番地, 号 and 枝番 into the single 住所コード column.
        ''' </summary>
        Public 現住所住所コード As String
        Public 現住所郵便番号 As String
        Public 現住所１ As String
        Public 現住所２ As String
        Public 現住所_番地 As String
        Public 現住所_号 As String
        Public 現住所_枝番 As String
        Public 転入届出日 As String
        Public 転入日 As String
        Public 前住所自治体コード As String
        Public 前住所郵便番号 As String
        Public 前住所１ As String
        Public 前住所２ As String
        Public 再転入回復日 As String
        ''' <summary>
        ''' 異動日 and 異動届出日 are not in 台帳列, and each 異動事由 row in 選挙人異動情報 receives them.
        ''' </summary>
        Public 異動日 As String
        Public 異動届出日 As String
        Public 選挙人属性 As String
        Public 異動先自治体コード As String
        Public 異動先郵便番号 As String
        Public 異動先住所１ As String
        Public 異動先住所２ As String
        Public 世帯コード As String
        Public 続柄コード As String
        Public 世帯主名 As String
        Public 国籍区分 As String
        Public 在外選挙人証番号 As String
        Public 資格区分 As String
        Public 在宅代理補助者氏名 As String
        Public 特定外字フラグ As String
        Public メモ As String
        Public 予備１ As String
        Public 付帯項目１ As String
        Public 付帯項目２ As String
        Public 付帯項目３ As String
        Public 付帯項目４ As String
        Public 付帯項目５ As String
        Public 付帯項目６ As String
        Public 付帯項目７ As String
        Public 付帯項目８ As String
        Public 付帯項目９ As String
        Public 付帯項目１０ As String
        Public 異動情報() As st異動情報
        Public 投票情報() As st投票情報
        ''' <summary>
        ''' This is the highest 投票情報 slot to process, and the loop also stops at the array's last
        ''' index, so a larger value never reads past the array.
        ''' </summary>
        Public 投票情報Index最大 As Integer
    End Structure

    ''' <summary>選挙人台帳の列と登録データの項目（列名, 項目名, 日付(yyyyMMdd の数値)か）。異動日・異動届出日は選挙人異動情報に登録する。</summary>
    Private Shared ReadOnly 台帳列 As String()() = { _
        New String() {"バーコード", "バーコード", ""}, _
        New String() {"登録日", "名簿登録日", "日付"}, _
        New String() {"投票区コード", "投票区", ""}, _
        New String() {"簿冊番号", "簿冊番号", ""}, _
        New String() {"頁番号", "頁番号", ""}, _
        New String() {"行番号", "行番号", ""}, _
        New String() {"性別", "性別", ""}, _
        New String() {"カナ氏名", "カナ氏名", ""}, _
        New String() {"漢字氏名", "漢字氏名", ""}, _
        New String() {"生年月日", "生年月日", "日付"}, _
        New String() {"郵便番号", "現住所郵便番号", ""}, _
        New String() {"現住所１", "現住所１", ""}, _
        New String() {"現住所２", "現住所２", ""}, _
        New String() {"転入届出日", "転入届出日", "日付"}, _
        New String() {"転入日", "転入日", "日付"}, _
        New String() {"前住所自治体コード", "前住所自治体コード", ""}, _
        New String() {"前住所郵便番号", "前住所郵便番号", ""}, _
        New String() {"前住所１", "前住所１", ""}, _
        New String() {"前住所２", "前住所２", ""}, _
        New String() {"再転入回復日", "再転入回復日", "日付"}, _
        New String() {"選挙人属性", "選挙人属性", ""}, _
        New String() {"異動先自治体コード", "異動先自治体コード", ""}, _
        New String() {"異動先郵便番号", "異動先郵便番号", ""}, _
        New String() {"異動先住所１", "異動先住所１", ""}, _
        New String() {"異動先住所２", "異動先住所２", ""}, _
        New String() {"世帯コード", "世帯コード", ""}, _
        New String() {"続柄コード", "続柄コード", ""}, _
        New String() {"世帯主名", "世帯主名", ""}, _
        New String() {"国籍区分", "国籍区分", ""}, _
        New String() {"在外選挙人証番号", "在外選挙人証番号", ""}, _
        New String() {"資格区分", "資格区分", ""}, _
        New String() {"在宅代理補助者氏名", "在宅代理補助者氏名", ""}, _
        New String() {"特定外字フラグ", "特定外字フラグ", ""}, _
        New String() {"メモ", "メモ", ""}, _
        New String() {"予備１", "予備１", ""}}

    ''' <summary>選挙人台帳付帯情報の列（項目１～項目１０）と登録データの項目（付帯項目１～付帯項目１０）</summary>
    Private Shared ReadOnly 付帯番号() As String = {"１", "２", "３", "４", "５", "６", "７", "８", "９", "１０"}

    Private mobjAdoDB As CDB
    ''' <summary>
    ''' This is overwritten before every statement, so after an exception it names the statement
    ''' that failed.
    ''' </summary>
    Private mstr実行SQL As String = ""

    ''' <summary>
    ''' 選挙人台帳管理クラスの新しいインスタンスを生成します。
    ''' </summary>
    ''' <param name="objAdoDB">接続済みのデータベース</param>
    Public Sub New(ByVal objAdoDB As CDB)
        mobjAdoDB = objAdoDB
    End Sub

    ''' <summary>最後に実行した（エラーになった）SQL</summary>
    Public ReadOnly Property 実行SQL() As String
        Get
            Return mstr実行SQL
        End Get
    End Property

    ''' <summary>
    ''' 選挙人１人分のデータを登録します（例外は呼出し元へ）。
    ''' </summary>
    ''' <param name="st台帳">登録データ</param>
    ''' <param name="str名簿区分">名簿区分</param>
    ''' <param name="dat執行日">執行日</param>
    ''' <param name="str執行日ID">執行日ID（新規登録時に設定）</param>
    ''' <param name="str名簿登録日">登録データに名簿登録日がない場合の名簿登録日（yyyyMMdd、空文字は設定しない）</param>
    ''' <param name="bln異動">True:異動データ（既存の選挙人を更新し修正日を設定） False:新規（名簿）データ</param>
    ''' <returns>True:新規登録 False:既存の選挙人を更新</returns>
    ''' <remarks>
    ''' 登録データの Nothing の項目は登録しない（既存の値を残す）。空文字の項目は Null にする。
    ''' </remarks>
    Public Function 選挙人登録(ByVal st台帳 As st選挙人台帳, ByVal str名簿区分 As String, ByVal dat執行日 As Date, _
                              ByVal str執行日ID As String, ByVal str名簿登録日 As String, ByVal bln異動 As Boolean) As Boolean
        ' This is a boxed copy used for reflective field reads.
        Dim obj台帳 As Object = st台帳
        Dim lst列 As New List(Of String)
        Dim lst値 As New List(Of Object)
        ' 個人番号 is converted once here, so bad input throws before any statement runs.
        Dim lng個人番号 As Long = CLng(st台帳.個人番号)
        Dim bln新規 As Boolean

        ' 氏・名だけの場合は氏名にまとめる（カナは半角空白、漢字は全角空白で区切る）
        If st台帳.カナ氏名 Is Nothing AndAlso (st台帳.カナ氏 IsNot Nothing OrElse st台帳.カナ名 IsNot Nothing) Then
            ' Example: with only the surname ABC, the join gives 'ABC ', and Trim removes the
            ' trailing half-width space.
            st台帳.カナ氏名 = (st台帳.カナ氏 & " " & st台帳.カナ名).Trim
        End If
        If st台帳.漢字氏名 Is Nothing AndAlso (st台帳.漢字氏 IsNot Nothing OrElse st台帳.漢字名 IsNot Nothing) Then
            ' Trim is limited to the full-width space, so it removes the separator left when one
            ' part is missing, along with any full-width spaces at the outer ends.
            st台帳.漢字氏名 = (st台帳.漢字氏 & "　" & st台帳.漢字名).Trim("　"c)
        End If
        ' The caller's default fills only a record that has no 名簿登録日 of its own, and an empty
        ' default leaves the field Nothing, so the column is not touched.
        If st台帳.名簿登録日 Is Nothing AndAlso str名簿登録日 <> "" Then
            st台帳.名簿登録日 = str名簿登録日
        End If
        ' The box is rebuilt after the edits above, because assigning a structure to Object copies
        ' it and the earlier box still holds the unedited values.
        obj台帳 = st台帳

        ' Only fields that are not Nothing become columns, so an UPDATE leaves every other column
        ' unchanged. An empty string still becomes a column and is stored as Null.
        For Each str列() As String In 台帳列
            Dim str値 As String = CType(GetType(st選挙人台帳).GetField(str列(1)).GetValue(obj台帳), String)
            If str値 IsNot Nothing Then
                lst列.Add(str列(0))
                ' The third entry of each row marks a date column, which is stored as an integer
                ' with the slashes removed, so yyyy/MM/dd becomes yyyyMMdd.
                lst値.Add(登録値(str値, str列(2) = "日付"))
            End If
        Next
        ' 住所コードは町丁目コードに番地、号、枝番を続けたもの
        If st台帳.現住所住所コード IsNot Nothing OrElse st台帳.現住所_番地 IsNot Nothing OrElse _
           st台帳.現住所_号 IsNot Nothing OrElse st台帳.現住所_枝番 IsNot Nothing Then
            ' The column is written when any part is set, and missing parts add empty text. For
            ' example, code 0012 with 番地 5 and nothing else gives 00125.
            lst列.Add("住所コード")
            lst値.Add(登録値(st台帳.現住所住所コード & st台帳.現住所_番地 & st台帳.現住所_号 & st台帳.現住所_枝番, False))
        End If

        mstr実行SQL = "SELECT COUNT(*) FROM 選挙人台帳 WHERE 個人番号 = ? AND 名簿区分 = ? AND 執行日 = ?"
        ' A person is identified by 個人番号, 名簿区分 and 執行日, and a count of 0 means this person is new
        ' for that roll and election date.
        bln新規 = (CInt(mobjAdoDB.ExecuteScalar(mstr実行SQL, lng個人番号, str名簿区分, dat執行日)) = 0)

        ' 修正日 is set only when a 異動 record updates an existing person, so new rows and non-異動
        ' loads never get it.
        If bln異動 AndAlso Not bln新規 Then
            lst列.Add("修正日")
            lst値.Add(Today)
        End If
        lst列.Add("UpdateTime")
        lst値.Add(Now)
        lst列.Add("UpdateUser")
        lst値.Add(AppGlobal.User.UserID)

        If bln新規 Then
            ' The key columns are added only for an INSERT, and they go first, so 執行日ID is written
            ' only when the row is created.
            lst列.InsertRange(0, New String() {"個人番号", "名簿区分", "執行日", "執行日ID"})
            lst値.InsertRange(0, New Object() {lng個人番号, str名簿区分, dat執行日, 登録値(str執行日ID, False)})
            mstr実行SQL = "INSERT INTO 選挙人台帳 (" & String.Join(", ", lst列.ToArray) & ") VALUES (" & _
                          String.Join(", ", Enumerable.Repeat("?", lst列.Count).ToArray) & ")"
        Else
            ' For example, columns 性別 and UpdateTime give SET 性別 = ?, UpdateTime = ?. UpdateTime
            ' and UpdateUser are always present, so the SET list is never empty.
            mstr実行SQL = "UPDATE 選挙人台帳 SET " & String.Join(" = ?, ", lst列.ToArray) & " = ?" & _
                          " WHERE 個人番号 = ? AND 名簿区分 = ? AND 執行日 = ?"
            ' The key values come after the SET values, matching the order of the placeholders in
            ' the WHERE clause.
            lst値.AddRange(New Object() {lng個人番号, str名簿区分, dat執行日})
        End If
        ' The parameters are positional, so lst値 must stay in the same order as the column list,
        ' followed by the key values.
        mobjAdoDB.ExecuteNonQuery(mstr実行SQL, lst値.ToArray)

        付帯情報登録(obj台帳, lng個人番号, str名簿区分, dat執行日)
        異動情報登録(st台帳, lng個人番号, str名簿区分, dat執行日)
        投票情報登録(st台帳, lng個人番号, str名簿区分, dat執行日)

        ' The three child tables are written after the main row on the same connection, and the
        ' result tells the caller whether the person was inserted.
        Return bln新規
    End Function

    ''' <summary>付帯項目が１つでもあれば、選挙人台帳付帯情報を登録（置き換え）します。</summary>
    Private Sub 付帯情報登録(ByVal obj台帳 As Object, ByVal lng個人番号 As Long, ByVal str名簿区分 As String, ByVal dat執行日 As Date)
        ' The key columns come first, so if no 付帯項目 is added after them the count stays 3.
        Dim lst列 As New List(Of String)(New String() {"個人番号", "名簿区分", "執行日"})
        Dim lst値 As New List(Of Object)(New Object() {lng個人番号, str名簿区分, dat執行日})

        For Each str番号 As String In 付帯番号
            ' The field name is 付帯項目 plus a full-width number, and the matching column is 項目 plus
            ' the same number.
            Dim str値 As String = CType(GetType(st選挙人台帳).GetField("付帯項目" & str番号).GetValue(obj台帳), String)
            If str値 IsNot Nothing Then
                lst列.Add("項目" & str番号)
                lst値.Add(登録値(str値, False))
            End If
        Next
        ' When no 付帯項目 is set, the existing 付帯情報 row is left in place rather than deleted.
        If lst列.Count = 3 Then Exit Sub

        mstr実行SQL = "DELETE FROM 選挙人台帳付帯情報 WHERE 個人番号 = ? AND 名簿区分 = ? AND 執行日 = ?"
        ' Delete-then-insert replaces the whole row, so values in columns whose 付帯項目 is Nothing
        ' are not carried over from the old row.
        mobjAdoDB.ExecuteNonQuery(mstr実行SQL, lng個人番号, str名簿区分, dat執行日)
        mstr実行SQL = "INSERT INTO 選挙人台帳付帯情報 (" & String.Join(", ", lst列.ToArray) & ") VALUES (" & _
                      String.Join(", ", Enumerable.Repeat("?", lst列.Count).ToArray) & ")"
        mobjAdoDB.ExecuteNonQuery(mstr実行SQL, lst値.ToArray)
    End Sub

    ''' <summary>
    ''' 異動事由ごとに選挙人異動情報を登録（同じ種別・事由は置き換え）します。
    ''' </summary>
    Private Sub 異動情報登録(ByVal st台帳 As st選挙人台帳, ByVal lng個人番号 As Long, ByVal str名簿区分 As String, ByVal dat執行日 As Date)
        Dim strKey As String = " WHERE 個人番号 = ? AND 名簿区分 = ? AND 執行日 = ? AND 異動事由種別 = ?"

        If st台帳.異動情報 Is Nothing Then Exit Sub
        For Each st異動 As st異動情報 In st台帳.異動情報
            ' Entries without a 事由コード are skipped, and other non-numeric 種別 or コード text makes CInt
            ' throw, which aborts the registration.
            If st異動.異動事由コード = "" Then Continue For
            mstr実行SQL = "DELETE FROM 選挙人異動情報" & strKey & " AND 異動事由コード = ?"
            ' The delete uses the full key including 事由コード, so a reimport replaces that 事由 rather
            ' than duplicating it.
            mobjAdoDB.ExecuteNonQuery(mstr実行SQL, lng個人番号, str名簿区分, dat執行日, CInt(st異動.異動事由種別), CInt(st異動.異動事由コード))
            mstr実行SQL = "INSERT INTO 選挙人異動情報 (個人番号, 名簿区分, 執行日, 異動事由種別, 異動事由コード, 異動届出日, 異動日, 異動処理日, UpdateTime, UpdateUser)" & _
                          " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            ' Every 事由 in the record shares the record's 異動届出日 and 異動日, missing dates are stored
            ' as Integer.MinValue, and 異動処理日 is today.
            mobjAdoDB.ExecuteNonQuery(mstr実行SQL, lng個人番号, str名簿区分, dat執行日, CInt(st異動.異動事由種別), CInt(st異動.異動事由コード), _
                                      異動日付値(st台帳.異動届出日), 異動日付値(st台帳.異動日), Today, Now, AppGlobal.User.UserID)
        Next
    End Sub

    ''' <summary>
    ''' 投票状態または投票日のある選挙ごとに、投票情報を追加（処理IDはその選挙の最大＋１）します。
    ''' 最新の投票情報と同じ投票状態・投票日の場合は追加しません。
    ''' </summary>
    Private Sub 投票情報登録(ByVal st台帳 As st選挙人台帳, ByVal lng個人番号 As Long, ByVal str名簿区分 As String, ByVal dat執行日 As Date)
        Dim obj処理ID As Object
        Dim dat投票日 As Date

        If st台帳.投票情報 Is Nothing Then Exit Sub
        ' Slots 0 through 投票情報Index最大 are processed, capped at the array length. An Index最大 of 5
        ' with 3 slots processes 0 to 2, and a negative value processes none.
        For i As Integer = 0 To Math.Min(st台帳.投票情報Index最大, st台帳.投票情報.Length - 1)
            With st台帳.投票情報(i)
                ' A slot is skipped when it has no election, or when it has neither a state nor a
                ' date.
                If .選挙ID = 0 OrElse (.投票状態 = "" AndAlso .投票日 = "") Then Continue For

                mstr実行SQL = "SELECT MAX(処理ID) FROM 投票情報 WHERE 個人番号 = ? AND 名簿区分 = ? AND 執行日 = ? AND 選挙ID = ?"
                obj処理ID = mobjAdoDB.ExecuteScalar(mstr実行SQL, lng個人番号, str名簿区分, dat執行日, .選挙ID)
                ' MAX returns Null when there are no earlier rows, and treating that as 0 makes
                ' the first 処理ID 1.
                If IsDBNull(obj処理ID) Then obj処理ID = 0

                Dim obj投票日 As Object = DBNull.Value
                ' 最新の投票情報と投票状態・投票日が同じ場合は登録済みとする（同じデータの再取込）
                If CInt(obj処理ID) > 0 Then
                    mstr実行SQL = "SELECT 投票状態, 投票日 FROM 投票情報 WHERE 個人番号 = ? AND 名簿区分 = ? AND 執行日 = ? AND 選挙ID = ? AND 処理ID = ?"
                    ' Rows(0) exists because the MAX query just returned this 処理ID.
                    Dim row最新 As DataRow = mobjAdoDB.GetDataTable(mstr実行SQL, lng個人番号, str名簿区分, dat執行日, .選挙ID, obj処理ID).Rows(0)
                    Dim str最新投票日 As String = ""
                    If Not IsDBNull(row最新("投票日")) Then str最新投票日 = CDate(row最新("投票日")).ToString("yyyyMMdd")
                    ' Both dates are compared as yyyyMMdd text, and an unparsable 投票日 compares as
                    ' empty, so it matches a stored Null date.
                    If CDB.NullToSpace(row最新("投票状態")).ToString = .投票状態 AndAlso _
                       str最新投票日 = CStr(IIf(日付変換(.投票日, dat投票日), dat投票日.ToString("yyyyMMdd"), "")) Then
                        Continue For
                    End If
                End If
                Dim obj投票処理日時 As Object = DBNull.Value
                ' Without a valid date both date columns stay Null, and with a date but no valid
                ' time, 投票処理日時 is midnight of that date.
                If 日付変換(.投票日, dat投票日) Then
                    obj投票日 = dat投票日
                    obj投票処理日時 = dat投票日
                    Dim ts時刻 As TimeSpan
                    If .投票時刻 <> "" AndAlso TimeSpan.TryParse(.投票時刻, ts時刻) Then
                        obj投票処理日時 = dat投票日.Add(ts時刻)
                    End If
                End If
                mstr実行SQL = "INSERT INTO 投票情報 (個人番号, 名簿区分, 執行日, 選挙ID, 処理ID, 投票状態, 投票日, 投票処理日時)" & _
                              " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
                ' Each change adds a new row with the next 処理ID, so earlier rows are kept as
                ' history.
                mobjAdoDB.ExecuteNonQuery(mstr実行SQL, lng個人番号, str名簿区分, dat執行日, .選挙ID, CInt(obj処理ID) + 1, _
                                          登録値(.投票状態, False), obj投票日, obj投票処理日時)
            End With
        Next
    End Sub

    ''' <summary>登録する値（空文字は Null、日付は yyyyMMdd の数値）を返します。</summary>
    Private Shared Function 登録値(ByVal str値 As String, ByVal bln日付 As Boolean) As Object
        ' Nothing and the empty string both become Null, which clears the column.
        If str値 Is Nothing OrElse str値 = "" Then Return DBNull.Value
        If bln日付 Then
            Dim int日付 As Integer
            ' Slashes are removed before parsing, so yyyy/MM/dd and yyyyMMdd give the same
            ' integer, and text that still does not parse is stored unchanged as a string.
            If Integer.TryParse(str値.Replace("/", ""), int日付) Then Return int日付
        End If
        Return str値
    End Function

    ''' <summary>選挙人異動情報の異動日・異動届出日（yyyyMMdd の数値、なしは Integer.MinValue）を返します。</summary>
    Private Shared Function 異動日付値(ByVal str値 As String) As Integer
        Dim int日付 As Integer
        If str値 IsNot Nothing AndAlso Integer.TryParse(str値.Replace("/", ""), int日付) Then Return int日付
        ' Integer.MinValue is what gets stored when the date is missing or not numeric.
        Return Integer.MinValue
    End Function

    ''' <summary>yyyyMMdd または yyyy/MM/dd の日付文字列を日付にします。</summary>
    Private Shared Function 日付変換(ByVal str値 As String, ByRef dat日付 As Date) As Boolean
        ' Only the two exact formats are accepted, and the invariant culture keeps parsing
        ' independent of the machine's locale.
        Return str値 IsNot Nothing AndAlso _
               Date.TryParseExact(str値, New String() {"yyyyMMdd", "yyyy/MM/dd"}, Globalization.CultureInfo.InvariantCulture, _
                                  Globalization.DateTimeStyles.None, dat日付)
    End Function

End Class
