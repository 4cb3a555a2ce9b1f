' Shows error and information dialogs built on MessageDialog, and appends a text record of each
' logged error to a daily log file. ActionFormat sorts an exception through GetErrorActionKind and
' sets the icon, the sound and whether logging happens. The Show overloads load the message fields
' and all lead into Show(usrAccount), which logs through Output, builds the displayed text and
' source, shows the base dialog and then calls ClearMessage. Output builds an ErrorLogText and
' passes it to writeLogText, which prepares the folder and file and writes earlier unwritten
' records before the new one. Records that fail to write wait in mUnWriteLog for the next
' successful write.
Option Strict On
Option Explicit On
Imports System.Text
Imports System.Globalization
Imports System.IO
Imports System.Data.Common

Public Class MessageDialogError
   Inherits MessageDialog

   'エラーログ出力関連
   ' ログヘッダ【正式】(エラーログ出力用定数宣言)
   Private Const LOG_HEADER_COMMON As String = "comm"     '一般処理     
   Private Const LOG_HEADER_ACCEPT As String = "acpt"     '受付データ
   Private Const LOG_HEADER_HOST As String = "host"     'ホストデータ
   Private Const LOG_HEADER_PRINT As String = "comm"     '帳票印刷

   ' エラーメッセージ処理元【正式】(エラーログ出力用定数宣言)
   Private Const LOG_SENDER_COMMON As String = "一般"   '一般
   ''' <summary>
   ''' Sender labels begin the error-kind text that getLogErrorName writes into each record.
   ''' </summary>
   Private Const LOG_SENDER_ACCEPT As String = "受付画面"             '受付
   Private Const LOG_SENDER_HOST As String = "ホストデータ操作"       'ホストデータ
   Private Const LOG_SENDER_PRINT As String = "帳票印刷"              '印刷

   ' エラーメッセージ処理【正式】(エラーログ出力用定数宣言)
   Private Const LOG_ACTION_COMMON As String = "(一般不正)"                    '(一般) 一般不正処理発生した場合の出力文字列
   ''' <summary>
   ''' Action labels follow the sender label, so a host-data select failure is logged as
   ''' LOG_SENDER_HOST followed by LOG_ACTION_DB_SELECT.
   ''' </summary>
   Private Const LOG_ACTION_DB_CONNECT As String = "(データベース接続時エラー)"         '(共通)データベース接続時発生した場合の出力文字列
   Private Const LOG_ACTION_DB_SELECT As String = "(データ取得時エラー)"               '(共通)対象データの取得時発生した場合の出力文字列
   Private Const LOG_ACTION_DB_UPDATE As String = "(データ更新時エラー)"               '(共通)データ更新時発生した場合の出力文字列
   Private Const LOG_ACTION_EXECUTE As String = "(その他のエラー)"   'その他のエラーが発生した場合の出力文字列

   ''' <summary>
   ''' Line placed between the SQL or source text and the stack trace in the displayed source.
   ''' </summary>
   Private Const MESSAGE_TRACE_PAUSE As String = "----------"
   ''' <summary>
   ''' Operator ID written when no account is given or the account's user ID is empty.
   ''' </summary>
   Private Const LOG_USERID_EMPTY As String = "(未設定)"
   ''' <summary>
   ''' Fixed en-US culture with user overrides off, so the yyyyMMdd part of the log file name is
   ''' formatted the same whatever the machine's regional settings.
   ''' </summary>
   Private LOG_DATEFORMAT As New CultureInfo("en-US", False)

#Region "内部変数"
   ''' <summary>
   ''' Message state for the next Show; ClearMessage resets all four fields and disposes the
   ''' command, so they last only until the dialog has been shown.
   ''' </summary>
   Private mMessageText As String = Nothing
   Private mMessageException As Exception = Nothing
   Private mMessageSource As String = Nothing
   Private mMessageDbCommand As DbCommand = Nothing

   ''' <summary>
   ''' Empty or relative values are resolved against the application startup folder by
   ''' ReadyLogDirectory at every write.
   ''' </summary>
   Private mLogDirectoryPath As String = Nothing
   ''' <summary>
   ''' When False, Output writes nothing and reports success; ActionFormat turns it on for every
   ''' action kind except COMMON.
   ''' </summary>
   Private mLogOutput As Boolean = False
   ''' <summary>
   ''' Chooses both the sender label inside each record and the log file header.
   ''' </summary>
   Private mLogErrorSender As ErrorSenderKind = ErrorSenderKind.COMMON
   Private mLogErrorAction As ErrorActionKind = ErrorActionKind.COMMON
   Private mUserID As String = String.Empty
   ''' <summary>
   ''' Records whose write failed, in order; writeLogText writes and removes them from the front
   ''' before the next new record.
   ''' </summary>
   Private mUnWriteLog As ArrayList = Nothing
