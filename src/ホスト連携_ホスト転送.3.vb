' Part of the host-transfer form. It reads supplementary item names from the general master,
' checks the transfer settings before a run or a layout save, and fills the transfer-item grid
' from the register lists and the conversion-kind list. Double-click and Enter handlers on each
' list share one setter that writes into the grid row holding the current cell. The
' extraction-condition checkboxes clear one another and drive a set of option buttons through
' 基本抽出条件設定. On a tab change, the 執行日 and layout panels move to the selected tab, and the
' row-editing buttons turn on only when the tab at index 1 is selected.
Partial Public Class ホスト連携_ホスト転送
   Inherits ホスト連携_Basis

   Private Const mstr変換区分_改行 As String = "改行"

   ''' <summary>
   ''' 付帯項目情報取得
   ''' </summary>
   ''' <param name="obj付帯項目情報"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function 付帯項目情報取得(ByRef obj付帯項目情報() As st付帯項目情報) As Boolean

      Dim blnReturn As Boolean = False
      Dim strSQL As String
      Dim int件数 As Integer = -1
      Dim dtb As DataTable = Nothing
      Dim ReturnError As MessageDialogErrorException = Nothing

      strSQL = "SELECT"
      strSQL += " CodeI"
      strSQL += ",DataS"
      strSQL += " FROM 汎用マスタ"
      strSQL += " WHERE ID = 'SFT00'"
      strSQL += " ORDER BY CodeI"

      Try

         dtb = AppGlobal.DB.GetDataTable(strSQL)

         For i As Integer = 0 To dtb.Rows.Count - 1 Step 1

            Dim intCode As Integer = GetInteger(dtb.Rows(i)("CodeI"), 0)

            If intCode >= 1 Then

               int件数 += 1

               ReDim Preserve obj付帯項目情報(int件数)

               With obj付帯項目情報(int件数)

                  .付帯項目番号 = StrConv(intCode.ToString(), VbStrConv.Wide)
                  .付帯項目名 = GetString(dtb.Rows(i)("DataS"))

               End With

            End If

         Next

         Exit Try

      Catch ex As MessageDialogErrorException
         ReturnError = ex
      Catch ex As Exception
         ReturnError = New ExceptionDbSelect(ex.Message, ex)
      Finally
         If dtb IsNot Nothing Then
            dtb.Dispose()
            dtb = Nothing
         End If
      End Try

      If ReturnError IsNot Nothing Then
         ShowErrorBox(AppGlobal.User, "選挙人付帯項目情報マスタの取得中にエラーが発生しました。", ReturnError, strSQL)
      Else
         blnReturn = True
      End If

      Return blnReturn

   End Function

