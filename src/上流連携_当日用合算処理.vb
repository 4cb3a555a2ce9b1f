' Merges the per-district Access MDB files found in a chosen folder into one working MDB, checks
' its voting data against the server for the chosen election day, and then writes that data to the
' server. The merge button drives F0, which copies the first listed MDB to distbase.mdb and has
' F1_2 replace each further file's district rows in it. F0 then runs F2 to log mismatches and ask
' whether to go on, and finally F1 to move tables between server and MDB. The election day, the
' election list and the district-code length are form state loaded before any merge and read by
' the SQL builders. F2 must run before F1, because it fills the vote list that decides whether F1
' inserts or updates MDB vote rows.
Imports System.IO
Imports System.Data.OleDb

Public Class 上流連携_当日用合算処理

    ''' <summary>
    ''' One election held on the selected day; the array order (by ID) fixes the per-election
    ''' columns of the F2 log.
    ''' </summary>
    Private Structure st選挙情報
        Public 選挙ID As String
        Public 選挙略称 As String
    End Structure

    ''' <summary>
    ''' Identifies a voter whose roll entry the MDB marks as changed on the election day; MtoS_選挙人台帳
    ''' fills 個人番号 and 名簿区分 so that MtoS_選挙人異動情報 can copy that voter's move records.
    ''' </summary>
    Private Structure st選挙人情報
        Public 個人番号 As String
        Public 名簿区分 As String
        Public カナ氏名 As String
        Public 生年月日 As String
    End Structure

    ''' <summary>
    ''' Keys of a server vote with status 2 or 3 for which F2 found no matching row in the merged
    ''' MDB; MDB側投票情報追加判定 looks these up to choose an insert over an update.
    ''' </summary>
    Private Structure st投票情報
        Public 個人番号 As String
        Public 名簿区分 As String
        Public 選挙ID As String
    End Structure

    ''' <summary>
    ''' Result passed back by each step: Isエラー stops the later steps, and F0 shows the message,
    ''' exception and failing SQL together at the end.
    ''' </summary>
    Private Structure stエラー情報
        Public Isエラー As Boolean
        Public strメッセージ As String
        Public objException As Exception
        Public strエラーSql As String
    End Structure

    ''' <summary>
    ''' Selects the literal form GetSqlValue produces: quoted text, a bare number, a server
    ''' date-time, or the Jet #date# and #date time# forms.
    ''' </summary>
    Private Enum データ型enum
        文字列型
        数値型
        日付型
        MDB日付型
        MDB日時型
    End Enum

    ''' <summary>
    ''' Election day chosen in cmb執行日; the queries below filter on it.
    ''' </summary>
    Private mdat執行日 As Date
    ''' <summary>
    ''' Digits in a district code, read from SENCOM at load. It sets how many ? wildcards the file
    ''' pattern has and how many trailing characters of a file name F0 takes as the district code.
    ''' It stays 2 until 投票区コード桁数取得 runs.
    ''' </summary>
    Private mint投票区コード長 As Integer = 2
    ''' <summary>
    ''' Elections on mdat執行日, reloaded whenever the selected day changes.
    ''' </summary>
    Private mobj選挙情報() As st選挙情報 = New st選挙情報() {}
    ''' <summary>
    ''' Rebuilt by each F2 run and read by MDB側投票情報追加判定 during F1.
    ''' </summary>
    Private mobj投票情報() As st投票情報 = New st投票情報() {}
    Private mobjエラー情報 As New stエラー情報
    ''' <summary>
    ''' Table steps shown as the progress total: 8, or 9 when 選挙人台帳付帯情報 exists, as set by
    ''' 合算対象テーブル確認.
    ''' </summary>
    Private mint総テーブル数 As Integer = 8
    ''' <summary>
    ''' True when the extra 選挙人台帳付帯情報 table is merged and written too.
    ''' </summary>
    Private mbln選挙人台帳付帯情報 As Boolean = False

    ''' <summary>
    ''' Folder accepted by ＭＤＢフォルダーチェック, with a trailing backslash; it is emptied whenever that
    ''' check runs and fails.
    ''' </summary>
    Private mstrMDBフォルダー As String = ""
    ''' <summary>
    ''' Name prefix that MDB files must start with, followed by the district code.
    ''' </summary>
    Private mstrMDBファイル名 As String = ""


#Region "上流連携_当日用合算処理_Load"

    Private Sub 上流連携_当日用合算処理_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strメッセージ As String = ""

        'エラー画面再表示用プロパティ初期化処理
        InitializeErrorBox(Me, AppGlobal.System)

        ' The prefix is set first because the initial listing of C:\ builds its pattern from it,
        ' still with the default code length of 2, since the real length is read only further
        ' down.
        mstrMDBファイル名 = AppGlobal.System.DivideDefaultName1
        txtＭＤＢファイル名.Text = mstrMDBファイル名

        'ＭＤＢフォルダー初期値設定
        txtＭＤＢフォルダー.Text = "C:\"
        ＭＤＢファイル表示(If(System.IO.Directory.Exists(txtＭＤＢフォルダー.Text), txtＭＤＢフォルダー.Text, ""))

        lbl状態1.Text = ""
        lbl状態2.Text = ""

        pgb処理1.Value = 0
        pgb処理2.Value = 0

        cmb執行日.Enabled = False
        ' When no election day exists, the date combo stays disabled and the merge button is not
        ' enabled.
        If Not 執行日コンボ設定(strメッセージ) Then
            ShowInformationBox(Me, strメッセージ)
        Else
            ' If the district-code length can't be read, the form stays open with the date combo
            ' disabled.
            If Not 投票区コード桁数取得() Then Return

            ' Resetting to -1 before selecting the last, latest date makes that selection a real
            ' change even when only one date exists (already at index 0), so SelectedIndexChanged
            ' fires and loads the elections.
            cmb執行日.SelectedIndex = -1
            cmb執行日.Enabled = True
            cmb執行日.SelectedIndex = cmb執行日.Items.Count - 1

            cmd合算.Enabled = True

        End If

    End Sub

#End Region

#Region "コントロールイベント"

    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Close()
    End Sub

    Private Sub cmd参照_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd参照.Click

        ' フォルダ選択 returns "" when the dialog is cancelled, which leaves the folder box unchanged.
        Dim strフォルダー As String = フォルダ選択(txtＭＤＢフォルダー.Text)

        If strフォルダー <> "" Then
            ' Unless the dialog path ends in a backslash, names listed here keep a leading one;
            ' cmd合算_Click re-lists through ＭＤＢフォルダーチェック, which adds the backslash, before the
            ' names are used.
            txtＭＤＢフォルダー.Text = strフォルダー
            ＭＤＢファイル表示(strフォルダー)
        End If

    End Sub

    Private Sub cmd合算_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd合算.Click

        Dim strMSG As String

        ' Re-validates the typed folder and re-lists its files, so mstrMDBフォルダー and the list match
        ' what F0 will read.
        If Not ＭＤＢフォルダーチェック() Then Return

        If lstＭＤＢファイル.Items.Count = 0 Then
            strMSG = "合算するＭＤＢがあるフォルダを指定してください。"
            ShowInformationBox(Me, strMSG)
            Return
        End If

        Dim strMsgg As String = "合算処理を開始します。" & vbCrLf & "宜しいですか？"

        If ShowQuestionBox(Me, strMsgg, False) Then

            ' Lets the form repaint after the question box closes, before the long merge starts.
            System.Windows.Forms.Application.DoEvents()

            'ボタンなどを使用不可にする。
            pnl執行日.Enabled = False
            pnlＭＤＢ.Enabled = False
            lstＭＤＢファイル.Enabled = False
            cmd合算.Enabled = False
            cmd戻る.Enabled = False

            ' An exception escaping F0 is caught here, so the controls below are still re-enabled.
            Try
                F0(mstrMDBフォルダー)
            Catch ex As Exception
                ShowErrorBox(AppGlobal.User, "合算処理でエラーが発生しました。", ex)
            End Try

            '使用不可にしていたものを使用可にする。
            pnl執行日.Enabled = True
            pnlＭＤＢ.Enabled = True
            lstＭＤＢファイル.Enabled = True
            cmd合算.Enabled = True
            cmd戻る.Enabled = True

        End If

    End Sub

#End Region


#Region "執行日コンボ設定"

    ''' <summary>
    ''' Lists each distinct ExecuteDay of the registered elections in ascending order, formatted by
    ''' AppGlobal.Format.ToJP, and returns False with a message when there are none. For example,
    ''' days 4/10, 4/3 and 4/10 give two items: 4/3, then 4/10.
    ''' </summary>
    Private Function 執行日コンボ設定(ByRef strメッセージ As String) As Boolean

        Dim bln正常終了 As Boolean = False

        Dim aryDat() As Date = New Date() {}

        Dim objEleインスタンス As ElectionData
        Dim intLoop1 As Integer

        Dim ary選挙情報() As ElectionData = AppGlobal.Election.GetElectionDataArray
        For Each objEleインスタンス In ary選挙情報
            If Not aryDat.Contains(objEleインスタンス.ExecuteDay) Then
                ' Grows the array by one for each new day; the Contains check keeps duplicates
                ' out.
                ReDim Preserve aryDat(aryDat.Length)
                aryDat(aryDat.Length - 1) = objEleインスタンス.ExecuteDay
            End If
        Next

        'ソート
        Array.Sort(aryDat)

        With cmb執行日

            .Items.Clear()

            For intLoop1 = 0 To aryDat.Length - 1

                'アイテムを追加
                .Items.Add(AppGlobal.Format.ToJP(aryDat(intLoop1)))

            Next

        End With

        If cmb執行日.Items.Count > 0 Then

            cmb執行日.SelectedIndex = 0

            bln正常終了 = True

        Else

            strメッセージ = "選挙が登録されていません。"

            bln正常終了 = False

        End If

        Return bln正常終了

    End Function

#End Region

#Region "一覧関連コントロールイベント"

    Private Sub lstＭＤＢファイル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstＭＤＢファイル.Click
        ＭＤＢ件数表示(False)
    End Sub

    Private Sub lstＭＤＢファイル_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstＭＤＢファイル.SelectedIndexChanged
        ＭＤＢ件数表示(False)
    End Sub

#End Region

#Region "一覧関連メソッド"

#Region "Sub ＭＤＢ件数表示"
    ''' <summary>
    ''' Shows the list count, e.g. " 3 件"; after a click or selection change it prefixes the 1-based
    ''' position, e.g. "2 / 3 件", and with nothing selected the index -1 gives "0 / 3 件".
    ''' </summary>
    Private Sub ＭＤＢ件数表示(Optional ByVal bln件数のみ As Boolean = True)

        Dim strＭＤＢ件数 As String

        With lstＭＤＢファイル
            strＭＤＢ件数 = " " & .Items.Count.ToString & " 件"
            If Not bln件数のみ Then
                strＭＤＢ件数 = (.SelectedIndex + 1).ToString & " /" & strＭＤＢ件数
            End If
        End With

        lblＭＤＢ件数.Text = strＭＤＢ件数

    End Sub
#End Region

#Region "Sub ＭＤＢファイル表示"
    ''' <summary>
    ''' Refills the list with the top-level files named prefix, then one ? per district-code digit,
    ''' then .mdb; an empty folder argument just clears the list. With prefix abc and length 2 the
    ''' pattern is abc??.mdb, which matches abc03.mdb.
    ''' </summary>
    Private Sub ＭＤＢファイル表示(ByVal strフォルダー As String)

        Dim aryMDB名() As String
        Dim strMDBパス As String
        Dim intLoop1 As Integer

        lstＭＤＢファイル.Items.Clear()

        If strフォルダー <> "" Then

            Dim strMDBサフィックス As String = "".PadRight(mint投票区コード長, "?"c)

            aryMDB名 = System.IO.Directory.GetFiles( _
            strフォルダー, _
            mstrMDBファイル名 & strMDBサフィックス & ".mdb", _
            System.IO.SearchOption.TopDirectoryOnly)

            For intLoop1 = 0 To aryMDB名.Length - 1
                strMDBパス = aryMDB名(intLoop1)
                ' Items hold names relative to the folder; F0 puts mstrMDBフォルダー back in front when
                ' it opens them.
                If strMDBパス.StartsWith(strフォルダー) Then
                    strMDBパス = strMDBパス.Substring(strフォルダー.Length)
                End If

                ' Drops names shorter than the full pattern, so a kept name has at least prefix
                ' length + code length + 4 characters.
                If strMDBパス.Length >= (mstrMDBファイル名 & strMDBサフィックス & ".mdb").Length Then
                    lstＭＤＢファイル.Items.Add(strMDBパス)
                End If

            Next

        End If

        ＭＤＢ件数表示()

    End Sub