#End Region

#Region "Public Sub New()"
   ''' <summary>
   ''' Format runs here so the title falls back to the resource title and the message state starts
   ''' cleared; at this point the sender is still COMMON.
   ''' </summary>
   Public Sub New()
      mUnWriteLog = New ArrayList()
      Me.Format(mLogErrorSender)
   End Sub
#End Region

#Region "公開プロパティー"
   Public Property LogErrorAction() As ErrorActionKind
      Get
         Return mLogErrorAction
      End Get
      Set(ByVal value As ErrorActionKind)
         mLogErrorAction = value
      End Set
   End Property
   Public Property LogErrorSender() As ErrorSenderKind
      Get
         Return mLogErrorSender
      End Get
      Set(ByVal value As ErrorSenderKind)
         mLogErrorSender = value
      End Set
   End Property
   Public Property LogDirectoryPath() As String
      Get
         Return mLogDirectoryPath
      End Get
      Set(ByVal value As String)
         mLogDirectoryPath = value
      End Set
   End Property
   Public Property LogOutput() As Boolean
      Get
         Return mLogOutput
      End Get
      Set(ByVal value As Boolean)
         mLogOutput = value
      End Set
   End Property
   ''' <summary>
   ''' A command assigned here is disposed by ClearMessage, which Show, ActionFormat and Format all
   ''' run, so the dialog owns it from then on.
   ''' </summary>
   Public Property MessageCommand() As DbCommand
      Get
         Return mMessageDbCommand
      End Get
      Set(ByVal value As DbCommand)
         mMessageDbCommand = value
      End Set
   End Property
   Public Property MessageException() As Exception
      Get
         Return mMessageException
      End Get
      Set(ByVal value As Exception)
         mMessageException = value
      End Set
   End Property
   Public Property MessageSource() As String
      Get
         Return mMessageSource
      End Get
      Set(ByVal value As String)
         mMessageSource = value
      End Set
   End Property
   Public Property MessageText() As String
      Get
         Return mMessageText
      End Get
      Set(ByVal value As String)
         mMessageText = value
      End Set
   End Property
#End Region

#Region "public shared Function ReadyLogDirectory(strDirectoryPath) As string"
   ''' <summary>
   ''' Resolves a log folder path and creates the folder if it is missing, returning the absolute
   ''' path, or Nothing when creation fails. A null or empty path means the startup folder itself; a
   ''' relative path such as "Log" becomes the Log subfolder of the startup folder. The argument is
   ''' only read, never reassigned.
   ''' </summary>
   Public Shared Function ReadyLogDirectory(ByRef strDirectoryPath As String) As String

      Dim strFldPath As String = strDirectoryPath

      If (strFldPath Is Nothing) Then
         strFldPath = String.Empty
      End If

      If (strFldPath.Length < 1) Then
         strFldPath = Application.StartupPath
      End If

      ' GetFullPath resolves against the process's current directory, so that directory is
      ' switched to the startup folder and then restored; without this a relative path would
      ' follow whatever directory happened to be current.
      If (( System.IO.Path.IsPathRooted(strFldPath) ) = false) Then
         Dim strCurDir As String = Directory.GetCurrentDirectory()
         Directory.SetCurrentDirectory(Application.StartupPath)
         strFldPath = Path.GetFullPath(strFldPath)
         Directory.SetCurrentDirectory(strCurDir)
      End If

      Dim ifDirectory As New DirectoryInfo(strFldPath)

      ' Any failure to create the folder gives Nothing, which writeLogText treats as a failed
      ' write, so the record is queued.
      Try
         If (ifDirectory.Exists = False) Then
            ifDirectory.Create()
         End If

      Catch ex As Exception
         strFldPath = Nothing
      Finally
         ifDirectory = Nothing
      End Try

      Return strFldPath
   End Function
