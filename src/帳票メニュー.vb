''' <summary>
''' The form is a report menu. On load it reads the election data into SenkyoInf, applies layout
''' values from four 汎用マスタ groups to a button, and fills cb_sday with the distinct 執行日 values,
''' keeping the matching Date values in DateInf. When cmdPrt01 is clicked, it searches SenkyoInf for
''' the earliest acceptance start and the earliest delivery start among elections held on the
''' selected date. It then opens 投票状況 with that acceptance start and the selected date. SenkyoInf is
''' read again on every activation, and cmdPrt02 opens 返送データ作成 as a dialog.
''' </summary>
Public Class 帳票メニュー

    ' 選挙情報
    Private SenkyoInf() As ElectionData

    ''' <summary>
    ''' Earliest AcceptStart for the selected 執行日, set on each click; Date.MaxValue stands for none
    ''' found or no date chosen.
    ''' </summary>
    Private S_kaisi As Date
    ''' <summary>
    ''' Earliest DeliverStart for the selected 執行日, computed with the same Date.MaxValue rule as
    ''' S_kaisi.
    ''' </summary>
    Private K_kaisi As Date
    ''' <summary>
    ''' Parallel to cb_sday.Items: index i holds the Date whose Japanese text is item i, so both
    ''' must be filled together in the same order.
    ''' </summary>
    Private DateInf() As Date

    ''' <summary>
    ''' Refreshing here means the click-handler searches use the array as of the latest activation.
    ''' </summary>
    Private Sub 帳票メニュー_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' 選挙情報取得
        SenkyoInf = AppGlobal.Election.GetElectionDataArray()
    End Sub

    ''' <summary>
    ''' The order is election data first, then button layout, then the date list.
    ''' </summary>
    Private Sub 帳票メニュー_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ix As Integer = 0
        Dim strSQL As String
        Dim DT As DataTable = Nothing

        ' 選挙情報取得（Activated が来ない表示でも期間を探せるように）
        SenkyoInf = AppGlobal.Election.GetElectionDataArray()

        'ボタンを配置
        SetBtnLocation()

        '実行日付
        strSQL = "SELECT DISTINCT 執行日 FROM 選挙情報 ORDER BY 執行日;"
        ' DISTINCT with ORDER BY gives unique dates in ascending order, so index 0 is the earliest
        ' date.
        DT = AppGlobal.DB.GetDataTable(strSQL)
        ' With no rows the method returns before SelectedIndex is set, leaving it at -1, which
        ' stops the click handler from opening 投票状況.
        If DT.Rows.Count < 1 Then
            Exit Sub
        End If
        ix = 0
        For iRow As Integer = 0 To DT.Rows.Count - 1
            ' Grows the array by one per row; after three rows its bounds are 0 to 2.
            ReDim Preserve DateInf(iRow)
            ' DirectCast needs the column to hold a Date; a DBNull value would throw here.
            DateInf(iRow) = DirectCast(DT.Rows(iRow)("執行日"), Date)
            cb_sday.Items.Add(AppGlobal.Format.ToJP(DT.Rows(iRow)("執行日")))
            ix = ix + 1
        Next

        cb_sday.SelectedIndex = 0
    End Sub

    '帳票作成処理
    Private Sub cmdPrtKizen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrt01.Click

        Dim sSelDate As Date

        Call GetBarInf()


        ' 執行日格納
        sSelDate = Nothing
        ' sSelDate is later compared with ExecuteDay by equality, so the parsed text must give
        ' back the same date that ToJP displayed.
        AppGlobal.Format.TryParseDate(cb_sday.Text, sSelDate)

        ' 期間開始日付取得
        S_kaisi = Date.MaxValue
        ' Blank text keeps the Date.MaxValue sentinel instead of searching.
        If Trim(cb_sday.Text) <> "" Then
            S_kaisi = GetFirstAcceptStart(sSelDate)
        End If

        K_kaisi = Date.MaxValue
        If Trim(cb_sday.Text) <> "" Then
            K_kaisi = GetFirstDeliverStart(sSelDate)
        End If

        '投票状況画面を呼ぶ
        ' 執行日が無い(選べない)ときは開かない
        If sender.Equals(cmdPrt01) = True AndAlso cb_sday.SelectedIndex >= 0 Then    '投票状況
            投票状況.p_S_kaisi = S_kaisi
            投票状況.p_sDayVal = DateInf(cb_sday.SelectedIndex)
            投票状況.ShowDialog()
        End If

    End Sub

    ' 執行日から投票受付開始日取得
    Private Function GetFirstAcceptStart(ByVal pDate As Date) As Date

        GetFirstAcceptStart = Nothing

        Dim sDate As Date
        sDate = Date.MaxValue

        ' Minimum search over entries whose ExecuteDay equals pDate, skipping Date.MinValue
        ' starts; matching starts of day 5, day 2 and MinValue yield day 2. SenkyoInf must already
        ' have been loaded by Load or Activated.
        For i As Integer = 0 To SenkyoInf.GetUpperBound(0)
            With SenkyoInf(i)
                If .ExecuteDay = pDate AndAlso .AcceptStart > Date.MinValue AndAlso .AcceptStart < sDate Then
                    sDate = .AcceptStart
                End If
            End With
        Next i

        ' Date.MaxValue when no entry matched.
        Return sDate
    End Function

    ' 執行日から返送データ作成開始取得
    Private Function GetFirstDeliverStart(ByVal pDate As Date) As Date
        GetFirstDeliverStart = Nothing

        Dim sDate As Date
        sDate = Date.MaxValue

        ' Same minimum search as GetFirstAcceptStart, applied to DeliverStart.
        For i As Integer = 0 To SenkyoInf.GetUpperBound(0)
            With SenkyoInf(i)
                If .ExecuteDay = pDate AndAlso .DeliverStart > Date.MinValue AndAlso .DeliverStart < sDate Then
                    sDate = .DeliverStart
                End If
            End With
        Next i

        Return sDate

    End Function

    ''閉じるボタンクリックイベント
    Private Sub cmdPrtEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrtEnd.Click
        Me.Close()
    End Sub

    ''*******************************************************
    '関数名：ボタン配置
    ''*******************************************************
    Private Sub SetBtnLocation()
        Dim btn As ControlBasisButton
        Dim TopNumber As Integer
        Dim BtnText As String = ""
        Dim rowI As Integer
        Dim sSQL As String
        Dim DT As DataTable = Nothing

        ' A single button instance receives Top, TabIndex, Enabled and Text from every row of all
        ' four groups, so later rows overwrite earlier ones.
        btn = New ControlBasisButton

        '投票状況
        sSQL = "SELECT * FROM 汎用マスタ WHERE ID = 'PBT81' ORDER BY CodeI;"
        ' Per row, DataI gives the 1-based position, DataS the caption and CodeS the enabled flag.
        DT = AppGlobal.DB.GetDataTable(sSQL)
        If DT.Rows.Count > 0 Then
            For rowI = 0 To DT.Rows.Count - 1
                TopNumber = 0 : BtnText = ""
                '列数取得
                TopNumber = DispNumber(DT.Rows(rowI)("DataI"))
                '文字列取得
                BtnText = DispString(DT.Rows(rowI)("DataS"), 1, 0)
                'コマンドID取得
                Dim Method As Integer = DispNumber(DT.Rows(rowI)("CodeI"))
                'ボタン位置
                btn.Top = (TopNumber - 1) * 50 + 35
                'ボタンTabIndex
                btn.TabIndex = TopNumber
                ''選択可否
                If DispString(DT.Rows(rowI)("CodeS"), 1, 0) <> "" Then
                    ' Only a non-blank CodeS changes Enabled; its text is converted to Boolean, so
                    ' it must read as True or False.
                    btn.Enabled = DispString(DT.Rows(rowI)("CodeS"), 1, 0)
                End If
                '表示文字列をセット
                If BtnText <> "" Then
                    btn.Text = BtnText
                End If
            Next
        End If

        sSQL = "SELECT * FROM 汎用マスタ WHERE ID = 'PBT82' ORDER BY CodeI;"
        ' PBT82 uses the same Top rows but a TabIndex offset of 20, so the groups get tab ranges
        ' starting at 1, 21, 41 and 61.
        DT = AppGlobal.DB.GetDataTable(sSQL)
        If DT.Rows.Count > 0 Then
            For rowI = 0 To DT.Rows.Count - 1
                TopNumber = 0 : BtnText = ""
                '列数取得
                TopNumber = DispNumber(DT.Rows(rowI)("DataI"))
                '文字列取得
                BtnText = DispString(DT.Rows(rowI)("DataS"), 1, 0)
                'コマンドID取得
                Dim Method As Integer = DispNumber(DT.Rows(rowI)("CodeI"))
                'ボタン位置
                btn.Top = (TopNumber - 1) * 50 + 35
                'ボタンTabIndex
                btn.TabIndex = TopNumber + 20
                ''選択可否
                If DispString(DT.Rows(rowI)("CodeS"), 1, 0) <> "" Then
                    btn.Enabled = DispString(DT.Rows(rowI)("CodeS"), 1, 0)
                End If
                '表示文字列をセット
                If BtnText <> "" Then
                    btn.Text = BtnText
                End If
            Next
        End If


        sSQL = "SELECT * FROM 汎用マスタ WHERE ID = 'PBT83' ORDER BY CodeI;"
        ' PBT83 uses TabIndex offset 40.
        DT = AppGlobal.DB.GetDataTable(sSQL)
        If DT.Rows.Count > 0 Then
            For rowI = 0 To DT.Rows.Count - 1
                TopNumber = 0 : BtnText = ""
                '列数取得
                TopNumber = DispNumber(DT.Rows(rowI)("DataI"))
                '文字列取得
                BtnText = DispString(DT.Rows(rowI)("DataS"), 1, 0)
                'コマンドID取得
                Dim Method As Integer = DispNumber(DT.Rows(rowI)("CodeI"))
                'ボタン位置
                btn.Top = (TopNumber - 1) * 50 + 35
                'ボタンTabIndex
                btn.TabIndex = TopNumber + 40
                ''選択可否
                If DispString(DT.Rows(rowI)("CodeS"), 1, 0) <> "" Then
                    btn.Enabled = DispString(DT.Rows(rowI)("CodeS"), 1, 0)
                End If
                '表示文字列をセット
                If BtnText <> "" Then
                    btn.Text = BtnText
                End If
            Next
        End If


        sSQL = "SELECT * FROM 汎用マスタ WHERE ID = 'PBT84' ORDER BY CodeI;"
        ' PBT84 uses TabIndex offset 60.
        DT = AppGlobal.DB.GetDataTable(sSQL)
        If DT.Rows.Count > 0 Then
            For rowI = 0 To DT.Rows.Count - 1
                TopNumber = 0 : BtnText = ""
                '列数取得
                TopNumber = DispNumber(DT.Rows(rowI)("DataI"))
                '文字列取得
                BtnText = DispString(DT.Rows(rowI)("DataS"), 1, 0)
                'コマンドID取得
                Dim Method As Integer = DispNumber(DT.Rows(rowI)("CodeI"))
                'ボタン位置
                btn.Top = (TopNumber - 1) * 50 + 35
                'ボタンTabIndex
                btn.TabIndex = TopNumber + 60
                ''選択可否
                If DispString(DT.Rows(rowI)("CodeS"), 1, 0) <> "" Then
                    btn.Enabled = DispString(DT.Rows(rowI)("CodeS"), 1, 0)
                End If
                '表示文字列をセット
                If BtnText <> "" Then
                    btn.Text = BtnText
                End If
            Next
        End If
        btn = Nothing
        DT.Dispose()
    End Sub


    ''返送データ作成画面表示イベント
    Private Sub cmdPrt02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrt02.Click
        返送データ作成.ShowDialog()
    End Sub

End Class
