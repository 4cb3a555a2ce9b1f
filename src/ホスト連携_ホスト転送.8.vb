' Builds one fixed-width field of a host transfer record from the current reader row, and loads
' the master data that this formatting relies on. TstrT reads the raw value from either an
' election column (prefix "t" plus the election number) or a movement column, maps some codes
' through arrays filled by マスタデータ取得, then formats and pads the value by its conversion class. The
' loaders share one pattern: run a query, copy the rows into a form-level array or ByRef string,
' show an error box on failure and return False. コード変換用マスタ取得 and 執行日ＩＤマスタ取得 must run before TstrT,
' コード変換 or 執行日ＩＤ取得 read the arrays they fill.
Option Strict Off
Option Explicit On

Partial Public Class ホスト連携_ホスト転送
    Inherits ホスト連携_Basis

	'転送項目

	Private Function TstrT(ByRef obj転送項目 As Cホスト転送管理.st転送項目, _
							  ByRef objDR As System.Data.Common.DbDataReader, _
							  ByRef bln有効異動データ有無チェック As Boolean, _
							  ByRef bln異動出力データあり As Boolean, _
							  ByRef bln投票出力データあり As Boolean, _
							  ByVal bln次結合 As Boolean, _
							  ByVal str結合 As String) As String

		' The field text is returned through the function name, and the three ByRef flags report
		' back to the caller what the row contained. If the field name is blank, no data is read
		' and only formatting and padding apply, so an "N" field of width 5 comes out as "00000".
		TstrT = ""

		Dim blnマスタ出力不可 As Boolean
		Dim strKey As String
		Dim objDataValue As Object

		Dim strフィールド値 As String
		Dim strPadChar As Char = " "
		Dim str置き換え項目 As String = ""

        Dim strWK以外 As String

		blnマスタ出力不可 = False

		If obj転送項目.フィールド名.Trim <> "" Then
			If obj転送項目.Is抽出実行 Then

				If obj転送項目.選挙番号 <> "" Then
					'選挙事項取得
                    If obj転送項目.フィールド名 = mstr転送項目_抄本区分AGS Then
                        ' The election number is 1-based, so election "1" reads mint選挙区分(0).
                        str置き換え項目 = 最優先異動事由出力(objDR, bln異動出力データあり, obj転送項目.フラグOFF値, mint選挙区分(CInt(obj転送項目.選挙番号) - 1))
                    Else
                        strKey = "t" & obj転送項目.選挙番号 & "処理ID"

                        ' An empty "t<number>処理ID" column means the row has no processing record
                        ' for that election, so the value stays "" and the vote-data flag is left
                        ' untouched.
                        If CDB.NullToSpace(objDR(strKey)).ToString = "" Then
                        Else
                            ' Reports to the caller, through the ByRef flag, that this row has
                            ' output for at least one election.
                            bln投票出力データあり = True

                            strKey = obj転送項目.フィールド名
                            Select Case strKey
                                Case mstr転送項目_投票処理区分NEC
                                    str置き換え項目 = 投票処理区分出力(obj転送項目.選挙番号, objDR)
                                Case mstr転送項目_投票状態別日付
                                    str置き換え項目 = 投票状態別日付出力(obj転送項目.選挙番号, objDR)
                                Case Else
                                    ' Builds the column name from the election number and the
                                    ' field name, so election "2" with field "受付日" reads column
                                    ' "t2受付日".
                                    strKey = "t" & obj転送項目.選挙番号 & obj転送項目.フィールド名
                                    objDataValue = objDR(strKey)
                                    ' A name ending in "日" is tested first; a name ending in "日時"
                                    ' ends in "時", so it falls through to the second test.
                                    If Microsoft.VisualBasic.Right(obj転送項目.フィールド名, 1) = "日" Then
                                        str置き換え項目 = AppGlobal.Format.ToGG(objDataValue, "yyyyMMdd")
                                    ElseIf Microsoft.VisualBasic.Right(obj転送項目.フィールド名, 2) = "日時" Then
                                        str置き換え項目 = AppGlobal.Format.ToGG(objDataValue, "yyyyMMddhhmmss")
                                    Else
                                        str置き換え項目 = CDB.NullToSpace(objDR(strKey)).ToString
                                    End If
                            End Select

                        End If

                    End If

                Else
                    '異動事項取得
                    If bln有効異動データ有無チェック Then
                        '異動事由選択
                        strWK以外 = 最優先異動事由出力(objDR, bln異動出力データあり, "", Nothing)
                        ' The flag is ByRef and is cleared here, so the row's movement reason is
                        ' chosen only once, on the first movement field, however many such fields
                        ' the record has. The returned text is not used.
                        bln有効異動データ有無チェック = False
                    End If

                    strKey = obj転送項目.フィールド名
                    Select Case strKey
                        Case "執行日", "修正日"
                            objDataValue = objDR(strKey)
                            str置き換え項目 = AppGlobal.Format.ToGG(objDataValue, "yyyyMMdd")
                        ' The field name chooses the kind number passed to 種別別最優先異動日出力: 1, 2, 3,
                        ' or 0 for the general movement date.
                        Case "転出異動日"
                            str置き換え項目 = 種別別最優先異動日出力(1, objDR)
                        Case "住基異動日"
                            str置き換え項目 = 種別別最優先異動日出力(2, objDR)
                        Case "選管異動日"
                            str置き換え項目 = 種別別最優先異動日出力(3, objDR)
                        Case "異動日"
                            str置き換え項目 = 種別別最優先異動日出力(0, objDR)
                        Case "執行日ID"
                            str置き換え項目 = mstr執行日ＩＤ
                        Case mstr転送項目_資格NEC
                            str置き換え項目 = 最優先異動事由資格出力(objDR)
                        Case Else
                            If Is異動事由項目(strKey) Then
                                ' Movement reason fields are read from a column prefixed with an
                                ' underscore, so field "X" reads column "_X".
                                str置き換え項目 = CDB.NullToSpace(objDR("_" & strKey)).ToString
                            Else
                                str置き換え項目 = CDB.NullToSpace(objDR(strKey)).ToString
                            End If
                    End Select
                End If

                ' Code mapping runs after both the election path and the movement path. It uses
                ' the master arrays, so コード変換用マスタ取得 must have succeeded first.
                Select Case obj転送項目.フィールド名
                    Case "投票状態"
                        If chk区分変換.CheckState = System.Windows.Forms.CheckState.Checked Then
                            ' When the conversion checkbox is ticked, internal value "6" is
                            ' written as "2" directly, without looking up the master.
                            If str置き換え項目 = "6" Then
                                str置き換え項目 = "2"
                            Else
                                str置き換え項目 = コード変換(str置き換え項目, mobj投票状態)
                            End If
                        Else
                            str置き換え項目 = コード変換(str置き換え項目, mobj投票状態)
                        End If
                    Case "受付区分"
                        str置き換え項目 = コード変換(str置き換え項目, mobj受付区分)
                    Case "名簿区分"
                        str置き換え項目 = コード変換(str置き換え項目, mobj名簿区分)
                End Select
            End If

        End If

		strフィールド値 = str置き換え項目

		' Only the last character of the conversion class counts, and the match is case-sensitive,
		' so "W" and "w" are separate cases. The C, D and W classes keep the default half-width
		' space padding.
		Select Case Microsoft.VisualBasic.Right(obj転送項目.変換区分, 1)
            Case "N"
                ' The value is zero-filled on the left, so "42" with a width of 5 becomes "00042".
                ' The pad character is then set to vbNullChar so that the final right-padding step
                ' is skipped.
                strフィールド値 = strフィールド値.Trim.PadLeft(obj転送項目.桁数Int, "0"c)
                strPadChar = vbNullChar
            Case "C"
		    Case "K"
			    ' A K class value is padded with full-width spaces instead of half-width ones.
			    strPadChar = "　"
			Case "F"
                ' A flag field becomes the ON value when the trimmed data equals the configured
                ' flag, and the OFF value otherwise, including when the data is empty.
                strフィールド値 = IIf(Trim(strフィールド値) = Trim(obj転送項目.フラグ), Trim(obj転送項目.フラグON値), Trim(obj転送項目.フラグOFF値)).ToString
			Case "D"
			Case "W"
				' Only an 8-character yyyyMMdd value is reformatted. It is split into "yyyy/MM/dd"
				' and formatted with the era pattern "geemmdd"; any other length passes through
				' unchanged.
				If Len(Trim(strフィールド値)) = 8 Then
                    strフィールド値 = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(Microsoft.VisualBasic.Left(strフィールド値, 4) & "/" & Mid(strフィールド値, 5, 2) & "/" & Microsoft.VisualBasic.Right(strフィールド値, 2), "geemmdd")
                End If
            ' Same era form as "W", then the leading era letter becomes a digit (M→1, T→2, S→3,
            ' H→4, R→5) and the next six characters are kept, so "S640107" becomes "3640107". Any other
            ' leading character is left as is.
            Case "w"
                If Len(Trim(strフィールド値)) = 8 Then
                    strフィールド値 = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(Microsoft.VisualBasic.Left(strフィールド値, 4) & "/" & Mid(strフィールド値, 5, 2) & "/" & Microsoft.VisualBasic.Right(strフィールド値, 2), "geemmdd")
                    If Microsoft.VisualBasic.Left(strフィールド値, 1) = "M" Then
                        strフィールド値 = "1" & Mid(strフィールド値, 2, 6)
                    ElseIf Microsoft.VisualBasic.Left(strフィールド値, 1) = "T" Then
                        strフィールド値 = "2" & Mid(strフィールド値, 2, 6)
                    ElseIf Microsoft.VisualBasic.Left(strフィールド値, 1) = "S" Then
                        strフィールド値 = "3" & Mid(strフィールド値, 2, 6)
                    ElseIf Microsoft.VisualBasic.Left(strフィールド値, 1) = "H" Then
                        strフィールド値 = "4" & Mid(strフィールド値, 2, 6)
                    ElseIf Microsoft.VisualBasic.Left(strフィールド値, 1) = "R" Then
                        strフィールド値 = "5" & Mid(strフィールド値, 2, 6)
                    End If
                End If
        End Select

        ' When the next field will be joined to this one, the value is only trimmed and left
        ' unpadded, so the caller can concatenate it.
        If bln次結合 Then
            'Space削除
			strフィールド値 = Trim(strフィールド値)
		ElseIf obj転送項目.結合桁数Int >= 1 Then
            ' If both the earlier joined text and this value are non-empty, 桁数Int copies of the
            ' join separator are inserted between them. The whole result is then right-padded to
            ' 結合桁数Int with the same separator.
            If str結合.Length >= 1 AndAlso strフィールド値.Length >= 1 Then
                str結合 = str結合 & "".PadLeft(obj転送項目.桁数Int, obj転送項目.結合区切り文字)
            End If
            strフィールド値 = str結合 & strフィールド値

			strフィールド値 = strフィールド値.PadRight(obj転送項目.結合桁数Int, obj転送項目.結合区切り文字)
		ElseIf strPadChar <> vbNullChar Then
			' PadRight never truncates, so a value longer than 桁数Int is written at its full
			' length.
			strフィールド値 = Trim(strフィールド値).PadRight(obj転送項目.桁数Int, strPadChar)
		End If

		TstrT = strフィールド値

	End Function


    Private Sub Set_On(ByRef objTextbox As ControlBasisTextbox)

    End Sub

    Private Sub Set_Off(ByRef objTextbox As ControlBasisTextbox)

    End Sub

    Private Sub Set_On(ByRef objTextbox As ControlBasisTextboxDate)

    End Sub

    Private Sub Set_Off(ByRef objTextbox As ControlBasisTextboxDate)

    End Sub

    Private Sub cmd参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd参照.Click

        Dim strFile As String = ""
        Dim objFD As Cファイルダイアログ

        objFD = New Cファイルダイアログ

        Dim strFilePath As String
        Dim strFolder As String

        strFilePath = ""

        Dim i As Integer
        ' The starting folder is the current output path up to its last backslash, so
        ' "C:\out\host.txt" starts the dialog in "C:\out". With no backslash, or one only at
        ' position 0, the start folder is "".
        strFolder = txt出力ファイル.Text

        i = strFolder.LastIndexOf("\")
        If i > 0 Then
            strFilePath = strFolder.Substring(0, i)
        End If

        With objFD
            ' On success the chosen path replaces the text box value. A cancel with no error text
            ' leaves it unchanged and shows nothing.
            If .ファイル保存(strFilePath, strFile) = True Then
                txt出力ファイル.Text = strFile
            ElseIf .strエラー情報 <> "" Then
                ShowErrorBox(AppGlobal.User, "ファイル指定時にエラーが発生しました" & vbNewLine & "(" & .strエラー情報 & ")")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Loads movement reasons into the ByRef array in DataI order, which is also the value copied
    ''' into the priority field.
    ''' </summary>
    Private Function 異動事由マスタ取得(ByVal str名簿区分 As String, ByRef obj異動事由() As st異動事由) As Boolean

        Dim intI As Integer
        Dim int件数 As Integer = -1

        Dim strSelect As String
        Dim strCHRサービス種別 As String
        Dim ex As MessageDialogErrorException = Nothing
        Dim rsADO As DataTable = Nothing

        ' The service type ID is "CHR", then the list class, then "1", so list class "2" gives
        ' "CHR21". Rows with ID 'CHR00' are always loaded as well.
        strCHRサービス種別 = "CHR" & str名簿区分 & "1"

        Select Case AppGlobal.System.SystemData
            Case SystemDataKind.一般

            Case SystemDataKind.市役所

            Case SystemDataKind.農業委員会

            Case SystemDataKind.海区

        End Select

        strSelect = "SELECT * FROM 異動事由マスタ "
        ' Doubling single quotes keeps the list class inside the SQL string literal.
        strSelect = strSelect & " WHERE ID IN ('CHR00','" & strCHRサービス種別.Replace("'", "''") & "')"
        strSelect = strSelect & " ORDER BY DataI"
        ' ReDim to -1 leaves a zero-length array, so a query with no rows still returns True with
        ' an empty, non-Nothing array.
        ReDim obj異動事由(int件数)

        Try
            rsADO = AppGlobal.DB.GetDataTable(strSelect)
            If rsADO.Rows.Count > 0 Then
                For intI = 0 To rsADO.Rows.Count - 1
                    int件数 = int件数 + 1
                    ' The array grows by one element per row, so its length ends up equal to the
                    ' number of rows read.
                    ReDim Preserve obj異動事由(int件数)
                    With obj異動事由(int件数)
                        .str異動事由種別 = GetString(rsADO.Rows(intI)("ID"))
                        .str異動事由コード = GetString(rsADO.Rows(intI)("CodeI"))
                        .strホスト側異動事由コード = GetString(rsADO.Rows(intI)("CodeS"))
                        .str優先順位 = GetInteger(rsADO.Rows(intI)("DataI"))
                        .str異動事由名 = GetString(rsADO.Rows(intI)("DataS"))
                    End With
                Next
            End If
        Catch exDialog As MessageDialogErrorException
            ex = exDialog
        Catch exOther As Exception
            ex = New ExceptionDbSelect(exOther.Message, exOther)
        Finally
            If rsADO Is Nothing = False Then
                rsADO.Dispose()
                rsADO = Nothing
            End If
        End Try

        If ex Is Nothing = False Then
            ShowErrorBox(AppGlobal.User, "異動事由マスタデータの取得中にエラーが発生しました。", ex, strSelect)
            異動事由マスタ取得 = False
        Else
            異動事由マスタ取得 = True
        End If

    End Function

    ''' <summary>
    ''' Joins the quoted internal codes of every vote state that has a non-empty host code, for
    ''' example "'1','3'". States with no host code are left out, and the result is "" when none
    ''' qualify.
    ''' </summary>
    Private Function 抽出対象投票状態設定() As String

        Dim i As Integer
        抽出対象投票状態設定 = ""

        For i = 0 To mobj投票状態.Length - 1
            With mobj投票状態(i)
                If .strホスト側コード <> "" Then
                    If 抽出対象投票状態設定 <> "" Then
                        抽出対象投票状態設定 = 抽出対象投票状態設定 & ","
                    End If
                    抽出対象投票状態設定 = 抽出対象投票状態設定 & "'" & .str内部コード & "'"
                End If
            End With
        Next

    End Function


    ''' <summary>
    ''' A linear search where the first matching internal code wins. When no row matches, the input
    ''' is returned unchanged, so an unmapped "3" stays "3".
    ''' </summary>
    Private Function コード変換(ByVal str内部コード As String, ByRef objマスタ() As stコード変換マスタ) As String

        Dim i As Integer
        コード変換 = str内部コード

        For i = 0 To objマスタ.Length - 1
            With objマスタ(i)
                If .str内部コード = str内部コード Then
                    コード変換 = .strホスト側コード
                    Exit For
                End If
            End With
        Next

    End Function

    ''' <summary>
    ''' The three masters load in a fixed order, and the chain stops at the first failure. The vote
    ''' state filter is built only after the vote state master has loaded, because it reads that
    ''' array.
    ''' </summary>
    Private Function コード変換用マスタ取得() As Boolean

        Dim blnデータ有り As Boolean

        blnデータ有り = False

        blnデータ有り = マスタデータ取得("ホスト変換名簿区分マスタ", mobj名簿区分)
        If blnデータ有り Then
            blnデータ有り = マスタデータ取得("ホスト変換投票状態マスタ", mobj投票状態)
        End If
        If blnデータ有り Then
            blnデータ有り = マスタデータ取得("ホスト変換受付区分マスタ", mobj受付区分)
        End If
        If blnデータ有り Then
            mstr抽出対象投票状態 = 抽出対象投票状態設定()
        End If
        コード変換用マスタ取得 = blnデータ有り

    End Function

    ''' <summary>
    ''' The table name is concatenated straight into the SQL. CodeS fills the internal code and
    ''' DataS the host code. An empty table returns True with a zero-length array.
    ''' </summary>
    Private Function マスタデータ取得(ByVal strマスタ As String, ByRef objマスタ() As stコード変換マスタ) As Boolean

        マスタデータ取得 = False

        Dim intI As Integer
        Dim int件数 As Integer = -1

        Dim strSelect As String
        Dim ex As MessageDialogErrorException = Nothing
        Dim rsADO As DataTable = Nothing

        strSelect = "SELECT * FROM " & strマスタ
        strSelect = strSelect & " ORDER BY CodeS"
        ReDim objマスタ(int件数)

        Try
            rsADO = AppGlobal.DB.GetDataTable(strSelect)
            If rsADO.Rows.Count > 0 Then
                For intI = 0 To rsADO.Rows.Count - 1
                    int件数 = int件数 + 1
                    ReDim Preserve objマスタ(int件数)
                    With objマスタ(int件数)
                        .str内部コード = GetString(rsADO.Rows(intI)("CodeS"))
                        .strホスト側コード = GetString(rsADO.Rows(intI)("DataS"))
                    End With
                Next
            End If
        Catch exDialog As MessageDialogErrorException
            ex = exDialog
        Catch exOther As Exception
            ex = New ExceptionDbSelect(exOther.Message, exOther)
        Finally
            If rsADO Is Nothing = False Then
                rsADO.Dispose()
                rsADO = Nothing
            End If
        End Try

        If ex Is Nothing = False Then
            ShowErrorBox(AppGlobal.User, strマスタ & "データの取得中にエラーが発生しました。", ex, strSelect)
        Else
            マスタデータ取得 = True
        End If

    End Function

    ''' <summary>
    ''' Returns the ID of the first entry whose date equals the argument exactly, or "" when no
    ''' entry matches.
    ''' </summary>
    Private Function 執行日ＩＤ取得(ByVal dat執行日 As Date) As String

        Dim i As Integer
        執行日ＩＤ取得 = ""

        For i = 0 To mobj執行日ＩＤ.Length - 1
            With mobj執行日ＩＤ(i)
                If .執行日 = dat執行日 Then
                    執行日ＩＤ取得 = .執行日ＩＤ
                    Exit For
                End If
            End With
        Next

    End Function

    ''' <summary>
    ''' Holds the mapping from execution date to ID that 執行日ＩＤ取得 searches. Rows with a NULL date are
    ''' excluded by the query.
    ''' </summary>
    Private Function 執行日ＩＤマスタ取得() As Boolean

        Dim strSelect As String
        Dim ex As MessageDialogErrorException = Nothing
        Dim rsADO As DataTable = Nothing

        執行日ＩＤマスタ取得 = False

        strSelect = "SELECT CodeI,DataD"
        strSelect = strSelect & " FROM 執行日IDマスタ"
        strSelect = strSelect & " WHERE DataD IS NOT NULL"

        Try
            rsADO = AppGlobal.DB.GetDataTable(strSelect)
            Dim int件数 As Integer = -1
            ' The first row shrinks or grows the array to one element, and each later row adds
            ' one, so the array ends with one entry per row. When the query returns no rows, the
            ' array is left as it was.
            For i As Integer = 0 To rsADO.Rows.Count - 1
                int件数 = int件数 + 1
                ReDim Preserve mobj執行日ＩＤ(int件数)
                With mobj執行日ＩＤ(int件数)
                    .執行日ＩＤ = GetString(rsADO.Rows(i)("CodeI"))
                    .執行日 = GetDate(rsADO.Rows(i)("DataD"))
                End With
            Next
        Catch exDialog As MessageDialogErrorException
            ex = exDialog
        Catch exOther As Exception
            ex = New ExceptionDbSelect(exOther.Message, exOther)
        Finally
            If rsADO Is Nothing = False Then
                rsADO.Dispose()
                rsADO = Nothing
            End If
        End Try

        If ex Is Nothing = False Then
            ShowErrorBox(AppGlobal.User, "執行日ＩＤマスタデータの取得中にエラーが発生しました。", ex, strSelect)
        Else
            執行日ＩＤマスタ取得 = True
        End If

    End Function

    Private Function その他マスタ取得(ByRef strメッセージ As String) As Boolean

        Dim blnデータ有り As Boolean
        Dim int施設分類コード長 As Integer
        Dim str施設分類コード長 As String = ""

        ' The code length is read as text, so an empty or non-numeric value stops processing. The
        ' user is told why through the ByRef message rather than an error box.
        blnデータ有り = 施設分類コード長取得(str施設分類コード長)

        If blnデータ有り Then
            If str施設分類コード長 = "" OrElse Integer.TryParse(str施設分類コード長, int施設分類コード長) = False Then
                strメッセージ = "施設分類のコード長が未設定のため処理できません。"
                blnデータ有り = False
            Else
                ' Builds the in-city facility class code as "1" left-padded with zeros to the
                ' configured length, so a length of 3 gives "001".
                mstr施設分類コード_市内 = "1".PadLeft(int施設分類コード長, CChar("0"))
            End If
        End If

        If blnデータ有り Then
            ' The municipality code is only read once the facility class length has been accepted.
            blnデータ有り = 稼動自治体コード取得(mstr稼動自治体コード)
        End If

        その他マスタ取得 = blnデータ有り

    End Function

    Private Function 施設分類コード長取得(ByRef str施設分類コード長 As String) As Boolean

        Dim strSelect As String
        Dim ex As MessageDialogErrorException = Nothing
        Dim rsADO As DataTable = Nothing
        Dim i As Integer
        Dim int件数 As Integer = -1

        strSelect = "SELECT c_ad FROM SENCOM"
        strSelect = strSelect & " WHERE c_id = '00'"
        strSelect = strSelect & " AND c_key = '07'"

        str施設分類コード長 = ""
        施設分類コード長取得 = False

        Try
            rsADO = AppGlobal.DB.GetDataTable(strSelect)
            If rsADO.Rows.Count > 0 Then
                ' i is never assigned, so this always reads the first row. No matching row leaves
                ' the value "" but still returns True, and the caller then reports the missing
                ' setting.
                str施設分類コード長 = GetString(rsADO.Rows(i)("c_ad"))
            End If
        Catch exDialog As MessageDialogErrorException
            ex = exDialog
        Catch exOther As Exception
            ex = New ExceptionDbSelect(exOther.Message, exOther)
        Finally
            If rsADO Is Nothing = False Then
                rsADO.Dispose()
                rsADO = Nothing
            End If
        End Try

        If ex Is Nothing = False Then
            ShowErrorBox(AppGlobal.User, "施設分類コード長データの取得中にエラーが発生しました。", ex, strSelect)
        Else
            施設分類コード長取得 = True
        End If

    End Function

    Private Function 稼動自治体コード取得(ByRef str稼動自治体コード As String) As Boolean

        Dim strSelect As String
        Dim ex As MessageDialogErrorException = Nothing
        Dim rsADO As DataTable = Nothing
        Dim i As Integer
        Dim int件数 As Integer = -1

        strSelect = "SELECT c_wk FROM SENCOM"
        strSelect = strSelect & " WHERE c_id = '18'"
        strSelect = strSelect & " AND c_key = '1'"

        str稼動自治体コード = ""
        稼動自治体コード取得 = False

        Try
            rsADO = AppGlobal.DB.GetDataTable(strSelect)
            If rsADO.Rows.Count > 0 Then
                ' As above, this reads the first row. A missing row returns True with an empty
                ' municipality code, which the caller does not reject.
                str稼動自治体コード = GetString(rsADO.Rows(i)("c_wk"))
            End If
        Catch exDialog As MessageDialogErrorException
            ex = exDialog
        Catch exOther As Exception
            ex = New ExceptionDbSelect(exOther.Message, exOther)
        Finally
            If rsADO Is Nothing = False Then
                rsADO.Dispose()
                rsADO = Nothing
            End If
        End Try

        If ex Is Nothing = False Then
            ShowErrorBox(AppGlobal.User, "稼動自治体コードデータの取得中にエラーが発生しました。", ex, strSelect)
        Else
            稼動自治体コード取得 = True
        End If

    End Function


End Class