#End Region

#Region "Public Sub ActionFormat(expError As System.Exception)"
   ''' <summary>
   ''' Prepares the dialog for an exception: clears the previous message, stores the exception and
   ''' its action kind, then sets sound, icon, logging and source visibility. Message text and
   ''' source are cleared here, so they must be assigned after this call, not before.
   ''' </summary>
   Public Sub ActionFormat(ByVal expError As System.Exception)

      Me.ClearMessage()
      Me.mLogErrorAction = Me.GetErrorActionKind(expError)
      Me.mMessageException = expError

      ' All four error kinds get the same exclamation style with logging and a visible source;
      ' only COMMON, for example from ActionFormat(Nothing), gets the asterisk style with logging
      ' and source turned off.
      Select Case (Me.mLogErrorAction)
         Case ErrorActionKind.DB_CONNECT
            Me.SoundKind = ValroVio.SoundKind.SYSTEM_EXCLAMATION
            MessageIcon = System.Drawing.SystemIcons.Exclamation
            LogOutput = True
            MessageSourceVisible = True

         Case ErrorActionKind.DB_SELECT
            Me.SoundKind = ValroVio.SoundKind.SYSTEM_EXCLAMATION
            MessageIcon = System.Drawing.SystemIcons.Exclamation
            LogOutput = True
            MessageSourceVisible = True

         Case ErrorActionKind.DB_UPDATE
            Me.SoundKind = ValroVio.SoundKind.SYSTEM_EXCLAMATION
            MessageIcon = System.Drawing.SystemIcons.Exclamation
            LogOutput = True
            MessageSourceVisible = True

         Case ErrorActionKind.EXECUTE
            Me.SoundKind = ValroVio.SoundKind.SYSTEM_EXCLAMATION
            MessageIcon = System.Drawing.SystemIcons.Exclamation
            LogOutput = True
            MessageSourceVisible = True

         Case Else
            Me.SoundKind = ValroVio.SoundKind.SYSTEM_ASTERISK
            MessageIcon = System.Drawing.SystemIcons.Asterisk
            LogOutput = False
            MessageSourceVisible = False
      End Select
   End Sub
#End Region


#Region " ======= 公開メソッド ======   "
#Region "Public Sub ClearMessage()"
   ''' <summary>
   ''' Because the command is disposed here, the dialog owns any command handed to it; after Show
   ''' returns, that command has been disposed.
   ''' </summary>
   Public Sub ClearMessage()
      Me.mMessageText = Nothing
      Me.mMessageException = Nothing
      Me.mMessageSource = Nothing

      If (Not (Me.mMessageDbCommand Is Nothing)) Then
         Me.mMessageDbCommand.Dispose()
      End If
      Me.mMessageDbCommand = Nothing
   End Sub
#End Region

#Region "Public Sub Format(enmSender As ErrorSenderKind)"
   ''' <summary>
   ''' Applies form colours from the owner, sets the window title from the owner form or, when there
   ''' is no owner or its text is empty, the resource title, stores the sender kind used for labels
   ''' and file names, and clears the message state.
   ''' </summary>
   Public Sub Format(ByRef enmSender As ErrorSenderKind)
      Me.SetFormColor(Me.Owner)

      Me.Text = String.Empty
      If (Not (Me.Owner Is Nothing)) Then
         If (TypeOf (Me.Owner) Is FormBasis) Then
            Me.Text = CType(Me.Owner, FormBasis).Text
         Else
            Me.Text = Me.Owner.Text
         End If
      End If

      If (Me.Text.Length < 1) Then
         Me.Text = My.Resources.Title
      End If

      Me.mLogErrorSender = enmSender
      Me.ClearMessage()
   End Sub
#End Region

