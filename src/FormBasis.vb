Imports System.Data.Common
Imports System.Globalization

''' <summary>
''' 全画面の基本フォーム
''' </summary>
''' <remarks>
''' 値の取り出し、SQL 用の値の作成、メッセージボックスとエラーボックス(ログ出力)、
''' 個人情報用フォント、施設宛名ラベル印刷など、各画面に共通の処理を持ちます。
''' フォームのキー入力は KeyPreview により子コントロールより先にフォームに届きます。
''' </remarks>
Public Class FormBasis
    Inherits System.Windows.Forms.Form

    ''' <summary>クローズボックス(×ボタン)を無効にするウィンドウクラススタイル</summary>
    Private Const CS_NOCLOSE As Integer = &H200

#Region "内部変数"
    ''' <summary>
    ''' CreateParams reads this whenever the window handle is created, so a change only shows
    ''' through the handle recreation in the setter.
    ''' </summary>
    Private mCloseBoxEnabled As Boolean = True

    'エラーボックス
    Private mErrorBox As MessageDialogError = Nothing
    'ログ処理用に所属フォームを記憶
    Private mErrorOwner As Form = Nothing
    ''' <summary>
    ''' Holds the directory copied from the system setting at initialization; readyErrorBox replaces
    ''' the box's path with the current setting on each use.
    ''' </summary>
    Private mErrorLogDirectory As String = Nothing
#End Region

    Public Sub New()
        MyBase.New()
        ' フォーム上のキー処理を子コントロールより先に行う
        Me.KeyPreview = True
    End Sub

#Region "クローズボックス"
    ''' <summary>
    ''' クローズボックス(×ボタン)の有効無効
    ''' </summary>
    Public Property CloseBoxEnabled() As Boolean
        Get
            Return mCloseBoxEnabled
        End Get
        Set(ByVal value As Boolean)
            If mCloseBoxEnabled <> value Then
                mCloseBoxEnabled = value
                ' Recreating the handle makes Windows read CreateParams again, so a form already
                ' shown gains or loses the close box. Before a handle exists nothing is needed,
                ' because creation reads the new value.
                If Me.IsHandleCreated Then
                    Me.RecreateHandle()
                End If
            End If
        End Set
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If Not mCloseBoxEnabled Then
                ' CS_NOCLOSE is ORed in so the base class styles are kept; when the close box is
                ' enabled, the base value returns unchanged.
                cp.ClassStyle = cp.ClassStyle Or CS_NOCLOSE
            End If
            Return cp
        End Get
    End Property
#End Region

