' Saves and restores DevExpress GridView layouts per screen name and user in the
' ZALMETEC_VISTASCONFIG table, together with the form's width and height, and applies a common set
' of grid options. guardarGrid only updates an existing row, so cargarGrid inserts an empty row
' first when none exists and then calls guardarGrid to fill it. configurarGrid attaches shared
' module-level handlers for selection outlines, a footer toggle in the column menu and
' checked-list filter popups. removeHandlers detaches them when the view is disposed.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml

Module ZalmetecGrid

    Private m_columnAutoWidth As Boolean = False

    ''' <summary>
    ''' guarda la disposicion del grid
    ''' </summary>
    ''' <param name="grid"></param>
    ''' <param name="nombreConElQueGuardar"></param>
    ''' <remarks></remarks>
    Sub guardarGrid(ByRef grid As GridView, ByVal nombreConElQueGuardar As String, ByRef formulario As System.Windows.Forms.Form, Optional BorrarFiltro As Boolean = False, Optional conect As String = Nothing)
        Dim codUsuario As String = Globalvar.codUsuario

        ' The connection is opened before the Try, so a failure to open reaches the caller with no
        ' message box and skips the Finally below.
        Dim oDataManager = New Zalmetec.clsDataManager(conect, Zalmetec.clsDataManager.providerType.SqlClient)
        oDataManager.OpenConnection()

        Try
            ' Ends with StoreDataSettings on, so filter and sort settings go into the saved XML;
            ' the BorrarFiltro pass below depends on finding them there.
            grid.OptionsLayout.StoreDataSettings = False
            grid.OptionsLayout.StoreDataSettings = True

            Dim stream As New System.IO.MemoryStream()
            grid.SaveLayoutToStream(stream)
            ' Rewinds after SaveLayoutToStream, which leaves the position at the end; otherwise
            ' ReadToEnd would return an empty string.
            stream.Position = 0

            Dim sr As New System.IO.StreamReader(stream)
            Dim stringStream As String = sr.ReadToEnd()

            ' Quotes are doubled for the SQL literal below before the filter pass, so the
            ' re-serialized XML keeps the doubled quotes.
            stringStream = stringStream.Replace("'", "''")

            If BorrarFiltro Then
                Dim d As New XmlDocument
                d.LoadXml(stringStream)
                Dim root As XmlElement
                root = d.DocumentElement
                ' Walks the children backwards because RemoveChild shifts later indices; a forward
                ' loop would skip the sibling after each removed node.
                For index As Integer = root.ChildNodes.Count - 1 To 0 Step -1
                    Dim node As XmlNode = root.ChildNodes.Item(index)
                    If node IsNot Nothing AndAlso Not node.Attributes Is Nothing Then
                        For Each x As XmlAttribute In node.Attributes
                            If x.Name = "name" Then
                                ' These entries hold the recent filters, the find panel text and
                                ' the active filter with its enabled flag; removing them makes the
                                ' restored layout open unfiltered.
                                If x.Value = "MRUFilters" OrElse x.Value = "FindFilterText" Then
                                    root.RemoveChild(node)
                                ElseIf x.Value = "MRUFiltersInfo" Then
                                    root.RemoveChild(node)
                                ElseIf x.Value = "ActiveFilterString" Then
                                    root.RemoveChild(node)
                                ElseIf x.Value = "ActiveFilterEnabled" Then
                                    root.RemoveChild(node)
                                End If
                            End If
                        Next
                    End If
                Next

                Dim filteredStream As New System.IO.MemoryStream
                filteredStream.Position = 0
                d.Save(filteredStream)

                Dim sr2 As New System.IO.StreamReader(filteredStream)
                ' Save leaves the position at the end of the stream, so it is rewound before
                ' reading the cleaned XML back.
                filteredStream.Position = 0

                stringStream = sr2.ReadToEnd

            End If


            ' Only an UPDATE: if no row exists for this screen and user, nothing is stored. This
            ' is why cargarGrid inserts the row before calling this method.
            oDataManager.ExecuteScalarQuery("update zalmetec_vistasconfig set zalmetec_winalto=" & formulario.Height.ToString & ", zalmetec_winancho=" & formulario.Width.ToString & _
                         ", ZALMETEC_STREAMCONFIG='" & stringStream & "' where ZALMETEC_CODPAN='" & Replace(nombreConElQueGuardar, "'", "''") & "'" & _
                         " and zalmetec_user='" & Replace(codUsuario, "'", "''") & "'", False)

        Catch ex As Exception
            ' Errors are shown to the user and swallowed, so the caller cannot tell that the save
            ' failed.
            MsgBox(ex.Message)
        Finally
            oDataManager.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Carga la disposicion del grid
    ''' </summary>
    ''' <param name="grid"></param>
    ''' <param name="nombreConElQueGuardar"></param>
    ''' <remarks></remarks>
    Sub cargarGrid(ByRef grid As DevExpress.XtraGrid.Views.Grid.GridView, ByVal nombreConElQueGuardar As String, ByRef formulario As System.Windows.Forms.Form, Optional ForzarInsert As Boolean = False, Optional FORMINTOCABLE As Boolean = True, Optional conect As String = Nothing)
        Dim oDataManager = New Zalmetec.clsDataManager(conect, Zalmetec.clsDataManager.providerType.SqlClient)
        Dim codUsuario As String = Globalvar.codUsuario

        Try

            oDataManager.OpenConnection()

            ' The row is keyed by screen name and user; only the first returned row is used.
            Dim ds As DataSet = oDataManager.ExecuteQueryDS("select * from ZALMETEC_VISTASCONFIG where ZALMETEC_CODPAN='" & Replace(nombreConElQueGuardar, "'", "''") & "' AND ZALMETEC_USER='" & Replace(codUsuario, "'", "''") & "'", False)
            'Si puede ejecutar la consulta y obtener datos, carga el layour en el GridView que se ha pasado como parámetro.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim ancho As Integer
                Dim alto As Integer

                ' A null or non-numeric size makes CInt throw, and both values fall back to 0,
                ' which skips the resize below.
                Try
                    ancho = CInt(ds.Tables(0).Rows(0).Item("ZALMETEC_WINANCHO").ToString)
                    alto = CInt(ds.Tables(0).Rows(0).Item("ZALMETEC_WINALTO").ToString)
                Catch ex As Exception
                    ancho = 0
                    alto = 0
                End Try

                ' With the default FORMINTOCABLE = True the stored size is ignored. With False
                ' and, for example, stored 800 wide and 600 high, the form becomes 800 by 600; a 0
                ' in either value leaves it unchanged.
                If Not FORMINTOCABLE Then
                    If ancho > 0 And alto > 0 Then
                        formulario.Width = ancho
                        formulario.Height = alto
                    End If
                End If


                Dim stringConfig As String = ds.Tables(0).Rows(0).Item("ZALMETEC_STREAMCONFIG").ToString

                Dim stream As New System.IO.MemoryStream
                ' AutoFlush puts the text into the stream before it is rewound. The writer is not
                ' disposed, so the stream stays open for RestoreLayoutFromStream.
                Dim sw As New System.IO.StreamWriter(stream)
                sw.AutoFlush = True
                sw.Write(stringConfig)
                stream.Position = 0

                ' A layout that cannot be restored is ignored, and the grid keeps its current
                ' layout.
                Try
                    grid.RestoreLayoutFromStream(stream)
                    grid.LayoutChanged()
                Catch ex2 As Exception
                End Try
            Else
                ' With no saved row, one is created only when the grid has rows or ForzarInsert is
                ' set. An empty grid without ForzarInsert gets no row, so the next call checks
                ' again.
                If grid.RowCount > 0 Then
                    oDataManager.ExecuteScalarQuery("insert into ZALMETEC_VISTASCONFIG (ZALMETEC_CODPAN, ZALMETEC_USER) values ('" & Replace(nombreConElQueGuardar, "'", "''") & "', '" & Replace(codUsuario, "'", "''") & "')", False)
                    ' guardarGrid opens its own connection with the same conect and stores the
                    ' current layout and form size in the new row.
                    guardarGrid(grid, nombreConElQueGuardar, formulario, , conect)
                Else
                    If ForzarInsert Then
                        oDataManager.ExecuteScalarQuery("insert into ZALMETEC_VISTASCONFIG (ZALMETEC_CODPAN, ZALMETEC_USER) values ('" & Replace(nombreConElQueGuardar, "'", "''") & "', '" & Replace(codUsuario, "'", "''") & "')", False)
                        guardarGrid(grid, nombreConElQueGuardar, formulario, , conect)
                    End If
                End If

            End If


            ' Reached on every path that does not throw, so it overrides any ColumnAutoWidth from
            ' the restored layout or from configurarGrid.
            grid.OptionsView.ColumnAutoWidth = False

        Catch ex As Exception
            ' Unlike guardarGrid, failures here reach the caller, after the Finally has closed the
            ' connection.
            Throw (ex)
        Finally
            oDataManager.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Configura diferentes propiedades del grid
    ''' </summary>
    ''' <param name="grid"></param>
    ''' <param name="mostrarPanelAgrupacionColumnas"></param>
    ''' <remarks></remarks>
    Sub configurarGrid(ByRef grid As GridView, _
        ByVal mostrarPanelAgrupacionColumnas As Boolean, _
        ByVal mostrarPanelBusqueda As Boolean, _
        ByVal gridEditable As Boolean, _
        ByVal anchoColumnasAuto As Boolean, _
        ByVal multiSelect As Boolean, _
        Optional tituloGrid As String = Nothing, Optional UseSuperSkin As Boolean = False)

        If grid Is Nothing Then
            Exit Sub
        End If

        ' The skin is set only when the view has a GridControl and UseSuperSkin is False;
        ' otherwise the existing look and feel is kept.
        If grid.GridControl IsNot Nothing Then
            If Not UseSuperSkin Then
                grid.GridControl.LookAndFeel.UseDefaultLookAndFeel = False
                grid.GridControl.LookAndFeel.SkinName = "Office 2010 Blue"
            End If
        End If

        grid.OptionsFilter.AllowMultiSelectInCheckedFilterPopup = True

        ' addHandlers reads grid.GridControl without the check used above. Each call adds another
        ' set of handlers, so configuring the same grid twice adds the footer item twice.
        addHandlers(grid)
        SoloMultiFiltro(grid)

        ' A transparent focused-row background lets the outline drawn by gridpaint_paint mark the
        ' selection.
        grid.Appearance.FocusedRow.BackColor = Color.Transparent

        grid.OptionsView.ShowGroupPanel = mostrarPanelAgrupacionColumnas

        grid.OptionsFind.AlwaysVisible = mostrarPanelBusqueda

        grid.OptionsBehavior.Editable = gridEditable
        grid.OptionsView.ShowViewCaption = False

        grid.OptionsView.ColumnAutoWidth = anchoColumnasAuto

        ' When multiSelect is False, the existing selection options are left as they are, not
        ' reset.
        If multiSelect Then
            grid.OptionsSelection.MultiSelect = True
            grid.OptionsSelection.MultiSelectMode = GridMultiSelectMode.RowSelect
        End If

        ' Runs after the options are set, so column widths are fitted to the current content.
        grid.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Adds event handlers.
    ''' </summary>
    Private Sub addHandlers(ByVal grid As GridView)
        ' Paint is hooked on the GridControl, not on the view, so gridpaint_paint reaches the view
        ' through MainView.
        AddHandler grid.GridControl.Paint, AddressOf gridpaint_paint
        AddHandler grid.PopupMenuShowing, AddressOf GridView1_PopupMenuShowing

        ' Remove the event handlers when the grid view is disposed.
        AddHandler grid.Disposed, AddressOf removeHandlers

    End Sub
    ''' <summary>
    ''' Removes event handlers.
    ''' </summary>
    Private Sub removeHandlers(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler is attached to the view's Disposed event, so the sender is the GridView
        ' itself.
        Dim grid As GridView = DirectCast(sender, GridView)
        If grid.GridControl IsNot Nothing Then
            RemoveHandler grid.GridControl.Paint, AddressOf gridpaint_paint
            grid.GridControl.DataSource = Nothing
        End If

        RemoveHandler grid.PopupMenuShowing, AddressOf GridView1_PopupMenuShowing
        ' Also removes the filter popup handler that SoloMultiFiltro adds.
        RemoveHandler grid.ShowFilterPopupCheckedListBox, AddressOf gridView1_ShowFilterPopupCheckedListBox
        RemoveHandler grid.Disposed, AddressOf removeHandlers
    End Sub

    Sub SoloMultiFiltro(ByRef grid As GridView)
        grid.OptionsFilter.AllowMultiSelectInCheckedFilterPopup = True

        ' Only columns present at call time switch to the checked-list popup; columns added later
        ' keep their own mode.
        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In grid.Columns
            grid.Columns(gc.FieldName).OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Next

        ' Each call adds the handler again, so one popup event runs it once per call.
        AddHandler grid.ShowFilterPopupCheckedListBox, AddressOf gridView1_ShowFilterPopupCheckedListBox
    End Sub

    ''' <summary>
    ''' quitar la seleccion de todos o mostrar solo los seleccionados
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub gridView1_ShowFilterPopupCheckedListBox(ByVal sender As Object, ByVal e As FilterPopupCheckedListBoxEventArgs)
        'Muestra y permite seleccionar todos los valores del listado, cuando establecemos una ordenación
        e.CheckedComboBox.SelectAllItemVisible = True
    End Sub

    ''' <summary>
    ''' permite ocultar el footer al usuario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GridView1_PopupMenuShowing(ByVal sender As Object, ByVal e As PopupMenuShowingEventArgs)
        Dim view As GridView = DirectCast(sender, GridView)
        If e.MenuType = GridMenuType.Column Then
            Try
                ' The caption follows the current state: a hidden footer gives "Mostrar pie", a
                ' shown one gives "Quitar pie". The view goes in Tag so ItemClick toggles the grid
                ' that opened the menu.
                Dim menuOcultarGrupo As DXMenuItem = New DXMenuItem(CStr(IIf(Not view.OptionsView.ShowFooter, "Mostrar pie", "Quitar pie")), AddressOf ItemClick)
                menuOcultarGrupo.BeginGroup = True
                menuOcultarGrupo.Tag = view
                e.Menu.Items.Add(menuOcultarGrupo)

            Catch ex As Exception

            End Try
        ElseIf e.MenuType = GridMenuType.Row Then

        End If
    End Sub

    ''' <summary>
    ''' permite ocultar el footer al usuario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub ItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reads the view back from the Tag set in GridView1_PopupMenuShowing and flips ShowFooter.
        Dim menu As DXMenuItem = CType(sender, DXMenuItem)
        Dim view As GridView = CType(menu.Tag, GridView)
        If view.OptionsView.ShowFooter = False Then
            view.OptionsView.ShowFooter = True
        Else
            view.OptionsView.ShowFooter = False
        End If

    End Sub

    ''' <summary>
    ''' /pinta un rectangulo alrededor del control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub gridpaint_paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim ctrl As GridControl = CType(sender, GridControl)
        ' Only the control's main view is outlined, and the cast requires that view to be a
        ' GridView.
        Dim grv As GridView = CType(ctrl.MainView, GridView)

        Dim vi As GridViewInfo = CType(grv.GetViewInfo(), GridViewInfo)

        Dim selectedRows() As Integer = grv.GetSelectedRows()

        For Each rowHandle As Integer In selectedRows
            ' A selected handle that is not a data row is passed over, and later selected rows
            ' are still outlined.
            If Not grv.IsDataRow(rowHandle) Then Continue For

            Dim ri As GridRowInfo = vi.GetGridRowInfo(rowHandle)
            ' A row scrolled out of view has no row info, and is passed over too.
            If ri Is Nothing Then Continue For

            Dim bounds As Rectangle = ri.DataBounds
            ' Shrinks the rectangle by 1 pixel on each side, so 0,0,100,20 becomes 1,1,98,18,
            ' keeping the 2-pixel pen inside the row.
            bounds.Inflate(-1, -1)

            ' A pen is created and disposed for each outlined row.
            Using p As New Pen(Brushes.Black, 2)
                e.Graphics.DrawRectangle(p, bounds)
            End Using
        Next
    End Sub


End Module