#Region "Public Function GetErrorActionKind(expError As System.Exception) As ErrorActionKind"
   ''' <summary>
   ''' The cast throws for any exception that is not a MessageDialogErrorException, and the catch
   ''' turns that into EXECUTE; for example an InvalidOperationException gives EXECUTE, while
   ''' Nothing gives COMMON.
   ''' </summary>
   Public Function GetErrorActionKind(ByVal expError As Exception) As ErrorActionKind
      Dim Result As ErrorActionKind = ErrorActionKind.COMMON

      If (Not (expError Is Nothing)) Then
         Try
            Result = CType(expError, MessageDialogErrorException).ActionKind
         Catch ex As Exception
            Result = ErrorActionKind.EXECUTE
         End Try
      End If

      Return Result
   End Function
#End Region

#Region "Public Overloads Function Output(ByRef usrAccount as UserAccount) As Boolean"
 ''' <summary>
 ''' エラーログファイル出力
 ''' </summary>
   Public Overloads Function Output(ByRef usrAccount As UserAccount) As Boolean
      '
      If (mLogOutput = False) Then
         ' Disabled logging counts as success, so callers see False only when a write was
         ' attempted and failed.
         Return True
      End If

      '出力データ作成
      Dim newText As New ErrorLogText()
      ' Formatted with the current culture, so the slashes become that culture's date separator;
      ' only the file name uses LOG_DATEFORMAT.
      newText.OccurTime = System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")

      newText.OperateID = LOG_USERID_EMPTY
      If (Not (usrAccount Is Nothing)) Then
         If (usrAccount.UserID.Length > 0) Then
            newText.OperateID = usrAccount.UserID
         End If
      End If
      ' The error kind joins the current sender label and action label.
      newText.ErrorKind = Me.getLogErrorName(mLogErrorSender, mLogErrorAction)

      newText.MessageTitle = Me.Text
      newText.MessageText = mMessageText

      '==== 例外情報(エラーメッセージ／スタックトレース)から設定
      If (Not (mMessageException Is Nothing)) Then
         newText.ExMessage = mMessageException.Message
         newText.ExStackTrace = mMessageException.StackTrace
      End If

      '==== SQL情報設定
      If (Not (Me.mMessageDbCommand Is Nothing)) Then
         newText.SqlCmdText = Me.mMessageDbCommand.CommandText
         If (Me.mMessageDbCommand.Parameters.Count > 0) Then
            ' Both arrays are sized to the parameter count so names and values match by index;
            ' Convert.ToString turns Nothing or DBNull into an empty string.
            ReDim newText.SqlCmdParameterName(Me.mMessageDbCommand.Parameters.Count - 1)
            ReDim newText.SqlCmdParameterValue(Me.mMessageDbCommand.Parameters.Count - 1)
            For intIndex As Integer = 0 To Me.mMessageDbCommand.Parameters.Count - 1
               newText.SqlCmdParameterName(intIndex) = Me.mMessageDbCommand.Parameters(intIndex).ParameterName
               newText.SqlCmdParameterValue(intIndex) = Convert.ToString(Me.mMessageDbCommand.Parameters(intIndex).Value)
            Next
         End If
      End If

      '=== その他情報設定
      newText.MessageSource = Me.mMessageSource

      'エラーログファイル出力
      Dim bolResult As Boolean = Me.writeLogText(newText)

      ' A failed record is queued and written ahead of the next record once a write succeeds,
      ' which keeps the original order.
      If (bolResult = False) Then
         Me.mUnWriteLog.Add(newText)
      End If

      'メソッドを抜ける
      Output = bolResult
      Exit Function
   End Function
#End Region