#End Region

#End Region

#Region "ChangeNull"

    ''' <summary>
    ''' Returns DBNull.Value for a blank or whitespace-only string, and any other string unchanged.
    ''' </summary>
    Private Function ChangeNull(ByRef ComingData As String) As Object

        Dim Str As String

        Str = CStr(ComingData)
        If Len(Trim(Str)) = 0 Then
            ChangeNull = System.DBNull.Value
        Else
            ChangeNull = ComingData
        End If

    End Function

#End Region

#Region "フォルダ選択"

    ''' <summary>
    ''' Opens a folder picker at strパス with no new-folder button, and returns the chosen path or ""
    ''' when the dialog is not confirmed with OK. The dialog is disposed before returning.
    ''' </summary>
    Private Function フォルダ選択(ByVal strパス As String) As String

        Dim objDialog As New FolderBrowserDialog
        Dim strReturn As String = ""

        With objDialog
            .Description = "フォルダを選択してください。"
            .RootFolder = Environment.SpecialFolder.Desktop

            .SelectedPath = strパス
            .ShowNewFolderButton = False

            'ダイアログを表示して、"OK"ボタンがクリックされたか調べる
            If .ShowDialog(Me) = DialogResult.OK Then
                strReturn = .SelectedPath
            End If

        End With

        objDialog.Dispose()

        Return strReturn

    End Function

#End Region

#Region "合算対象テーブル確認"
    ''' <summary>
    ''' Decides whether this merge also handles 選挙人台帳付帯情報 by asking バックアップリストア共通.テーブル存在チェック about
    ''' that single table. The total is reset to 8 first, so repeated merges don't keep adding one.
    ''' A failed check is copied into this form's error structure and leaves the flag as it was.
    ''' </summary>
    Private Function 合算対象テーブル確認() As stエラー情報

        Dim stエラー As バックアップリストア共通.stエラー情報 = New バックアップリストア共通.stエラー情報
        Dim objエラー As stエラー情報 = New stエラー情報

        Dim objバックアップリストア共通 As バックアップリストア共通

        Dim strテーブル() As String = New String(0) {"選挙人台帳付帯情報"}

        mint総テーブル数 = 8

        objバックアップリストア共通 = New バックアップリストア共通
        stエラー = objバックアップリストア共通.テーブル存在チェック(strテーブル)
        If Not stエラー.Isエラー Then
            ' A name that comes back starting with ● is taken as present: the total becomes 9 and
            ' F1_2 and F1 each run one more step.
            If strテーブル(0).StartsWith("●") Then
                mint総テーブル数 += 1
                mbln選挙人台帳付帯情報 = True
            Else
                '存在していなかったときに値をクリア
                mbln選挙人台帳付帯情報 = False
            End If
        Else
            objエラー.Isエラー = True
            objエラー.objException = stエラー.objException
            objエラー.strエラーSql = stエラー.strエラーSql
            objエラー.strメッセージ = stエラー.strメッセージ
        End If

        Return objエラー

    End Function

#End Region

