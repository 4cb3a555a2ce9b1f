' Prints reports and labels through a separate Access database. The label routines copy a template
' mdb to a working file, load rows into one of its tables, write print settings into its [設定]
' table, open the file with its associated program and wait until that process exits. Around each
' label print the Windows default printer is switched to the terminal's label printer and then
' switched back. The switch is tried first through WMI and, if that reports failure, through the
' WScript.Network object. Errors in the label routines are held until the printer has been
' restored and are then rethrown. The module also formats time strings as Japanese 午前/午後 text and
' prints Excel workbooks through COM automation.
Imports System.Data.OleDb
Imports System.Management
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility

Module アクセスレポート印刷

    ''' <summary>
    ''' Holds a flag, a byte and a three-element Short array: VBFixedArray(2) gives bounds 0 to 2.
    ''' The array stays Nothing until Initialize runs, so Initialize must be called before Range is
    ''' indexed.
    ''' </summary>
    Public Structure List_Time
        Dim FLG As Boolean
        Dim Ttl As Byte
        <VBFixedArray(2)> Dim Range() As Short
        Public Sub Initialize()
            'データ初期化
            ReDim Range(2)
        End Sub
    End Structure

    ''' <summary>
    ''' Module-wide instance shared by every caller; its Range array is Nothing until
    ''' LTime.Initialize() runs.
    ''' </summary>
    Public LTime As List_Time

    ''' <summary>
    ''' Chooses where AcPrint writes the print settings: True writes one row into the [設定] table of
    ''' the target mdb, False writes PRINT.ini beside the executable. The initializer selects the
    ''' mdb path.
    ''' </summary>
    Private BlnMdbIni As Boolean = True '(True:MDB False:INI)
    Public UOP_sdai As String

    ''' <summary>
    ''' Makes printerName the Windows default through WMI. Returns True at once when it already is
    ''' the default, and True when Win32_Printer.SetDefaultPrinter reports 0. Returns False on any
    ''' other code, or when no printer's Name equals printerName, because the unassigned Boolean
    ''' result stays False. Callers fall back to SetDefaultPrinter2 on False.
    ''' </summary>
    Public Function SetDefaultPrinter(ByVal printerName As String) As Boolean
        Dim printDoc As New PrintDocument
        Dim defaultPrinterName As String
        Dim printer As ManagementObject
        Dim allPrinters As ManagementObjectCollection
        Dim searcher As ManagementObjectSearcher
        Dim inputParameters As ManagementBaseObject
        Dim outputParameters As ManagementBaseObject
        Dim rc As Long

        '指定されたプリンタが既定のプリンタなら終了
        defaultPrinterName = printDoc.PrinterSettings.PrinterName
        If defaultPrinterName = printerName Then
            printDoc.Dispose()
            Return True
        End If

        ' WQL query listing every installed printer; each result's Name property is compared
        ' exactly with printerName.
        searcher = New ManagementObjectSearcher( _
             "Select * from Win32_Printer")

        'Win32_Printerオブジェクトを列挙する
        allPrinters = searcher.Get()
        For Each printer In allPrinters
            If CStr(printer("Name")) = printerName Then
                '既定のプリンタにする
                outputParameters = printer.InvokeMethod( _
                    "SetDefaultPrinter", _
                    inputParameters, Nothing)
                '戻り値をチェックする
                rc = Convert.ToInt64( _
                    outputParameters("returnValue"))
                ' A returnValue of 0 is success; any other code makes the method return False.
                If rc = 0 Then
                    '正常終了
                    SetDefaultPrinter = True
                Else
                    '異常終了
                    SetDefaultPrinter = False
                End If
                ' Only the first printer whose name matches is changed.
                Exit For
            End If
        Next printer

        allPrinters.Dispose()
        searcher.Dispose()
        printDoc.Dispose()
    End Function

    ''' <summary>
    ''' Second way to change the default printer, used when SetDefaultPrinter returns False: it
    ''' late-binds the WScript.Network COM object by ProgID and calls its SetDefaultPrinter. A blank
    ''' or whitespace-only name, or a name that is already the default, returns True with no change.
    ''' An exception from the COM call propagates to the caller.
    ''' </summary>
    Public Function SetDefaultPrinter2(ByVal printerName As String) As Boolean
        '既定のプリンタを取得
        Dim printDoc As New PrintDocument
        Dim defaultPrinterName As String
        defaultPrinterName = printDoc.PrinterSettings.PrinterName

        '指定されたプリンタが既定のプリンタなら終了
        If defaultPrinterName = printerName Then
            printDoc.Dispose()
            Return True
        ElseIf Trim(printerName) = "" Then
            printDoc.Dispose()
            Return True
        End If

        '既定のプリンタにする
        Dim t As Type = Type.GetTypeFromProgID("WScript.Network")
        Dim o As Object = Activator.CreateInstance(t)
        t.InvokeMember("SetDefaultPrinter", _
            Reflection.BindingFlags.InvokeMethod, _
            Nothing, o, New Object() {printerName})

        '確認
        defaultPrinterName = printDoc.PrinterSettings.PrinterName
        ' The result comes from reading PrinterName again from the same PrintDocument and
        ' comparing it with the requested name.
        If defaultPrinterName = printerName Then
            SetDefaultPrinter2 = True
        Else
            SetDefaultPrinter2 = False
        End If
        printDoc.Dispose()
    End Function

    '//	関数名	：AcPrint
    '//	機能	：帳票印刷(Accessで直接呼ばれる)
    Public Function AcPrint(ByVal ReportName As String, ByVal PrintMode As Short, Optional ByVal PrintCount As Short = 1) As Boolean
        ' Forwards with an empty FileName, which makes the other overload use tellaclp.mdb.
        Return AcPrint(ReportName, PrintMode, PrintCount, String.Empty)
    End Function
    ''' <summary>
    ''' Hands a print job to an Access database. It writes PrintMode, the report name, the
    ''' configured font name and the copy count as settings, then opens the database file and waits
    ''' for that process to end. FileName names an mdb in the application directory and defaults to
    ''' tellaclp.mdb; the file that receives the settings is the one opened. Returns False on an
    ''' empty ReportName, on any trapped error, or when ExecProc fails.
    ''' </summary>
    Public Function AcPrint(ByVal ReportName As String, ByVal PrintMode As Short, ByVal PrintCount As Short, ByVal FileName As String) As Boolean
        'プリントランナ起動
        Dim stepcnt As Short
        On Error GoTo Err
        AcPrint = True

        Dim strFileName, strFullPath As String
        Dim objOPMDB As clsOperateMDB = Nothing
        Dim cmdDB As OleDbCommand = Nothing
        strFileName = FileName

        ' An empty ReportName only marks the result False; the settings are still written and the
        ' database still opened.
        If Len(ReportName) = 0 Then
            AcPrint = False
        End If

        ' Blocks the calling thread for 500 ms, then processes pending window messages before any
        ' file work starts.
        System.Threading.Thread.Sleep(500)
        System.Windows.Forms.Application.DoEvents()
        stepcnt = 0

        If BlnMdbIni = True Then
            Dim strMSG As String
            Dim strMdbFileName As String
            If Not strFileName = "" Then
                strMdbFileName = My.Application.Info.DirectoryPath & "\" & strFileName
            Else
                strMdbFileName = My.Application.Info.DirectoryPath & "\tellaclp.mdb"
            End If

            objOPMDB = New clsOperateMDB
            objOPMDB.OpenConnection(strMdbFileName)

            cmdDB = New OleDbCommand
            cmdDB.Connection = objOPMDB.mConnection

            ' Clearing the table first leaves exactly one settings row after the INSERT.
            strMSG = "DELETE FROM [設定] ;"
            cmdDB.CommandText = strMSG
            cmdDB.ExecuteNonQuery()

            ' OleDb binds the ? markers by position, not by parameter name, so the four
            ' AddWithValue calls must stay in Set1 to Set4 order.
            strMSG = "INSERT INTO [設定] (Set1,Set2,Set3,Set4) VALUES (?,?,?,?);"
            cmdDB.Parameters.AddWithValue("Set1", CStr(PrintMode))
            cmdDB.Parameters.AddWithValue("Set2", If(ReportName, String.Empty))
            ' A blank font name, or the text FALSE in any letter case, is stored as a single
            ' space; otherwise the configured name is passed through.
            cmdDB.Parameters.AddWithValue("Set3", IIf(Trim(AppGlobal.System.FontName) = "" Or UCase(AppGlobal.System.FontName) = "FALSE", " ", AppGlobal.System.FontName))
            ' Set4 carries the copy count only when more than one copy is asked for; 1, 0 or a
            ' negative count stores an empty string.
            If PrintCount > 1 Then
                cmdDB.Parameters.AddWithValue("Set4", CStr(PrintCount))
            Else
                cmdDB.Parameters.AddWithValue("Set4", String.Empty)
            End If

            cmdDB.CommandText = strMSG
            cmdDB.ExecuteNonQuery()
            ' The connection is closed before ExecProc opens the file.
            objOPMDB.CloseConnection()
            cmdDB.Dispose()
        Else
            ' File number 1 is a fixed handle that the error handler also closes. The INI holds
            ' mode, report name and font on separate lines, plus a count line only when PrintCount
            ' is above 1.
            FileOpen(1, Trim(My.Application.Info.DirectoryPath & "\PRINT.ini"), OpenMode.Output)
            PrintLine(1, CStr(PrintMode))
            PrintLine(1, ReportName)
            PrintLine(1, IIf(Trim(AppGlobal.System.FontName) = "" Or UCase(AppGlobal.System.FontName) = "FALSE", " ", AppGlobal.System.FontName))
            If PrintCount > 1 Then
                PrintLine(1, CStr(PrintCount))
            End If
            FileClose(1)
        End If

        stepcnt = 1

        stepcnt = 2

        stepcnt = 3

        ' Uses the same path rule as the settings write, so the file just updated is the one
        ' launched.
        If Not strFileName = "" Then
            strFullPath = My.Application.Info.DirectoryPath & "\" & strFileName
        Else
            strFullPath = My.Application.Info.DirectoryPath & "\tellaclp.mdb"
        End If

        stepcnt = 4
        'プリント用のアクセス起動
        If Not ExecProc(strFullPath, ReportName) Then
            AcPrint = False
        End If
        Exit Function
' Error handler: it ignores further errors and shows stepcnt with the message for early failures.
' It then releases whichever of the command, the connection and file number 1 were opened.
Err:
        On Error Resume Next
        If stepcnt < 3 Then
            MsgBox(stepcnt & " :" & Err.Description)
        End If
        AcPrint = False
        If Not cmdDB Is Nothing Then cmdDB.Dispose()
        If Not objOPMDB Is Nothing Then objOPMDB.CloseConnection()
        FileClose(1)
        Exit Function
    End Function

    ''' <summary>
    ''' Opens pApp with its associated program, or through xdg-open under Mono, and blocks until the
    ''' started process exits. Returns True when that completes and False when starting or waiting
    ''' throws.
    ''' </summary>
    Public Function ExecProc(ByVal pApp As String, ByVal pTitle As String) As Boolean
        Dim ret As Boolean = True
        Dim Cprocess As Process
        Cprocess = Nothing
        Try
            ' Process.Start returns Nothing when no new process is started; the resulting error is
            ' caught and ExecProc returns False.
            ' Mono (6.8) opens no document by its file type: it finds xdg-open but never runs it. There the
            ' document goes to xdg-open by name, as Mono means to do.
            If Type.GetType("Mono.Runtime") Is Nothing Then
                Cprocess = Process.Start(pApp)
            Else
                Cprocess = Process.Start("xdg-open", """" & pApp & """")
            End If
            ' WaitForExit blocks the caller, so AcPrint and the label routines continue only after
            ' the opened program has closed.
            Cprocess.WaitForExit()

            Cprocess.Close()
        Catch ex As Exception
            ret = False
        Finally
            ' Cleanup in Finally runs on both paths; any exception from Kill is swallowed.
            If Not Cprocess Is Nothing Then
                Cprocess.Close()
                Try
                    Cprocess.Kill()
                Catch ex As Exception
                End Try
            End If
            Cprocess = Nothing
        End Try

        Return ret
    End Function

#Region "アテナ統合"

    ''' <summary>
    ''' Prints one address label. It copies the RPT\label2000.mdb template over tellaclp_atena.mdb,
    ''' adds one row to atena_sheet and switches the default printer to the terminal's label
    ''' printer. It then runs report atena_sheet_s through AcPrint and restores the default printer.
    ''' Database errors wait in objEx and are rethrown only after the restore. The Short result is
    ''' never assigned, so a normal return yields 0.
    ''' </summary>
    Public Function RS232c_Atena(ByVal PrintData() As String) As Short

        Dim da As OleDbDataAdapter = New OleDbDataAdapter()
        Dim db1 As clsOperateMDB
        Dim dr As DataRow
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim strSQL As String
        Dim intRtn As Integer
        Dim blnRet As Boolean
        Dim strPrinter As String
        Dim strAcFile As String = "tellaclp_atena.mdb"

        'プリントDBファイル：既存のファイル削除、コピー
        PrnDbName = My.Application.Info.DirectoryPath & "\" & strAcFile
        ' Deleting the old working copy makes each print start from a fresh copy of the template.
        If Dir(PrnDbName, FileAttribute.Normal) <> "" Then
            My.Computer.FileSystem.DeleteFile(PrnDbName)
        End If
        ' FileCopy and OpenConnection run outside the Try, so their failures propagate directly to
        ' the caller.
        FileCopy(My.Application.Info.DirectoryPath & "\RPT\label2000.mdb", PrnDbName)

        'プリントDBコネクト
        db1 = New clsOperateMDB
        db1.OpenConnection(PrnDbName)

        Dim objEx As MessageDialogErrorException = Nothing
        Try
            '印刷一覧表データ取得
            dt.Clear()
            strSQL = "SELECT * FROM atena_sheet;"
            Dim cmd_dele As OleDbCommand = New OleDbCommand(strSQL, db1.mConnection)
            da.SelectCommand = cmd_dele
            ' The SELECT loads the table schema and existing rows so that NewRow gets
            ' atena_sheet's columns and the command builder can derive the INSERT.
            da.Fill(ds, "atena_sheet")           'データセットにデータをコピーする
            dt = ds.Tables("atena_sheet")       'DataSet作成
            dr = dt.NewRow

            '項目
            If PrintData.Length.Equals(4) Then
                dr("post") = PrintData(0)
                dr("add1_1") = PrintData(1)
                dr("add1_2") = PrintData(2)
                dr("na1") = PrintData(3)
            ElseIf PrintData.Length.Equals(6) Then
                dr("post") = PrintData(0)
                dr("add1_1") = PrintData(1)
                dr("add1_2") = PrintData(2)
                dr("add2_1") = PrintData(3)
                dr("add2_2") = PrintData(4)
                dr("na1") = PrintData(5)
            End If
            '新規データ追加
            dt.Rows.Add(dr)

            ' OleDbCommandBuilder derives the INSERT from the SelectCommand; Update then writes
            ' only the added row.
            Dim builder As OleDbCommandBuilder = New OleDbCommandBuilder(da)
            intRtn = da.Update(ds, "atena_sheet")
            builder.Dispose()
            cmd_dele.Dispose()
            cmd_dele = Nothing

        Catch ex As MessageDialogErrorException
            objEx = ex
        Catch ex As Exception
            ' Other errors are wrapped in ExceptionDbUpdate, which the assignment requires to be a
            ' MessageDialogErrorException subtype.
            objEx = New ExceptionDbUpdate(ex.Message, ex)
        End Try

        'ラベルサイズの設定ＰＣ名
        strPrinter = String.Empty
        ' The current default printer name is saved before switching, so it can be restored when
        ' the terminal has no PrinterName configured.
        Dim printDoc As PrintDocument = Nothing
        If objEx Is Nothing Then
            Try
                printDoc = New PrintDocument
                strPrinter = printDoc.PrinterSettings.PrinterName 'プリンタ名取得
            Catch ex As Exception

            Finally
                If Not printDoc Is Nothing Then
                    printDoc.Dispose()
                    printDoc = Nothing
                End If
            End Try
        End If

        If objEx Is Nothing Then
            'ラベルサイズの設定
            blnRet = SetDefaultPrinter(AppGlobal.Terminal.LabelPrinterName)
            If blnRet = False Then
                SetDefaultPrinter2(AppGlobal.Terminal.LabelPrinterName)
            End If
            ' Short pause and message pump after the switch, before the report runs.
            Threading.Thread.Sleep(100)
            Windows.Forms.Application.DoEvents()
        End If

        If objEx Is Nothing Then
            ' Both the settings and the launch target tellaclp_atena.mdb, the file just filled.
            Call AcPrint("atena_sheet_s", 0, 1, strAcFile) 'ラベル印刷ＡＰ用（ばら）
        End If

        '■プリントＤＢクローズ
        If Not db1 Is Nothing Then
            db1.CloseConnection()
            db1.Dispose()
            db1 = Nothing
        End If

        'プリンタ選択
        Dim strPrinterName As String = AppGlobal.Terminal.PrinterName
        ' The restore target is the terminal's PrinterName, or the saved default when that is
        ' empty. Nothing is restored when both are empty, e.g. after a database error left
        ' strPrinter empty.
        If strPrinterName.Length < 1 Then
            strPrinterName = strPrinter
        End If
        If strPrinterName.Length > 0 Then
            blnRet = SetDefaultPrinter(strPrinterName)
            If blnRet = False Then
                SetDefaultPrinter2(strPrinterName)
            End If
        End If

        ' Rethrown last, so the default printer is restored even when the data step failed.
        If (Not objEx Is Nothing) Then
            Throw objEx
        End If

    End Function

#End Region

#Region "バーコードラベル印刷"

    ''' <summary>
    ''' Prints barcode labels, one per element of PrintData, with the same flow as RS232c_Atena but
    ''' using tellaclp_send.mdb and table label_sheet. Here the template copy and the connection are
    ''' inside the Try. Their errors become ExceptionDbConnect and skip the data, printer and print
    ''' steps.
    ''' </summary>
    Public Sub RS232c_send(ByVal PrintData As ArrayList)
        Dim Cnt As Integer
        Dim db1 As clsOperateMDB = Nothing
        Dim da As OleDbDataAdapter = New OleDbDataAdapter()
        Dim dr1 As DataRow
        Dim ds1 As New DataSet
        Dim dt1 As New DataTable
        Dim strSQL As String
        Dim intRtn As Integer
        Dim blnRet As Boolean
        Dim strPrinter As String
        Dim strAcFile As String = "tellaclp_send.mdb"

        '各ラベルＤＢコントロールクラス宣言
        Dim objEx As MessageDialogErrorException = Nothing
        Try
            PrnDbName = My.Application.Info.DirectoryPath & "\" & strAcFile
            If Dir(PrnDbName, FileAttribute.Normal) <> "" Then
                My.Computer.FileSystem.DeleteFile(PrnDbName)
            End If
            FileCopy(My.Application.Info.DirectoryPath & "\RPT\label2000.mdb", PrnDbName)
            db1 = New clsOperateMDB
            db1.OpenConnection(PrnDbName)
        Catch ex As MessageDialogErrorException
            objEx = ex
        Catch ex As Exception
            objEx = New ExceptionDbConnect(ex.Message, ex)
        End Try

        If objEx Is Nothing Then
            Try
                dt1.Clear()
                '印刷一覧表データ取得
                strSQL = "SELECT * FROM label_sheet;"
                Dim cmd_dele As OleDbCommand = New OleDbCommand(strSQL, db1.mConnection)
                da.SelectCommand = cmd_dele
                da.Fill(ds1, "label_sheet")           'データセットにデータをコピーする
                dt1 = ds1.Tables("label_sheet")       'DataSet作成
                ' Each element must be a String array of at least seven items, L_key0 to L_key6. A
                ' shorter array raises an error that becomes ExceptionDbUpdate, and no rows are
                ' saved. Example: three elements give rows with SORT 0, 1 and 2, each with SORT2
                ' "0".
                For Cnt = 0 To PrintData.Count - 1
                    Dim str_At() As String
                    str_At = PrintData(Cnt)
                    dr1 = dt1.NewRow
                    dr1("SORT") = Cnt
                    dr1("SORT2") = "0"
                    '項目
                    dr1("L_key0") = str_At(0)
                    dr1("L_key1") = str_At(1)
                    dr1("L_key2") = str_At(2)
                    dr1("L_key3") = str_At(3)
                    dr1("L_key4") = str_At(4)
                    dr1("L_key5") = str_At(5)
                    dr1("L_key6") = str_At(6)
                    '新規データ追加
                    dt1.Rows.Add(dr1)
                Next
                Dim builder As OleDbCommandBuilder = New OleDbCommandBuilder(da)
                intRtn = da.Update(ds1, "label_sheet")
                builder.Dispose()
                cmd_dele.Dispose()
                cmd_dele = Nothing
            Catch ex As MessageDialogErrorException
                objEx = ex
            Catch ex As Exception
                objEx = New ExceptionDbUpdate(ex.Message, ex)
            End Try
        End If

        'ラベルサイズの設定ＰＣ名
        strPrinter = String.Empty
        Dim printDoc As PrintDocument = Nothing
        If objEx Is Nothing Then
            Try
                printDoc = New PrintDocument
                strPrinter = printDoc.PrinterSettings.PrinterName 'プリンタ名取得
            Catch ex As Exception

            Finally
                If Not printDoc Is Nothing Then
                    printDoc.Dispose()
                    printDoc = Nothing
                End If
            End Try
        End If

        If objEx Is Nothing Then
            'ラベルサイズの設定
            blnRet = SetDefaultPrinter(AppGlobal.Terminal.LabelPrinterName)
            If blnRet = False Then
                SetDefaultPrinter2(AppGlobal.Terminal.LabelPrinterName)
            End If

            Threading.Thread.Sleep(100)
            Windows.Forms.Application.DoEvents()
        End If

        If objEx Is Nothing Then
            ' A blank BarLabelRptName selects rpt_label70; the AcPrint result is ignored in both
            ' cases.
            If AppGlobal.System.BarLabelRptName.Trim = "" Then
                If AcPrint("rpt_label70", 0, 1, strAcFile) = False Then
                End If
            Else
                Call AcPrint(AppGlobal.System.BarLabelRptName.Trim, 0, 1, strAcFile) 'ラベル印刷ＡＰ用（ばら）
            End If
        End If

        '■プリントＤＢクローズ
        If Not db1 Is Nothing Then
            db1.CloseConnection()
            db1.Dispose()
            db1 = Nothing
        End If

        'プリンタ選択
        Dim strPrinterName As String = AppGlobal.Terminal.PrinterName
        If strPrinterName.Length < 1 Then
            strPrinterName = strPrinter
        End If
        If strPrinterName.Length > 0 Then
            blnRet = SetDefaultPrinter(strPrinterName)
            If blnRet = False Then
                SetDefaultPrinter2(strPrinterName)
            End If
        End If

        If (Not objEx Is Nothing) Then
            Throw objEx
        End If
    End Sub
#End Region

    'パッケージのバージョン 時間 時間帯の文字を作成
    Public Function Time_conv(ByRef wdstr As String, ByRef cnv As String) As String
        ' Converts a time with a two-digit hour and minutes (HHMM or HH:MM) into Japanese text
        ' according to the code in cnv. W2 gives the hour only and W4 hour and minutes in
        ' full-width digits. W4h uses half-width digits with minutes padded to two. W4c uses
        ' full-width digits and drops zero minutes. Any other code returns the trimmed input.
        ' Hours of 12 and above become 午後 with 12 subtracted. wdstr is ByRef, so the caller's
        ' variable is trimmed too.
        Dim strRtn As String
        Dim Ptr As Short
        On Error GoTo Err
        wdstr = Trim(wdstr)
        ' Empty or blank input returns an empty string.
        If wdstr = "" Then
            Time_conv = ""
            Return Time_conv
        End If
        Select Case cnv
            Case "W2"   '時
                ' Example: "0930" with W2 gives 午前９時 from the hour 09.
                If CShort(Left(wdstr, 2)) < 12 Then
                    strRtn = "午前" & StrConv(CStr(CShort(Left(wdstr, 2))), VbStrConv.Wide) & "時"
                Else
                    strRtn = "午後" & StrConv(CStr(CShort(Left(wdstr, 2)) - 12), VbStrConv.Wide) & "時"
                End If
            Case "W4"    '時分
                ' Minutes start at character 3 for HHMM; a colon at position 3 moves the start to
                ' character 4. Example: W4 with "0930" gives 午前９時 from hour 9, then Mid from 3 is
                ' "30", giving 午前９時３０分.
                Ptr = 3
                If CShort(Left(wdstr, 2)) < 12 Then
                    strRtn = "午前" & StrConv(CStr(CShort(Left(wdstr, 2))), VbStrConv.Wide) & "時"
                    If Mid(wdstr, 3, 1) = ":" Then Ptr = 4
                    strRtn = strRtn & StrConv(CStr(CShort(Mid(wdstr, Ptr))), VbStrConv.Wide) & "分"
                Else
                    strRtn = "午後" & StrConv(CStr(CShort(Left(wdstr, 2)) - 12), VbStrConv.Wide) & "時"
                    If Mid(wdstr, 3, 1) = ":" Then Ptr = 4
                    strRtn = strRtn & StrConv(CStr(CShort(Mid(wdstr, Ptr))), VbStrConv.Wide) & "分"
                End If
            Case "W4h"    '半角時分
                Ptr = 3
                If CShort(Left(wdstr, 2)) < 12 Then
                    strRtn = "午前" & CStr(CShort(Left(wdstr, 2))) & "時"
                    If Mid(wdstr, 3, 1) = ":" Then Ptr = 4
                    ' Example: W4h with "14:05" gives 午後2時; the colon moves Ptr to 4, and "05"
                    ' formatted with "00" stays 05, giving 午後2時05分.
                    strRtn = strRtn & VB6.Format(Mid(wdstr, Ptr), "00") & "分"
                Else
                    strRtn = "午後" & CStr(CShort(Left(wdstr, 2)) - 12) & "時"
                    If Mid(wdstr, 3, 1) = ":" Then Ptr = 4
                    strRtn = strRtn & VB6.Format(Mid(wdstr, Ptr), "00") & "分"
                End If
            Case "W4c"    '半角時分　0なし
                Ptr = 3
                If CShort(Left(wdstr, 2)) < 12 Then
                    strRtn = "午前" & StrConv(CStr(CShort(Left(wdstr, 2))), VbStrConv.Wide) & "時"
                    If Mid(wdstr, 3, 1) = ":" Then Ptr = 4
                    ' Example: W4c with "12:00" gives 午後０時, with the zero minutes omitted.
                    If CShort(Mid(wdstr, Ptr)) <> 0 Then
                        strRtn = strRtn & StrConv(CStr(CShort(Mid(wdstr, Ptr))), VbStrConv.Wide) & "分"
                    End If
                Else
                    strRtn = "午後" & StrConv(CStr(CShort(Left(wdstr, 2)) - 12), VbStrConv.Wide) & "時"
                    If Mid(wdstr, 3, 1) = ":" Then Ptr = 4
                    If CShort(Mid(wdstr, Ptr)) <> 0 Then
                        strRtn = strRtn & StrConv(CStr(CShort(Mid(wdstr, Ptr))), VbStrConv.Wide) & "分"
                    End If
                End If
            Case Else
                strRtn = wdstr
        End Select
        Time_conv = strRtn
        Exit Function
' Any conversion error, such as a non-numeric hour or minutes, returns an empty string.
Err:
        Time_conv = ""
    End Function

    ''' <summary>
    ''' Opens pFile in a new Excel instance and either shows it in print preview or prints it to the
    ''' default printer. It then saves and closes the workbook, releases every COM reference and
    ''' quits Excel. On error it closes without saving, does the same cleanup and shows a message
    ''' that differs for preview and print.
    ''' </summary>
    Public Sub ExcelPrint(ByVal PrevMode As Boolean, ByVal pFile As String)
        On Error GoTo Err_ExcelPrint
        Dim Excel As New Excel.Application
        Dim Books As Excel.Workbooks
        Dim Book As Excel.Workbook

        'エクセル立ち上げ
        Books = Excel.Workbooks
        Book = Books.Open(pFile)
        '<add start> 2011/08/02 ページ設定で違うシート選択されることへのとりあえず対策
        Dim ws As Excel.Worksheet
        Dim sheets As Excel.Sheets
        sheets = Book.Worksheets
        ' ws and sheets are kept so they can be released with the other COM references.
        ws = sheets(1)
        '<add end> 2011/08/02

        If PrevMode = True Then
            ' On OS major version 6 or later the window is minimized and then maximized before
            ' being made visible.
            If System.Environment.OSVersion.Version.Major >= 6 Then
                'Vista & Win7
                Excel.WindowState = Global.Excel.XlWindowState.xlMinimized
                Excel.WindowState = Global.Excel.XlWindowState.xlMaximized
            End If
            Excel.Visible = True

            ' Positional PrintOut arguments: Copies 1, Preview True, Collate True.
            Book.PrintOut(, , 1, True, , , True)
        Else
            Book.PrintOut(, , , , , , , )
        End If
        ' Close(True) saves any changes back to pFile.
        Book.Close(True)

        ' References are released from inner to outer objects, and the Application last, after
        ' Quit.
        MRComObject(ws)
        MRComObject(sheets)
        MRComObject(Book)
        MRComObject(Books)
        Excel.Quit()
        MRComObject(Excel)

        On Error GoTo 0
        Exit Sub
Err_ExcelPrint:
        ' On the error path the workbook is closed without saving and all COM objects are released.
        On Error Resume Next
        If Not Book Is Nothing Then Book.Close(False)
        MRComObject(ws)
        MRComObject(sheets)
        MRComObject(Book)
        MRComObject(Books)
        Excel.Quit()
        MRComObject(Excel)

        If PrevMode = True Then
            MsgBox("プレビュー時にエラーが発生しました", MsgBoxStyle.OkOnly, "印刷")
        Else
            MsgBox("印刷時にエラーが発生しました", MsgBoxStyle.OkOnly, "印刷")
        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Calls ReleaseComObject until the reference count reaches 0, so one call drops every runtime
    ''' reference this process holds to the object. Nothing and non-COM objects are skipped, and
    ''' exceptions are swallowed. Setting objCom to Nothing clears only the ByVal parameter, not the
    ''' caller's variable.
    ''' </summary>
    Private Sub MRComObject(ByVal objCom As Object)
        '開始 2010/03/05 Com開放のバグ修正
        Try
            If Not objCom Is Nothing AndAlso _
               System.Runtime.InteropServices.Marshal.IsComObject(objCom) = True Then
                Dim iCnt As Integer
                Do
                    iCnt = System.Runtime.InteropServices.Marshal.ReleaseComObject(objCom)
                Loop While (0 < iCnt)
            End If
        Catch
        Finally
            objCom = Nothing
        End Try
        '終了 2010/03/05 Com開放のバグ修正
    End Sub

End Module