#Region "値の取り出し"
    ''' <summary>
    ''' 値を文字列で取得する(DBNull、Nothing は空文字)
    ''' </summary>
    Public Function GetString(ByVal objValue As Object) As String
        Return GetString(objValue, String.Empty)
    End Function
    ''' <summary>
    ''' 値を文字列で取得する(DBNull、Nothing は strDefault)
    ''' </summary>
    Public Function GetString(ByVal objValue As Object, ByVal strDefault As String) As String
        ' Strings come back untrimmed; any other value uses its ToString, so numbers and dates
        ' follow the current culture's format.
        If objValue Is Nothing OrElse IsDBNull(objValue) Then
            Return strDefault
        End If
        If TypeOf objValue Is String Then
            Return DirectCast(objValue, String)
        End If
        Return objValue.ToString()
    End Function

    ''' <summary>
    ''' 値を整数で取得する(DBNull、Nothing、数値でない場合は値なしを表す Integer.MinValue)
    ''' </summary>
    Public Function GetInteger(ByVal objValue As Object) As Integer
        Return GetInteger(objValue, Integer.MinValue)
    End Function
    ''' <summary>
    ''' 値を整数で取得する(DBNull、Nothing、数値でない場合は intDefault)
    ''' </summary>
    Public Function GetInteger(ByVal objValue As Object, ByVal intDefault As Integer) As Integer
        If objValue Is Nothing OrElse IsDBNull(objValue) Then
            Return intDefault
        End If
        Try
            ' Numeric strings are parsed with the invariant culture, and fractional numeric values
            ' round to the nearest even integer (2.5 gives 2). Non-numeric text and out-of-range
            ' values throw and map to intDefault.
            Return Convert.ToInt32(objValue, CultureInfo.InvariantCulture)
        Catch ex As Exception
            Return intDefault
        End Try
    End Function

    ''' <summary>
    ''' 値を長整数で取得する(DBNull、Nothing、数値でない場合は Long.MinValue)
    ''' </summary>
    Public Function GetLong(ByVal objValue As Object) As Long
        If objValue Is Nothing OrElse IsDBNull(objValue) Then
            Return Long.MinValue
        End If
        Try
            ' Follows the same rules as GetInteger, with Long.MinValue marking a missing or
            ' invalid value, so callers test for it before doing arithmetic.
            Return Convert.ToInt64(objValue, CultureInfo.InvariantCulture)
        Catch ex As Exception
            Return Long.MinValue
        End Try
    End Function

    ''' <summary>
    ''' 値を日付で取得する(DBNull、Nothing、日付でない場合は Nothing)
    ''' </summary>
    Public Function GetDate(ByVal objValue As Object) As Date
        Return GetDate(objValue, Nothing)
    End Function
    ''' <summary>
    ''' 値を日付で取得する(DBNull、Nothing、日付でない場合は datDefault)
    ''' </summary>
    Public Function GetDate(ByVal objValue As Object, ByVal datDefault As Date) As Date
        If objValue Is Nothing OrElse IsDBNull(objValue) Then
            Return datDefault
        End If
        ' A Date passes through with its time part intact; only other values are parsed as text by
        ' AppGlobal.Format.TryParseDate.
        If TypeOf objValue Is Date Then
            Return DirectCast(objValue, Date)
        End If
        Dim datResult As Date
        If AppGlobal.Format.TryParseDate(objValue.ToString(), datResult) Then
            Return datResult
        End If
        Return datDefault
    End Function

    ''' <summary>
    ''' 整数の年月日(yyyyMMdd)、またはその文字列を日付にする
    ''' </summary>
    ''' <returns>変換できない場合、False</returns>
    Private Function getDateFromInt(ByVal objValue As Object, ByRef datResult As Date) As Boolean
        If objValue Is Nothing OrElse IsDBNull(objValue) Then
            Return False
        End If
        ' Exactly eight digits are required: 20240131 becomes 2024-01-31, while 2024131 or an
        ' impossible day such as 20240230 returns False.
        Return Date.TryParseExact(objValue.ToString().Trim(), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, datResult)
    End Function

    ''' <summary>
    ''' 整数の年月日(yyyyMMdd)を和暦の文字列にする(変換できない場合は空文字)
    ''' </summary>
    Public Function GetDateIntJP(ByVal objValue As Object) As String
        Dim datValue As Date
        ' Unconvertible input gives an empty string instead of an exception, as in the other
        ' overload.
        If Not getDateFromInt(objValue, datValue) Then
            Return String.Empty
        End If
        Return AppGlobal.Format.ToJP(datValue)
    End Function
    ''' <summary>
    ''' 整数の年月日(yyyyMMdd)を書式 strFormat の和暦の文字列にする(変換できない場合は空文字)
    ''' </summary>
    Public Function GetDateIntJP(ByVal objValue As Object, ByVal strFormat As String) As String
        Dim datValue As Date
        If Not getDateFromInt(objValue, datValue) Then
            Return String.Empty
        End If
        Return AppGlobal.Format.ToJP(datValue, strFormat)
    End Function

    ''' <summary>
    ''' 整数の生年月日(yyyyMMdd)から基準日時点の年齢を取得する(変換できない場合は -1)
    ''' </summary>
    Public Function GetDateIntAge(ByVal objBirthday As Object, ByVal datBase As Date) As Integer
        Dim datBirthday As Date
        ' Returns -1 for an unreadable birthday, whereas GetAge(Integer) throws FormatException
        ' for the same input.
        If Not getDateFromInt(objBirthday, datBirthday) Then
            Return -1
        End If
        Return GetAge(datBirthday, datBase)
    End Function

    ''' <summary>
    ''' 整数の生年月日(yyyyMMdd)から基準日時点の年齢を取得する
    ''' </summary>
    ''' <exception cref="FormatException">生年月日が日付にならない場合</exception>
    Public Function GetAge(ByVal intBirthday As Integer, ByVal datBase As Date) As Integer
        Dim datBirthday As Date
        If Not getDateFromInt(intBirthday, datBirthday) Then
            Throw New FormatException("生年月日(" & intBirthday.ToString() & ")が正しくありません。")
        End If
        Return GetAge(datBirthday, datBase)
    End Function

    ''' <summary>
    ''' 生年月日から基準日時点の年齢(満年齢)を取得する
    ''' </summary>
    Public Function GetAge(ByVal datBirthday As Date, ByVal datBase As Date) As Integer
        ' Counts completed years: take the year difference and subtract one if the birthday has
        ' not yet come in the base year. E.g. born 2000-03-01 with base 2024-02-29 gives 24;
        ' 2024-03-01 is after the base, so 23. For a 29 February birthday, AddYears lands on 28
        ' February in non-leap years, so the age goes up that day.
        Dim intAge As Integer = datBase.Year - datBirthday.Year
        If datBase.Date < datBirthday.Date.AddYears(intAge) Then
            intAge -= 1
        End If
        Return intAge
    End Function
#End Region

#Region "SQL用の値"
    ''' <summary>
    ''' SQL用の文字列の値を作成する(Nothing は NULL)
    ''' </summary>
    Public Function GetSqlStringValue(ByVal strValue As String) As String
        If strValue Is Nothing Then
            Return "NULL"
        End If
        ' Single quotes are doubled so the text stays one literal, e.g. O'Neil becomes 'O''Neil'.
        ' Nothing gives unquoted NULL, while an empty string gives ''.
        Return "'" & strValue.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' SQL用の日付の値を作成する(Date.MinValue は NULL)
    ''' </summary>
    Public Function GetSqlDayValue(ByVal datValue As Date) As String
        ' This and the two helpers below delegate to AppGlobal.DB, so forms build date literals
        ' the same way as the database layer.
        Return AppGlobal.DB.GetSqlDayValue(datValue)
    End Function

    ''' <summary>
    ''' SQL用の日時の値を作成する(Date.MinValue は NULL)
    ''' </summary>
    Public Function GetSqlDateTimeValue(ByVal datValue As Date) As String
        Return AppGlobal.DB.GetSqlDateTimeValue(datValue)
    End Function

    ''' <summary>
    ''' SQL用の時刻の値を作成する(Date.MinValue は NULL)
    ''' </summary>
    Public Function GetSqlTimeValue(ByVal datValue As Date) As String
        Return AppGlobal.DB.GetSqlTimeValue(datValue)
    End Function

    ''' <summary>
    ''' LIKE の右辺の値を作成する
    ''' </summary>
    ''' <param name="strValue">検索する文字列(ワイルドカード文字は文字として扱う)</param>
    ''' <param name="intMode">負:部分一致、0:完全一致、正:前方一致</param>
    ''' <remarks>SQL と DataTable の抽出条件のどちらにも使える書き方にする。</remarks>
    Public Function GetSqlOutWild(ByVal strValue As String, ByVal intMode As Integer) As String
        Dim sb As New System.Text.StringBuilder()
        If strValue Is Nothing Then strValue = String.Empty
        For Each c As Char In strValue
            Select Case c
                ' Each wildcard character is wrapped in brackets so it matches itself, and quotes
                ' are doubled, e.g. a_b with a positive intMode yields 'a[_]b%'.
                Case "["c, "%"c, "_"c, "*"c
                    sb.Append("["c).Append(c).Append("]"c)
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        ' Only the sign of intMode matters: negative wraps the text in % on both sides, positive
        ' appends % only, and zero compares the whole string.
        If intMode < 0 Then
            Return "'%" & sb.ToString() & "%'"
        ElseIf intMode > 0 Then
            Return "'" & sb.ToString() & "%'"
        End If
        Return "'" & sb.ToString() & "'"
    End Function
#End Region

#Region "エラーボックス"
    ''' <summary>
    ''' エラーボックスを準備する
    ''' </summary>
    ''' <param name="frmOwner">エラーボックスの所属フォーム(ログ処理用)</param>
    ''' <param name="sysSetting">ログの出力先を持つシステム設定</param>
    Public Sub InitializeErrorBox(ByVal frmOwner As Form, ByVal sysSetting As SystemSetting)
        ' Any previous box is disposed first, so repeated initialization leaves no undisposed
        ' dialog behind.
        DisposeErrorBox()
        mErrorOwner = frmOwner
        mErrorLogDirectory = Nothing
        If sysSetting IsNot Nothing Then
            mErrorLogDirectory = sysSetting.ErrorLogDirFullPath
        End If
        mErrorBox = New MessageDialogError()
        mErrorBox.LogDirectoryPath = mErrorLogDirectory
    End Sub

    ''' <summary>
    ''' エラーボックスを破棄する
    ''' </summary>
    Public Sub DisposeErrorBox()
        If mErrorBox IsNot Nothing Then
            If Not mErrorBox.IsDisposed Then
                mErrorBox.Dispose()
            End If
            mErrorBox = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 表示とログ出力の準備を行ったエラーボックスを取得する
    ''' </summary>
    Private Function readyErrorBox(ByVal exError As Exception) As MessageDialogError
        ' A missing or disposed box is rebuilt with the remembered owner, or with this form when
        ' that owner is gone, so ShowErrorBox works even without a prior InitializeErrorBox.
        If mErrorBox Is Nothing OrElse mErrorBox.IsDisposed Then
            If mErrorOwner Is Nothing OrElse mErrorOwner.IsDisposed Then
                InitializeErrorBox(Me, AppGlobal.System)
            Else
                InitializeErrorBox(mErrorOwner, AppGlobal.System)
            End If
        End If
        ' ログの出力先はシステム設定の変更後のものを使う
        If AppGlobal.System IsNot Nothing AndAlso AppGlobal.System.ErrorLogDirFullPath IsNot Nothing Then
            mErrorBox.LogDirectoryPath = AppGlobal.System.ErrorLogDirFullPath
        End If
        Dim frmOwner As Form = mErrorOwner
        ' The owner is checked again because the remembered form may have closed since
        ' initialization. It decides both the dialog's owner and the sender kind passed to Format.
        If frmOwner Is Nothing OrElse frmOwner.IsDisposed Then frmOwner = Me
        mErrorBox.Owner = frmOwner
        ' Every ShowErrorBox overload and OnlyOutputError receive the box only after both
        ' formatting calls, with exError possibly Nothing.
        mErrorBox.Format(getErrorSender(frmOwner))
        mErrorBox.ActionFormat(exError)
        Return mErrorBox
    End Function

    ''' <summary>
    ''' フォームの種類からエラーの発信元を決める
    ''' </summary>
    Private Function getErrorSender(ByVal frmOwner As Form) As ErrorSenderKind
        ' The first matching test wins. Every form outside these groups, including a plain
        ' FormBasis, is classed as COMMON.
        If TypeOf frmOwner Is FormBasisAccept Then
            Return ErrorSenderKind.ACCEPT
        ElseIf TypeOf frmOwner Is ホスト連携_Basis OrElse TypeOf frmOwner Is ホスト連携_データ取込Basis OrElse TypeOf frmOwner Is 上流連携_Basis Then
            Return ErrorSenderKind.HOST
        ElseIf TypeOf frmOwner Is 帳票_Basis OrElse TypeOf frmOwner Is 帳票メニュー_Basis Then
            Return ErrorSenderKind.PRINT
        End If
        Return ErrorSenderKind.COMMON
    End Function

    ''' <summary>
    ''' エラーボックスを表示する
    ''' </summary>
    Public Sub ShowErrorBox(ByVal usrAccount As UserAccount, ByVal strMessage As String)
        ' No exception reaches readyErrorBox here, so ActionFormat gets Nothing.
        Dim box As MessageDialogError = readyErrorBox(Nothing)
        box.Show(box.Owner, usrAccount, strMessage)
    End Sub
    Public Sub ShowErrorBox(ByVal usrAccount As UserAccount, ByVal exError As Exception)
        Dim box As MessageDialogError = readyErrorBox(exError)
        box.Show(box.Owner, usrAccount, String.Empty, exError)
    End Sub
    Public Sub ShowErrorBox(ByVal usrAccount As UserAccount, ByVal strMessage As String, ByVal exError As Exception)
        Dim box As MessageDialogError = readyErrorBox(exError)
        box.Show(box.Owner, usrAccount, strMessage, exError)
    End Sub
    Public Sub ShowErrorBox(ByVal usrAccount As UserAccount, ByVal strMessage As String, ByVal exError As Exception, ByVal strSql As String)
        Dim box As MessageDialogError = readyErrorBox(exError)
        box.Show(box.Owner, usrAccount, strMessage, strSql, exError)
    End Sub
    Public Sub ShowErrorBox(ByVal usrAccount As UserAccount, ByVal strMessage As String, ByVal exError As Exception, ByVal cmdCommand As DbCommand)
        Dim box As MessageDialogError = readyErrorBox(exError)
        box.Show(box.Owner, usrAccount, strMessage, cmdCommand, exError)
    End Sub

    ''' <summary>
    ''' エラーボックスを表示せずにエラーログだけを出力する
    ''' </summary>
    Public Sub OnlyOutputError(ByVal usrAccount As UserAccount, Optional ByVal strMessage As String = Nothing, Optional ByVal exError As Exception = Nothing, Optional ByVal strSql As String = Nothing)
        Dim box As MessageDialogError = readyErrorBox(exError)
        ' strSql is stored in MessageSource rather than in a separate SQL field.
        box.MessageText = strMessage
        box.MessageSource = strSql
        ' 例外がなくても出力を求められた内容は記録する
        box.LogOutput = True
        box.Output(usrAccount)
        ' ClearMessage runs only after Output, so it cannot affect the entry just written to the
        ' shared, reused box.
        box.ClearMessage()
    End Sub
#End Region

#Region "メッセージボックス"
    ''' <summary>
    ''' メッセージボックスを作成する("↓"は改行)
    ''' </summary>
    Private Function createMessageBox(ByVal frmOwner As Form, ByVal strMessage As String, ByVal icoMessage As Icon, ByVal bolQuestion As Boolean, ByVal bolDefaultOk As Boolean) As MessageDialog
        Dim dlg As New MessageDialog()
        ' A missing owner falls back to this form. The dialog is attached as owned only when that
        ' form is visible, but its colours and caption still come from it.
        If frmOwner Is Nothing Then frmOwner = Me
        If frmOwner.Visible Then dlg.Owner = frmOwner
        dlg.SetFormColor(frmOwner)
        dlg.Text = frmOwner.Text
        ' A blank caption falls back to the application title resource.
        If dlg.Text.Trim().Length < 1 Then
            dlg.Text = My.Resources.Resources.Title
        End If
        dlg.MessageText = strMessage
        dlg.MessageSourceVisible = False
        dlg.MessageIcon = icoMessage
        dlg.CancelVisible = bolQuestion
        dlg.FocusSetOk = bolDefaultOk
        dlg.SetButtonDefault(bolDefaultOk)
        dlg.ResultButtonOK = DialogResult.OK
        dlg.ResultButtonCancel = DialogResult.Cancel
        ' Question boxes show Cancel and play the question sound; information boxes hide Cancel
        ' and play the asterisk sound.
        If bolQuestion Then
            dlg.SoundKind = SoundKind.SYSTEM_QUESTION
        Else
            dlg.SoundKind = SoundKind.SYSTEM_ASTERISK
        End If
        Return dlg
    End Function

    ''' <summary>
    ''' 情報メッセージを表示する
    ''' </summary>
    Public Sub ShowInformationBox(ByVal frmOwner As Form, ByVal strMessage As String)
        Dim dlg As MessageDialog = createMessageBox(frmOwner, strMessage, SystemIcons.Information, False, True)
        Try
            dlg.Show()
        Finally
            dlg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 確認メッセージを表示する
    ''' </summary>
    ''' <param name="bolDefaultYes">OK(はい)を初期選択にする場合、True</param>
    ''' <returns>OK(はい)が選ばれた場合、True</returns>
    Public Function ShowQuestionBox(ByVal frmOwner As Form, ByVal strMessage As String, ByVal bolDefaultYes As Boolean) As Boolean
        Return ShowQuestionBox(frmOwner, strMessage, bolDefaultYes, MessageIconKind.SYS_QUESTION)
    End Function
    Public Function ShowQuestionBox(ByVal frmOwner As Form, ByVal strMessage As String, ByVal bolDefaultYes As Boolean, ByVal enmIcon As MessageIconKind) As Boolean
        Dim icoMessage As Icon
        Select Case enmIcon
            Case MessageIconKind.NONE
                icoMessage = Nothing
            Case MessageIconKind.SYS_INFORMATION
                icoMessage = SystemIcons.Information
            Case MessageIconKind.SYS_QUESTION
                icoMessage = SystemIcons.Question
            Case MessageIconKind.SYS_WARNING
                icoMessage = SystemIcons.Warning
            Case MessageIconKind.SYS_ERROR
                icoMessage = SystemIcons.Error
            ' NONE shows no icon; any kind not listed gets the exclamation icon.
            Case Else
                icoMessage = SystemIcons.Exclamation
        End Select
        Dim dlg As MessageDialog = createMessageBox(frmOwner, strMessage, icoMessage, True, bolDefaultYes)
        Try
            dlg.Show()
            ' The result is read before Finally disposes the dialog; any result other than OK
            ' returns False.
            Return dlg.ResultMessage = DialogResult.OK
        Finally
            dlg.Dispose()
        End Try
    End Function