#Region "F2 wCommand=サーバー側, objCMD=ＭＤＢ側"

    ''' <summary>
    ''' Compares each server vote for the day with the merged MDB (wCommand on the server, objCMD on
    ''' the MDB) and writes disagreements to a 照合 log, then lists the MDB roll entries changed that
    ''' day. It also rebuilds mobj投票情報, which StoM_投票情報 needs later. When anything was logged, the
    ''' user may open the log and is asked whether to continue; bln処理継続 is assigned only when no
    ''' error occurred.
    ''' </summary>
    Private Function F2(ByVal strWorkDB As String, _
                        ByRef wCommand As System.Data.Common.DbCommand, _
                        ByRef objCMD As System.Data.OleDb.OleDbCommand, _
                        ByRef bln処理継続 As Boolean) As stエラー情報

        Dim strSQL As String = ""          'Select文格納用変数

        Dim strMSG As String

        Dim bln重複したデータが存在する As Boolean = False

        Dim str重複一覧 As String = ""
        Dim int重複件数 As Integer = 0

        Dim int名簿重複件数 As Integer = 0

        Dim str行Data As String
        Dim str行過去データ() As String

        Dim stエラー情報 As New stエラー情報

        Dim objログ As Cホストデータ取り込みログ

        Dim str最終行データ As String
        Dim str最終行名簿区分 As String

        Dim str個人番号 As String
        Dim str名簿区分 As String

        Dim str投票状態 As String

        Dim bln過去データ投票正常 As Boolean
        Dim str選挙ID_equl As String

        Dim str選挙人台帳の投票状態 As String
        Dim str投票状態_Equal As String

        Dim int投票件数 As Integer = 0
        Dim intループ As Integer

        strMSG = CStr(Now) & "        重複一覧" & vbCrLf & vbCrLf

        ' 46 spaces equal the width of each row prefix written below (list category 2 + number 11
        ' + space 1 + kana name 20 + birth date 12), so the election names sit over their status
        ' columns.
        strMSG &= Space(&H2E)
        For intループ = 0 To mobj選挙情報.Length - 1
            strMSG &= mobj選挙情報(intループ).選挙略称 & Space(19)
        Next intループ

        strMSG &= vbCrLf & "区分 個人番号 カナ氏名            生年月日  "

        strMSG &= New String("-"c, 23 * mobj選挙情報.Length)
        strMSG &= vbCrLf

        objログ = New Cホストデータ取り込みログ
        objログ.ファイル名指定初期設定("照合", txtＭＤＢフォルダー.Text)

        objログ.単純ログ出力(strMSG)
        strMSG = ""

        lbl状態1.Text = "投票データ" & " 重複の確認中"

        '-------------------------------------------------------------------------------------------------
        '　§1　重複データの確認
        '-------------------------------------------------------------------------------------------------
        Try

            Dim wReaderC As System.Data.Common.DbDataReader = Nothing
            Dim wReaderJ As System.Data.Common.DbDataReader = Nothing

            ' Server votes for the day that are not cancelled, with each voter's kana name and
            ' birth date; the LEFT OUTER JOIN keeps votes that have no roll row, with those two
            ' columns null.
            strSQL = "SELECT"
            strSQL &= " t.個人番号"
            strSQL &= ",t.名簿区分"
            strSQL &= ",t.執行日"
            strSQL &= ",t.選挙ID"
            strSQL &= ",t.処理ID"
            strSQL &= ",t.投票状態"
            strSQL &= ",s.カナ氏名"
            strSQL &= ",s.生年月日"
            strSQL &= " FROM 投票情報 AS t"
            strSQL &= " LEFT OUTER JOIN 選挙人台帳 AS s"
            strSQL &= " ON t.個人番号 = s.個人番号"
            strSQL &= " AND t.名簿区分 = s.名簿区分"
            strSQL &= " AND t.執行日 = s.執行日"
            strSQL &= " WHERE t.執行日 = " & GetSqlDayValue(mdat執行日)
            strSQL &= " AND t.取消日時 IS NULL"

            wCommand.CommandText = strSQL
            wReaderC = wCommand.ExecuteReader

            ' One slot per election plus one final slot (a VB array bound of Length gives Length +
            ' 1 elements) for elections not in mobj選挙情報.
            str行過去データ = New String(mobj選挙情報.Length) {}

            str行Data = ""
            ' Emptied on each run, so only this comparison's votes missing from the MDB drive the
            ' later inserts.
            ReDim mobj投票情報(-1)

            str最終行データ = ""
            str最終行名簿区分 = ""

            Do While wReaderC.Read
                '　　　　　　　重複データのデータ
                str個人番号 = GetString(wReaderC("個人番号")).Trim
                str名簿区分 = GetString(wReaderC("名簿区分")).Trim
                str投票状態 = GetString(wReaderC("投票状態")).Trim
                str選挙ID_equl = GetString(wReaderC("選挙ID")).Trim

                '新しい人なら、前の人の重複データを出力する
                If str最終行データ <> "" Then
                    ' A change of voter is detected only against the previous row, so one log line
                    ' covers a voter's rows only while they arrive consecutively; the first row
                    ' skips this because there is no previous voter yet.
                    If str最終行データ <> str個人番号 OrElse str最終行名簿区分 <> str名簿区分 Then
                        If bln重複したデータが存在する Then
                            str重複一覧 = vbCrLf & str行Data & 選挙別投票状態取得(str行過去データ) & vbCrLf
                            '　　　　　　　　ログ出力　　　　　　　　　　
                            objログ.単純ログ出力(str重複一覧)
                            str重複一覧 = ""
                            int重複件数 += 1
                            bln重複したデータが存在する = False
                        End If
                        str行過去データ = New String(mobj選挙情報.Length) {}
                    End If
                End If

                str最終行データ = str個人番号
                str最終行名簿区分 = str名簿区分

                ' Looks up the same vote in the merged MDB by person, list category, day and
                ' election, with the day in Jet # syntax.
                strSQL = "SELECT"
                strSQL &= " 個人番号"
                strSQL &= ",名簿区分"
                strSQL &= ",執行日"
                strSQL &= ",選挙ID"
                strSQL &= ",処理ID"
                strSQL &= ",投票状態"
                strSQL &= " FROM 投票情報"

                strSQL &= " WHERE 個人番号 = " & GetSqlNumberValue(str個人番号)
                strSQL &= " AND 名簿区分 = " & GetSqlStringValue(str名簿区分)
                strSQL &= " AND 執行日 = " & GetSqlDayValueJet(mdat執行日)
                strSQL &= " AND 選挙ID = " & GetSqlNumberValue(str選挙ID_equl)
                strSQL &= " AND 取消日時 IS NULL"

                objCMD.CommandText = strSQL
                wReaderJ = objCMD.ExecuteReader


                ' When bln過去データ投票正常 is True, the vote is written to the log.
                bln過去データ投票正常 = False
                str投票状態_Equal = 投票状態変換(GetString(wReaderC("投票状態")).Trim)
                str選挙人台帳の投票状態 = ""

                ' With no MDB row the vote is logged as ﾃﾞｰﾀなし, and if the server status is 2 or 3
                ' its keys are also saved so the row can later be inserted into the MDB.
                If Not wReaderJ.Read Then
                    bln過去データ投票正常 = True
                    str選挙人台帳の投票状態 = "ﾃﾞｰﾀなし"
                    Select Case GetString(wReaderC("投票状態")).Trim
                        Case "2", "3"
                            ReDim Preserve mobj投票情報(mobj投票情報.Length)
                            With mobj投票情報(mobj投票情報.Length - 1)
                                .個人番号 = str個人番号
                                .名簿区分 = str名簿区分
                                .選挙ID = GetString(wReaderC("選挙ID")).Trim
                            End With
                    End Select
                Else
                    str選挙人台帳の投票状態 = 投票状態変換(GetString(wReaderJ("投票状態")).Trim)
                    ' A status difference (server first, MDB second) passes only for these pairs:
                    ' 不在交付 with 不在受理 or 返票, 不在受理 with 不在交付, 返票 with 不在交付, and 未交付 with 当日投票. Any
                    ' other difference is logged; for example, server 期日前 against MDB 当日投票 falls
                    ' to Case Else.
                    If str投票状態_Equal <> str選挙人台帳の投票状態 Then

                        Select Case str投票状態_Equal
                            Case "不在交付"
                                If str選挙人台帳の投票状態 <> "不在受理" Then
                                    If str選挙人台帳の投票状態 = "返票　　" Then
                                        'OK
                                    Else
                                        bln過去データ投票正常 = True
                                    End If
                                End If
                            Case "不在受理"
                                If str選挙人台帳の投票状態 = "不在交付" Then
                                    'OK
                                Else
                                    bln過去データ投票正常 = True
                                End If
                            Case "返票　　"
                                If str選挙人台帳の投票状態 = "不在交付" Then
                                    'OK
                                Else
                                    bln過去データ投票正常 = True
                                End If
                            Case "未交付　"
                                If str選挙人台帳の投票状態 = "当日投票" Then
                                    'OK
                                Else
                                    bln過去データ投票正常 = True
                                End If
                            Case Else
                                bln過去データ投票正常 = True
                        End Select
                    End If
                End If


                ' The row text is rebuilt for each logged vote of the voter, and the election's
                ' slot receives "server ⇒ MDB", e.g. "不在受理 ⇒ ﾃﾞｰﾀなし".
                If bln過去データ投票正常 Then

                    str行Data = str名簿区分.Trim.PadRight(2)
                    str行Data &= str個人番号.PadLeft(11) & " "
                    str行Data &= GetString(wReaderC("カナ氏名")).Trim.PadRight(20)
                    str行Data &= GetString(wReaderC("生年月日")).Trim.PadRight(12)
                    '選挙別投票状態
                    選挙別状態保存(str選挙ID_equl, str投票状態_Equal & " ⇒ " & str選挙人台帳の投票状態, str行過去データ)
                    bln重複したデータが存在する = True
                End If

                ' The MDB reader is closed on every pass because objCMD is reused for the next
                ' lookup.
                wReaderJ.Close()
            Loop

            ' Flushes the last voter's line, which the loop writes only when a new voter appears;
            ' it goes to the log together with the total below.
            If bln重複したデータが存在する Then
                str重複一覧 = vbCrLf & str行Data & 選挙別投票状態取得(str行過去データ) & vbCrLf
                int重複件数 += 1
                bln重複したデータが存在する = False
            End If

            wReaderC.Close()

            str重複一覧 &= "投票 重複件数　　" & int重複件数 & "件" & vbCrLf & vbCrLf
            objログ.単純ログ出力(str重複一覧)
            str重複一覧 = ""

            int投票件数 = int重複件数

            '続いて名簿
            lbl状態1.Text = "名簿データ" & " 重複の確認中"

            ' Each MDB roll row whose 修正日 is the election day is listed as a roll change; this
            ' part compares nothing with the server.
            strSQL = "SELECT"
            strSQL &= " 個人番号"
            strSQL &= ",名簿区分"
            strSQL &= ",カナ氏名"
            strSQL &= ",生年月日"
            strSQL &= " FROM 選挙人台帳"
            strSQL &= " WHERE 修正日 = " & GetSqlDayValueJet(mdat執行日)

            objCMD.CommandText = strSQL
            wReaderJ = objCMD.ExecuteReader()

            int名簿重複件数 = 0

            str重複一覧 = ""

            Do While wReaderJ.Read

                str行Data = GetString(wReaderJ("名簿区分")).Trim.PadRight(2)
                str行Data &= GetString(wReaderJ("個人番号")).Trim.PadLeft(11) & " "
                str行Data &= GetString(wReaderJ("カナ氏名")).Trim.PadRight(20)
                str行Data &= GetString(wReaderJ("生年月日")).Trim.PadRight(12)

                str重複一覧 &= str行Data
                str重複一覧 &= "名簿修正されています。" & vbCrLf

                int名簿重複件数 += 1

            Loop

            wReaderJ.Close()

            str重複一覧 &= "名簿 重複件数　　" & int名簿重複件数 & "件"

            objログ.単純ログ出力(str重複一覧)
            str重複一覧 = ""

            objログ.ファイルClose()

        Catch objException As Exception
            ' The failing stage is named from lbl状態1, which was set before each stage began.
            stエラー情報.Isエラー = True
            stエラー情報.strメッセージ = lbl状態1.Text & "にエラーが発生しました。"
            stエラー情報.objException = objException
            stエラー情報.strエラーSql = strSQL
        End Try

        ' On error nothing is asked, and bln処理継続 keeps the caller's value.
        If Not stエラー情報.Isエラー Then
            If int重複件数 > 0 OrElse int名簿重複件数 > 0 Then

                If ShowQuestionBox(Me, "データ照合が完了しました。" & vbCrLf & "ログを参照しますか？", False) Then
                    ログ表示(objログ.パス_取込ログ)
                End If

                bln処理継続 = ShowQuestionBox(Me, "処理を続行しますか？", False)

            Else
                bln処理継続 = True
            End If
        End If

        Return stエラー情報

    End Function

#End Region

#Region "ログ表示"

    ''' <summary>
    ''' Opens the log with the system's handler; a failure to start it is shown in an error box and
    ''' does not stop the merge.
    ''' </summary>
    Private Sub ログ表示(ByVal strパス_ログ As String)

        Try
            'ログファイル
            ' Mono opens no document by its file type (as in Report.ExecProc): there it goes to xdg-open by name.
            If Type.GetType("Mono.Runtime") Is Nothing Then
                System.Diagnostics.Process.Start(strパス_ログ)
            Else
                ' The path is quoted so that spaces in it stay one argument.
                System.Diagnostics.Process.Start("xdg-open", """" & strパス_ログ & """")
            End If
        Catch objException As Exception
            ShowErrorBox( _
            AppGlobal.User, _
            "ログの表示でエラーが発生しました。", _
            objException)
        End Try

    End Sub

#End Region

#Region "選挙別状態保存"

    ''' <summary>
    ''' Stores a status in the slot of the election whose ID is str選挙ID. An ID not in mobj選挙情報 goes
    ''' into the last, extra slot as "ID:status", comma-separated, so unknown IDs 7 and 9 give
    ''' "7:…,9:…".
    ''' </summary>
    Private Sub 選挙別状態保存(ByVal str選挙ID As String, ByVal str投票状態 As String, ByRef str選挙別投票状態() As String)

        Dim boolBreakFlag As Boolean = False
        Dim intIndex As Integer

        For intIndex = 0 To mobj選挙情報.Length - 1
            If mobj選挙情報(intIndex).選挙ID = str選挙ID Then
                boolBreakFlag = True
                str選挙別投票状態(intIndex) = str投票状態
                Exit For
            End If
        Next intIndex

        If Not boolBreakFlag Then
            If str選挙別投票状態(str選挙別投票状態.Length - 1) <> "" Then
                str選挙別投票状態(str選挙別投票状態.Length - 1) &= ","
            End If
            str選挙別投票状態(str選挙別投票状態.Length - 1) &= str選挙ID & ":" & str投票状態
        End If

    End Sub

#End Region

#Region "選挙別投票状態取得"

    Private Function 選挙別投票状態取得(ByRef str選挙別投票状態() As String) As String

        Dim strReturn As String = ""
        Dim intIndex As Integer

        For intIndex = 0 To str選挙別投票状態.Length - 1
            ' A VB string compared = Nothing is also true for "", so empty slots count as blank
            ' here.
            If str選挙別投票状態(intIndex) = Nothing Then
                strReturn &= "".PadRight(4, "　"c) & " 　 " & "".PadRight(4, "　"c)
            Else
                strReturn &= str選挙別投票状態(intIndex)
            End If
            strReturn &= Space(3)
        Next intIndex

        Return strReturn

    End Function

#End Region

#Region "選挙情報取得"

    ''' <summary>
    ''' Loads the ID and short name of each election on mdat執行日, ordered by ID, and returns True; on
    ''' failure it shows an error box with the SQL and returns False. The array is reset only after
    ''' the fetch, so a failed query leaves the caller's array as it was.
    ''' </summary>
    Private Function 選挙情報取得(ByRef obj選挙情報() As st選挙情報) As Boolean

        Dim bln正常終了 As Boolean = False

        Dim strMSG As String
        Dim strSQL As String
        Dim dtb選挙 As DataTable = Nothing

        Dim objException As MessageDialogErrorException = Nothing

        strSQL = "SELECT ID,選挙略称 FROM 選挙情報 "
        strSQL &= " WHERE 執行日 = " & GetSqlDayValue(mdat執行日)
        strSQL &= " ORDER BY ID"

        Try

            dtb選挙 = AppGlobal.DB.GetDataTable(strSQL)

            ReDim obj選挙情報(-1)

            Dim intLoop1 As Integer

            For intLoop1 = 0 To dtb選挙.Rows.Count - 1
                ReDim Preserve obj選挙情報(intLoop1)
                With obj選挙情報(intLoop1)
                    .選挙ID = GetString(dtb選挙.Rows(intLoop1)("ID"))
                    .選挙略称 = GetString(dtb選挙.Rows(intLoop1)("選挙略称"))
                End With
            Next

            bln正常終了 = True

        Catch objExceptionSql As MessageDialogErrorException
            objException = objExceptionSql
        Catch objExceptionSql As Exception
            objException = New ExceptionDbSelect(objExceptionSql.Message, objExceptionSql)
        Finally
            If dtb選挙 IsNot Nothing Then
                dtb選挙.Dispose()
                dtb選挙 = Nothing
            End If
        End Try

        If objException IsNot Nothing Then
            strMSG = "選挙情報の取得でエラーが発生しました。"
            ShowErrorBox(AppGlobal.User, strMSG, objException, strSQL)
        End If

        Return bln正常終了

    End Function

#End Region

#Region "投票区コード桁数取得"

    ''' <summary>
    ''' Reads the district-code length from SENCOM (c_id '00', c_key '02') into mint投票区コード長. An
    ''' empty result makes Rows(0) throw, which is reported like a query error. A value that is not
    ''' an integer shows a message, and TryParse then leaves the field at 0.
    ''' </summary>
    Private Function 投票区コード桁数取得() As Boolean

        Dim bln正常終了 As Boolean = False

        Dim strMSG As String
        Dim strSQL As String
        Dim dtb投票区桁数 As DataTable = Nothing
        Dim objException As MessageDialogErrorException = Nothing

        Dim str投票区コード桁数 As String = ""

        strSQL = "SELECT c_ad " & _
                 " FROM SENCOM"
        strSQL &= " WHERE c_id = '00' AND c_key = '02'"

        Try

            dtb投票区桁数 = AppGlobal.DB.GetDataTable(strSQL)
            str投票区コード桁数 = GetString(dtb投票区桁数.Rows(0)("c_ad"))

        Catch objExceptionSql As MessageDialogErrorException
            objException = objExceptionSql
        Catch objExceptionSql As Exception
            objException = New ExceptionDbSelect(objExceptionSql.Message, objExceptionSql)
        Finally
            If dtb投票区桁数 IsNot Nothing Then
                dtb投票区桁数.Dispose()
                dtb投票区桁数 = Nothing
            End If
        End Try

        If objException IsNot Nothing Then
            strMSG = "投票区コード桁数情報の取得でエラーが発生しました。"
            ShowErrorBox(AppGlobal.User, strMSG, objException, strSQL)
        Else
            If Not Integer.TryParse(str投票区コード桁数, mint投票区コード長) Then
                strMSG = "投票区コードの桁数が設定されていません。"
                ShowInformationBox(Me, strMSG)
            Else
                bln正常終了 = True
            End If
        End If

        Return bln正常終了

    End Function

#End Region

#Region "投票状態文字変換"

    Private Function 投票状態変換(ByVal strCD As String) As String

        Dim strValue As String = ""

        Select Case strCD
            Case "1"
                strValue = "不在交付"
            Case "2"
                strValue = "不在受理"
            Case "3"
                strValue = "返票　　"
            Case "4"
                strValue = "保留　　"
            Case "5"
                strValue = "拒否　　"
            Case "6"
                strValue = "期日前　"
            Case "7"
                strValue = "当日投票"
            Case "8"
                strValue = "交付無効"
            Case "9"
                strValue = "受理無効"
            Case "10"
                strValue = "名簿対照"
            Case Else
                If strCD.Trim = "" Then
                    strValue = "未交付　"
                Else
                    strValue = "不明" & strCD.PadRight(2, "　"c)
                End If
        End Select

        Return strValue

    End Function

#End Region


#Region "状態表示"

    ''' <summary>
    ''' Label 1 and progress bar 1 show the table step; label 2 shows the file being processed. A
    ''' negative progress or maximum leaves that bar setting alone, and DoEvents lets the form
    ''' repaint inside the long loops.
    ''' </summary>
    Private Sub 状態表示(ByVal int状態No As Integer, ByVal str状態 As String, _
                         Optional ByVal int進捗 As Integer = -1, Optional ByVal int進捗最大 As Integer = -1)

        If int状態No = 1 Then
            lbl状態1.Text = str状態
            lbl状態1.Refresh()
            With pgb処理1
                ' Maximum is set before Value, so a new value above the old maximum is accepted by
                ' the ProgressBar.
                If int進捗最大 >= 0 Then .Maximum = int進捗最大
                If int進捗 >= 0 Then .Value = int進捗
            End With

        Else
            lbl状態2.Text = str状態
            lbl状態2.Refresh()
        End If

        System.Windows.Forms.Application.DoEvents()

    End Sub

#End Region

#Region "F0 strmdbパス"

    ''' <summary>
    ''' Runs a whole merge: it rebuilds distbase.mdb beside the executable from the listed files,
    ''' compares it with the server, writes it to the server and then deletes it. Each stage runs
    ''' only when the previous one returned no error, and the error is shown once at the end.
    ''' </summary>
    Private Sub F0(ByVal strMDBパス As String)

        'ＭＤＢを１つにまとめます

        Dim intLoop1 As Integer

        Dim str新しいMDBの名前 As String = ""

        Dim stエラー As stエラー情報 = New stエラー情報

        Cursor.Current = Cursors.WaitCursor

        '最初に状態表示
        状態表示(2, "")

        ' Must come first: it sets the table total and whether F1_2 and F1 handle the extra table.
        stエラー = 合算対象テーブル確認()
        If Not stエラー.Isエラー Then

            状態表示(2, "【" & lstＭＤＢファイル.Items(0).ToString & "】処理中・・・")

            ' A distbase.mdb left from an earlier run is deleted before the first listed file is
            ' copied over that name.
            str新しいMDBの名前 = My.Application.Info.DirectoryPath & "\" & "distbase.mdb"

            If File.Exists(str新しいMDBの名前) Then
                File.Delete(str新しいMDBの名前)
            End If

            Dim bln処理継続 As Boolean
            Dim objオペレートMDB As clsOperateMDB
            Dim wcommand() As System.Data.Common.DbCommand
            Dim objコマンド As OleDbCommand

            With pgb処理2
                .Value = 0
                .Maximum = lstＭＤＢファイル.Items.Count
            End With


            Dim strMDB名 As String
            Dim strサフィックス As String

            'ファイルコピー
            FileCopy(strMDBパス & lstＭＤＢファイル.Items(0).ToString, str新しいMDBの名前)

            ' The copied first file counts as the first step of bar 2.
            pgb処理2.Value += 1

            objコマンド = New OleDbCommand
            objオペレートMDB = New clsOperateMDB
            objオペレートMDB.OpenConnection(str新しいMDBの名前)

            objコマンド.Connection = objオペレートMDB.mConnection

            ' Index 0 is the copied base, kept as copied; only files 1 onwards are merged into it
            ' by F1_2.
            Dim int処理開始ループ As Integer = 1

            For intLoop1 = int処理開始ループ To lstＭＤＢファイル.Items.Count - 1

                strMDB名 = lstＭＤＢファイル.Items(intLoop1).ToString

                ' The district code is the last mint投票区コード長 characters of the name before .mdb:
                ' abc03.mdb with length 2 gives abc03, then 03.
                strサフィックス = strMDB名.Substring(0, strMDB名.Length - ".mdb".Length)

                strサフィックス = Strings.Right(strサフィックス, mint投票区コード長)

                状態表示(2, "【" & strMDB名 & "】処理中・・・")

                ' The source MDB is passed by full path, which F1_2's SQL names as an external Jet
                ' database.
                stエラー = F1_2(objコマンド, strサフィックス, strMDBパス & strMDB名)

                ' The first failing file ends the loop; later files are not merged and the server
                ' stages are skipped.
                If stエラー.Isエラー Then Exit For

                pgb処理2.Value += 1

            Next

            objオペレートMDB.CloseConnection()
            objオペレートMDB.Dispose()
            objオペレートMDB = Nothing

            wcommand = Nothing

            ' Preset to True; F2 overwrites it only when it finishes without error.
            bln処理継続 = True

            If Not stエラー.Isエラー Then
                状態表示(2, "")

                AppGlobal.DB.OpenConnection()

                wcommand = AppGlobal.DB.GetDataCommand

                ' The merged MDB is reopened because its merge connection was closed above, and
                ' objコマンド is moved onto the new connection.
                objオペレートMDB = New clsOperateMDB

                objオペレートMDB.OpenConnection(str新しいMDBの名前)

                objコマンド.Connection = objオペレートMDB.mConnection

                ' Null or non-positive move dates are rewritten in the merged MDB before F2 and F1
                ' read and copy them.
                valueInitialize(objコマンド)
                ' wcommand(0), the first server command, serves both F2 and F1.
                stエラー = F2(str新しいMDBの名前, wcommand(0), objコマンド, bln処理継続)
            End If

            If Not stエラー.Isエラー Then
                If bln処理継続 Then
                    状態表示(2, "")
                    stエラー = F1(wcommand(0), objコマンド)
                End If
            End If

            ' This cleanup runs whatever the earlier stages returned.
            If objオペレートMDB IsNot Nothing AndAlso objオペレートMDB.mConnection IsNot Nothing Then
                objオペレートMDB.mConnection.Close()
            End If

            If AppGlobal.DB.IsOpened Then
                AppGlobal.DB.CloseConnection()
            End If

            If wcommand IsNot Nothing Then

                Dim int処理中ループ As Integer

                For int処理中ループ = 0 To wcommand.Length - 1

                    wcommand(int処理中ループ).Dispose()
                    wcommand(int処理中ループ) = Nothing

                Next int処理中ループ

                wcommand = Nothing

            End If

        End If

        Beep()

        If stエラー.Isエラー Then
            ShowErrorBox(AppGlobal.User, stエラー.strメッセージ, stエラー.objException, stエラー.strエラーSql)
        End If

        '中継したMDBは消す
        If str新しいMDBの名前 <> "" Then
            ' The merged MDB is deleted even after an error, so it exists only while a merge runs;
            ' when the table check failed, the name is still "" and nothing is deleted.
            If Dir(str新しいMDBの名前) <> "" Then
                Kill(str新しいMDBの名前)
            End If
        End If

        Cursor.Current = Cursors.Default

        '終了の旨
        状態表示(2, "終了しました。　【" & Now.ToLongTimeString & "】")

    End Sub

#End Region

#Region "合算DB作成 wcommand=サーバー側データセット, objcmd=ＭＤＢ側データセット"

    ''' <summary>
    ''' Writes the merged MDB to the server table by table, after first bringing the server's
    ''' same-day absentee receipts and returns into the MDB. Each later step runs only when no
    ''' earlier error occurred, and the step counter runs up to mint総テーブル数.
    ''' </summary>
    Private Function F1(ByRef wCommand As System.Data.Common.DbCommand, _
                        ByRef objCMD As System.Data.OleDb.OleDbCommand) As stエラー情報

        ' The merge button is hidden once writing to the server starts; nothing in this form makes
        ' it visible again.
        If cmd合算.Visible Then cmd合算.Visible = False

        Cursor.Current = Cursors.WaitCursor

        Me.pgb処理1.Value = 0
        System.Windows.Forms.Application.DoEvents()

        Dim int処理テーブル数 As Integer = 0
        Dim stエラー情報 As New stエラー情報

        int処理テーブル数 += 1

        状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                "   投票データ書込み中")

        ' This must precede MtoS_共通 for 投票情報, which deletes the server's rows for the day and
        ' reinserts the MDB's; receipts recorded only on the server would be lost unless copied
        ' into the MDB first.
        stエラー情報 = StoM_投票情報(wCommand, objCMD)

        If Not stエラー情報.Isエラー Then
            stエラー情報 = MtoS_共通(wCommand, objCMD, "投票情報", "執行日")
        End If

        ' Filled by the roll step with each voter it rewrote; the move step copies move records
        ' only for those voters.
        Dim obj台帳修正者() As st選挙人情報 = New st選挙人情報() {}

        If Not stエラー情報.Isエラー Then
            int処理テーブル数 += 1
            状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                    "   選挙人台帳書込み中")
            stエラー情報 = MtoS_選挙人台帳(wCommand, objCMD, obj台帳修正者)

        End If

        If Not stエラー情報.Isエラー Then
            int処理テーブル数 += 1
            状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                    "   選挙人異動データ書込み中")
            stエラー情報 = MtoS_選挙人異動情報(wCommand, objCMD, obj台帳修正者)

        End If

        If Not stエラー情報.Isエラー Then
            int処理テーブル数 += 1
            状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                    "   投票立会人データ 書込み中")
            ' Polling-place tables are matched on 投票日 instead of 執行日.
            stエラー情報 = MtoS_共通(wCommand, objCMD, "投票立会人情報", "投票日")

        End If

        If Not stエラー情報.Isエラー Then
            int処理テーブル数 += 1
            状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                    "   投票録データ 書込み中")
            stエラー情報 = MtoS_共通(wCommand, objCMD, "投票録情報", "投票日")
        End If
        If Not stエラー情報.Isエラー Then
            int処理テーブル数 += 1
            状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                    "   投票録集計データ 書込み中")
            stエラー情報 = MtoS_共通(wCommand, objCMD, "投票録集計情報", "投票日")

        End If

        If Not stエラー情報.Isエラー Then
            int処理テーブル数 += 1
            状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                    "   投票録投票者データ 書込み中")
            stエラー情報 = MtoS_共通(wCommand, objCMD, "投票録投票者情報", "投票日")
        End If


        If Not stエラー情報.Isエラー Then
            int処理テーブル数 += 1
            状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                                    "   入場券返送データ 書込み中")
            stエラー情報 = MtoS_共通(wCommand, objCMD, "入場券返送情報", "執行日")
        End If


        If Not stエラー情報.Isエラー Then
            If mbln選挙人台帳付帯情報 Then
                int処理テーブル数 += 1
                状態表示(1, 進捗状態(int処理テーブル数, mint総テーブル数) & _
                    "   選挙人台帳付帯データ 書込み中")
                stエラー情報 = MtoS_共通(wCommand, objCMD, "選挙人台帳付帯情報", "執行日")
            End If
        End If

        Cursor.Current = Cursors.Default

        '最後に状態をクリア
        状態表示(1, "")

        Return stエラー情報

    End Function

#End Region

#Region "投票情報のサーバーからＭＤＢへの書込み"

    ''' <summary>
    ''' Copies to the MDB each server vote for the day with status 2 or 3 whose absentee receipt
    ''' date or return date is that day. MDB側投票情報追加判定 chooses between an INSERT and an UPDATE. The
    ''' UPDATE changes only an MDB row still at status 1 and sets just the columns of its new state.
    ''' </summary>
    Private Function StoM_投票情報(ByRef wCommand As System.Data.Common.DbCommand, _
                                   ByRef objCMD As System.Data.OleDb.OleDbCommand) As stエラー情報

        Dim intRecCount As Integer
        Dim strSQL As String
        Dim stエラー As New stエラー情報

        Dim strエラー箇所 As String = ""

        strSQL = ""

        Dim wReaderS As System.Data.Common.DbDataReader = Nothing

        Try

            strエラー箇所 = "サーバー側当日受理分投票データ抽出"

            '当日分投票データを取出し、ＭＤＢに書込む

            strSQL = "SELECT *"
            strSQL &= " FROM 投票情報 AS t"

            strSQL &= " WHERE 執行日 = " & GetSqlValue(mdat執行日, データ型enum.文字列型)
            strSQL &= " AND 取消日時 IS NULL"

            strSQL &= " AND ("
            strSQL &= "     (返票受付日 = " & GetSqlDayValue(mdat執行日) & ")"

            strSQL &= "  OR (不在受理日 = " & GetSqlDayValue(mdat執行日) & ")"

            strSQL &= " )"

            strSQL &= " AND 投票状態 IN('2','3')"

            wCommand.CommandText = strSQL
            wReaderS = wCommand.ExecuteReader

            strエラー箇所 = "サーバー側当日受理分投票データのＭＤＢへの更新"

            Do While wReaderS.Read()

                ' An empty string means no insert was chosen, so an UPDATE is built instead.
                strSQL = MDB側投票情報追加判定(wReaderS)
                '1)存在しないデータの追加
                If strSQL = "" Then
                    '2)更新　ＭＤＢ側にて更新 
                    '  ここで更新する項目は投票状態と、その状態になった時の情報
                    '  2、(不在交付->)不在受理		
                    '     項目　投票状態
                    '     不在受理日	         不在受理処理日時	
                    '     不在受理方法	         不在受理処理端末
                    '     不在受理結果	         不在証明書発行
                    '     不在受理場所
                    '  3、返票
                    '     項目　投票状態
                    '     返票事由	             返票受付日			
                    '     返票受付場所	         返票受付処理日時	
                    '     返票受付処理端末		

                    strSQL = "UPDATE 投票情報 SET"
                    ' The status is always written; the other columns depend on whether the server
                    ' row is 2 (不在受理) or 3 (返票).
                    strSQL &= " 投票状態 = " & GetSqlValue(wReaderS("投票状態"), データ型enum.文字列型)

                    Select Case GetString(wReaderS("投票状態"))
                        Case "2"
                            strSQL &= ",不在受理日 = " & GetSqlValue(wReaderS("不在受理日"), データ型enum.MDB日付型)
                            strSQL &= ",不在受理方法 = " & GetSqlValue(wReaderS("不在受理方法"), データ型enum.文字列型)
                            strSQL &= ",不在受理結果 = " & GetSqlValue(wReaderS("不在受理結果"), データ型enum.文字列型)
                            strSQL &= ",不在受理場所 = " & GetSqlValue(wReaderS("不在受理場所"), データ型enum.文字列型)
                            strSQL &= ",不在受理処理日時 = " & GetSqlValue(wReaderS("不在受理処理日時"), データ型enum.MDB日付型)
                            strSQL &= ",不在受理処理端末 = " & GetSqlValue(wReaderS("不在受理処理端末"), データ型enum.文字列型)
                            strSQL &= ",不在証明書発行 = " & GetSqlValue(wReaderS("不在証明書発行"), データ型enum.数値型)
                        Case "3"
                            strSQL &= ",返票事由 = " & GetSqlValue(wReaderS("返票事由"), データ型enum.文字列型)
                            strSQL &= ",返票受付日 = " & GetSqlValue(wReaderS("返票受付日"), データ型enum.MDB日付型)
                            strSQL &= ",返票受付場所 = " & GetSqlValue(wReaderS("返票受付場所"), データ型enum.文字列型)
                            strSQL &= ",返票受付処理日時 = " & GetSqlValue(wReaderS("返票受付処理日時"), データ型enum.MDB日付型)
                            strSQL &= ",返票受付処理端末 = " & GetSqlValue(wReaderS("返票受付処理端末"), データ型enum.文字列型)
                    End Select

                    strSQL &= " WHERE 個人番号 = " & GetSqlValue(wReaderS("個人番号"), データ型enum.数値型)
                    strSQL &= " AND 名簿区分 = " & GetSqlValue(wReaderS("名簿区分"), データ型enum.文字列型)
                    strSQL &= " AND 執行日 = " & GetSqlDayValueJet(mdat執行日)
                    strSQL &= " AND 選挙ID = " & GetSqlValue(wReaderS("選挙ID"), データ型enum.数値型)

                    strSQL &= " AND 取消日時 IS NULL"
                    ' Only rows still at status 1 are changed, so an MDB row already past that
                    ' state stays as it is.
                    strSQL &= " AND 投票状態 = '1'"

                End If

                ' Runs on the MDB connection while wReaderS stays open on the server connection.
                objCMD.CommandText = strSQL
                intRecCount = objCMD.ExecuteNonQuery
            Loop

        Catch objException As Exception

            stエラー.Isエラー = True
            stエラー.strメッセージ = strエラー箇所 & "でエラーが発生しました。"
            stエラー.objException = objException
            stエラー.strエラーSql = strSQL

        End Try

        If wReaderS IsNot Nothing Then
            wReaderS.Close()
        End If


        Return stエラー

    End Function


#End Region


#Region "投票情報_MDB追加判定"

    ''' <summary>
    ''' Returns a full-row Jet INSERT for a server vote whose 受付区分 is 16, 53 or 54 and whose person,
    ''' list category and election are in mobj投票情報, and "" otherwise. Values follow the server
    ''' reader's column order with no column names, so the MDB table needs the same columns in the
    ''' same order.
    ''' </summary>
    Private Function MDB側投票情報追加判定(ByRef wReaderS As System.Data.Common.DbDataReader) As String

        Dim strSQL As String = ""
        Dim i As Integer

        Select Case GetString(wReaderS("受付区分").ToString())
            Case "16", "53", "54"
                For i = 0 To mobj投票情報.Length - 1

                    If mobj投票情報(i).個人番号 = GetString(wReaderS("個人番号")) Then
                        If mobj投票情報(i).名簿区分 = GetString(wReaderS("名簿区分")) Then
                            If mobj投票情報(i).選挙ID = GetString(wReaderS("選挙ID")) Then

                                strSQL = "INSERT INTO 投票情報 VALUES("
                                For intIndex As Integer = 0 To wReaderS.FieldCount - 1
                                    If intIndex >= 1 Then
                                        strSQL &= ","
                                    End If
                                    strSQL &= データ型別JetValue(wReaderS, intIndex)
                                Next
                                strSQL &= ")"

                                Exit For
                            End If
                        End If
                    End If
                Next
        End Select

        Return strSQL

    End Function

#End Region

#Region "選挙人台帳 MDB => サーバー"

    ''' <summary>
    ''' Pushes each MDB roll row changed on the election day to the server: it deletes the server
    ''' row with the same person, day and list category, then inserts the MDB row whole. Each
    ''' rewritten voter is appended to obj台帳修正者 for MtoS_選挙人異動情報. The first query only sizes
    ''' progress bar 1.
    ''' </summary>
    Private Function MtoS_選挙人台帳( _
                                     ByRef wCommand As System.Data.Common.DbCommand, _
                                     ByRef objCMD As System.Data.OleDb.OleDbCommand, _
                                     ByRef obj台帳修正者() As st選挙人情報) As stエラー情報


        Dim i As Integer
        Dim intRecCount As Integer

        Dim strSQL As String

        Dim stエラー情報 As New stエラー情報
        Dim strエラー箇所 As String = ""

        strSQL = ""

        Dim intWork As Integer

        ReDim obj台帳修正者(-1)

        Dim wReader As System.Data.Common.DbDataReader = Nothing

        Try

            'MDBの中で、修正されている人数を計算
            strエラー箇所 = "ＭＤＢ側修正選挙人台帳件数取得"

            strSQL = "SELECT COUNT(*) FROM 選挙人台帳"
            strSQL &= " WHERE 執行日 = " & GetSqlDayValueJet(mdat執行日)
            strSQL &= " AND 修正日 = " & GetSqlDayValueJet(mdat執行日)
            objCMD.CommandText = strSQL
            wReader = objCMD.ExecuteReader()

            intWork = 0
            If wReader.Read Then
                intWork = GetInteger(wReader.Item(0))
            End If

            wReader.Close()

            With pgb処理1
                .Value = 0
                .Maximum = 0

                If intWork >= 1 Then
                    .Maximum = intWork
                End If

            End With

            strエラー箇所 = "ＭＤＢ側修正選挙人台帳取得"

            'サーバーに書き込まれるべき人を取得
            strSQL = "SELECT * FROM 選挙人台帳"
            strSQL &= " WHERE 執行日 = " & GetSqlDayValueJet(mdat執行日)
            strSQL &= " AND 修正日 = " & GetSqlDayValueJet(mdat執行日)
            objCMD.CommandText = strSQL
            wReader = objCMD.ExecuteReader()

            i = 0

            strエラー箇所 = "サーバー側への選挙人情報更新"

            Dim strIndividualNo As String
            Dim strRollCategorie As String

            Do While wReader.Read

                strIndividualNo = GetString(wReader("個人番号")).Trim
                strRollCategorie = GetString(wReader("名簿区分")).Trim
                strSQL = "DELETE FROM 選挙人台帳"
                strSQL &= " WHERE 個人番号 = " & GetSqlNumberValue(strIndividualNo)
                strSQL &= " AND 執行日 = " & GetSqlDayValue(mdat執行日)
                strSQL &= " AND 名簿区分 = " & GetSqlValue(strRollCategorie, データ型enum.文字列型)

                wCommand.CommandText = strSQL
                intRecCount = wCommand.ExecuteNonQuery

                ReDim Preserve obj台帳修正者(obj台帳修正者.Length)
                With obj台帳修正者(obj台帳修正者.Length - 1)
                    .個人番号 = strIndividualNo
                    .名簿区分 = strRollCategorie
                End With

                ' The server INSERT lists the values in the MDB reader's column order without
                ' column names, so both tables need matching columns.
                strSQL = "INSERT INTO 選挙人台帳 VALUES("
                For intIndex As Integer = 0 To wReader.FieldCount - 1
                    If intIndex >= 1 Then
                        strSQL &= ","
                    End If
                    strSQL &= データ型別Value(wReader, intIndex)
                Next
                strSQL &= ")"

                wCommand.CommandText = strSQL
                intRecCount = wCommand.ExecuteNonQuery

                i = i + 1

                ' The cap keeps Value within the Maximum counted earlier, even if more rows are
                ' read than were counted.
                If i <= intWork Then
                    pgb処理1.Value = i
                End If

                System.Windows.Forms.Application.DoEvents()

            Loop

        Catch objException As Exception

            stエラー情報.Isエラー = True
            stエラー情報.strメッセージ = strエラー箇所 & "でエラーが発生しました。"
            stエラー情報.objException = objException
            stエラー情報.strエラーSql = strSQL

        End Try

        If wReader IsNot Nothing Then
            wReader.Close()
        End If

        Return stエラー情報

    End Function

#End Region

#Region "選挙人異動情報 MDB => サーバー"

    ''' <summary>
    ''' For each voter rewritten by MtoS_選挙人台帳, replaces that voter's server move records for the
    ''' day with the MDB's. Each voter has its own Try, and the first error ends the loop.
    ''' </summary>
    Private Function MtoS_選挙人異動情報(ByRef wCommand As System.Data.Common.DbCommand, _
                                         ByRef objCMD As System.Data.OleDb.OleDbCommand, _
                                     ByRef obj台帳修正者() As st選挙人情報) As stエラー情報

        Dim i As Integer
        Dim intRecCount As Integer
        Dim int登録件数 As Integer = 0
        Dim strSQL As String
        Dim stエラー情報 As New stエラー情報

        Dim strエラー箇所 As String = ""

        strSQL = ""

        '台帳修正者の人数
        Dim intJyakki As Integer = obj台帳修正者.Length

        Dim wReaderJ As System.Data.Common.DbDataReader = Nothing

        With pgb処理1
            .Value = 0
            .Maximum = 0
            If intJyakki >= 1 Then
                .Maximum = intJyakki
            End If
        End With

        For i = 0 To intJyakki - 1

            Try

                strエラー箇所 = "ＭＤＢ側選挙人台帳修正者異動情報取得"

                strSQL = "SELECT * FROM 選挙人異動情報"
                strSQL &= " WHERE 個人番号 = " & GetSqlNumberValue(obj台帳修正者(i).個人番号)
                strSQL &= " AND 執行日 = " & GetSqlDayValueJet(mdat執行日)
                strSQL &= " AND 名簿区分 = " & GetSqlValue(obj台帳修正者(i).名簿区分, データ型enum.文字列型)
                objCMD.CommandText = strSQL
                wReaderJ = objCMD.ExecuteReader()

                ' The server rows are deleted only when the MDB has rows to replace them; a voter
                ' with no MDB move records keeps the server's.
                If wReaderJ.HasRows Then

                    strSQL = "DELETE FROM 選挙人異動情報"
                    strSQL &= " WHERE 個人番号 = " & GetSqlNumberValue(obj台帳修正者(i).個人番号)
                    strSQL &= " AND 執行日 = " & GetSqlDayValue(mdat執行日)
                    strSQL &= " AND 名簿区分 = " & GetSqlValue(obj台帳修正者(i).名簿区分, データ型enum.文字列型)

                    wCommand.CommandText = strSQL
                    intRecCount = wCommand.ExecuteNonQuery

                    int登録件数 = 0

                    strエラー箇所 = "サーバー側への異動情報登録"

                    Do While wReaderJ.Read

                        strSQL = "INSERT INTO 選挙人異動情報 VALUES("
                        For intIndex As Integer = 0 To wReaderJ.FieldCount - 1
                            If intIndex >= 1 Then
                                strSQL &= ","
                            End If
                            strSQL &= データ型別Value(wReaderJ, intIndex)
                        Next
                        strSQL &= ")"

                        wCommand.CommandText = strSQL
                        intRecCount = wCommand.ExecuteNonQuery

                    Loop


                End If

            Catch objException As Exception

                stエラー情報.Isエラー = True
                stエラー情報.strメッセージ = strエラー箇所 & "でエラーが発生しました。"
                stエラー情報.objException = objException
                stエラー情報.strエラーSql = strSQL

            End Try

            If wReaderJ IsNot Nothing Then
                wReaderJ.Close()
            End If

            If stエラー情報.Isエラー Then
                Exit For
            End If

            int登録件数 += 1

            If int登録件数 <= intJyakki Then
                pgb処理1.Value = int登録件数
            End If

            System.Windows.Forms.Application.DoEvents()

        Next

        Return stエラー情報

    End Function

#End Region

#Region "MTOS共通 wcommand=サーバー側データセット objCMD=ＭＤＢ側データセット"

    ''' <summary>
    ''' Replaces the server rows of strテーブル名 whose date column str日付項目 equals the election day with
    ''' the MDB's rows for that day. The server delete runs before the MDB is read, so an error
    ''' while reading or inserting leaves the server with only part of the day's rows.
    ''' </summary>
    Private Function MtoS_共通(ByRef wCommand As System.Data.Common.DbCommand, _
    ByRef objCMD As System.Data.OleDb.OleDbCommand, ByVal strテーブル名 As String, ByVal str日付項目 As String) As stエラー情報

        Dim i As Integer
        Dim intRecCount As Integer
        Dim strSQL As String
        Dim stエラー情報 As New stエラー情報

        Dim strエラー箇所 As String = ""

        strSQL = ""

        Dim wReaderJ As System.Data.Common.DbDataReader = Nothing

        Try
            'サーバー上のデータを削除
            strSQL = "DELETE FROM " & strテーブル名 & " WHERE " & str日付項目 & " = " & GetSqlDayValue(mdat執行日)
            wCommand.CommandText = strSQL
            intRecCount = wCommand.ExecuteNonQuery

            strエラー箇所 = "ＭＤＢ側" & strテーブル名 & "件数取得"

            'MDB内の件数取得
            strSQL = "SELECT COUNT(*) FROM " & strテーブル名 & " WHERE " & str日付項目 & " = " & GetSqlDayValueJet(mdat執行日)
            objCMD.CommandText = strSQL
            wReaderJ = objCMD.ExecuteReader()

            Dim int台帳更新人数 As Integer = 0

            If wReaderJ.Read() Then
                int台帳更新人数 = GetInteger(wReaderJ.Item(0))
            End If

            'Resultset を閉ざす 
            wReaderJ.Close()

            strエラー箇所 = "ＭＤＢ側" & strテーブル名 & "取得"


            'MDB側取得SQL生成
            strSQL = "SELECT * FROM " & strテーブル名 & " WHERE " & str日付項目 & " = " & GetSqlDayValueJet(mdat執行日)
            objCMD.CommandText = strSQL
            wReaderJ = objCMD.ExecuteReader

            i = 0

            strエラー箇所 = "サーバー側への" & strテーブル名 & "登録"

            With pgb処理1
                .Value = 0
                .Maximum = 0

                If int台帳更新人数 >= 1 Then
                    .Maximum = int台帳更新人数
                End If

            End With

            Do While wReaderJ.Read()

                'サーバー挿入SQL作成
                strSQL = "INSERT INTO " & strテーブル名 & " VALUES("
                ' Values follow the MDB column order with no column names, so the server table
                ' needs the same column order.
                For intIndex As Integer = 0 To wReaderJ.FieldCount - 1
                    If intIndex >= 1 Then
                        strSQL &= ","
                    End If
                    strSQL &= データ型別Value(wReaderJ, intIndex)
                Next
                strSQL &= ")"

                wCommand.CommandText = strSQL
                intRecCount = wCommand.ExecuteNonQuery

                i = i + 1

                If i <= int台帳更新人数 Then
                    pgb処理1.Value = i
                End If

                System.Windows.Forms.Application.DoEvents()

            Loop

        Catch objException As Exception

            stエラー情報.Isエラー = True
            stエラー情報.strメッセージ = strエラー箇所 & "でエラーが発生しました。"
            stエラー情報.objException = objException
            stエラー情報.strエラーSql = strSQL

        End Try

        If wReaderJ IsNot Nothing Then
            wReaderJ.Close()
        End If

        Return stエラー情報

    End Function

#End Region

#Region "データ型別Value"

    '----------------------------------
    'データ型に応じ、インサート文のVALUE行のセットオブジェクト変換
    'を行うファンクション。
    '----------------------------------
    Private Function データ型別Value(ByRef wReaderC As System.Data.Common.DbDataReader,
                                  ByVal intIndex As Integer) As String

        Dim objValue As Object
        Dim strSql As String

        objValue = wReaderC(intIndex)
        strSql = ""

        ' The literal depends on the .NET field type: numbers go in bare, dates in the server
        ' date-time form, and strings are quoted with an N prefix. A null in one of these types
        ' gives NULL, and any other field type adds an empty string.
        Select Case wReaderC.GetFieldType(intIndex).Name

            Case "Int16", "Int32", "Int64", "Byte", "Decimal"
                strSql = GetSqlValue(objValue, データ型enum.数値型)

            Case "DateTime"
                strSql = GetSqlValue(objValue, データ型enum.日付型)

            Case "String"
                strSql = GetSqlValue(objValue, データ型enum.文字列型)
                If strSql <> "NULL" Then
                    ' The N prefix goes only on quoted text, never on NULL.
                    strSql = "N" & strSql
                End If

        End Select

        Return strSql

    End Function

#End Region

#Region "データ型別JetValue"

    '----------------------------------
    'データ型に応じ、インサート文のVALUE行のセットオブジェクト変換
    'を行うファンクション。
    '----------------------------------
    Private Function データ型別JetValue(ByRef wReaderC As System.Data.Common.DbDataReader,
                                  ByVal intIndex As Integer) As String

        Dim objValue As Object
        Dim strSql As String

        objValue = wReaderC(intIndex)
        strSql = ""

        ' Like データ型別Value but for the Jet MDB: DateTime becomes #yyyy/MM/dd HH:mm:ss# through
        ' GetSqlDateTimeValueJet, and strings get no N prefix.
        Select Case wReaderC.GetFieldType(intIndex).Name

            Case "Int16", "Int32", "Int64", "Byte", "Decimal"
                strSql = GetSqlValue(objValue, データ型enum.数値型)

            Case "DateTime"
                strSql = GetSqlValue(objValue, データ型enum.MDB日時型)

            Case "String"
                strSql = GetSqlValue(objValue, データ型enum.文字列型)

        End Select

        Return strSql

    End Function

#End Region

#Region "Sub バー"
    Private Sub Bar(ByRef shtValue As Short, ByRef shtMaximum As Short, ByRef shtCurrent As Short)

    End Sub
#End Region

#Region "進捗状態"

    ''' <summary>
    ''' Formats the step and the total, e.g. 3 of 9 gives "3/9".
    ''' </summary>
    Private Function 進捗状態(ByVal int処理中テーブルNo As Integer, ByVal int総テーブル数 As Integer) As String
        Return int処理中テーブルNo.ToString & "/" & int総テーブル数.ToString
    End Function

#End Region

#Region "F1_2"
    ''' <summary>
    ''' Replaces one district's rows in the merged MDB with those of the district MDB at str各投票区MDB.
    ''' 選挙人台帳 runs first because the later voter-keyed steps select rows through the roll entries
    ''' that carry this district code. Polling-place tables are selected by 投票場所 equal to the code
    ''' instead. Bar 1 is sized to mint総テーブル数 and advances by one per step.
    ''' </summary>
    Private Function F1_2(ByRef objCMD As System.Data.OleDb.OleDbCommand, ByVal str投票区コード As String, ByVal str各投票区MDB As String) As stエラー情報

        Dim i As Integer = 0
        Dim stエラー As New stエラー情報


        状態表示(1, "", 0, mint総テーブル数)

        i += 1
        状態表示(1, 進捗状態(i, mint総テーブル数) & "   選挙人台帳 書込み中", i, -1)
        stエラー = 合算DB作成_選挙人台帳(str投票区コード, str各投票区MDB, objCMD)
        If Not stエラー.Isエラー Then
            i += 1
            状態表示(1, 進捗状態(i, mint総テーブル数) & "   選挙人異動データ 書込み中", i, -1)
            stエラー = 合算DB作成_選挙人台帳存在("選挙人異動情報", str投票区コード, str各投票区MDB, objCMD)
        End If

        If Not stエラー.Isエラー Then
            i += 1
            状態表示(1, 進捗状態(i, mint総テーブル数) & "   投票データ 書込み中", i, -1)
            stエラー = 合算DB作成_選挙人台帳存在("投票情報", str投票区コード, str各投票区MDB, objCMD)
        End If

        If Not stエラー.Isエラー Then
            i += 1
            状態表示(1, 進捗状態(i, mint総テーブル数) & "   投票立会人データ 書込み中", i, -1)
            stエラー = 合算DB作成_投票場所指定("投票立会人情報", str投票区コード, str各投票区MDB, objCMD)
        End If

        If Not stエラー.Isエラー Then
            i += 1
            状態表示(1, 進捗状態(i, mint総テーブル数) & "   投票録データ 書込み中", i, -1)
            stエラー = 合算DB作成_投票場所指定("投票録情報", str投票区コード, str各投票区MDB, objCMD)
        End If

        If Not stエラー.Isエラー Then
            i += 1
            状態表示(1, 進捗状態(i, mint総テーブル数) & _
                    "   投票録集計データ 書込み中", i, -1)
            stエラー = 合算DB作成_投票場所指定("投票録集計情報", str投票区コード, str各投票区MDB, objCMD)
        End If

        If Not stエラー.Isエラー Then
            i += 1
            状態表示(1, 進捗状態(i, mint総テーブル数) & _
                    "   投票録投票者データ 書込み中", i, -1)
            stエラー = 合算DB作成_投票場所指定("投票録投票者情報", str投票区コード, str各投票区MDB, objCMD)
        End If

        If Not stエラー.Isエラー Then
            i += 1
            状態表示(1, 進捗状態(i, mint総テーブル数) & _
                    "   入場券返送データ 書込み中", i, -1)
            stエラー = 合算DB作成_選挙人台帳存在("入場券返送情報", str投票区コード, str各投票区MDB, objCMD)
        End If

        If Not stエラー.Isエラー Then
            If mbln選挙人台帳付帯情報 Then
                i += 1
                状態表示(1, _
                    進捗状態(i, mint総テーブル数) & _
                    "   選挙人台帳付帯データ 書込み中", i, -1)
                stエラー = 合算DB作成_選挙人台帳存在("選挙人台帳付帯情報", str投票区コード, str各投票区MDB, objCMD)
            End If
        End If

        状態表示(1, "", mint総テーブル数, -1)

        Return stエラー

    End Function
#End Region

#Region "合算DB作成_選挙人台帳存在"
    ''' <summary>
    ''' For a voter-keyed table, deletes the merged rows whose voter has a merged roll row for the
    ''' day with this district code, then inserts the source rows whose voter has such a row in the
    ''' source MDB. [path].[table] is Jet's syntax for a table in another MDB file. When bln当日修正分のみ
    ''' is True, the insert also requires the source roll row to be changed that day.
    ''' </summary>
    Private Function 合算DB作成_選挙人台帳存在(ByVal strテーブル名 As String, ByVal str投票区コード As String, ByVal str各投票区MDB As String, ByRef objCMD As System.Data.OleDb.OleDbCommand, Optional ByVal bln当日修正分のみ As Boolean = False) As stエラー情報

        Dim objストラクト As stエラー情報
        Dim strSql As String = ""
        Dim strエラー箇所 As String = ""

        objストラクト = New stエラー情報
        Try

            strエラー箇所 = strテーブル名 & "データの削除でエラーが発生しました。"
            ' The delete matches against the merged 選挙人台帳 as 合算DB作成_選挙人台帳 has just rewritten it.
            strSql = "DELETE FROM " & strテーブル名 & " AS t"
            strSql &= " WHERE EXISTS "
            strSql &= "("
                strSql &= "SELECT * FROM 選挙人台帳 AS s"
                strSql &= " WHERE s.執行日 = " & GetSqlDayValueJet(mdat執行日)
                strSql &= " AND s.投票区コード = " & GetSqlStringValue(str投票区コード)
                strSql &= " AND s.個人番号 = t.個人番号"
                strSql &= " AND s.名簿区分 = t.名簿区分"
                strSql &= " AND s.執行日 = t.執行日"
            strSql &= ")"
            objCMD.CommandText = strSql
            objCMD.ExecuteNonQuery()

            strエラー箇所 = strテーブル名 & "データのコピーでエラーが発生しました。"
            strSql = "INSERT INTO " & strテーブル名
            strSql &= " SELECT * FROM [" & str各投票区MDB & "].[" & strテーブル名 & "] AS t"
            strSql &= " WHERE EXISTS "
            strSql &= "("
                strSql &= "SELECT * FROM [" & str各投票区MDB & "].[選挙人台帳] AS s"
                strSql &= " WHERE s.執行日 = " & GetSqlDayValueJet(mdat執行日)
                strSql &= " AND s.投票区コード = " & GetSqlStringValue(str投票区コード)
                strSql &= " AND s.個人番号 = t.個人番号"
                strSql &= " AND s.名簿区分 = t.名簿区分"
                strSql &= " AND s.執行日 = t.執行日"
                If bln当日修正分のみ Then
                    strSql &= " AND s.修正日 = " & GetSqlDayValueJet(mdat執行日)
                End If
            strSql &= ")"
            objCMD.CommandText = strSql
            objCMD.ExecuteNonQuery()

        Catch objException As Exception
            objストラクト.Isエラー = True
            objストラクト.strメッセージ = strエラー箇所
            objストラクト.objException = objException
            objストラクト.strエラーSql = strSql
        End Try

        Return objストラクト

    End Function
#End Region

#Region "合算DB作成_選挙人台帳"
    ''' <summary>
    ''' Deletes the merged roll rows for the day with this district code, then inserts each source
    ''' roll row whose 修正日 is the election day; the insert filters on 修正日 alone, not on district
    ''' code or 執行日.
    ''' </summary>
    Private Function 合算DB作成_選挙人台帳(ByVal str投票区コード As String, ByVal str各投票区MDB As String, ByRef objCMD As System.Data.OleDb.OleDbCommand) As stエラー情報

        Dim strSql As String = ""
        Dim strエラー箇所 As String = ""
        Dim objストラクト As stエラー情報

        objストラクト = New stエラー情報
        Try

            strエラー箇所 = "選挙人台帳データの削除でエラーが発生しました。"
            strSql = "DELETE FROM 選挙人台帳 AS s"
            strSql &= " WHERE s.執行日 = " & GetSqlDayValueJet(mdat執行日)
            strSql &= " AND s.投票区コード = " & GetSqlStringValue(str投票区コード)
            objCMD.CommandText = strSql
            objCMD.ExecuteNonQuery()

            strエラー箇所 = "選挙人台帳データのコピーでエラーが発生しました。"
            strSql = "INSERT INTO 選挙人台帳"
            strSql &= " SELECT * FROM [" & str各投票区MDB & "].[選挙人台帳] AS s"
            strSql &= " WHERE s.修正日 = " & GetSqlDayValueJet(mdat執行日)
            objCMD.CommandText = strSql
            objCMD.ExecuteNonQuery()

        Catch objException As Exception
            objストラクト.Isエラー = True
            objストラクト.strメッセージ = strエラー箇所
            objストラクト.objException = objException
            objストラクト.strエラーSql = strSql
        End Try

        Return objストラクト

    End Function
#End Region

#Region "合算DB作成_投票場所指定"
    ''' <summary>
    ''' Replaces rows of a table keyed by polling place: the merged rows whose 投票日 is the day and
    ''' whose 投票場所 is the district code are deleted, then the same selection from the source MDB is
    ''' inserted.
    ''' </summary>
    Private Function 合算DB作成_投票場所指定(ByVal strテーブル名 As String, ByVal str投票区コード As String, ByVal str各投票区MDB As String, ByRef objCMD As System.Data.OleDb.OleDbCommand) As stエラー情報

        Dim strSql As String = ""
        Dim strエラー箇所 As String = ""
        Dim objストラクト As stエラー情報

        objストラクト = New stエラー情報
        Try

            strエラー箇所 = strテーブル名 & "データの削除でエラーが発生しました。"
            strSql = "DELETE FROM " & strテーブル名 & " AS t"
            strSql &= " WHERE t.投票日 = " & GetSqlDayValueJet(mdat執行日)
            strSql &= " AND t.投票場所 = " & GetSqlStringValue(str投票区コード)
            objCMD.CommandText = strSql
            objCMD.ExecuteNonQuery()

            strエラー箇所 = strテーブル名 & "データのコピーでエラーが発生しました。"
            strSql = "INSERT INTO " & strテーブル名
            strSql &= " SELECT * FROM [" & str各投票区MDB & "].[" & strテーブル名 & "] AS t"
            strSql &= " WHERE t.投票日 = " & GetSqlDayValueJet(mdat執行日)
            strSql &= " AND t.投票場所 = " & GetSqlStringValue(str投票区コード)
            objCMD.CommandText = strSql
            objCMD.ExecuteNonQuery()

        Catch objException As Exception
            objストラクト.Isエラー = True
            objストラクト.strメッセージ = strエラー箇所
            objストラクト.objException = objException
            objストラクト.strエラーSql = strSql
        End Try

        Return objストラクト

    End Function
#End Region

#Region "cmb執行日"

    ''' <summary>
    ''' Keeps the merge button disabled while the elections for the new day load and enables it only
    ''' if they load; an index of -1 is ignored.
    ''' </summary>
    Private Sub cmb執行日_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmb執行日.SelectedIndexChanged

        If cmb執行日.SelectedIndex >= 0 Then
            cmd合算.Enabled = False
            mdat執行日 = AppGlobal.Format.ParseDate(cmb執行日.Text)
            If 選挙情報取得(mobj選挙情報) Then
                cmd合算.Enabled = True
            End If
        End If

    End Sub

#End Region

#Region "SQL値変換"

    ''' <summary>
    ''' A Jet date literal: # around the day formatted by ToGG with yyyy/MM/dd.
    ''' </summary>
    Private Function GetSqlDayValueJet(ByVal dat日付 As Date) As String
        Return "#" & AppGlobal.Format.ToGG(dat日付, "yyyy/MM/dd") & "#"
    End Function

    ''' <summary>
    ''' Normalises a numeric key with the invariant culture, so " 00123" gives 123 and "1,234" gives
    ''' 1234. Empty or non-numeric text makes Decimal.Parse throw, and the calling step then reports
    ''' its error.
    ''' </summary>
    Private Function GetSqlNumberValue(ByVal strValue As String) As String
        Return Decimal.Parse(strValue.Trim, System.Globalization.NumberStyles.Number, _
                             System.Globalization.CultureInfo.InvariantCulture) _
                      .ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function GetSqlDateTimeValueJet( _
                ByVal dat日付 As Date) _
                As String
        Return "#" & AppGlobal.Format.ToGG(dat日付, "yyyy/MM/dd HH:mm:ss") & "#"
    End Function

    ''' <summary>
    ''' Null becomes NULL for every type; text is quoted with each ' doubled, so a'b gives 'a''b';
    ''' numbers are inserted as GetString returns them.
    ''' </summary>
    Private Function GetSqlValue(ByVal objValue As Object, Optional ByVal enmデータ型 As データ型enum = データ型enum.文字列型) As String

        Dim strBuild As String = ""

        If IsDBNull(objValue) Then
            strBuild = "NULL"
            Return strBuild
        End If

        Select Case enmデータ型

            Case データ型enum.文字列型
                strBuild = "'" & Replace(GetString(objValue), "'", "''") & "'"

            Case データ型enum.数値型
                strBuild = GetString(objValue)

            Case データ型enum.日付型
                strBuild = GetSqlDateTimeValue(GetDate(objValue))

            Case データ型enum.MDB日付型
                strBuild = GetSqlDayValueJet(GetDate(objValue))

            Case データ型enum.MDB日時型
                strBuild = GetSqlDateTimeValueJet(GetDate(objValue))

        End Select

        Return strBuild

    End Function

#End Region

#Region "txtＭＤＢファイル名_Validated"

    ''' <summary>
    ''' A blank entry is ignored and the previous prefix is kept; the list is refreshed only when a
    ''' folder has already been accepted.
    ''' </summary>
    Private Sub txtＭＤＢファイル名_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtＭＤＢファイル名.Validated

        Dim str As String

        str = txtＭＤＢファイル名.Text.Trim
        If str <> "" Then
            mstrMDBファイル名 = str
            If mstrMDBフォルダー <> "" Then
                ＭＤＢフォルダーチェック()
            End If
        End If

    End Sub

#End Region

#Region "txtＭＤＢフォルダー_Validating"
    ''' <summary>
    ''' The check never sets Cancel, so focus can leave the box even when the folder is missing.
    ''' </summary>
    Private Sub txtＭＤＢフォルダー_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtＭＤＢフォルダー.Validating
        ＭＤＢフォルダーチェック()
    End Sub
#End Region

#Region "ＭＤＢチェック"
    ''' <summary>
    ''' Checks the folder text and shows a message when it is empty or missing; otherwise it stores
    ''' the folder with a trailing backslash and lists its MDB files. mstrMDBフォルダー and the list are
    ''' cleared first, so a failure leaves both empty.
    ''' </summary>
    Private Function ＭＤＢフォルダーチェック() As Boolean

        Dim bln正常 As Boolean = False
        Dim strMDBフォルダー As String
        Dim strMSG As String

        mstrMDBフォルダー = ""
        strMDBフォルダー = txtＭＤＢフォルダー.Text.Trim
        ＭＤＢファイル表示("")
        If strMDBフォルダー = "" Then
            strMSG = "合算するＭＤＢがあるフォルダを指定してください。"
            ShowInformationBox(Me, strMSG)
            ＭＤＢファイル表示("")
        ElseIf Not System.IO.Directory.Exists(strMDBフォルダー) Then
            strMSG = "【" & strMDBフォルダー & "】はありません。"
            ShowInformationBox(Me, strMSG)
        Else

            If Not strMDBフォルダー.EndsWith("\") Then
                strMDBフォルダー &= "\"
            End If
            mstrMDBフォルダー = strMDBフォルダー
            ＭＤＢファイル表示(strMDBフォルダー)
            bln正常 = True
        End If

        Return bln正常

    End Function

#End Region

#Region "バージョン5アップに伴う不具合のための措置"

    ''' <summary>
    ''' In the merged MDB's 選挙人異動情報, sets 異動日 and 異動届出日 to Integer.MinValue (-2147483648) wherever
    ''' they are null or not above 0; any exception is swallowed and the merge continues.
    ''' </summary>
    Private Sub valueInitialize(ByRef objCMD As System.Data.OleDb.OleDbCommand)

        Try
            '異動情報
            objCMD.CommandText = "UPDATE [選挙人異動情報] SET [異動日]=" & Integer.MinValue & " WHERE [異動日] IS NULL OR [異動日]<= 0;"
            objCMD.ExecuteNonQuery()

            objCMD.CommandText = "UPDATE [選挙人異動情報] SET [異動届出日]=" & Integer.MinValue & " WHERE [異動届出日] IS NULL OR [異動届出日]<= 0;"
            objCMD.ExecuteNonQuery()

        Catch ex As Exception

        End Try


    End Sub

#End Region
End Class
