' Stand-in for Microsoft Excel automation (the Excel type library used early-bound as
' New Excel.Application), which is not available here. Only the members the program calls are given.
' Workbooks are read and written through NPOI; showing Excel (Visible = True) or printing
' (Workbook.PrintOut) saves the workbook as a file in the output folder, since there is no screen
' of Excel or printer to send it to.
Imports System.IO
Imports NPOI.SS.UserModel

Namespace Global.Excel

    ''' <summary>
    ''' ウィンドウの状態
    ''' </summary>
    Public Enum XlWindowState
        xlMaximized = -4137
        xlMinimized = -4140
        xlNormal = -4143
    End Enum

    ''' <summary>
    ''' Excel アプリケーション（Excel.Application の代わり）
    ''' </summary>
    Public Class Application

        ''' <summary>
        ''' 表示・印刷したブックを保存するフォルダ（既定は実行ファイルのフォルダの Output）
        ''' </summary>
        Public Shared Property OutputDirectory As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output")

        Private ReadOnly mWorkbooks As Workbooks
        Private ReadOnly mActiveWindow As New Window()
        Private mVisible As Boolean = False

        Public Sub New()
            mWorkbooks = New Workbooks(Me)
        End Sub

        ''' <summary>
        ''' 開いているブックの一覧
        ''' </summary>
        Public ReadOnly Property Workbooks() As Workbooks
            Get
                Return mWorkbooks
            End Get
        End Property

        ''' <summary>
        ''' 最後に開いたブック（開いているブックが無ければ Nothing）
        ''' </summary>
        Public ReadOnly Property ActiveWorkbook() As Workbook
            Get
                Return mWorkbooks.Last
            End Get
        End Property

        ''' <summary>
        ''' ブックのウィンドウ
        ''' </summary>
        Public ReadOnly Property ActiveWindow() As Window
            Get
                Return mActiveWindow
            End Get
        End Property

        ''' <summary>
        ''' アプリケーション自身
        ''' </summary>
        Public ReadOnly Property Application() As Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' 確認メッセージを出すかどうか（確認する画面が無いので値を持つだけ）
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True

        ''' <summary>
        ''' アプリケーションのウィンドウの状態
        ''' </summary>
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal

        ''' <summary>
        ''' Excel を表示するかどうか。表示に切り替えると、開いているブックを出力フォルダへ保存します。
        ''' </summary>
        Public Property Visible() As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Not mVisible Then
                    For Each book As Workbook In mWorkbooks.ToArray()
                        SaveOutput(book, "show")
                    Next
                End If
                mVisible = value
            End Set
        End Property

        ''' <summary>
        ''' 作業中のシートのセル（行・列は 1 から）
        ''' </summary>
        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                Return New Range(ActiveWorkbook.ActiveSheet, row - 1, column - 1)
            End Get
        End Property

        ''' <summary>
        ''' 開いているブックを保存せずに閉じて終了します。
        ''' </summary>
        Public Sub Quit()
            For Each book As Workbook In mWorkbooks.ToArray()
                ' Closing every book with Close(False) throws away unsaved changes without asking,
                ' and DisplayAlerts has no effect here; Excel's Quit asks whether to save changed
                ' books while DisplayAlerts is True.
                book.Close(False)
            Next
        End Sub

        ''' <summary>
        ''' ブックを出力フォルダへ「元の名前_動作_日時」の名前で保存します。
        ''' </summary>
        Friend Sub SaveOutput(ByVal book As Workbook, ByVal action As String)
            Directory.CreateDirectory(OutputDirectory)
            Dim name As String = Path.GetFileNameWithoutExtension(book.FullName) & "_" & action & "_" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & Path.GetExtension(book.FullName)
            book.SaveAs(Path.Combine(OutputDirectory, name))
        End Sub

    End Class

    ''' <summary>
    ''' ブックのウィンドウ（Excel.Window の代わり）
    ''' </summary>
    Public Class Window

        ''' <summary>
        ''' ウィンドウの状態
        ''' </summary>
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal

    End Class

    ''' <summary>
    ''' 開いているブックの一覧（Excel.Workbooks の代わり）
    ''' </summary>
    Public Class Workbooks

        Private ReadOnly mApplication As Application
        Private ReadOnly mBooks As New List(Of Workbook)

        Friend Sub New(ByVal app As Application)
            mApplication = app
        End Sub

        ''' <summary>
        ''' ブックのファイルを開きます。
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Dim book As New Workbook(mApplication, Filename)
            mBooks.Add(book)
            Return book
        End Function

        Friend ReadOnly Property Last() As Workbook
            Get
                If mBooks.Count = 0 Then
                    Return Nothing
                End If
                Return mBooks(mBooks.Count - 1)
            End Get
        End Property

        Friend Function ToArray() As Workbook()
            Return mBooks.ToArray()
        End Function

        Friend Sub Remove(ByVal book As Workbook)
            mBooks.Remove(book)
        End Sub

    End Class

    ''' <summary>
    ''' ブック（Excel.Workbook の代わり）
    ''' </summary>
    Public Class Workbook

        Private ReadOnly mApplication As Application
        Private ReadOnly mFullName As String
        Friend ReadOnly Book As IWorkbook

        Friend Sub New(ByVal app As Application, ByVal fileName As String)
            mApplication = app
            mFullName = Path.GetFullPath(fileName)
            Using stream As New FileStream(mFullName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Book = WorkbookFactory.Create(stream)
            End Using
        End Sub

        ''' <summary>
        ''' ブックのファイルのフルパス
        ''' </summary>
        Friend ReadOnly Property FullName() As String
            Get
                Return mFullName
            End Get
        End Property

        ''' <summary>
        ''' ブックのシートの一覧
        ''' </summary>
        Public ReadOnly Property Worksheets() As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        ''' <summary>
        ''' 作業中のシート
        ''' </summary>
        Friend ReadOnly Property ActiveSheet() As ISheet
            Get
                Return Book.GetSheetAt(Book.ActiveSheetIndex)
            End Get
        End Property

        ''' <summary>
        ''' ブックを印刷します。印刷先が無いので、出力フォルダへ保存します（Preview が True ならプレビューとして）。
        ''' </summary>
        Public Sub PrintOut(Optional ByVal From As Object = Nothing, Optional ByVal [To] As Object = Nothing, Optional ByVal Copies As Object = Nothing, Optional ByVal Preview As Object = Nothing, Optional ByVal ActivePrinter As Object = Nothing, Optional ByVal PrintToFile As Object = Nothing, Optional ByVal Collate As Object = Nothing, Optional ByVal PrToFileName As Object = Nothing)
            Dim action As String = "print"
            ' Only Preview and Copies are read here; From, To, ActivePrinter, PrintToFile, Collate
            ' and PrToFileName are ignored, where Excel uses them to pick pages, printer and
            ' output file. Copies only adds its number to the name of one saved file, so Copies =
            ' 3 gives one file named with "print3".
            If Preview IsNot Nothing AndAlso CBool(Preview) Then
                action = "preview"
            End If
            If Copies IsNot Nothing Then
                action &= CInt(Copies).ToString()
            End If
            mApplication.SaveOutput(Me, action)
        End Sub

        ''' <summary>
        ''' ブックを閉じます。SaveChanges が True なら元のファイルへ保存してから閉じます。
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            ' A missing SaveChanges counts as False here, so changes are dropped silently; Excel
            ' asks the user whether to save a changed book when SaveChanges is omitted and
            ' DisplayAlerts is True.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                SaveAs(mFullName)
            End If
            Book.Close()
            mApplication.Workbooks.Remove(Me)
        End Sub

        ''' <summary>
        ''' ブックを指定されたファイルへ書き出します。
        ''' </summary>
        Friend Sub SaveAs(ByVal fileName As String)
            Using stream As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                Book.Write(stream)
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' ブックのシートの一覧（Excel.Sheets の代わり）
    ''' </summary>
    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly mWorkbook As Workbook

        Friend Sub New(ByVal book As Workbook)
            mWorkbook = book
        End Sub

        ''' <summary>
        ''' シートを番号（1 から）または名前で取得します。
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Dim sheet As ISheet
                If TypeOf Index Is String Then
                    ' NPOI's GetSheet gives Nothing for a name not in the book, so this stub
                    ' returns a Worksheet around Nothing that fails only when it is used; Excel
                    ' raises an error at once for an unknown sheet name.
                    sheet = mWorkbook.Book.GetSheet(CStr(Index))
                Else
                    sheet = mWorkbook.Book.GetSheetAt(CInt(Index) - 1)
                End If
                Return New Worksheet(mWorkbook, sheet)
            End Get
        End Property

        ''' <summary>
        ''' 今あるシートを順に返します（途中でシートを削除しても続けられるよう、始めに一覧を写します）。
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of Worksheet)
            For i As Integer = 0 To mWorkbook.Book.NumberOfSheets - 1
                list.Add(New Worksheet(mWorkbook, mWorkbook.Book.GetSheetAt(i)))
            Next
            Return list.GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' シート（Excel.Worksheet の代わり）
    ''' </summary>
    Public Class Worksheet

        Private ReadOnly mWorkbook As Workbook
        Private ReadOnly mSheet As ISheet

        Friend Sub New(ByVal book As Workbook, ByVal sheet As ISheet)
            mWorkbook = book
            mSheet = sheet
        End Sub

        ''' <summary>
        ''' シート名
        ''' </summary>
        Public Property Name() As String
            Get
                Return mSheet.SheetName
            End Get
            Set(ByVal value As String)
                mWorkbook.Book.SetSheetName(mWorkbook.Book.GetSheetIndex(mSheet), value)
            End Set
        End Property

        ''' <summary>
        ''' シートを削除します。ブックに残る最後のシートは削除できません。
        ''' </summary>
        Public Sub Delete()
            Dim book As IWorkbook = mWorkbook.Book
            ' This stub deletes at once whatever DisplayAlerts holds; Excel asks for confirmation
            ' first when DisplayAlerts is True.
            If book.NumberOfSheets <= 1 Then
                Throw New InvalidOperationException("ブックには少なくとも 1 枚のシートが必要です。")
            End If
            Dim index As Integer = book.GetSheetIndex(mSheet)
            Dim active As Integer = book.ActiveSheetIndex
            book.RemoveSheetAt(index)
            ' 作業中のシートが消えたときは、その次のシート（最後なら前のシート）を作業中にする
            If active > index Then
                active -= 1
            End If
            active = Math.Min(active, book.NumberOfSheets - 1)
            book.SetActiveSheet(active)
            book.SetSelectedTab(active)
        End Sub

    End Class

    ''' <summary>
    ''' セル（Excel.Range の代わり。１つのセルだけを表します）
    ''' </summary>
    Public Class Range

        Private ReadOnly mSheet As ISheet
        Private ReadOnly mRow As Integer
        Private ReadOnly mColumn As Integer

        ''' <param name="rowIndex">行（0 から）</param>
        ''' <param name="columnIndex">列（0 から）</param>
        Friend Sub New(ByVal sheet As ISheet, ByVal rowIndex As Integer, ByVal columnIndex As Integer)
            mSheet = sheet
            mRow = rowIndex
            mColumn = columnIndex
        End Sub

        ''' <summary>
        ''' セルの値（空のセルは Nothing、数値は Double、文字列は String）
        ''' </summary>
        Public Property Value() As Object
            Get
                Dim row As IRow = mSheet.GetRow(mRow)
                If row Is Nothing Then
                    Return Nothing
                End If
                Dim cell As ICell = row.GetCell(mColumn)
                If cell Is Nothing Then
                    Return Nothing
                End If
                Dim kind As CellType = cell.CellType
                If kind = CellType.Formula Then
                    kind = cell.CachedFormulaResultType
                End If
                Select Case kind
                    ' A cell formatted as a date holds a number, so this stub returns a Double for
                    ' it, where Excel returns a Date. An error cell falls to Case Else and gives
                    ' Nothing here, where Excel returns an error value.
                    Case CellType.Numeric
                        Return cell.NumericCellValue
                    Case CellType.String
                        Return cell.StringCellValue
                    Case CellType.Boolean
                        Return cell.BooleanCellValue
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(ByVal value As Object)
                Dim row As IRow = mSheet.GetRow(mRow)
                If row Is Nothing Then
                    row = mSheet.CreateRow(mRow)
                End If
                Dim cell As ICell = row.GetCell(mColumn)
                If cell Is Nothing Then
                    cell = row.CreateCell(mColumn)
                End If
                If value Is Nothing OrElse IsDBNull(value) Then
                    cell.SetBlank()
                ElseIf TypeOf value Is Boolean Then
                    cell.SetCellValue(CBool(value))
                ElseIf TypeOf value Is String OrElse TypeOf value Is Char Then
                    ' Text is always stored as a string cell here, so "123" stays text; Excel
                    ' turns such a string into the number 123.
                    cell.SetCellValue(CStr(value))
                ElseIf TypeOf value Is Date Then
                    ' NPOI stores the date as a serial number without giving the cell a date
                    ' format, so it can show as a plain number; Excel formats the cell as a date
                    ' when a Date is assigned.
                    cell.SetCellValue(CDate(value))
                Else
                    cell.SetCellValue(CDbl(value))
                End If
            End Set
        End Property

    End Class

End Namespace
