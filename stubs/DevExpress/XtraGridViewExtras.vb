' Stand-in for DevExpress.XtraGrid.Views.Grid.GridView, continued: the column header menu, the
' filter dialog, layout save and restore (XML whose root holds <property name="..."> elements) and
' export to a real .xls file through NPOI.
Imports System.Drawing
Imports System.Xml
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu

Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView

#Region "Menu and filter dialog"
        ''' <summary>The column header menu: the column's filter list; the project's handlers add their own items.</summary>
        Private Function ColumnMenu(col As GridColumn) As GridViewMenu
            Dim m As New GridViewMenu()
            ' The DevExpress column header menu also carries sorting, grouping, column chooser and
            ' best-fit items; this stub's menu holds only the filter entry, so any other item must
            ' be added by the project's own handlers.
            m.Items.Add(New DXMenuItem("Filtro...", Sub() ShowFilterDialog(col, True)))
            Return m
        End Function

        ''' <summary>A dialog with an optional column choice above a checked list; returns the dialog's answer.</summary>
        Private Function CheckedListDialog(title As String, choices As String(), fill As Action(Of Integer, CheckedListBox), keep As Action(Of Integer, CheckedListBox), Optional onCheck As ItemCheckEventHandler = Nothing) As DialogResult
            Using f As New Form With {.Text = title, .Size = New Size(320, 420), .StartPosition = FormStartPosition.CenterParent,
                                      .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
                Dim combo As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList, .Visible = choices.Length > 1}
                Dim list As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}
                Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
                Dim ok As New Button With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
                Dim cancel As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
                bar.Controls.AddRange(New Control() {cancel, ok})
                f.Controls.AddRange(New Control() {list, combo, bar})
                f.AcceptButton = ok
                f.CancelButton = cancel
                Dim current = 0
                combo.Items.AddRange(choices)
                If choices.Length > 0 Then combo.SelectedIndex = 0
                AddHandler combo.SelectedIndexChanged, Sub()
                                                           keep(current, list)
                                                           current = combo.SelectedIndex
                                                           fill(current, list)
                                                       End Sub
                fill(0, list)
                If onCheck IsNot Nothing Then AddHandler list.ItemCheck, onCheck
                Dim result = f.ShowDialog(Me.GridControl?.FindForm())
                If result = DialogResult.OK Then keep(current, list)
                Return result
            End Using
        End Function

        ''' <summary>Filters columns by a checked list of their values; popup = one column's filter list.</summary>
        Friend Sub ShowFilterDialog(column As GridColumn, popup As Boolean)
            Dim cols = Columns.Where(Function(c) c.Visible OrElse c.FilterValues IsNot Nothing).ToList()
            If column IsNot Nothing Then
                cols.Remove(column)
                cols.Insert(0, column)
            End If
            If popup Then cols = cols.Take(1).ToList()
            If cols.Count = 0 Then Return
            Dim pending = cols.ToDictionary(Function(c) c, Function(c) c.FilterValues)
            Dim texts As New List(Of String)
            Dim withAll As Boolean
            Dim busy As Boolean
            Dim fill = Sub(i As Integer, list As CheckedListBox)
                           Dim c = cols(i)
                           withAll = True
                           If popup AndAlso c.OptionsFilter.FilterPopupMode = FilterPopupMode.CheckedList Then withAll = RaiseFilterPopup(c)
                           busy = True
                           list.Items.Clear()
                           texts = DistinctTexts(c)
                           If withAll Then list.Items.Add("(Seleccionar todo)", pending(c) Is Nothing)
                           For Each t In texts
                               list.Items.Add(If(t = "", "(Vacías)", t), pending(c) Is Nothing OrElse pending(c).Contains(t))
                           Next
                           busy = False
                       End Sub
            Dim keep = Sub(i As Integer, list As CheckedListBox)
                           Dim first = If(withAll, 1, 0)
                           Dim chosen = Enumerable.Range(0, texts.Count).Where(Function(k) list.GetItemChecked(k + first)).Select(Function(k) texts(k)).ToList()
                           pending(cols(i)) = If(chosen.Count = texts.Count, Nothing, New HashSet(Of String)(chosen))
                       End Sub
            Dim sync As ItemCheckEventHandler = Sub(sender, e)
                           Dim list = DirectCast(sender, CheckedListBox)
                           If busy OrElse Not withAll Then Return
                           busy = True
                           If e.Index = 0 Then
                               For k = 1 To list.Items.Count - 1
                                   list.SetItemChecked(k, e.NewValue = CheckState.Checked)
                               Next
                           Else
                               Dim all = Enumerable.Range(1, list.Items.Count - 1).All(Function(k) If(k = e.Index, e.NewValue = CheckState.Checked, list.GetItemChecked(k)))
                               list.SetItemChecked(0, all)
                           End If
                           busy = False
                       End Sub
            ' In DevExpress the full filter editor builds criteria expressions with operators and
            ' conditions; this stub's editor only lets each column keep or drop values from its
            ' list, one column at a time, chosen in the combo box.
            Dim title = If(popup, "Filtro: " & cols(0).Caption, "Editor de filtros")
            If CheckedListDialog(title, cols.Select(Function(c) c.Caption).ToArray(), fill, keep, sync) = DialogResult.OK Then
                For Each kv In pending
                    kv.Key.FilterValues = kv.Value
                Next
                RefreshData()
            End If
        End Sub

#End Region

#Region "Layout"
        Private Shared Function AddProperty(parent As XmlNode, name As String) As XmlElement
            Dim doc = If(TryCast(parent, XmlDocument), parent.OwnerDocument)
            Dim e = doc.CreateElement("property")
            e.SetAttribute("name", name)
            parent.AppendChild(e)
            Return e
        End Function

        ''' <summary>A setting of an element: its attribute, or the text of its child property of that name.</summary>
        Private Shared Function Setting(e As XmlElement, key As String) As String
            If e.HasAttribute(key) Then Return e.GetAttribute(key)
            Dim child = e.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(c) c.GetAttribute("name") = key)
            Return child?.InnerText
        End Function

        Private Shared ReadOnly SortNames As String() = {"None", "Ascending", "Descending"}

        ''' <summary>Writes the columns' order, visibility and width, sorting and grouping, filters and options.</summary>
        Public Overrides Sub SaveLayoutToStream(stream As IO.Stream)
            Dim doc As New XmlDocument()
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            Dim root = doc.CreateElement("XtraSerializer")
            root.SetAttribute("version", "1.0")
            root.SetAttribute("application", "View")
            doc.AppendChild(root)
            Dim data = OptionsLayout.StoreDataSettings
            Dim cols = AddProperty(root, "Columns")
            For i = 0 To Columns.Count - 1
                Dim c = Columns(i)
                Dim e = AddProperty(cols, "Item" & (i + 1))
                e.SetAttribute("Name", c.Name)
                e.SetAttribute("FieldName", c.FieldName)
                e.SetAttribute("Visible", If(c.Visible, "true", "false"))
                e.SetAttribute("VisibleIndex", c.VisibleIndex.ToString())
                e.SetAttribute("Width", c.Width.ToString())
                If data Then
                    e.SetAttribute("SortOrder", SortNames(c.SortOrder))
                    e.SetAttribute("SortIndex", c.SortIndex.ToString())
                    e.SetAttribute("GroupIndex", c.GroupIndex.ToString())
                End If
            Next
            Dim ov = AddProperty(root, "OptionsView")
            ov.SetAttribute("ShowFooter", If(OptionsView.ShowFooter, "true", "false"))
            ov.SetAttribute("ShowGroupPanel", If(OptionsView.ShowGroupPanel, "true", "false"))
            If data Then
                ' DevExpress stores ActiveFilterString as one criteria expression in text; this
                ' stub writes one child property per filtered column, holding its chosen values as
                ' value elements.
                Dim filters = AddProperty(root, "ActiveFilterString")
                For Each c In Columns.Where(Function(x) x.FilterValues IsNot Nothing)
                    Dim e = AddProperty(filters, c.Name)
                    For Each v In c.FilterValues
                        e.AppendChild(doc.CreateElement("value")).InnerText = v
                    Next
                Next
                Dim find = AddProperty(root, "FindFilterText")
                If findText.Length > 0 Then find.InnerText = findText
            End If
            Using w = XmlWriter.Create(stream, New XmlWriterSettings With {.Indent = True, .CloseOutput = False, .Encoding = New System.Text.UTF8Encoding(False)})
                doc.Save(w)
            End Using
        End Sub

        ''' <summary>Reads a saved layout back; anything it does not know (or XML that is not a layout) is ignored.</summary>
        Public Overrides Sub RestoreLayoutFromStream(stream As IO.Stream)
            Dim doc As New XmlDocument()
            Try
                doc.Load(stream)
            Catch ex As XmlException
                Return
            End Try
            Dim root = doc.DocumentElement
            If root Is Nothing Then Return
            Dim sections = root.ChildNodes.OfType(Of XmlElement)().ToList()
            Dim section = Function(name As String) sections.FirstOrDefault(Function(s) s.GetAttribute("name") = name)
            BeginUpdate()
            Try
                Dim placed As New List(Of KeyValuePair(Of GridColumn, Integer))
                For Each e In If(section("Columns")?.ChildNodes.OfType(Of XmlElement)(), Enumerable.Empty(Of XmlElement)())
                    Dim name = Setting(e, "Name"), field = Setting(e, "FieldName")
                    Dim c = Columns.FirstOrDefault(Function(x) name IsNot Nothing AndAlso x.Name = name)
                    If c Is Nothing AndAlso field IsNot Nothing Then c = Columns(field)
                    If c Is Nothing OrElse placed.Any(Function(p) p.Key Is c) Then Continue For
                    Dim n As Integer
                    If Integer.TryParse(Setting(e, "Width"), n) Then c.SetWidthQuiet(n)
                    Dim vi = If(Integer.TryParse(Setting(e, "VisibleIndex"), n), n, -1)
                    If String.Equals(Setting(e, "Visible"), "false", StringComparison.OrdinalIgnoreCase) Then vi = -1
                    placed.Add(New KeyValuePair(Of GridColumn, Integer)(c, vi))
                    Dim order = Array.IndexOf(SortNames, Setting(e, "SortOrder"))
                    If order >= 0 Then c.SortOrder = order
                    If Integer.TryParse(Setting(e, "SortIndex"), n) Then c.SortIndex = n
                    If Integer.TryParse(Setting(e, "GroupIndex"), n) Then c.GroupIndex = n
                Next
                If placed.Count > 0 Then
                    Dim rest = VisibleColumnOrder.Where(Function(c) Not placed.Any(Function(p) p.Key Is c)).ToList()
                    VisibleColumnOrder.Clear()
                    VisibleColumnOrder.AddRange(placed.Where(Function(p) p.Value >= 0).OrderBy(Function(p) p.Value).Select(Function(p) p.Key))
                    VisibleColumnOrder.AddRange(rest)
                End If
                Dim ov = section("OptionsView")
                Dim flag As Boolean
                If ov IsNot Nothing AndAlso Boolean.TryParse(Setting(ov, "ShowFooter"), flag) Then OptionsView.ShowFooter = flag
                If ov IsNot Nothing AndAlso Boolean.TryParse(Setting(ov, "ShowGroupPanel"), flag) Then OptionsView.ShowGroupPanel = flag
                Dim filters = section("ActiveFilterString")
                ' A DevExpress layout's ActiveFilterString has no child elements to match by name,
                ' so restoring it here clears every column's filter instead of applying the saved
                ' criteria.
                If filters IsNot Nothing Then
                    For Each c In Columns
                        Dim e = filters.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(x) x.GetAttribute("name") = c.Name)
                        c.FilterValues = If(e Is Nothing, Nothing, New HashSet(Of String)(e.ChildNodes.OfType(Of XmlElement)().Select(Function(x) x.InnerText)))
                    Next
                End If
                Dim find = section("FindFilterText")
                If find IsNot Nothing Then findText = find.InnerText.Trim()
            Finally
                EndUpdate()
            End Try
        End Sub