#Region "Public Overloads Sub Show()"
   ''' <summary>
   ''' Passes no account, so the log shows the placeholder operator ID.
   ''' </summary>
   Public Overloads Sub Show()
      '実行
      Call Me.Show(CType(Nothing, UserAccount))
   End Sub
#End Region

#Region "Public Overloads Sub Show(ByRef usrAccount As UserAccount)"
   ''' <summary>
   ''' Central display path used by every other overload: it logs first, so the record is written
   ''' before the dialog appears, then builds text and source from the current fields, shows the
   ''' base dialog and clears the message state.
   ''' </summary>
   Public Overloads Sub Show(ByRef usrAccount As UserAccount)
      'エラーメッセージ処理
      ' エラーログファイル出力
      Me.Output(usrAccount)

      'その他調整...
      Dim strMessage As String = Me.mMessageText

      If (strMessage Is Nothing) Then
         strMessage = String.Empty
      End If

      ' The exception message goes on a new line after the caller's text; for example "Save
      ' failed" plus an exception message "Timeout" shows as two lines, and either part alone is
      ' shown without an empty line.
      If ((Not Me.mMessageException Is Nothing) AndAlso (Me.mMessageException.Message.Length > 0)) Then
         If (strMessage.Length > 0) Then
            strMessage = strMessage + System.Environment.NewLine
         End If

         strMessage = strMessage + Me.mMessageException.Message
      End If

      '
      If (AppGlobal.DB.IsDisconnected(Me.mMessageException)) Then
         '接続が遮断された場合のエラーメッセージ
         MyBase.MessageText = "指定のサーバーが見つかりません。"
         MyBase.MessageText = MyBase.MessageText + System.Environment.NewLine
         MyBase.MessageText = MyBase.MessageText + System.Environment.NewLine
         MyBase.MessageText = MyBase.MessageText + "　システムを再起動して　やり直して下さい。"
      Else
         ' The built text is shown only outside the disconnection case; in that case the fixed
         ' text replaces it and the base MessageSource is not assigned.
         MyBase.MessageText = strMessage

         '
         Dim strMessageSource As String
         strMessageSource = String.Empty

         If (Not Me.mMessageDbCommand Is Nothing) Then
            If (Not Me.mMessageDbCommand.CommandText Is Nothing) Then
               strMessageSource = Me.mMessageDbCommand.CommandText
            End If

            For intParamIndex As Integer = 0 To (Me.mMessageDbCommand.Parameters.Count - 1)
               strMessageSource = strMessageSource + System.Environment.NewLine _
                                + "　" + Me.mMessageDbCommand.Parameters.Item(intParamIndex).ParameterName + " = " + Convert.ToString(Me.mMessageDbCommand.Parameters.Item(intParamIndex).Value)
            Next intParamIndex
         ElseIf ((Not Me.mMessageSource Is Nothing) AndAlso (Me.mMessageSource.Length > 0)) Then
            strMessageSource = Me.mMessageSource
         End If

         ' When there is earlier source text, the stack trace follows a dashed separator line;
         ' otherwise it starts the source after a leading newline.
         If ((Not (Me.mMessageException Is Nothing)) AndAlso (Not (Me.mMessageException.StackTrace Is Nothing)) AndAlso (Me.mMessageException.StackTrace.Length > 0)) Then
            If (strMessageSource.Length > 0) Then
               strMessageSource = strMessageSource + System.Environment.NewLine _
                                + MESSAGE_TRACE_PAUSE
            End If

            strMessageSource = strMessageSource + System.Environment.NewLine _
                             + Me.mMessageException.StackTrace
         End If

         '
         MyBase.MessageSource = strMessageSource
      End If

      ' The dialog offers only the OK button, focused and returning DialogResult.OK.
      Me.FocusSetOk = True
      Me.CancelVisible = False
      Me.ResultButtonOK = System.Windows.Forms.DialogResult.OK

      ' 終了ボタンの表示名称を【強制的】に"閉じる"に設定
      Me.ButtonOK.Text = "閉じる"

      ' The window icon follows MessageIcon, which ActionFormat sets from the action kind.
      Me.ShowIcon = True
      Me.Icon = Me.MessageIcon

      '実行
      MyBase.Show()

      ' Clearing after showing disposes any command passed in and keeps old text out of the next
      ' Show.
      Me.ClearMessage()
   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount)"
   ''' <summary>
   ''' Keeps the current message fields and changes only the owner; the title is not refreshed from
   ''' this owner, because only Format does that.
   ''' </summary>
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount)
      Me.Owner = frmOwner
      Me.Show(usrAccount)
   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String)"
   ''' <summary>
   ''' Like the overloads below, it replaces all four message fields before delegating; overloads
   ''' without a title keep the one set by Format or an earlier call.
   ''' </summary>
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String)
      Me.Owner = frmOwner
      Me.mMessageText = strMessage
      Me.mMessageSource = String.Empty
      Me.mMessageDbCommand = Nothing
      Me.mMessageException = Nothing

      '実行
      Me.Show(usrAccount)
   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String, strTitle As String)"
   ''' <summary>
   ''' An explicit title replaces the owner-based one for this call and later ones until Format runs
   ''' again.
   ''' </summary>
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String, ByVal strTitle As String)

      Me.Owner = frmOwner
      Me.Text = strTitle
      '
      Me.mMessageText = strMessage
      Me.mMessageSource = String.Empty
      Me.mMessageDbCommand = Nothing
      Me.mMessageException = Nothing

      '実行
      Me.Show(usrAccount)

   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String, exError As System.Exception)"
   ''' <summary>
   ''' The exception's message is added to strMessage in the display, and its stack trace becomes
   ''' the shown source.
   ''' </summary>
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String, ByVal exError As System.Exception)
      Me.Owner = frmOwner
      '
      Me.mMessageText = strMessage
      Me.mMessageSource = String.Empty
      Me.mMessageDbCommand = Nothing
      Me.mMessageException = exError

      '実行
      Me.Show(usrAccount)

   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String, exError As System.Exception, strTitle As String)"
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String, ByVal exError As System.Exception, ByVal strTitle As String)

      Me.Owner = frmOwner
      Me.Text = strTitle
      '
      Me.mMessageText = strMessage
      Me.mMessageSource = String.Empty
      Me.mMessageDbCommand = Nothing
      Me.mMessageException = exError

      '実行
      Me.Show(usrAccount)

   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String, strSource As String, exError As System.Exception)"
   ''' <summary>
   ''' strSource is shown only when there is no command, which is always true for this overload.
   ''' </summary>
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String, ByVal strSource As String, ByVal exError As System.Exception)
      Me.Owner = frmOwner
      '
      Me.mMessageText = strMessage
      Me.mMessageSource = strSource
      Me.mMessageDbCommand = Nothing
      Me.mMessageException = exError

      '実行
      Me.Show(usrAccount)

   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String, strSource As String, exError As System.Exception, strTitle As String)"
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String, ByVal strSource As String, ByVal exError As System.Exception, ByVal strTitle As String)

      Me.Owner = frmOwner
      Me.Text = strTitle
      '
      Me.mMessageText = strMessage
      Me.mMessageSource = strSource
      Me.mMessageDbCommand = Nothing
      Me.mMessageException = exError

      '実行
      Me.Show(usrAccount)

   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String, cmdCommand As DbCommand, exError As System.Exception)"
   ''' <summary>
   ''' The command is handed to the dialog and disposed by ClearMessage after display, so the caller
   ''' must not use it again.
   ''' </summary>
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String, ByVal cmdCommand As DbCommand, ByVal exError As System.Exception)
      Me.Owner = frmOwner
      '
      Me.mMessageText = strMessage
      Me.mMessageSource = String.Empty
      Me.mMessageDbCommand = cmdCommand
      Me.mMessageException = exError

      '実行
      Me.Show(usrAccount)

   End Sub
#End Region

#Region "Public Overloads Sub Show(frmOwner As System.Windows.Forms.Form, usrAccount As UserAccount, strMessage As String, cmdCommand As DbCommand, exError As System.Exception, strTitle As String)"
   Public Overloads Sub Show(ByVal frmOwner As System.Windows.Forms.Form, ByRef usrAccount As UserAccount, ByVal strMessage As String, ByVal cmdCommand As DbCommand, ByVal exError As System.Exception, ByVal strTitle As String)

      Me.Owner = frmOwner
      Me.Text = strTitle
      '
      Me.mMessageText = strMessage
      Me.mMessageSource = String.Empty
      Me.mMessageDbCommand = cmdCommand
      Me.mMessageException = exError

      '実行
      Me.Show(usrAccount)

   End Sub
#End Region
#End Region
	
#Region " =====   内部メソッド  ====== "
#Region "Private Function getLogErrorName(enmLogErrorSender As ErrorSenderKind, enmLogErrorAction As ErrorActionKind) As String"
   ''' <summary>
   ''' Builds the error-kind text as the sender label followed by the action label; unknown senders
   ''' or actions fall back to the common labels.
   ''' </summary>
   Private Function getLogErrorName(ByRef enmSender As ErrorSenderKind, ByRef enmAction As ErrorActionKind) As String
      Dim strSenderText As String

      Select Case (enmSender)
         Case ErrorSenderKind.ACCEPT   '受付画面
            strSenderText = MessageDialogError.LOG_SENDER_ACCEPT
         Case ErrorSenderKind.HOST      'ホストデータ操作
            strSenderText = MessageDialogError.LOG_SENDER_HOST
         Case ErrorSenderKind.PRINT      '帳票印刷
            strSenderText = MessageDialogError.LOG_SENDER_PRINT
         Case Else   '共通
            strSenderText = MessageDialogError.LOG_SENDER_COMMON
      End Select

      Select Case (enmAction)
         Case ErrorActionKind.DB_CONNECT   'データベース接続時
            Return strSenderText & MessageDialogError.LOG_ACTION_DB_CONNECT
         Case ErrorActionKind.DB_SELECT   '対象データの取得時
            Return strSenderText & MessageDialogError.LOG_ACTION_DB_SELECT
         Case ErrorActionKind.DB_UPDATE   'データ更新時
            Return strSenderText & MessageDialogError.LOG_ACTION_DB_UPDATE
         Case ErrorActionKind.EXECUTE   'その他のエラー
            Return strSenderText & MessageDialogError.LOG_ACTION_EXECUTE
         Case Else
            Return strSenderText & MessageDialogError.LOG_ACTION_COMMON
      End Select
   End Function
#End Region

#Region "Private Function getLogHeader(enmSender As ErrorSenderKind) As String"
   ''' <summary>
   ''' Chooses the file name prefix; PRINT and COMMON both fall to the common header, so print
   ''' errors share the common log file.
   ''' </summary>
   Private Function getLogHeader(ByRef enmSender As ErrorSenderKind) As String
      Select Case (enmSender)
         Case ErrorSenderKind.HOST
            Return MessageDialogError.LOG_HEADER_HOST
         Case ErrorSenderKind.ACCEPT
            Return MessageDialogError.LOG_HEADER_ACCEPT
         Case Else
            Return MessageDialogError.LOG_HEADER_COMMON
      End Select
   End Function
#End Region

#Region "Private Function writeLogText(logText As ErrorLogText) As Boolean"
   ''' <summary>
   ''' Appends queued records and then the new one to the day's log file, returning False when the
   ''' folder or file cannot be prepared or any write throws. Called with Nothing and an empty
   ''' queue, it reports success without touching the disk.
   ''' </summary>
   Private Function writeLogText(ByRef logText As ErrorLogText) As Boolean
      If ((logText Is Nothing) AndAlso (Me.mUnWriteLog.Count < 1)) Then
         Return True
      End If

      '出力先フォルダパス取得
      Dim strDirPath As String = Me.writeLogText_ReadyDirectory
      If (strDirPath Is Nothing) Then
         Return False
      End If

      'フォルダパスが存在する場合はログファイルに書き込み処理
      Dim strFilePath As String = Me.writeLogText_ReadyFile(strDirPath)
      If (strFilePath Is Nothing) Then
         Return False
      End If

      Dim bolResult As Boolean = True
      Dim swStream As StreamWriter = Nothing
      ' The writer opens in append mode with UTF-8, so each call adds lines to the existing file.
      Try
         'システムログファイル書込みセット
         swStream = New StreamWriter(strFilePath, True, System.Text.Encoding.UTF8)

         ' システムログファイルの既存データ書込み
         While (Me.mUnWriteLog.Count > 0)
            ' Each queued record is removed only after its line is written, so a failure partway
            ' through leaves the rest queued in order.
            swStream.WriteLine(CType(Me.mUnWriteLog.Item(0), ErrorLogText).ToLogText())
            Me.mUnWriteLog.RemoveAt(0)
         End While

         ' システムログファイルへの書込み
         swStream.WriteLine(logText.ToLogText())
      Catch ex As Exception
         bolResult = False
      Finally
         'システムログファイル書込み終了
         If (swStream IsNot Nothing) Then
            swStream.Close()
            swStream = Nothing
         End If
      End Try

      Return bolResult
   End Function