#End Region

#Region "画面・フォント"
    ''' <summary>
    ''' クライアント領域の大きさを設定する
    ''' </summary>
    Public Sub SetWindowSize(ByVal intWidth As Integer, ByVal intHeight As Integer)
        ' Sets the client area, not the outer window, so borders and caption are added on top.
        Me.ClientSize = New Size(intWidth, intHeight)
    End Sub

    ''' <summary>
    ''' 個人情報の表示に使うフォントファミリーを取得する(指定なし、または使用不可の場合は Nothing)
    ''' </summary>
    Public Function GetFontFamilyForPersonal() As FontFamily
        If AppGlobal.System Is Nothing Then Return Nothing
        Dim strName As String = AppGlobal.System.FontName
        If strName Is Nothing Then Return Nothing
        strName = strName.Trim()
        ' A blank name, or "FALSE" in any letter case, means no personal font. A name the system
        ' does not know makes FontFamily throw ArgumentException, which also returns Nothing.
        If strName.Length < 1 OrElse strName.ToUpper().Equals("FALSE") Then
            Return Nothing
        End If
        Try
            Return New FontFamily(strName)
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 個人情報の表示に使うフォントをコントロールに設定する(大きさと書体は元のまま)
    ''' </summary>
    Public Sub SetFontForPersonal(ByVal ParamArray ctlTargets() As Control)
        Dim family As FontFamily = GetFontFamilyForPersonal()
        If family Is Nothing Then Return
        For Each ctl As Control In ctlTargets
            If ctl IsNot Nothing Then
                ' Each control gets a new Font that keeps its size, style and unit and only swaps
                ' the family. Nothing entries are skipped, and nothing changes when no family is
                ' configured.
                ctl.Font = New Font(family, ctl.Font.Size, ctl.Font.Style, ctl.Font.Unit)
            End If
        Next
    End Sub
#End Region

#Region "施設宛名ラベル印刷"
    ''' <summary>
    ''' 施設の宛名ラベルを印刷する
    ''' </summary>
    ''' <param name="strHomeCode">施設コード(施設マスタ c_skey)</param>
    ''' <param name="bolNotAction">印刷できない場合にメッセージを出す場合、True(印刷できるかどうかは派生クラスで判定する)</param>
    ''' <param name="bolAskPrint">印刷前に確認する場合、True</param>
    ''' <param name="strTarget">{郵便番号, 住所, 施設名, 投票管理者, 敬称}。Nothing の場合は施設マスタから取得</param>
    ''' <returns>印刷した場合、True</returns>
    Public Function ActionPrintHomeAddressLabel(ByRef strHomeCode As String, ByRef bolNotAction As Boolean, ByRef bolAskPrint As Boolean, ByRef strTarget() As String) As Boolean
        ' 印刷できる画面かどうかは呼び出し元(派生クラス)で判定済み
        Dim aryHome() As String = strTarget
        ' A caller-supplied strTarget skips the database. Otherwise a failed lookup has already
        ' shown its own message, so this just returns False.
        If aryHome Is Nothing Then
            aryHome = getHomeAddress(strHomeCode)
            If aryHome Is Nothing Then Return False
        End If
        ' Guarantees five slots: a shorter strTarget is padded with Nothing, which GetString turns
        ' into empty strings, and longer input is cut to five.
        ReDim Preserve aryHome(4)

        If bolAskPrint Then
            ' Declining the confirmation returns False without printing.
            If Not AppGlobal.Msg.Show(Me, MessageID.PRINTQUSラベル実行宛名施設) Then
                Return False
            End If
        End If

        For i As Integer = 0 To aryHome.Length - 1
            aryHome(i) = GetString(aryHome(i)).Trim()
        Next
        ' 宛名は投票管理者(なければ施設名)に敬称を付ける
        Dim mainAddress(3) As String
        mainAddress(0) = aryHome(0)
        mainAddress(1) = aryHome(1)
        ' With a manager, the label reads postcode, address, facility name, then manager plus
        ' honorific. Without one, the facility name moves to the last line with the honorific and
        ' the third line is blank.
        If aryHome(3).Length > 0 Then
            mainAddress(2) = aryHome(2)
            mainAddress(3) = aryHome(3) & " " & aryHome(4)
        Else
            mainAddress(2) = String.Empty
            mainAddress(3) = aryHome(2) & " " & aryHome(4)
        End If
        For i As Integer = 0 To mainAddress.Length - 1
            ' 空の行は印刷データとして空白1文字にする
            If mainAddress(i).Trim().Length < 1 Then mainAddress(i) = " "
        Next

        ' The wait cursor is restored in Finally on both outcomes; a print error is shown in the
        ' error box and returns False.
        Me.UseWaitCursor = True
        Try
            アクセスレポート印刷.RS232c_Atena(mainAddress)
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "宛名ラベルの印刷中にエラーが発生しました。", ex)
            Return False
        Finally
            Me.UseWaitCursor = False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 施設マスタから宛名(郵便番号、住所、施設名、投票管理者、敬称)を取得する
    ''' </summary>
    ''' <returns>該当なし、またはエラーの場合は Nothing</returns>
    Private Function getHomeAddress(ByVal strHomeCode As String) As String()
        ' A blank code is treated as a missing facility: the not-found message is shown and
        ' Nothing returned.
        If strHomeCode Is Nothing OrElse strHomeCode.Trim().Length < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.PRINTINF宛名施設該当なし)
            Return Nothing
        End If
        ' The code goes in as a quoted literal built by GetSqlStringValue, so any quotes in it are
        ' doubled.
        Dim strSql As String = "SELECT [c_data],[c_ad],[c_ad1],[c_seki],[c_swk] FROM [施設マスタ]" _
                             & " WHERE [c_skey]=" & GetSqlStringValue(strHomeCode) & ";"
        Dim datHome As DataTable = Nothing
        Try
            datHome = AppGlobal.DB.GetDataTable(strSql)
            If datHome.Rows.Count < 1 Then
                AppGlobal.Msg.Show(Me, MessageID.PRINTINF宛名施設該当なし)
                Return Nothing
            End If
            Dim row As DataRow = datHome.Rows(0)
            Dim result(4) As String
            ' 郵便番号は7桁で登録され、印刷時は "123-4567" とする
            result(0) = GetString(row("c_ad1")).Trim()
            ' Seven stored digits such as 1234567 become 123-4567; values of three characters or
            ' fewer are left unchanged.
            If result(0).Length > 3 Then
                result(0) = result(0).Substring(0, 3) & "-" & result(0).Substring(3)
            End If
            result(1) = GetString(row("c_ad"))
            result(2) = GetString(row("c_data"))
            ' c_seki は「電話番号　投票管理者」(全角または半角スペース区切り)
            Dim strSeki As String = GetString(row("c_seki")).Trim()
            Dim parts() As String = strSeki.Split(New Char() {"　"c, " "c}, 2, StringSplitOptions.RemoveEmptyEntries)
            result(3) = String.Empty
            If parts.Length > 1 Then
                result(3) = parts(1).Trim()
            ElseIf parts.Length = 1 AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(parts(0), "^[0-9-]+") Then
                result(3) = parts(0)
            End If
            result(4) = GetString(row("c_swk")).Trim()
            ' An empty 敬称 column defaults to 様.
            If result(4).Length < 1 Then result(4) = "様"
            Return result
        Catch ex As Exception
            ' The error is shown together with the SQL text and Nothing is returned; Finally
            ' disposes the table on every path, including the not-found return.
            ShowErrorBox(AppGlobal.User, "施設マスタの情報取得中にエラーが発生しました。", ex, strSql)
            Return Nothing
        Finally
            If datHome IsNot Nothing Then datHome.Dispose()
        End Try
    End Function
#End Region

End Class