#Region "利用処理(汎用)"

   Friend Function GetSqlDayValue(ByRef datDate As Date) As String

      If datDate = Nothing Then
         Return "NULL"
      End If

      Dim strDate As String = AppGlobal.Format.ToGG(datDate, "yyyy/MM/dd")

      Select Case AppGlobal.DB.Kind
         Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
            Return "#" & strDate & "#"
         Case Else
            Return "CAST('" & strDate & "' AS datetime)"
      End Select

   End Function

   Private Function 転送設定入力チェック(ByRef strメッセージ As String, Optional ByVal bln設定データ更新 As Boolean = False) As Boolean

      Dim blnReturn As Boolean = True
      Dim blnFocus As Boolean = False
      Dim ctlFocus As Control = Nothing
      Dim datDate As Date = Nothing

      strメッセージ = ""

      If bln設定データ更新 Then

         With cmbレイアウト設定
            .BackColor = 正常背景色
            If .Text.Trim.Length = 0 Then
               .BackColor = エラー背景色
               strメッセージ += "レイアウト名を入力してください。" + vbCrLf
               If ctlFocus Is Nothing Then ctlFocus = cmbレイアウト設定
            End If
         End With

      Else

         With txt出力ファイル
            Dim strValue As String = .Text.Trim
            Dim blnオッケー As Boolean = False
            .BackColor = 正常背景色
            If strValue.Length = 0 Then
               strメッセージ += "転送するファイルを入力してください。" + vbCrLf
            ElseIf strValue.EndsWith("\") Then
               strメッセージ += "転送するファイルを入力してください。" + vbCrLf
            ElseIf System.IO.Directory.Exists(strValue) Then
               strメッセージ += "転送するファイルを入力してください。" + vbCrLf
            Else
               Dim strFolder As String = System.IO.Path.GetDirectoryName(strValue)
               If System.IO.Directory.Exists(strFolder) = False Then
                  strメッセージ += "指定のフォルダは存在しません。" + vbCrLf
               Else
                  blnオッケー = True
               End If
            End If
            If blnオッケー = False Then
               .BackColor = エラー背景色
               If ctlFocus Is Nothing Then ctlFocus = txt出力ファイル
            End If
         End With

         With cmb執行日
            .BackColor = 正常背景色
            If .SelectedIndex < 0 Then
               strメッセージ += "執行日を選択してください。" + vbCrLf
               If ctlFocus Is Nothing Then ctlFocus = cmb執行日
            End If
         End With

         With txt日付条件_台帳
            .BackColor = 正常背景色
            If .Text.Trim.Length > 0 Then
               If AppGlobal.Format.TryParseDate(.Text, datDate) = False Then
                  strメッセージ += "日付として使用できない値が入力されています。" + vbCrLf
                  If ctlFocus Is Nothing Then ctlFocus = txt日付条件_台帳
               End If
            End If
         End With

         With txt日付条件_投票
            .BackColor = 正常背景色
            If .Text.Trim.Length > 0 Then
               If AppGlobal.Format.TryParseDate(.Text, datDate) = False Then
                  strメッセージ += "日付として使用できない値が入力されています。" + vbCrLf
                  If ctlFocus Is Nothing Then ctlFocus = txt日付条件_投票
               End If
            End If
         End With


         pnl基本抽出条件_選挙人台帳.BackColor = pnl抽出条件.BackColor
         pnl基本抽出条件_投票台帳.BackColor = pnl抽出条件.BackColor
         pnl基本抽出条件_その他.BackColor = pnl抽出条件.BackColor

         If chk選挙人条件_修正日.Checked = False AndAlso chk選挙人条件_異動処理日.Checked = False _
             AndAlso chk投票条件_交付受理日.Checked = False AndAlso chk抽出条件_どれか.Checked = False _
             AndAlso chk抽出条件_全件.Checked = False AndAlso chk抽出条件_どれもない.Checked = False Then
            strメッセージ += "抽出条件を指定してください。" + vbCrLf
            pnl基本抽出条件_選挙人台帳.BackColor = エラー背景色
            pnl基本抽出条件_投票台帳.BackColor = エラー背景色
            pnl基本抽出条件_その他.BackColor = エラー背景色
            If ctlFocus Is Nothing Then ctlFocus = chk選挙人条件_修正日
         End If

         pnl裏抽出条件.BackColor = pnl抽出条件.BackColor

         If Is裏抽出() Then
            If chk１１条.CheckState = CheckState.Unchecked _
            AndAlso chk在宅等.CheckState = CheckState.Unchecked _
            AndAlso chk２重登録.CheckState = CheckState.Unchecked _
            AndAlso chk転出３ヶ月以前.CheckState = CheckState.Unchecked _
            AndAlso chk予備１.CheckState = CheckState.Unchecked _
            AndAlso chkメモ.CheckState = CheckState.Unchecked Then

               strメッセージ += "裏抽出時は１個以上のチェックが必要です。" + vbCrLf
               pnl裏抽出条件.BackColor = エラー背景色
               If ctlFocus Is Nothing Then ctlFocus = chk１１条

            End If
         End If

      End If

      If ctlFocus IsNot Nothing Then
         ctlFocus.Focus()
         blnReturn = False
      End If

      Return blnReturn

   End Function

#End Region


#Region " 行挿入処理 "

   Private Sub lst選挙人台帳_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst選挙人台帳.DoubleClick
      選挙台帳項目設定()
   End Sub

   Private Sub lst選挙人台帳_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst選挙人台帳.KeyPress
      If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
         選挙台帳項目設定()
      End If
   End Sub

   Private Sub 選挙台帳項目設定()
      With Me.dgv転送項目
         Dim intRowIndex As Integer = .CurrentCell.RowIndex
         With Me.lst選挙人台帳
            If .SelectedIndex >= 0 Then
               Dim strString As String = .SelectedItem.ToString
               転送項目一覧データ(col.項目名, intRowIndex) = strString
               転送項目一覧データ(col.選挙番号, intRowIndex) = ""
               異動事由項目設定(strString, intRowIndex)
            End If
         End With
      End With
   End Sub

   Private Sub lst投票台帳_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst投票台帳.DoubleClick
      投票台帳項目設定()
   End Sub

   Private Sub lst投票台帳_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst投票台帳.KeyPress
      If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
         投票台帳項目設定()
      End If
   End Sub

   Private Sub 投票台帳項目設定()
      With Me.dgv転送項目
         Dim intRowIndex As Integer = .CurrentCell.RowIndex
         With Me.lst投票台帳
            If .SelectedIndex >= 0 Then
               転送項目一覧データ(col.項目名, intRowIndex) = .SelectedItem.ToString
               転送項目一覧データ(col.選挙番号, intRowIndex) = Strings.Left(Me.cmb選挙.Text, 2)
            End If
         End With
      End With
   End Sub

   Private Sub lst変換区分_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst変換区分.DoubleClick
      選択変換区分設定()
   End Sub

   Private Sub lst変換区分_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst変換区分.KeyPress
      If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
         選択変換区分設定()
      End If
   End Sub

   Private Sub 選択変換区分設定()
      With Me.lst変換区分
         If .SelectedIndex >= 0 Then
            Dim str変換区分 As String = .SelectedItem.ToString.Substring(0, 2)
            With dgv転送項目
               If str変換区分 = mstr変換区分_改行 Then
                  転送項目一覧データ(col.変換区分, .CurrentCell.RowIndex) = "&H"
                  転送項目一覧データ(col.項目名, .CurrentCell.RowIndex) = "13"
                  If dgv転送項目.RowCount = .CurrentCell.RowIndex + 1 Then 一覧行追加()
                  転送項目一覧データ(col.変換区分, .CurrentCell.RowIndex + 1) = "&H"
                  転送項目一覧データ(col.項目名, .CurrentCell.RowIndex + 1) = "10"
               Else
                  転送項目一覧データ(col.変換区分, .CurrentCell.RowIndex) = str変換区分
               End If
            End With
         End If
      End With
   End Sub

#End Region

#Region " 行追加処理 "

   Private Sub cmd行追加_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd行追加.Click
      一覧行追加()
   End Sub

   Private Sub cmd行削除_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd行削除.Click
      一覧行削除()
   End Sub

   Private Sub cmd行挿入_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd行挿入.Click
      一覧行挿入()
   End Sub

   Public Sub 一覧行追加()
      With dgv転送項目
         .Rows.Add()
      End With
   End Sub

   Public Sub 一覧行削除()
      With dgv転送項目
         If .RowCount >= 2 Then
            .Rows.RemoveAt(.CurrentCell.RowIndex)
         End If
      End With
   End Sub

   Private Sub 一覧行挿入()
      With dgv転送項目
         .Rows.Insert(.CurrentCell.RowIndex)
      End With
   End Sub

#End Region

#Region " tabMain_SelectedIndexChanged "

   Private Sub tabMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
      Me.pnl執行日.Parent = Me.tabMain.TabPages(Me.tabMain.SelectedIndex)
      Dim str As String = Me.cmbレイアウト設定.Text
      Me.pnlレイアウト設定.Parent = Me.tabMain.TabPages(Me.tabMain.SelectedIndex)
      If Me.cmbレイアウト設定.Text <> str Then
         Me.cmbレイアウト設定.Text = str
      End If

      Me.cmd行削除.Enabled = (Me.tabMain.SelectedIndex = 1)
      Me.cmd行挿入.Enabled = Me.cmd行削除.Enabled
      Me.cmd行追加.Enabled = Me.cmd行削除.Enabled
   End Sub
#End Region

#Region "転送ファイルの表示_ファイル表示"

   Private Sub cmd転送ﾌｧｲﾙ表示_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd転送ﾌｧｲﾙ表示.Click
      Dim strText As String = Me.txt出力ファイル.Text.Trim
      If strText <> "" Then
         Try
            ' Mono opens no document by its file type (as in Report.ExecProc): there it goes to xdg-open by name.
            If Type.GetType("Mono.Runtime") Is Nothing Then
               System.Diagnostics.Process.Start(strText)
            Else
               System.Diagnostics.Process.Start("xdg-open", """" & strText & """")
            End If
         Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "転送ファイルの表示でエラーが発生しました。", ex)
         End Try
      End If
   End Sub

#End Region

   Private Sub txt処理時間_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt処理時間.Click
      Me.txt処理時間.Top = 524

   End Sub

   Private Sub chk選挙人条件_修正日_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk選挙人条件_修正日.CheckedChanged
      基本抽出条件設定(chk選挙人条件_修正日)
   End Sub

   Private Sub chk選挙人条件_異動処理日_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk選挙人条件_異動処理日.CheckedChanged
      基本抽出条件設定(Me.chk選挙人条件_異動処理日)
   End Sub

   Private Sub chk投票条件_交付受理日_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk投票条件_交付受理日.CheckedChanged
      基本抽出条件設定(Me.chk投票条件_交付受理日)
   End Sub

   Private Sub chk抽出条件_どれか_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk抽出条件_どれか.CheckedChanged
      基本抽出条件設定(Me.chk抽出条件_どれか)
   End Sub

   Private Sub chk抽出条件_全件_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk抽出条件_全件.CheckedChanged
      基本抽出条件設定(Me.chk抽出条件_全件)
   End Sub

   Private Sub chk抽出条件_どれもない_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk抽出条件_どれもない.CheckedChanged
      基本抽出条件設定(Me.chk抽出条件_どれもない)
   End Sub

   Private Sub 基本抽出条件設定(ByRef chk抽出条件 As CheckBox)

      If chk抽出条件.Enabled Then

         If chk抽出条件.Checked Then

            Select Case chk抽出条件.Name

               Case Me.chk選挙人条件_修正日.Name, Me.chk選挙人条件_異動処理日.Name
                  Me.chk投票条件_交付受理日.Checked = False
                  Me.chk抽出条件_どれか.Checked = False
                  Me.chk抽出条件_全件.Checked = False
                  Me.chk抽出条件_どれもない.Checked = False

               Case Me.chk投票条件_交付受理日.Name
                  Me.chk選挙人条件_修正日.Checked = False
                  Me.chk選挙人条件_異動処理日.Checked = False
                  Me.chk抽出条件_どれか.Checked = False
                  Me.chk抽出条件_全件.Checked = False
                  Me.chk抽出条件_どれもない.Checked = False

               Case Me.chk抽出条件_どれか.Name
                  Me.chk選挙人条件_修正日.Checked = False
                  Me.chk選挙人条件_異動処理日.Checked = False
                  Me.chk投票条件_交付受理日.Checked = False
                  Me.chk抽出条件_全件.Checked = False
                  Me.chk抽出条件_どれもない.Checked = False

               Case Me.chk抽出条件_全件.Name
                  Me.chk選挙人条件_修正日.Checked = False
                  Me.chk選挙人条件_異動処理日.Checked = False
                  Me.chk投票条件_交付受理日.Checked = False
                  Me.chk抽出条件_どれか.Checked = False
                  Me.chk抽出条件_どれもない.Checked = False

               Case Me.chk抽出条件_どれもない.Name
                  Me.chk選挙人条件_修正日.Checked = False
                  Me.chk選挙人条件_異動処理日.Checked = False
                  Me.chk投票条件_交付受理日.Checked = False
                  Me.chk抽出条件_どれか.Checked = False
                  Me.chk抽出条件_全件.Checked = False
            End Select

         End If

         Me.opt選挙人条件_修正日.Checked = chk選挙人条件_修正日.Checked
         Me.opt選挙人条件_異動日.Checked = chk選挙人条件_異動処理日.Checked
         Me.opt投票条件_交付受理済.Checked = chk投票条件_交付受理日.Checked

         If chk抽出条件_どれもない.Checked Then

            Me.opt選挙人条件_修正日.Checked = False
            Me.opt選挙人条件_異動日.Checked = False
            Me.opt選挙人条件_全件.Checked = False
            Me.opt投票条件_全件.Checked = False
            Me.opt抽出形式_通常.Checked = True

         ElseIf chk選挙人条件_修正日.Checked = True OrElse chk選挙人条件_異動処理日.Checked = True Then

            Me.opt選挙人条件_全件.Checked = False
            Me.opt投票条件_全件.Checked = True
            Me.opt抽出形式_投票台帳条件なし.Checked = True

         ElseIf chk投票条件_交付受理日.Checked = True Then

            Me.opt選挙人条件_全件.Checked = True
            Me.opt抽出形式_通常.Checked = True

         ElseIf chk抽出条件_どれか.Checked = True Then

            Me.opt選挙人条件_修正日.Checked = True
            Me.opt選挙人条件_異動日.Checked = True
            Me.opt選挙人条件_全件.Checked = False
            Me.opt投票条件_全件.Checked = True
            Me.opt抽出形式_OR連結.Checked = True

         ElseIf chk抽出条件_全件.Checked = True Then

            Me.opt選挙人条件_全件.Checked = True
            Me.opt投票条件_全件.Checked = True
            Me.opt抽出形式_OR連結.Checked = True

         End If

      End If

   End Sub

   Private Sub lbl変換区分_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl変換区分.Click
      If Me.lbl変換区分.Tag.ToString = "" Then
         With Me.lbl変換区分
            .Tag = .Text
            .Text = "変換区分の説明を閉じる"
         End With

         With Me.lst変換区分
            .Width = 892
         End With

         With Me.dgv転送項目
            .Top = 294
            .Height = 346
         End With

      Else
         Me.lbl変換区分.Text = Me.lbl変換区分.Tag.ToString
         Me.lbl変換区分.Tag = ""

         Me.lst変換区分.Width = 302

         With Me.dgv転送項目
            .Top = 63
            .Height = 577
         End With

      End If

      Me.lbl変換区分.Width = Me.lst変換区分.Width

   End Sub

   Private Enum BomIndex As Integer
      BOMあり = 0
      BOMなし = 1
   End Enum
   Private Enum col As Integer
      項目ID = 0
      変換区分 = 1
      桁数 = 2
      選挙番号 = 3
      項目名 = 4
      フラグ = 5
      ON値 = 6
      OFF値 = 7
      表示順 = 8
      ソート = 9
      入力開始列 = 1
      入力終了列 = 7
   End Enum
   Private Structure stコード変換マスタ
      Public str内部コード As String
      Public strホスト側コード As String
   End Structure
   Private Structure st付帯項目情報
      Friend 付帯項目番号 As String
      Friend 付帯項目名 As String
   End Structure
   Private Structure st名簿区分別執行日
      Friend 名簿区分 As String
      Friend 執行日 As String
   End Structure
   Private Structure st執行日ＩＤ
      Friend 執行日ＩＤ As String
      Friend 執行日 As Date
   End Structure
   Private Structure st異動事由
      Public str異動事由種別 As String
      Public str異動事由コード As String
      Public strホスト側異動事由コード As String
      Public str優先順位 As Integer
      Public str異動事由名 As String
   End Structure
   Private Enum ファイル形式Index As Integer
      固定長 = 0
      ＣＳＶ = 1
   End Enum
   Private Enum 出力順Index As Integer
      名簿番号順 = 0
      個人番号順 = 1
   End Enum
   Private Enum 改行有無Index As Integer
      あり = 0
      なし = 1
   End Enum
   Private Enum 文字コードIndex As Integer
      Unicode = 0
      UnicodeBE = 1
      SJis = 2
      UTF = 3
   End Enum
   Private Enum 文字数バイト数 As Integer
      文字数 = 0
      バイト数 = 1
   End Enum

End Class