#End Region

#Region "Private Function writeLogText_ReadyDirectory() As String"
   ''' <summary>
   ''' A Nothing path is stored as empty, which ReadyLogDirectory maps to the startup folder; the
   ''' resolved path is not stored back, so it is worked out again at every write.
   ''' </summary>
   Private Function writeLogText_ReadyDirectory() As String
      If (Me.mLogDirectoryPath = Nothing) Then
         Me.mLogDirectoryPath = String.Empty
      End If

      Return ReadyLogDirectory(mLogDirectoryPath)
   End Function
#End Region

#Region "Private Function writeLogText_ReadyFile(strDirPath As String) As String"
   ''' <summary>
   ''' Builds the file name from the header, the eight-digit day and the upper-cased machine name,
   ''' for example "host" + day + "PC01" + ".log", giving one file per header, day and machine. A
   ''' missing file is created empty and its stream disposed at once so the StreamWriter can open
   ''' it; any failure returns Nothing.
   ''' </summary>
   Private Function writeLogText_ReadyFile(ByRef strDirPath As String) As String
      'ログファイル用ファイルパスの生成
      Dim strComputerName As String = AppGlobal.Terminal.ComputerName.Trim().ToUpper()
      Dim strFileName As String = Me.getLogHeader(mLogErrorSender) & System.DateTime.Now.ToString("yyyyMMdd", LOG_DATEFORMAT) & strComputerName & ".log"
      Dim strFilePath As String = System.IO.Path.Combine(strDirPath, strFileName)
      Dim ifFile As New FileInfo(strFilePath)

      Dim ifStream As FileStream = Nothing
      Try
         If (ifFile.Exists = False) Then
            ifStream = ifFile.Create()
         End If
      Catch ex As Exception
         strFilePath = Nothing
      Finally
         If (Not (ifStream Is Nothing)) Then
            ifStream.Dispose()
         End If

         ifStream = Nothing
         ifFile = Nothing
      End Try

      Return strFilePath
   End Function
