' Stand-in for ExcelCreator (a commercial component that fills Excel templates without Excel, used as
' ExcelCreator.XlsCreator), which is not available here. Only the members the program calls are
' given; the work is handed on to NPOI. A template marks the cells to fill with variable names,
' cell texts that begin with "**" (for example "**簿冊"); positions are 0-based (Width = column,
' Height = row).
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Global.ExcelCreator

    ''' <summary>
    ''' Excel ブックの作成・編集（XlsCreator の代わり）
    ''' </summary>
    Public Class XlsCreator
        Implements IDisposable

        ''' <summary>
        ''' 変数名のセルの文字列の始まり
        ''' </summary>
        Private Const VAR_NAME_MARK As String = "**"

        Private mFileName As String = String.Empty
        Private mBook As IWorkbook = Nothing
        Private mSheetNo As Integer = 0
        ''' <summary>
        ''' シートごとの変数名の位置（開いたときのテンプレートの位置。行の挿入に合わせて動かす）
        ''' </summary>
        Private ReadOnly mVarNames As New Dictionary(Of ISheet, Dictionary(Of String, Size))

        ''' <summary>
        ''' ブックのファイルを開きます。
        ''' </summary>
        ''' <param name="FileName">ブックのファイル</param>
        ''' <param name="Password">読み取りパスワード（無ければ空）</param>
        Public Sub OpenBook(ByVal FileName As String, ByVal Password As String)
            If mBook IsNot Nothing Then
                CloseBook(False)
            End If
            Using stream As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                If String.IsNullOrEmpty(Password) Then
                    mBook = WorkbookFactory.Create(stream)
                Else
                    mBook = WorkbookFactory.Create(stream, Password, False)
                End If
            End Using
            mFileName = FileName
            mSheetNo = 0
            For i As Integer = 0 To mBook.NumberOfSheets - 1
                mVarNames(mBook.GetSheetAt(i)) = FindVarNames(mBook.GetSheetAt(i))
            Next
        End Sub

        ''' <summary>
        ''' シートの中の変数名のセルを探します（同じ名前は最初のセル）。
        ''' </summary>
        Private Shared Function FindVarNames(ByVal sheet As ISheet) As Dictionary(Of String, Size)
            Dim names As New Dictionary(Of String, Size)
            For Each row As IRow In sheet
                For Each cell As ICell In row.Cells
                    If cell.CellType = CellType.String Then
                        Dim text As String = cell.StringCellValue.Trim()
                        If text.StartsWith(VAR_NAME_MARK) AndAlso Not names.ContainsKey(text) Then
                            names.Add(text, New Size(cell.ColumnIndex, cell.RowIndex))
                        End If
                    End If
                Next
            Next
            Return names
        End Function

        ''' <summary>
        ''' 変数名のセルの位置を取得します。
        ''' </summary>
        ''' <param name="VarName">変数名（"**" から始まる）</param>
        ''' <param name="SheetNo">シート番号（0 から）</param>
        ''' <returns>Width が列、Height が行（0 から）。見つからなければどちらも -1</returns>
        Public Function GetVarNamePos(ByVal VarName As String, ByVal SheetNo As Integer) As Size
            Dim pos As Size
            If mVarNames(mBook.GetSheetAt(SheetNo)).TryGetValue(VarName, pos) Then
                Return pos
            End If
            Return New Size(-1, -1)
        End Function

        ''' <summary>
        ''' シートを写して、指定の位置に指定の名前で加えます。
        ''' </summary>
        ''' <param name="SourceSheetNo">写すシートの番号（0 から）</param>
        ''' <param name="DestSheetNo">加えたシートの番号（0 から）</param>
        ''' <param name="SheetName">加えたシートの名前</param>
        Public Sub CopySheet(ByVal SourceSheetNo As Integer, ByVal DestSheetNo As Integer, ByVal SheetName As String)
            Dim source As ISheet = mBook.GetSheetAt(SourceSheetNo)
            Dim copy As ISheet = mBook.CloneSheet(SourceSheetNo)
            mBook.SetSheetName(mBook.GetSheetIndex(copy), SheetName)
            mBook.SetSheetOrder(SheetName, DestSheetNo)
            mVarNames(copy) = New Dictionary(Of String, Size)(mVarNames(source))
        End Sub

        ''' <summary>
        ''' 操作するシートの番号（0 から）
        ''' </summary>
        Public Property SheetNo() As Integer
            Get
                Return mSheetNo
            End Get
            Set(ByVal value As Integer)
                mSheetNo = value
            End Set
        End Property

        ''' <summary>
        ''' 操作するシートの名前
        ''' </summary>
        Public Property SheetName() As String
            Get
                Return mBook.GetSheetName(mSheetNo)
            End Get
            Set(ByVal value As String)
                mBook.SetSheetName(mSheetNo, value)
            End Set
        End Property

        ''' <summary>
        ''' 操作するシート
        ''' </summary>
        Private ReadOnly Property Sheet() As ISheet
            Get
                Return mBook.GetSheetAt(mSheetNo)
            End Get
        End Property

        ''' <summary>
        ''' 指定の行の位置に空の行を挿入します（その行から下は Count 行ずつ下がる）。
        ''' </summary>
        ''' <param name="Row">挿入する位置の行（0 から）</param>
        ''' <param name="Count">挿入する行数</param>
        Public Sub RowInsert(ByVal Row As Integer, ByVal Count As Integer)
            Dim target As ISheet = Sheet
            If Row <= target.LastRowNum Then
                target.ShiftRows(Row, target.LastRowNum, Count, True, False)
            End If
            Dim names As Dictionary(Of String, Size) = mVarNames(target)
            For Each name As String In New List(Of String)(names.Keys)
                If names(name).Height >= Row Then
                    names(name) = New Size(names(name).Width, names(name).Height + Count)
                End If
            Next
        End Sub

        ''' <summary>
        ''' 行を写します（行の高さ、セルの書式と値、行の中の結合セル）。
        ''' </summary>
        ''' <param name="SourceRow">写す行（0 から）</param>
        ''' <param name="DestRow">写し先の行（0 から）</param>
        Public Sub RowCopy(ByVal SourceRow As Integer, ByVal DestRow As Integer)
            Dim target As ISheet = Sheet
            Dim source As IRow = target.GetRow(SourceRow)
            If source Is Nothing Then
                Exit Sub
            End If
            Dim dest As IRow = target.GetRow(DestRow)
            If dest Is Nothing Then
                dest = target.CreateRow(DestRow)
            End If
            dest.Height = source.Height
            If source.RowStyle IsNot Nothing Then
                dest.RowStyle = source.RowStyle
            End If
            For Each cell As ICell In source.Cells
                Dim copy As ICell = dest.GetCell(cell.ColumnIndex)
                If copy Is Nothing Then
                    copy = dest.CreateCell(cell.ColumnIndex)
                End If
                copy.CellStyle = cell.CellStyle
                Select Case cell.CellType
                    Case CellType.String
                        copy.SetCellValue(cell.StringCellValue)
                    Case CellType.Numeric
                        copy.SetCellValue(cell.NumericCellValue)
                    Case CellType.Boolean
                        copy.SetCellValue(cell.BooleanCellValue)
                    Case CellType.Formula
                        copy.SetCellFormula(cell.CellFormula)
                    Case Else
                        copy.SetBlank()
                End Select
            Next
            For i As Integer = target.NumMergedRegions - 1 To 0 Step -1
                Dim region As CellRangeAddress = target.GetMergedRegion(i)
                If region.FirstRow = SourceRow AndAlso region.LastRow = SourceRow Then
                    target.AddMergedRegion(New CellRangeAddress(DestRow, DestRow, region.FirstColumn, region.LastColumn))
                End If
            Next
        End Sub

        ''' <summary>
        ''' 操作するシートのセルを位置で指定します。
        ''' </summary>
        ''' <param name="Column">列（0 から）</param>
        ''' <param name="Row">行（0 から）</param>
        Public ReadOnly Property Pos(ByVal Column As Integer, ByVal Row As Integer) As XlsRange
            Get
                Return New XlsRange(Sheet, Column, Row, Column, Row)
            End Get
        End Property

        ''' <summary>
        ''' 操作するシートのセルの範囲を左上と右下の位置で指定します（0 から）。
        ''' </summary>
        Public ReadOnly Property Pos(ByVal Column1 As Integer, ByVal Row1 As Integer, ByVal Column2 As Integer, ByVal Row2 As Integer) As XlsRange
            Get
                Return New XlsRange(Sheet, Column1, Row1, Column2, Row2)
            End Get
        End Property

        ''' <summary>
        ''' 操作するシートのセルを変数名で指定します。
        ''' </summary>
        Public ReadOnly Property Cell(ByVal VarName As String) As XlsRange
            Get
                Dim pos As Size
                If Not mVarNames(Sheet).TryGetValue(VarName, pos) Then
                    Throw New ArgumentException("シート「" & SheetName & "」に変数名 " & VarName & " がありません。")
                End If
                Return New XlsRange(Sheet, pos.Width, pos.Height, pos.Width, pos.Height)
            End Get
        End Property

        ''' <summary>
        ''' ブックを閉じます。
        ''' </summary>
        ''' <param name="Save">True なら開いたファイルへ保存する（値を入れなかった変数名のセルは空にする）</param>
        Public Sub CloseBook(ByVal Save As Boolean)
            If mBook Is Nothing Then
                Exit Sub
            End If
            Try
                If Save Then
                    For Each names As KeyValuePair(Of ISheet, Dictionary(Of String, Size)) In mVarNames
                        For Each name As KeyValuePair(Of String, Size) In names.Value
                            Dim row As IRow = names.Key.GetRow(name.Value.Height)
                            Dim cell As ICell = If(row Is Nothing, Nothing, row.GetCell(name.Value.Width))
                            If cell IsNot Nothing AndAlso cell.CellType = CellType.String AndAlso cell.StringCellValue.Trim() = name.Key Then
                                cell.SetBlank()
                            End If
                        Next
                    Next
                    Using stream As New FileStream(mFileName, FileMode.Create, FileAccess.Write)
                        mBook.Write(stream)
                    End Using
                End If
            Finally
                mBook.Close()
                mBook = Nothing
                mVarNames.Clear()
            End Try
        End Sub

        ''' <summary>
        ''' 開いているブックを保存せずに閉じます。
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            CloseBook(False)
        End Sub

    End Class

    ''' <summary>
    ''' シートのセルの範囲
    ''' </summary>
    Public Class XlsRange

        Private ReadOnly mSheet As ISheet
        Private ReadOnly mColumn1 As Integer
        Private ReadOnly mRow1 As Integer
        Private ReadOnly mColumn2 As Integer
        Private ReadOnly mRow2 As Integer

        Friend Sub New(ByVal sheet As ISheet, ByVal column1 As Integer, ByVal row1 As Integer, ByVal column2 As Integer, ByVal row2 As Integer)
            mSheet = sheet
            mColumn1 = column1
            mRow1 = row1
            mColumn2 = column2
            mRow2 = row2
        End Sub

        ''' <summary>
        ''' 行を取得します（無ければ作ります）。
        ''' </summary>
        Private Function GetRow(ByVal index As Integer) As IRow
            Dim row As IRow = mSheet.GetRow(index)
            If row Is Nothing Then
                row = mSheet.CreateRow(index)
            End If
            Return row
        End Function

        ''' <summary>
        ''' セルの文字列（設定は範囲のすべてのセルへ、取得は左上のセルから）
        ''' </summary>
        Public Property Str() As String
            Get
                Dim cell As ICell = GetRow(mRow1).GetCell(mColumn1)
                If cell Is Nothing Then
                    Return String.Empty
                End If
                Return New DataFormatter().FormatCellValue(cell)
            End Get
            Set(ByVal value As String)
                For r As Integer = mRow1 To mRow2
                    Dim row As IRow = GetRow(r)
                    For c As Integer = mColumn1 To mColumn2
                        Dim cell As ICell = row.GetCell(c)
                        If cell Is Nothing Then
                            cell = row.CreateCell(c)
                        End If
                        cell.SetCellValue(value)
                    Next
                Next
            End Set
        End Property

        ''' <summary>
        ''' 範囲の上で改ページするかどうか
        ''' </summary>
        Public Property Break() As Boolean
            Get
                Return mRow1 > 0 AndAlso mSheet.IsRowBroken(mRow1 - 1)
            End Get
            Set(ByVal value As Boolean)
                If mRow1 < 1 Then
                    Exit Property
                End If
                If value Then
                    mSheet.SetRowBreak(mRow1 - 1)
                Else
                    mSheet.RemoveRowBreak(mRow1 - 1)
                End If
            End Set
        End Property

        ''' <summary>
        ''' 範囲の行の高さ（ポイント）
        ''' </summary>
        Public Property RowHeight() As Double
            Get
                Return GetRow(mRow1).HeightInPoints
            End Get
            Set(ByVal value As Double)
                For r As Integer = mRow1 To mRow2
                    GetRow(r).HeightInPoints = CSng(value)
                Next
            End Set
        End Property

    End Class

End Namespace
