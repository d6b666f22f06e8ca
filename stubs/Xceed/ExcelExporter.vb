' Stand-in for Xceed's ExcelExporter and ExcelStyle: writes a grid to an XML Spreadsheet 2003 (SpreadsheetML) file,
' one element per line: a title row, then one row per master row, or, with IncludeDetailGrids, one per row of its
' detail grids (the master's cells repeated when RepeatParentData). Numbers are Number cells written in the current
' culture; other values are their displayed text. Detail rows whose cells are all empty are left out.
Imports System.Globalization
Imports System.Xml

Namespace Xceed.Grid.Exporting

    ''' <summary>
    ''' Export first gathers the visible master columns and, when detail grids are included, the
    ''' visible columns of the first detail template only, then builds every output row before
    ''' writing anything. Distinct non-empty row colours become styles c0, c1 and so on, in order of
    ''' first appearance, and each row looks up its style by colour. Detail cells follow the master
    ''' cells in the same row, and a slot with no row behind it is written as an empty Cell. Column
    ''' widths are Width times 0.75.
    ''' </summary>
    Public Enum CellDataFormat
        Value
        Displayed
    End Enum

    ' Stands in for ExcelStyle: back colour, fore colour, font and alignment of exported cells.
    Public Class ExcelStyle
        Friend Sub New()
        End Sub

        Public Sub New(ByVal backColor As Color, ByVal foreColor As Color, ByVal font As Font, ByVal alignment As ContentAlignment)
            Me.BackColor = backColor
            Me.ForeColor = foreColor
            Me.Font = font
            Me.Alignment = alignment
        End Sub

        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property Alignment As ContentAlignment = ContentAlignment.BottomLeft
    End Class

    Public Class ExcelExporter
        Private Const NS As String = "urn:schemas-microsoft-com:office:spreadsheet"

        Public Property IncludeColumnHeaders As Boolean = True
        Public Property ColumnHeaderStyle As ExcelStyle
        Public Property GridLineColor As Color = Color.Empty
        Public Property IncludeDetailGrids As Boolean = True
        Public Property IncludeGridStyles As Boolean = True
        Public Property RepeatParentData As Boolean
        Public Property CellDataFormat As CellDataFormat = CellDataFormat.Displayed

        Public Sub Export(ByVal grid As GridControl, ByVal fileName As String)
            Dim master = grid.Columns.Where(Function(c) c.Visible).ToList()
            Dim detail = If(IncludeDetailGrids AndAlso grid.DetailGridTemplates.Count > 0,
                            grid.DetailGridTemplates(0).Columns.Where(Function(c) c.Visible).ToList(), New List(Of Column))
            ' Each output row: its cells (master row, detail row or Nothing) and its colour.
            Dim lines As New List(Of Tuple(Of DataRow, DataRow, Color))
            For Each r In grid.DataRows
                Dim subs = If(IncludeDetailGrids, r.DetailGrids.SelectMany(Function(d) d.DataRows).Where(Function(dr) dr.Cells.Any(Function(c) c.Value IsNot Nothing)).ToList(), New List(Of DataRow))
                If subs.Count = 0 Then lines.Add(Tuple.Create(r, CType(Nothing, DataRow), r.BackColor))
                For i = 0 To subs.Count - 1
                    lines.Add(Tuple.Create(If(RepeatParentData OrElse i = 0, r, Nothing), subs(i), If(subs(i).BackColor.IsEmpty, r.BackColor, subs(i).BackColor)))
                Next
            Next
            Dim colours = If(IncludeGridStyles, lines.Select(Function(l) l.Item3).Where(Function(c) Not c.IsEmpty).Distinct().ToList(), New List(Of Color))

            Dim settings As New XmlWriterSettings With {.Indent = True, .IndentChars = " "}
            Using w = XmlWriter.Create(fileName, settings)
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("", "Workbook", NS)
                w.WriteAttributeString("xmlns", "ss", Nothing, NS)
                w.WriteStartElement("", "Styles", NS)
                WriteStyle(w, "Default", Nothing)
                WriteStyle(w, "h", If(ColumnHeaderStyle, New ExcelStyle()))
                For i = 0 To colours.Count - 1
                    WriteStyle(w, "c" & i, New ExcelStyle With {.BackColor = colours(i)})
                Next
                w.WriteEndElement()
                w.WriteStartElement("", "Worksheet", NS)
                w.WriteAttributeString("ss", "Name", NS, If(String.IsNullOrEmpty(grid.Name), "Grid", grid.Name))
                w.WriteStartElement("", "Table", NS)
                For Each c In master.Concat(detail)
                    w.WriteStartElement("", "Column", NS)
                    w.WriteAttributeString("ss", "Width", NS, (c.Width * 0.75).ToString(CultureInfo.InvariantCulture))
                    w.WriteEndElement()
                Next
                If IncludeColumnHeaders Then
                    w.WriteStartElement("", "Row", NS)
                    For Each c In master.Concat(detail)
                        WriteCell(w, "h", c.Title, "String")
                    Next
                    w.WriteEndElement()
                End If
                For Each l In lines
                    w.WriteStartElement("", "Row", NS)
                    Dim style = If(colours.Contains(l.Item3), "c" & colours.IndexOf(l.Item3), Nothing)
                    For Each c In master
                        WriteValue(w, style, c, If(l.Item1 Is Nothing, Nothing, l.Item1.Cells(c.FieldName)))
                    Next
                    For Each c In detail
                        WriteValue(w, style, c, If(l.Item2 Is Nothing, Nothing, l.Item2.Cells(c.FieldName)))
                    Next
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        End Sub

        Private Sub WriteValue(ByVal w As XmlWriter, ByVal style As String, ByVal col As Column, ByVal cell As Cell)
            Dim v = If(cell Is Nothing, Nothing, cell.Value)
            If v Is Nothing Then
                WriteCell(w, style, Nothing, Nothing)
            ElseIf TypeOf v Is Boolean Then
                WriteCell(w, style, If(CBool(v), "1", "0"), "Boolean")
            ElseIf IsNumber(v) AndAlso col.CellViewerManager Is Nothing Then
                Dim culture = If(CellDataFormat = CellDataFormat.Displayed, CultureInfo.CurrentCulture, CultureInfo.InvariantCulture)
                WriteCell(w, style, Convert.ToString(v, culture), "Number")
            Else
                WriteCell(w, style, If(CellDataFormat = CellDataFormat.Displayed, col.Display(v), Convert.ToString(v, CultureInfo.InvariantCulture)), "String")
            End If
        End Sub

        Private Shared Function IsNumber(ByVal v As Object) As Boolean
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        Private Shared Sub WriteCell(ByVal w As XmlWriter, ByVal style As String, ByVal text As String, ByVal type As String)
            w.WriteStartElement("", "Cell", NS)
            If style IsNot Nothing Then w.WriteAttributeString("ss", "StyleID", NS, style)
            If type IsNot Nothing Then
                w.WriteStartElement("", "Data", NS)
                w.WriteAttributeString("ss", "Type", NS, type)
                w.WriteString(text)
                w.WriteEndElement()
            End If
            w.WriteEndElement()
        End Sub

        Private Sub WriteStyle(ByVal w As XmlWriter, ByVal id As String, ByVal s As ExcelStyle)
            w.WriteStartElement("", "Style", NS)
            w.WriteAttributeString("ss", "ID", NS, id)
            If id <> "Default" Then w.WriteAttributeString("ss", "Parent", NS, "Default")
            If id = "Default" AndAlso Not GridLineColor.IsEmpty Then
                w.WriteStartElement("", "Borders", NS)
                For Each side In {"Bottom", "Left", "Right", "Top"}
                    w.WriteStartElement("", "Border", NS)
                    w.WriteAttributeString("ss", "Position", NS, side)
                    w.WriteAttributeString("ss", "LineStyle", NS, "Continuous")
                    w.WriteAttributeString("ss", "Weight", NS, "1")
                    w.WriteAttributeString("ss", "Color", NS, Html(GridLineColor))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End If
            If s IsNot Nothing Then
                Dim a = s.Alignment.ToString()
                w.WriteStartElement("", "Alignment", NS)
                w.WriteAttributeString("ss", "Horizontal", NS, If(a.EndsWith("Left"), "Left", If(a.EndsWith("Right"), "Right", "Center")))
                w.WriteAttributeString("ss", "Vertical", NS, If(a.StartsWith("Top"), "Top", If(a.StartsWith("Bottom"), "Bottom", "Center")))
                w.WriteEndElement()
                w.WriteStartElement("", "Font", NS)
                If s.Font IsNot Nothing AndAlso s.Font.Bold Then w.WriteAttributeString("ss", "Bold", NS, "1")
                If Not s.ForeColor.IsEmpty Then w.WriteAttributeString("ss", "Color", NS, Html(s.ForeColor))
                w.WriteEndElement()
                If Not s.BackColor.IsEmpty Then
                    w.WriteStartElement("", "Interior", NS)
                    w.WriteAttributeString("ss", "Color", NS, Html(s.BackColor))
                    w.WriteAttributeString("ss", "Pattern", NS, "Solid")
                    w.WriteEndElement()
                End If
            End If
            w.WriteEndElement()
        End Sub

        Private Shared Function Html(ByVal c As Color) As String
            Return "#" & c.R.ToString("X2") & c.G.ToString("X2") & c.B.ToString("X2")
        End Function
    End Class

End Namespace