#End Region
#End Region

End Class

''' <summary>
''' Base for exceptions that carry their own action kind, read by GetErrorActionKind, plus optional
''' SQL text. When it wraps another MessageDialogErrorException without explicit SQL, it keeps the
''' inner one's SQL text.
''' </summary>
Public MustInherit Class MessageDialogErrorException
   Inherits System.Exception

#Region " =====   内部変数  ====== "
   Private mSqlString As String = String.Empty
#End Region
#Region " ===== 処理区分基本情報  ====== "
   Public Sub New(ByRef strMessage As String)         ' 新しいインスタンスを初期化する際に呼び出される
      MyBase.New(strMessage)
   End Sub
   Public Sub New(ByRef strMessage As String, ByRef expError As Exception)         ' 新しいインスタンスを初期化する際に呼び出される
      MyBase.New(strMessage, expError)
      '
      If (TypeOf (expError) Is MessageDialogErrorException) Then
         Me.mSqlString = CType(expError, MessageDialogErrorException).SqlString
      Else
         Me.mSqlString = String.Empty
      End If
   End Sub
   Public Sub New(ByRef strMessage As String, ByRef expError As Exception, ByRef strSQL As String)         ' 新しいインスタンスを初期化する際に呼び出される
      MyBase.New(strMessage, expError)
      '
      Me.mSqlString = strSQL
   End Sub
#End Region
#Region " ===== 公開プロパティ  ====== "
   Public MustOverride ReadOnly Property ActionKind() As ErrorActionKind
   Public ReadOnly Property SqlString() As String
      Get
         Return Me.mSqlString
      End Get
   End Property
#End Region
End Class
