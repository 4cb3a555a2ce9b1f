' Validates and collects the rows of the transfer item grid dgv転送項目, then hands them to
' mobjホスト転送管理 for storage. In the grid, column 1 is the conversion kind, 2 the digit count, 3 the
' election number, 4 the field name (or a character code), and 5 to 7 the flag, its on value and
' its off value. 一覧入力チェック normalises cells in place, paints bad cells with the error colour and
' builds one combined message. 転送設定内容取得 then reads the same grid together with the form's combo
' boxes, check boxes and option buttons, building a setting record, an item array, the extraction
' column list and flags for which ledgers to read. 転送設定登録 joins the two and stores the result. The
' indexed property 転送項目一覧データ is the one read/write path for cell text, and the remaining handlers
' manage cell colours, IME mode, row numbering, the cursor, the progress display and the database
' connection.
Option Strict On
Option Explicit On

Partial Public Class ホスト連携_ホスト転送
    Inherits ホスト連携_Basis

    ''' <summary>
    ''' 一覧の入力チェック
    ''' </summary>
    Private Function 一覧入力チェック(ByRef strメッセージ As String) As Boolean
        Dim myIsNothing As Boolean = True
        Dim i As Integer = 0
        Dim strValue As String, strKeta As String
        Dim myElection As String = ""
        Dim ErrorElection As Boolean = False
        Dim Election00 As Boolean = False
        Dim ErrorKomoku As Boolean = False
        Dim ErrorKeta As Boolean = False
        Dim ErrorElection2 As Boolean = False
        Dim ErrorCharaCode As Boolean = False
        Dim ErrorConvKubun As Boolean = False
        Dim ErrorTJ As Boolean = False
        Dim byteCode As Byte
        Dim intKeta As Integer

        '一覧データ表示クリア
        一覧背景色クリア()

        ' Each row is checked on its own, except that TJ looks at the row above. A row whose
        ' conversion kind is blank is skipped entirely, so its other columns are never checked.
        For i = 0 To dgv転送項目.Rows.Count - 1
            ' Reset for every row so that an earlier row's election number cannot switch this
            ' row's field name check to the voting ledger list. "&H" rows and rows with an invalid
            ' election number keep it empty, which means the elector ledger list is used.
            myElection = ""
            'フォーマットチェック、元配列（転送条件）更新
            '■変換区分
            strValue = 転送項目一覧データ(1, i).Trim
            ' Narrow turns full-width input such as "ＴＫ" into half-width. The result is written
            ' back so the saving code later reads the same normalised text.
            strValue = StrConv(strValue, VbStrConv.Narrow)
            転送項目一覧データ(1, i) = strValue

            If strValue <> "" Then
                '未定義の変換区分が入力されていないか。
                If 変換区分チェック(strValue) = False Then
                    背景色設定(1, i, エラー背景色)
                    ErrorConvKubun = True
                    myIsNothing = False
                End If

                ' For "&H" rows, column 4 holds a character code instead of a field name, and the
                ' digit and election columns are not checked. CByte accepts decimal 0 to 255 and
                ' hex forms like "&HFF"; text that is not a number, or is out of range, throws and
                ' is reported as ErrorCharaCode.
                If strValue = "&H" Then
                    strKeta = 転送項目一覧データ(4, i).Trim  'エスケープ文字コード
                    Try
                        byteCode = CByte(strKeta)
                    Catch ex As Exception
                        背景色設定(4, i, エラー背景色)
                        ErrorCharaCode = True
                        myIsNothing = False
                    End Try
                Else
                    '■桁数
                    strKeta = 転送項目一覧データ(2, i).Trim
                    strKeta = StrConv(strKeta, VbStrConv.Narrow)
                    'TJ項目の場合、TK、TCの次の項目でないとエラー
                    If strValue = "TJ" Then
                        ' A blank digit count is accepted only for TJ and becomes "0", because a
                        ' joined item takes its width from the preceding item when saved.
                        If strKeta = "" Then strKeta = "0"
                        ' OrElse makes sure the first row never reads row i - 1. TJ is valid only
                        ' directly below a TK or TC row in the grid.
                        If i = 0 OrElse (転送項目一覧データ(1, i - 1).Trim <> "TK" AndAlso _
                                        転送項目一覧データ(1, i - 1).Trim <> "TC") Then
                            ErrorTJ = True
                            背景色設定(1, i, エラー背景色)
                            myIsNothing = False
                        End If
                    End If
                    転送項目一覧データ(2, i) = strKeta
                    If AppGlobal.Format.TryParseInteger(strKeta, intKeta) = False Then
                        ErrorKeta = True
                        背景色設定(2, i, エラー背景色)
                        myIsNothing = False
                    End If

                    strKeta = 転送項目一覧データ(3, i).Trim
                    strKeta = StrConv(strKeta, VbStrConv.Narrow)
                    ' The election number is optional. Blank means the item comes from the elector
                    ' ledger; a number means the voting ledger.
                    If strKeta <> "" Then
                        If AppGlobal.Format.TryParseInteger(strKeta, intKeta) = False Then
                            ErrorElection2 = True
                            背景色設定(3, i, エラー背景色)
                            myIsNothing = False
                        Else
                            ' The accepted range is 0 to 99. A valid number is re-formatted with
                            ' BARCODE_ELECTION_ID_FORMAT and written back to the cell, so the
                            ' saved text is always in that format.
                            If intKeta < 0 OrElse intKeta > 99 Then
                                ErrorElection2 = True
                                背景色設定(3, i, エラー背景色)
                                myIsNothing = False
                            Else
                                myElection = intKeta.ToString(BARCODE_ELECTION_ID_FORMAT)
                                strKeta = myElection
                                ' Election00 is set when the formatted value equals the format
                                ' string itself, and any other value sets ErrorElection. Neither
                                ' is an error by itself; the check after the loop only complains
                                ' when both occur in the same grid.
                                If myElection = BARCODE_ELECTION_ID_FORMAT Then
                                    Election00 = True
                                Else
                                    ErrorElection = True
                                End If
                            End If
                        End If
                    End If
                    転送項目一覧データ(3, i) = strKeta

                    '項目名
                    strKeta = 転送項目一覧データ(4, i).Trim
                    '存在しない項目名が入力されていないか。（選挙人帳台帳、投票台帳両方のチェック）
                    If Strings.Left(strValue, 1) = "T" AndAlso テーブル抽出項目名チェック(myElection, strKeta) = False Then
                        ' Only kinds starting with "T" name table columns. The name must match an
                        ' item in the list chosen by myElection exactly.
                        ErrorKomoku = True
                        背景色設定(4, i, エラー背景色)
                        myIsNothing = False
                    End If
                End If
            End If
        Next

        ' Messages are appended in a fixed order, separated by CrLf. Because strメッセージ is ByRef,
        ' any text the caller already put there is kept ahead of them.
        If ErrorConvKubun = True Then
            If strメッセージ <> "" Then strメッセージ &= ControlChars.CrLf
            strメッセージ &= "未定義の変換区分が入力されています。"
        End If

        If ErrorTJ = True Then
            If strメッセージ <> "" Then strメッセージ &= ControlChars.CrLf
            strメッセージ &= "変換区分「TJ」は、変換区分「TK」「TC」の次項目として設定してください。"
        End If

        If ErrorKeta = True Then
            If strメッセージ <> "" Then strメッセージ &= ControlChars.CrLf
            strメッセージ &= "桁数が未入力、または数値以外が入力されています。"
        End If

        If ErrorElection2 = True Then
            If strメッセージ <> "" Then strメッセージ &= ControlChars.CrLf
            strメッセージ &= "不正な選挙番号が入力されています。"
        End If

        If Election00 = True Then
            If ErrorElection = True Then
                If strメッセージ <> "" Then strメッセージ &= ControlChars.CrLf
                strメッセージ &= "選挙番号""00""指定時は、他の選挙番号は指定できません。"
                ' When "00" is mixed with other election numbers, no single row is to blame, so
                ' every non-blank election cell is painted.
                For i = 0 To dgv転送項目.Rows.Count - 1
                    If 転送項目一覧データ(3, i) <> "" Then 背景色設定(3, i, エラー背景色)
                Next
            End If
        End If

        If ErrorKomoku = True Then
            If strメッセージ <> "" Then strメッセージ &= ControlChars.CrLf
            strメッセージ &= "未定義の項目名が入力されています。"
        End If

        If ErrorCharaCode = True Then
            If strメッセージ <> "" Then strメッセージ &= ControlChars.CrLf
            strメッセージ &= "「&H」指定時は「項目名」欄に文字コード（0～255または&H0～&HFF)を入力してください。"
        End If

        ' Success depends on the whole message being empty, so a caller that passes non-empty text
        ' always gets False.
        Return strメッセージ = ""

    End Function

    ''' <summary>
    ''' Setting SelectionBackColor as well keeps the error colour visible while the cell is
    ''' selected.
    ''' </summary>
    Private Sub 背景色設定(ByVal intCol As Integer, ByVal intRow As Integer, ByVal obj色 As System.Drawing.Color)
        With dgv転送項目.Item(intCol, intRow).Style
            .BackColor = obj色
            .SelectionBackColor = obj色
        End With
    End Sub

    ''' <summary>
    ''' Returns True when the first two characters of some item in lst変換区分 equal the value. A value
    ''' equal to mstr変換区分_改行 returns False without scanning the list. CellEndEdit calls this twice,
    ''' retrying with upper case.
    ''' </summary>
    Private Function 変換区分チェック(ByVal str変換区分 As String) As Boolean
        Dim Result As Boolean
        Result = False
        If str変換区分 = mstr変換区分_改行 Then
        Else
            With lst変換区分
                For i As Integer = 0 To .Items.Count - 1
                    If Strings.Left(.Items(i).ToString, 2) = str変換区分 Then
                        Result = True
                        Exit For
                    End If
                Next
            End With
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Needs an exact match with one of the items of the chosen list. An empty election number
    ''' selects lst選挙人台帳; any other value selects lst投票台帳.
    ''' </summary>
    Private Function テーブル抽出項目名チェック(ByVal str選挙番号 As String, ByVal str項目名 As String) As Boolean
        Dim Result As Boolean
        Result = False
        Dim lstTarget As ControlBasisListbox
        If str選挙番号 = "" Then
            lstTarget = lst選挙人台帳
        Else
            lstTarget = lst投票台帳
        End If
        With lstTarget
            For i As Integer = 0 To .Items.Count - 1
                If .Items(i).ToString = str項目名 Then
                    Result = True
                    Exit For
                End If
            Next
        End With

        Return Result
    End Function

    ''' <summary>一覧データプロパティ</summary>
    ''' <param name="intCol">列インデックス</param>
    ''' <param name="intRow">行インデックス</param>
    ''' <value>文字列</value>
    ''' <returns>文字列</returns>
    ''' <remarks>一覧のデータを取得・設定する</remarks>
    Private Property 転送項目一覧データ(ByVal intCol As Integer, ByVal intRow As Integer) As String
        Get
            ' A cell that was never edited has a Value of Nothing, which is returned as "" so
            ' callers can Trim without a null check.
            Dim objValue As Object = dgv転送項目.Item(intCol, intRow).Value
            If objValue Is Nothing Then objValue = ""
            Return objValue.ToString
        End Get
        Set(ByVal Data As String)
            dgv転送項目.Item(intCol, intRow).Value = Data
        End Set
    End Property

    ''' <summary>
    ''' Builds the setting from the screen, replaces its layout number with the argument, and stores
    ''' it. On failure the error box shows the manager's exception and SQL, and the message is
    ''' cleared, so the caller receives an empty message along with False.
    ''' </summary>
    Private Function 転送設定登録(ByVal strレイアウト番号 As String, ByRef strメッセージ As String) As Boolean
        Dim blnResult As Boolean
        Dim uT設定 As Cホスト転送管理.st転送設定
        Dim uT項目() As Cホスト転送管理.st転送項目
        Dim mobjTransfer As Cホスト転送管理

        blnResult = False
        uT設定 = New Cホスト転送管理.st転送設定
        Call 転送設定内容取得(uT設定, uT項目)
        uT設定.レイアウト番号 = strレイアウト番号

        ' mobjTransfer is only a local alias for the form-level manager object.
        mobjTransfer = mobjホスト転送管理

        blnResult = mobjTransfer.転送設定登録(uT設定, uT項目, False)
        If blnResult = False Then
            strメッセージ = "転送設定データのデータベースへの登録でエラーが発生しました。"
            ShowErrorBox(AppGlobal.User, strメッセージ, mobjTransfer.発生例外, mobjTransfer.実行SQL)
            strメッセージ = ""
        Else
            strメッセージ = "転送設定データを登録しました。"
        End If

        Return blnResult

    End Function

    ''' <summary>
    ''' Both ByRef outputs are rebuilt from scratch, so nothing from a previous call carries over.
    ''' Codes are stored as strings such as "1" and "0".
    ''' </summary>
    Private Sub 転送設定内容取得(ByRef obj転送設定 As Cホスト転送管理.st転送設定, ByRef obj転送項目() As Cホスト転送管理.st転送項目)

        Dim lngLenth As Integer
        Dim i As Integer
        Dim intTJTG As Integer
        Dim intSenID As Integer
        Dim strConvKubun As String
        Dim strTableName As String
        Dim strSelectColumns As String
        Dim Is直前CR As Boolean, Is最終LF As Boolean

        obj転送設定 = New Cホスト転送管理.st転送設定
        obj転送項目 = New Cホスト転送管理.st転送項目() {}

        obj転送設定.レイアウト番号 = mstr選択レイアウト番号
        obj転送設定.レイアウト名 = cmbレイアウト設定.Text.Trim
        obj転送設定.転送ファイル = txt出力ファイル.Text
        '1:Csv、2:全項目横、0:ファイル形式なし
        If cmbファイル形式.SelectedIndex = 1 Then
            obj転送設定.ファイル形式 = "1"
        Else
            obj転送設定.ファイル形式 = "2"
        End If

        '1:Ansi、2:Sjis、3:Unicode、4:Utf8
        Select Case cmb文字コード.SelectedIndex
            ' Combo indexes map to stored codes out of order: 2 gives "1", 0 gives "2", 1 gives
            ' "3", and anything else gives "4". 文字コード指定取得 reads the same combo with the same index
            ' meanings.
            Case 2
                obj転送設定.文字コード = "1"
            Case 0
                obj転送設定.文字コード = "2"
            Case 1
                obj転送設定.文字コード = "3"
            Case Else
                obj転送設定.文字コード = "4"
        End Select

        '1:BOMあり、2:BOMなし
        If cmbBOM.SelectedIndex = BomIndex.BOMなし Then
            obj転送設定.BOM有無 = "2"
        Else
            obj転送設定.BOM有無 = "1"
        End If

        '区分変換
        If chk区分変換.Checked = True Then
            obj転送設定.区分変換６_２ = "1"
        Else
            obj転送設定.区分変換６_２ = "0"
        End If

        '補正登録分
        If chk補正登録分.Checked = True Then
            obj転送設定.補正登録分 = "1"
        Else
            obj転送設定.補正登録分 = "0"
        End If

        '１１条
        If chk１１条.Checked = True Then
            obj転送設定.裏抽出_１１条 = "1"
        Else
            obj転送設定.裏抽出_１１条 = "0"
        End If

        '在宅
        If chk在宅等.Checked = True Then
            obj転送設定.裏抽出_選挙人属性 = "1"
        Else
            obj転送設定.裏抽出_選挙人属性 = "0"
        End If

        '２重登録
        If chk２重登録.Checked = True Then
            obj転送設定.裏抽出_２重登録 = "1"
        Else
            obj転送設定.裏抽出_２重登録 = "0"
        End If

        '転出３ヶ月以前
        If chk転出３ヶ月以前.Checked = True Then
            obj転送設定.裏抽出_転出３ヶ月以前 = "1"
        Else
            obj転送設定.裏抽出_転出３ヶ月以前 = "0"
        End If

        '名簿出力順で出力
        If cmb出力順.SelectedIndex = 0 Then obj転送設定.名簿出力順で出力 = "1" Else obj転送設定.名簿出力順で出力 = "0"

        '予備項目
        If chk予備１.Checked = True Then
            obj転送設定.裏抽出_予備１ = "1"
        Else
            obj転送設定.裏抽出_予備１ = "0"
        End If

        'メモ
        If chkメモ.Checked = True Then
            obj転送設定.裏抽出_メモ = "1"
        Else
            obj転送設定.裏抽出_メモ = "0"
        End If

        '名簿区分
        obj転送設定.名簿区分 = mstr名簿区分

        '執行日
        obj転送設定.執行日 = AppGlobal.Format.ToGG(mdat執行日, "yyyy/MM/dd")

        '選挙ID
        obj転送設定.選挙ID = CType(mstr選挙ID.Clone, String())

        '抽出形式
        If opt抽出形式_OR連結.Checked = True Then
            obj転送設定.抽出形式 = "1"
        ElseIf opt抽出形式_通常.Checked = True Then
            obj転送設定.抽出形式 = "0"
        Else
            obj転送設定.抽出形式 = "2"
        End If

        '選挙人台帳抽出条件
        If opt選挙人条件_修正日.Checked = True Then
            ' Both 修正日 and 異動日 checked gives "4", only 修正日 gives "1", only 異動日 gives "2", 全件 gives
            ' "3", and none of these gives "9".
            If opt選挙人条件_異動日.Checked = False Then
                obj転送設定.選挙人台帳抽出条件 = "1"
            Else
                obj転送設定.選挙人台帳抽出条件 = "4"
            End If
        Else
            If opt選挙人条件_異動日.Checked = True Then
                obj転送設定.選挙人台帳抽出条件 = "2"
            Else
                If opt選挙人条件_全件.Checked = True Then
                    obj転送設定.選挙人台帳抽出条件 = "3"
                Else
                    obj転送設定.選挙人台帳抽出条件 = "9"
                End If
            End If
        End If

        '選挙人台帳抽出条件日
        obj転送設定.選挙人台帳抽出条件日 = txt日付条件_台帳.Text
        ' The parse result is not checked. The text is always saved, and the dat field holds
        ' whatever TryParseDate leaves when the text is not a date.
        AppGlobal.Format.TryParseDate(obj転送設定.選挙人台帳抽出条件日, obj転送設定.選挙人台帳抽出条件日dat)

        '投票台帳抽出条件
        If opt投票条件_交付受理済.Checked = True Then
            obj転送設定.投票台帳抽出条件 = "1"
        Else
            If opt投票条件_全件.Checked = True Then
                obj転送設定.投票台帳抽出条件 = "3"
            Else
                obj転送設定.投票台帳抽出条件 = "9"
            End If
        End If

        '投票台帳抽出条件日
        obj転送設定.投票台帳抽出条件日 = txt日付条件_投票.Text
        AppGlobal.Format.TryParseDate(obj転送設定.投票台帳抽出条件日, obj転送設定.投票台帳抽出条件日dat)

        '抽出列の初期化
        obj転送設定.抽出列 = ""
        ' One flag per election ID, so each election's 処理ID column is added to the extraction list
        ' only once.
        ReDim obj転送設定.選挙ID抽出フラグ(obj転送設定.選挙ID.Length - 1)
        obj転送設定.Is選挙番号０ = False

        ' Blank-kind rows are skipped, so 項目ID values run from 1 without gaps instead of following
        ' grid rows. For example, filled rows 0 and 2 become items "1" and "2".
        For i = 0 To dgv転送項目.Rows.Count - 1
            strConvKubun = 転送項目一覧データ(1, i).Trim
            If strConvKubun <> "" Then
                lngLenth = obj転送項目.Length
                ' The array grows by one element for each stored item.
                ReDim Preserve obj転送項目(lngLenth)
                With obj転送項目(lngLenth)
                    .項目ID = (lngLenth + 1).ToString
                    .変換区分 = strConvKubun
                    .桁数 = 転送項目一覧データ(2, i).Trim
                    If AppGlobal.Format.TryParseInteger(.桁数, .桁数Int) = False Then
                        .桁数Int = 0
                    End If
                    ' A TJ item joins onto the previously stored item. It copies that item's digit
                    ' count as 結合桁数Int and uses a U+3000 ideographic space as the separator after
                    ' TK, or a half-width space after TC.
                    If i >= 1 AndAlso .変換区分 = "TJ" Then
                        .結合桁数Int = obj転送項目(lngLenth - 1).桁数Int
                        Select Case obj転送項目(lngLenth - 1).変換区分
                            Case "TK"
                                .結合区切り文字 = ChrW(&H3000)
                            Case "TC"
                                .結合区切り文字 = " "c
                        End Select
                    End If
                    .選挙番号 = 転送項目一覧データ(3, i).Trim
                    .フィールド名 = 転送項目一覧データ(4, i).Trim
                    ' Only "T" kinds drive extraction. "CD" only switches on the change
                    ' information flag, and all other kinds set no flags.
                    If Strings.Left(.変換区分, 1) = "T" Then
                        '変換区分が"T"の場合、抽出実行=TRUE
                        .Is抽出実行 = True
                        If .選挙番号 = "" Then
                            '選挙人台帳抽出のチェック
                            obj転送設定.Is選挙人台帳抽出 = True
                            ' For elector ledger items, the first matching test decides which
                            ' extra source is flagged. A field that is neither a change
                            ' information item, the NEC qualification item, nor an attached item
                            ' adds no extra flag.
                            If 異動情報項目チェック(.フィールド名) = True Then
                                '異動情報の開通処理日時項目を選択した場合、異動情報抽出フラグON
                                obj転送設定.Is異動情報抽出 = True
                            ElseIf .フィールド名 = mstr転送項目_資格NEC Then
                                obj転送設定.Is異動情報抽出 = True

                            ElseIf Is付帯項目(.フィールド名) = True Then
                                '付帯項目が選択された場合
                                obj転送設定.Is付帯情報抽出 = True

                            End If
                        Else
                            '選挙番号が不正な場合は抽出しない
                            If Integer.TryParse(.選挙番号, intSenID) = False Then
                                ' An item with an unusable election number is still saved; it is
                                ' only excluded from extraction.
                                .Is抽出実行 = False
                            Else
                                ' The accepted range is 0 to the number of election IDs. With
                                ' three IDs, "3" is accepted and uses index 2, while "4" is
                                ' rejected.
                                If intSenID < 0 OrElse intSenID > mstr選挙ID.Length Then .Is抽出実行 = False
                            End If

                            If .Is抽出実行 = True Then
                                '=================================================
                                '抄本区分AGS項目の転送先抽出は異動情報抽出フラグON
                                '=================================================
                                If .フィールド名 = mstr転送項目_抄本区分AGS Then
                                    obj転送設定.Is異動情報抽出 = True
                                Else
                                    obj転送設定.Is投票台帳抽出 = True

                                    intTJTG = 0
                                    '選挙番号０の場合は全選挙の定数を選択
                                    strTableName = mstr全選挙抽出
                                    ' Election number 0 reads the all-elections table mstr全選挙抽出
                                    ' and uses flag slot 0, which is the same slot that election 1
                                    ' uses.
                                    If CInt(.選挙番号) <> 0 Then
                                        intTJTG = CInt(.選挙番号) - 1
                                        strTableName = obj転送設定.選挙ID(intTJTG)
                                    Else
                                        obj転送設定.Is選挙番号０ = True
                                    End If
                                    '抽出列が未登録の場合は、抽出列を登録
                                    strSelectColumns = ""
                                    ' The first item of an election also adds that election
                                    ' table's 処理ID column.
                                    If obj転送設定.選挙ID抽出フラグ(intTJTG) = False Then
                                        obj転送設定.選挙ID抽出フラグ(intTJTG) = True
                                        strSelectColumns = 選挙台帳抽出列編集(strTableName, .選挙番号, "", "処理ID")
                                        obj転送設定.抽出列 = 抽出列保存編集(obj転送設定.抽出列, strSelectColumns)
                                    End If
                                    ' Two fields expand to several suffixed columns. Any other
                                    ' field becomes a single column; for example, table ID X,
                                    ' election "2" and field F give "tX.F AS t2F".
                                    Select Case .フィールド名
                                        '投票状況項目は、付加文字列が１つ
                                        Case mstr転送項目_投票処理区分NEC
                                            strSelectColumns = 選挙台帳抽出列編集(strTableName, .選挙番号, mstr付加文字_投票処理区分, "受付区分")
                                            strSelectColumns &= "," & 選挙台帳抽出列編集(strTableName, .選挙番号, mstr付加文字_投票処理区分, "不在施設番号")
                                        Case mstr転送項目_投票状態別日付
                                            strSelectColumns = 選挙台帳抽出列編集(strTableName, .選挙番号, mstr付加文字_投票状態別日付, "投票状態")
                                            strSelectColumns &= "," & 選挙台帳抽出列編集(strTableName, .選挙番号, mstr付加文字_投票状態別日付, "投票日")
                                            strSelectColumns &= "," & 選挙台帳抽出列編集(strTableName, .選挙番号, mstr付加文字_投票状態別日付, "不在交付日")
                                            strSelectColumns &= "," & 選挙台帳抽出列編集(strTableName, .選挙番号, mstr付加文字_投票状態別日付, "不在受理日")
                                            strSelectColumns &= "," & 選挙台帳抽出列編集(strTableName, .選挙番号, mstr付加文字_投票状態別日付, "返票受付日")
                                        Case Else
                                            strSelectColumns = "t" & strTableName & "." & .フィールド名 & " AS t" & .選挙番号 & .フィールド名

                                    End Select
                                    '抽出列の重複を回避する (例：投票処理区分NECの選挙番号2指定時、台帳の選挙番号が1つ目と2つ目で同じ場合)
                                    If obj転送設定.抽出列.IndexOf(strSelectColumns) < 0 Then
                                        ' IndexOf tests the whole new string as a substring of the
                                        ' saved list, so a multi-column string is only skipped
                                        ' when all of it already appears in that order.
                                        obj転送設定.抽出列 = 抽出列保存編集(obj転送設定.抽出列, strSelectColumns)
                                    End If
                                End If
                            End If
                        End If

                    ElseIf .変換区分 = "CD" Then
                        '印字日、印字時刻が含まれる抄本区分CD転送時、異動情報抽出フラグON
                        obj転送設定.Is異動情報抽出 = True
                    End If

                    .フラグ = 転送項目一覧データ(5, i).Trim
                    .フラグON値 = 転送項目一覧データ(6, i).Trim
                    .フラグOFF値 = 転送項目一覧データ(7, i).Trim
                End With
            End If
        Next

        ' The elector ledger condition "2" (change date) also requires the change information
        ' source.
        If obj転送設定.Is選挙人台帳抽出 = True Then
            ' 異動情報を基準にする場合の選挙人台帳、TMPDATA_ISTの抽出ON
            If obj転送設定.選挙人台帳抽出条件 = "2" Then obj転送設定.Is異動情報抽出 = True
        End If

        ' When the last two items are both "&H" with codes 13 and 10, the setting is marked as
        ' ending with a line break. This needs at least two items.
        If obj転送項目.Length >= 2 Then
            Is直前CR = False
            Is最終LF = False
            ' 最終項目の直前が文字コード13、最終項目が文字コード10の場合は最終項目改行
            If obj転送項目(obj転送項目.Length - 2).変換区分 = "&H" AndAlso _
                CShort(Trim(obj転送項目(obj転送項目.Length - 2).フィールド名)) = 13 Then
                Is直前CR = True
            End If
            If obj転送項目(obj転送項目.Length - 1).変換区分 = "&H" AndAlso _
                    CShort(Trim(obj転送項目(obj転送項目.Length - 1).フィールド名)) = 10 Then
                Is最終LF = True
            End If

            If Is直前CR = True Then
                If Is最終LF = True Then
                    obj転送設定.Is最終項目改行 = True
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Joins with a comma, and adds no leading comma when the saved list is empty.
    ''' </summary>
    Private Function 抽出列保存編集(ByVal str保存済み抽出列 As String, ByVal str抽出列 As String) As String

        If str保存済み抽出列 <> "" Then
            str保存済み抽出列 &= ","
        End If
        str保存済み抽出列 &= str抽出列

        Return str保存済み抽出列

    End Function

    Private Function 選挙台帳抽出列編集(ByVal str選挙ID As String, ByVal str選挙番号 As String, _
                                        ByVal str付加文字 As String, ByVal str抽出列名 As String) As String
        Dim strSelectColumns As String
        ' The alias combines "t", the election number, the suffix and the column, so the same
        ' column read for different elections or suffixes gets different aliases. The table itself
        ' is referenced as "t" plus the election ID.
        strSelectColumns = "t" & str選挙ID & "." & str抽出列名 & " AS t" & str選挙番号 & str付加文字 & str抽出列名

        Return strSelectColumns

    End Function

    ''' <summary>マウスカーソル形状を設定する</summary>
    ''' <param name="blnWait"> True:待機状態</param>
    ''' <remarks>マウスカーソルを砂時計型に変更することでユーザーの待機を促す</remarks>
    Private Sub マウスポインタ設定(ByVal blnWait As Boolean)
        ' The grid gets its own cursor setting as well, because it has its own Cursor property.
        If blnWait = True Then
            Me.Cursor = Cursors.WaitCursor
            dgv転送項目.Cursor = Cursors.WaitCursor
        Else
            Me.Cursor = Cursors.Default
            dgv転送項目.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>処理件数を表示し画面更新する</summary>
    ''' <param name="int処理件数">処理件数</param>
    ''' <param name="int総件数">総件数(オプション)</param>
    ''' <remarks>
    ''' 総件数が指定された場合はプログレスバーを初期化して表示する
    ''' 処理件数が更新単位に達した場合はプログレスバーを更新する
    ''' </remarks>
    Private Sub 処理件数表示(ByVal int処理件数 As Integer, Optional ByVal int総件数 As Integer = 0)
        ' Refresh repaints the label immediately instead of waiting for the message loop.
        lbl処理件数.Text = int処理件数.ToString
        lbl処理件数.Refresh()
        If int総件数 <> 0 Then
            ' For totals over 10000, the bar moves about 200 times; for example, 50000 gives a
            ' step of 250. Smaller totals update on every record. The step is kept in a field, so
            ' calls without a total reuse the step from the last call that passed one.
            If int総件数 > 10000 Then
                mintプログレスバー更新件数 = CInt(int総件数 / 200)
            Else
                mintプログレスバー更新件数 = 1
            End If
            With pgb取込
                .Maximum = int総件数
                .Value = 0
            End With
            With pnl読み込み中
                ' The panel is moved onto the currently selected tab page, halfway down, so it
                ' shows whichever page is open.
                .Top = tabMain.Height \ 2
                .Left = 15
                .Parent = tabMain.TabPages(tabMain.SelectedIndex)
                .BringToFront()
                .Visible = True
            End With
            ' DoEvents lets the form repaint while the caller's loop keeps the UI thread busy.
            Application.DoEvents()
        End If

        If int処理件数 Mod mintプログレスバー更新件数 = 0 Then
            With pgb取込
                ' This guard keeps Value within Maximum; ProgressBar throws when Value is set
                ' above Maximum.
                If .Maximum >= int処理件数 Then
                    .Value = int処理件数
                End If
            End With
            Application.DoEvents()
        End If
    End Sub


    ''' <summary>
    ''' 文字コードを取得する
    ''' </summary>
    Private Function 文字コード指定取得() As Cテキストベース.EncodingEnum

        ' The BOM choice is applied only to the Unicode variants; Shift-JIS ignores it.
        Dim bolIsBOM As Boolean

        'BOMの指定
        bolIsBOM = (cmbBOM.SelectedIndex = BomIndex.BOMあり)

        '文字コードの指定
        Select Case cmb文字コード.SelectedIndex
            Case 2 'ShiftJis
                Return Cテキストベース.EncodingEnum.ShiftJis
            Case 0 'Unicode
                If bolIsBOM Then
                    Return Cテキストベース.EncodingEnum.Unicode
                Else
                    Return Cテキストベース.EncodingEnum.Unicode_WithoutBOM
                End If
            Case 1 'UnicodeBigEndian
                If bolIsBOM Then
                    Return Cテキストベース.EncodingEnum.UnicodeBigEndian
                Else
                    Return Cテキストベース.EncodingEnum.UnicodeBigEndian_WithoutBOM
                End If
            Case Else 'UTF-8
                If bolIsBOM Then
                    Return Cテキストベース.EncodingEnum.UTF8
                Else
                    Return Cテキストベース.EncodingEnum.UTF8_WithoutBOM
                End If
        End Select

    End Function

    ''' <summary>
    ''' Loads the chosen layout's settings and then its grid items. An empty layout number passes -1
    ''' to 転送設定表示, and the error text from 転送項目設定表示 is not used here.
    ''' </summary>
    Private Sub cmbレイアウト設定_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbレイアウト設定.SelectedIndexChanged

        Dim mintIndex As Integer = -1
        Dim myErrText As String = ""
        With cmbレイアウト設定
            ' Selection changes made while the combo is disabled do not reload anything.
            If cmbレイアウト設定.Enabled = False Then Exit Sub
            mstr選択レイアウト番号 = .SelectedValue.ToString
            mint選択レイアウトIndex = .SelectedIndex
            If mstr選択レイアウト番号 = "" Then mintIndex = -1 Else mintIndex = mint選択レイアウトIndex
            Call 転送設定表示(mintIndex)
            .Focus()
            Call 転送項目設定表示(mstr選択レイアウト番号, myErrText)

        End With

    End Sub

    ''' <summary>
    ''' Only column 1 is handled. An unknown kind is retried in upper case and written back only
    ''' when the upper-case form is valid; otherwise it is left for 一覧入力チェック to flag. Full-width
    ''' input is not narrowed here.
    ''' </summary>
    Private Sub dgv転送項目_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv転送項目.CellEndEdit
        '変換区分入力後のチェック
        Dim strValue As String
        strValue = 転送項目一覧データ(e.ColumnIndex, e.RowIndex).Trim
        With dgv転送項目
            Select Case e.ColumnIndex
                Case 1
                    If 変換区分チェック(strValue) = False Then
                        strValue = StrConv(strValue, VbStrConv.Uppercase)
                        If 変換区分チェック(strValue) Then
                            転送項目一覧データ(1, e.RowIndex) = strValue
                        End If
                    End If

            End Select
        End With

    End Sub

    ''' <summary>
    ''' The current cell is highlighted in light green unless it carries the error colour.
    ''' mintColumnIndexSave skips the IME switch while moving within the same column. Column 4 gets
    ''' hiragana, the code and number columns get IME off, and column 0 is left unchanged.
    ''' </summary>
    Private Sub dgv転送項目_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv転送項目.CellEnter

        '選択セルの背景色を変更
        If dgv転送項目.CurrentCell.Style.BackColor <> エラー背景色 Then dgv転送項目.CurrentCell.Style.BackColor = Color.LightGreen

        If mintColumnIndexSave = e.ColumnIndex Then Exit Sub
        mintColumnIndexSave = e.ColumnIndex

        Select Case e.ColumnIndex
            Case 4 '名称をひらがなに
                dgv転送項目.ImeMode = ImeMode.Hiragana
            Case 1, 2, 3, 5, 6, 7 '数値と記号名称を英数後に
                dgv転送項目.ImeMode = ImeMode.Off
        End Select


    End Sub

    ''' <summary>
    ''' Only BackColor is reset, and an error colour stays until 一覧背景色クリア runs the next time the
    ''' grid is checked.
    ''' </summary>
    Private Sub dgv転送項目_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv転送項目.CellLeave
        '選択セルの背景色を変更
        Dim cell As DataGridViewCell = dgv転送項目.CurrentCell
        If cell.Style.BackColor = エラー背景色 Then
            '何もしない  背景色を残す
        Else
            cell.Style.BackColor = Color.Empty
        End If

    End Sub

    ''' <summary>
    ''' A column index below zero means a row header cell. The default parts are painted first, then
    ''' a 1-based row number is drawn right-aligned, and Handled stops the grid from painting the
    ''' cell again.
    ''' </summary>
    Private Sub dgv転送項目_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgv転送項目.CellPainting
        'データグリッドビューの行ヘッダーに行番号を表示する
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim r As Rectangle = e.CellBounds
            r.Inflate(-2, -2)
            TextRenderer.DrawText(e.Graphics, _
                (e.RowIndex + 1).ToString(), _
                e.CellStyle.Font, _
                r, e.CellStyle.ForeColor, _
                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Only sets the height of a new row; no default cell values are supplied.
    ''' </summary>
    Private Sub dgv転送項目_DefaultValuesNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dgv転送項目.DefaultValuesNeeded
        With e
            .Row.Height = 30
        End With

    End Sub


    ''' <summary>
    ''' "S" creates a SQL Server object and "J" a Jet object, each with its own connection string.
    ''' Any other code leaves mobjAdoDB as it was. The connection is only configured here, not
    ''' opened.
    ''' </summary>
    Private Sub 接続AdoDB(ByVal strDbType As String)
        Select Case strDbType
            Case "S"
                mobjAdoDB = New CDB_SqlServer
                mobjAdoDB.MyConnection.ConnectionString = _
                        AppGlobal.DB.GetConnectionStringSql(-1).ConnectionString

            Case "J"
                mobjAdoDB = New CDB_Jet
                mobjAdoDB.MyConnection.ConnectionString = _
                        AppGlobal.DB.GetConnectionStringMdb(0).ConnectionString
        End Select

        With mobjAdoDB
        End With

    End Sub

    Private Sub dgv転送項目_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv転送項目.KeyDown

    End Sub

    Private Sub dgv転送項目_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgv転送項目.KeyPress

    End Sub

    ''' <summary>一覧の全行をクリアする為のメソッド</summary>
    ''' <remarks>
    ''' 一覧を表示するグリッドの行数を取得後、1行クリアを繰り返す
    ''' </remarks>
    Public Sub 一覧全行クリア()
        ' The rows stay; only their values are blanked.
        With dgv転送項目
            For i As Integer = 0 To .RowCount - 1
                一覧１行クリア(i)
            Next
        End With
    End Sub

    Public Sub 一覧１行クリア(ByVal intRow As Integer)
        Dim cell As Integer
        With dgv転送項目.Rows(intRow)
            ' Cells are set to "" rather than Nothing; 転送項目一覧データ reads both as empty.
            For cell = 0 To .Cells.Count - 1
                .Cells(cell).Value = ""
            Next
        End With
    End Sub

End Class