#End Region

#Region "Export"
        ''' <summary>Writes the visible columns and rows, as shown, to an Excel 97-2003 workbook.</summary>
        Public Sub ExportToXls(filePath As String)
            Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook()
            Dim sheet = wb.CreateSheet("Hoja1")
            Dim bold = wb.CreateFont()
            bold.IsBold = True
            Dim headStyle = wb.CreateCellStyle()
            headStyle.SetFont(bold)
            Dim dateStyle = wb.CreateCellStyle()
            dateStyle.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("m/d/yy")
            Dim dateTimeStyle = wb.CreateCellStyle()
            dateTimeStyle.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("m/d/yy h:mm")
            Dim cols = VisibleColumnOrder.ToList()
            Dim head = sheet.CreateRow(0)
            For j = 0 To cols.Count - 1
                Dim cell = head.CreateCell(j)
                cell.SetCellValue(cols(j).Caption)
                cell.CellStyle = headStyle
                sheet.SetColumnWidth(j, Math.Min(cols(j).Width * 40, 255 * 256))
            Next
            For r = 0 To rows.Count - 1
                Dim row = sheet.CreateRow(r + 1)
                For j = 0 To cols.Count - 1
                    Dim c = cols(j)
                    Dim v = GetValue(rows(r), c.FieldName)
                    If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                    Dim cell = row.CreateCell(j)
                    Dim code = Type.GetTypeCode(v.GetType())
                    If TypeOf v Is Date Then
                        cell.SetCellValue(CDate(v))
                        cell.CellStyle = If(c.DisplayFormat.Effective = "" OrElse c.DisplayFormat.Effective = "d", dateStyle, dateTimeStyle)
                    ElseIf TypeOf v Is Boolean Then
                        cell.SetCellValue(CBool(v))
                    ElseIf code >= TypeCode.SByte AndAlso code <= TypeCode.Decimal AndAlso c.ColumnEdit Is Nothing Then
                        cell.SetCellValue(Convert.ToDouble(v))
                    Else
                        cell.SetCellValue(DisplayText(rows(r), c))
                    End If
                Next
            Next
            Using fs As New IO.FileStream(filePath, IO.FileMode.Create, IO.FileAccess.Write)
                wb.Write(fs)
            End Using
        End Sub
#End Region

    End Class

End Namespace
