' Stand-in for Microsoft.Office.Interop.Excel (Excel through COM), with the members
' clsDataManager.DatasetToExcel calls. There is no Excel here: cells are kept in memory,
' SaveAs writes a real .xls (BIFF8) through NPOI, Open reads one back, and Visible hands
' the opened file to the program the system has for it.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlExcel8 = 56
    End Enum

    Public Class Range
        Private ReadOnly sheet As Worksheet

        Friend Sub New(ByVal owner As Worksheet)
            sheet = owner
        End Sub

        ''' <summary>
        ''' Unlike Excel, whose Cells(row, column) gives a Range, this gives the stored value
        ''' itself, or Nothing for a cell never set.
        ''' </summary>
        Default Public Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Dim v As Object = Nothing
                sheet.Cells.TryGetValue(Tuple.Create(CInt(RowIndex), CInt(ColumnIndex)), v)
                Return v
            End Get
            Set(ByVal value As Object)
                sheet.Cells(Tuple.Create(CInt(RowIndex), CInt(ColumnIndex))) = value
            End Set
        End Property

        ''' <summary>
        ''' Excel fits the columns at once. Here only a flag is set, and SaveAs sizes columns 1 up
        ''' to the rightmost filled one when it writes the file.
        ''' </summary>
        Public Function AutoFit() As Object
            sheet.AutoFitColumns = True
            Return Nothing
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Friend AutoFitColumns As Boolean

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me)
            End Get
        End Property

        Friend ReadOnly Property Range As Range
            Get
                Return New Range(Me)
            End Get
        End Property
    End Class

    Public Class Workbook
        Friend ReadOnly Sheet As New Worksheet()
        Friend FilePath As String

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Sheet
            End Get
        End Property

        ''' <summary>
        ''' Every argument but Filename is ignored. The file is always a one-sheet BIFF8 .xls,
        ''' whatever FileFormat says, and no password is set.
        ''' </summary>
        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing, Optional CreateBackup As Object = Nothing,
                          Optional AccessMode As Object = Nothing, Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing,
                          Optional TextCodepage As Object = Nothing, Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
            Dim book As New HSSFWorkbook()
            Dim ws As ISheet = book.CreateSheet("Hoja1")
            Dim maxCol As Integer = 0
            ' Excel keeps a date as a number in a cell with a date format: its short date, or with the time when there is one.
            Dim dayStyle As ICellStyle = book.CreateCellStyle(), timeStyle As ICellStyle = book.CreateCellStyle()
            dayStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("m/d/yy")
            timeStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("m/d/yy h:mm")
            For Each kv In Sheet.Cells
                Dim r As IRow = If(ws.GetRow(kv.Key.Item1 - 1), ws.CreateRow(kv.Key.Item1 - 1))
                Dim c As ICell = r.CreateCell(kv.Key.Item2 - 1)
                Dim v As Object = kv.Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then
                    c.SetCellValue(String.Empty)
                ElseIf TypeOf v Is Date Then
                    c.SetCellValue(CDate(v))
                    c.CellStyle = If(CDate(v).TimeOfDay = TimeSpan.Zero, dayStyle, timeStyle)
                ElseIf TypeOf v Is Boolean Then
                    c.SetCellValue(CBool(v))
                ElseIf IsNumeric(v) AndAlso Not TypeOf v Is String Then
                    c.SetCellValue(Convert.ToDouble(v))
                Else
                    c.SetCellValue(v.ToString())
                End If
                maxCol = Math.Max(maxCol, kv.Key.Item2)
            Next
            If Sheet.AutoFitColumns Then
                For i As Integer = 0 To maxCol - 1
                    ws.AutoSizeColumn(i)
                Next
            End If
            Using fs As New System.IO.FileStream(CStr(Filename), System.IO.FileMode.Create, System.IO.FileAccess.Write)
                book.Write(fs)
            End Using
            FilePath = CStr(Filename)
        End Sub

        ''' <summary>
        ''' The body is empty, unlike Excel: nothing is saved or closed, and the workbook stays
        ''' active.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly app As ApplicationClass
        Private ReadOnly books As New List(Of Workbook)

        Friend Sub New(ByVal owner As ApplicationClass)
            app = owner
        End Sub

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim wb As New Workbook()
            books.Add(wb)
            app.ActiveWorkbook = wb
            Return wb
        End Function

        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Format As Object = Nothing,
                             Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing, Optional IgnoreReadOnlyRecommended As Object = Nothing,
                             Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing, Optional Editable As Object = Nothing, Optional Notify As Object = Nothing,
                             Optional Converter As Object = Nothing, Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            Dim wb As New Workbook() With {.FilePath = Filename}
            Using fs As New System.IO.FileStream(Filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Dim book As New HSSFWorkbook(fs)
                Dim ws As ISheet = book.GetSheetAt(0)
                For r As Integer = ws.FirstRowNum To ws.LastRowNum
                    Dim row As IRow = ws.GetRow(r)
                    If row Is Nothing Then Continue For
                    For Each c As ICell In row.Cells
                        wb.Sheet.Cells(Tuple.Create(r + 1, c.ColumnIndex + 1)) = If(c.CellType = CellType.Numeric, CObj(c.NumericCellValue), CObj(c.ToString()))
                    Next
                Next
            End Using
            books.Add(wb)
            app.ActiveWorkbook = wb
            Return wb
        End Function
    End Class

    Public Class ApplicationClass
        Private ReadOnly _workbooks As Workbooks
        Private _visible As Boolean
        Friend ActiveWorkbook As Workbook

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ''' <summary>The cells of the active workbook's sheet.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return ActiveWorkbook.Sheet.Range
            End Get
        End Property

        ''' <summary>Showing Excel opens the active workbook's file with the program the system has for it.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                ' Excel shows its window. Here the file last saved or opened is handed to the
                ' system, only when there is one, and any failure is dropped.
                If value AndAlso ActiveWorkbook IsNot Nothing AndAlso ActiveWorkbook.FilePath IsNot Nothing Then
                    Try
                        Process.Start(ActiveWorkbook.FilePath)
                    Catch ex As Exception
                    End Try
                End If
            End Set
        End Property
    End Class

End Namespace
