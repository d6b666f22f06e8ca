' Lets the user choose which columns of a grid definition's database table are stored as field
' records, and set each column's display and update options. initializeGrid builds the editor
' grid's columns and adds one row per table column. loadElements then fills those rows from the
' stored records for the header or detail view chosen by the radio buttons, and deletes stored
' records whose column was not matched. RowEndPrevision saves or deletes a record whenever a row's
' edit ends. While the shared m_loadinggrids flag is True, edits made by code are not written
' back.
Imports Xceed.Grid
Imports Xceed.Grid.Editors
Imports Xceed.Utils
Imports Xceed.Editors
Imports System.Windows.Forms
Imports Xceed.Grid.Collections
Imports Xceed.Validation
Imports ComponentFactory
Imports ComponentFactory.Krypton.Toolkit
Imports WeltaRex.Services
Imports WeltaRex.DataLib
Imports System.ComponentModel
Imports System.Data.Entity
Imports WeltaRex.v10ZalmetecModel

Public Class FormZalmetecEditFields
    ''' <summary>
    ''' Code of the grid definition; it is looked up in initializeGrid, written to every saved
    ''' record's ZALMETEC_CODGRID and used to find stored records in loadElements.
    ''' </summary>
    Private m_grid As String
    ''' <summary>
    ''' Used only for its connection string, to read the column list of the grid's table.
    ''' </summary>
    Private m_apendm As Zalmetec.clsDataManager
    ''' <summary>
    ''' Passed to every cUnitOfWork this form creates; each save, delete or load opens its own unit
    ''' of work.
    ''' </summary>
    Private m_conentities As String
    ''' <summary>
    ''' True while code fills rows, so that RowEndPrevision ignores the EditEnded events those fills
    ''' raise.
    ''' </summary>
    Private m_loadinggrids As Boolean = False
    ' The view whose records the rows hold: True for the header, False for the detail.
    Private m_cabecera As Boolean = False

    ''' <summary>
    ''' Designer constructor: it runs no initializeGrid, so the grid has no rows and loadElements
    ''' has no row to fill.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    ''' <summary>
    ''' Stores the arguments, sets the Xceed licence keys before InitializeComponent creates the
    ''' Xceed controls, then builds the rows. The constructor throws if no grid definition has the
    ''' code pGrid.
    ''' </summary>
    Public Sub New(ByVal pGrid As String, ByRef Conexion As Zalmetec.clsDataManager, ByVal pconentities As String)

        m_grid = pGrid
        m_apendm = Conexion
        m_conentities = pconentities

        'pone la clave del grid
        Xceed.Grid.Licenser.LicenseKey = "YOUR-XCEED-GRID-LICENSE-KEY"
        'Pone la clave de los editores 
        Xceed.Editors.Licenser.LicenseKey = "YOUR-XCEED-EDITORS-LICENSE-KEY"
        'Pone la clave de validación. 
        Xceed.Validation.Licenser.LicenseKey = "YOUR-XCEED-VALIDATION-LICENSE-KEY"

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        initializeGrid()
    End Sub
    ''' <summary>
    ''' Runs once per form. It adds the columns, then one row per column of the grid definition's
    ''' table, with default order and width and no stored key. loadElements later overwrites these
    ''' defaults with stored values.
    ''' </summary>
    Private Sub initializeGrid()
        m_loadinggrids = True

        Me.GCFields.BeginInit()

        ' When checked, the row should have a stored record. RowEndPrevision saves checked rows
        ' and deletes the record of unchecked rows that have one.
        Dim CBCMarked As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_SELECCIONADO", Type.GetType("System.Boolean"))
        CBCMarked.ReadOnly = False
        CBCMarked.Title = "Sel."
        CBCMarked.Width = 40
        Me.GCFields.Columns.Add(CBCMarked)

        ' Hidden key of the row's stored record; Nothing means no record exists yet, which makes
        ' RowEndPrevision create a new one.
        Dim ColCodGrid As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_CODGRIDCAMPOS")
        ColCodGrid.ReadOnly = False
        ColCodGrid.Visible = False
        ColCodGrid.Title = "Codigo"
        Me.GCFields.Columns.Add(ColCodGrid)

        Dim ColNombre As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_NOMBRE")
        ColNombre.ReadOnly = False
        ColNombre.Width = 120
        ColNombre.Title = "Nombre"
        Me.GCFields.Columns.Add(ColNombre)

        ' Read-only because it holds the table's column name, which loadElements uses with the
        ' grid code and view flag to find the row's stored record.
        Dim ColCampo As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_CAMPO")
        ColCampo.ReadOnly = True
        ColCampo.Title = "Campo"
        ColCampo.Width = 120
        Me.GCFields.Columns.Add(ColCampo)

        Dim ColWidth As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_WIDTH", Type.GetType("System.Int32"))
        ColWidth.ReadOnly = False
        ColWidth.Title = "Ancho"
        ColWidth.Width = 60
        Me.GCFields.Columns.Add(ColWidth)

        Dim ColOrden As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ORDEN", Type.GetType("System.Int32"))
        ColOrden.ReadOnly = False
        ColOrden.Title = "Orden"
        ColOrden.Width = 60
        Me.GCFields.Columns.Add(ColOrden)

        Dim ColFormatString As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_FORMATSTRING")
        ColFormatString.ReadOnly = False
        ColFormatString.Title = "Formato"
        ColFormatString.Width = 80
        Me.GCFields.Columns.Add(ColFormatString)

        Dim CBVisible As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_VISIBLE", Type.GetType("System.Boolean"))
        CBVisible.ReadOnly = False
        CBVisible.Title = "Vis."
        CBVisible.Width = 40

        Me.GCFields.Columns.Add(CBVisible)

        Dim cbTotal As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_TOTAL", Type.GetType("System.Boolean"))
        cbTotal.ReadOnly = False
        cbTotal.Title = "Total"
        cbTotal.Width = 40

        Me.GCFields.Columns.Add(cbTotal)


        Dim cbUpd As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ACTUALIZABLE", Type.GetType("System.Boolean"))
        cbUpd.ReadOnly = False
        cbUpd.Title = "Act."
        cbUpd.Width = 40

        Me.GCFields.Columns.Add(cbUpd)
        cbUpd = Nothing

        Dim cbUpdm As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ACTUALIZABLEMEMO", Type.GetType("System.Boolean"))
        cbUpdm.ReadOnly = False
        cbUpdm.Title = "Memo"
        cbUpdm.Width = 40

        Me.GCFields.Columns.Add(cbUpdm)
        cbUpdm = Nothing

        Dim ColPosiblesValores As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_POSIBLESOPCIONES")
        ColPosiblesValores.ReadOnly = False
        ColPosiblesValores.Title = "Posibles valores"
        ColPosiblesValores.Width = 200
        Me.GCFields.Columns.Add(ColPosiblesValores)

        Dim ColDEfecto As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_VALORDEFECTO")
        ColDEfecto.ReadOnly = False
        ColDEfecto.Title = "Defecto"
        ColDEfecto.Width = 100
        Me.GCFields.Columns.Add(ColDEfecto)

        Dim ColPosiblesColores As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_POSIBLESCOLORES")
        ColPosiblesColores.ReadOnly = False
        ColPosiblesColores.Title = "Posibles colores"
        ColPosiblesColores.Width = 200
        Me.GCFields.Columns.Add(ColPosiblesColores)


        Dim ColTablaORigen As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ACTUALIZARTABLA")
        ColTablaORigen.ReadOnly = False
        ColTablaORigen.Title = "Tabla a actualizar"
        ColTablaORigen.Width = 100
        Me.GCFields.Columns.Add(ColTablaORigen)

        Dim ColClaveORigen As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ACTUALIZARCLAVE")
        ColClaveORigen.ReadOnly = False
        ColClaveORigen.Title = "Campos clave tabla"
        ColClaveORigen.Width = 100
        Me.GCFields.Columns.Add(ColClaveORigen)

        Dim ColCampoOrigen As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ACTUALIZARCAMPO")
        ColCampoOrigen.ReadOnly = False
        ColCampoOrigen.Title = "Campo a actualizar"
        ColCampoOrigen.Width = 100
        Me.GCFields.Columns.Add(ColCampoOrigen)

        Dim ColSelectVista As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_SELECTVISTA")
        ColSelectVista.ReadOnly = False
        ColSelectVista.Title = "Vista selección para buscar"
        ColSelectVista.Width = 100
        Me.GCFields.Columns.Add(ColSelectVista)


        Dim cbEsClave As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ESCLAVE", Type.GetType("System.Boolean"))
        cbEsClave.ReadOnly = False
        cbEsClave.Title = "Clave"
        cbEsClave.Width = 40

        Me.GCFields.Columns.Add(cbEsClave)

        ' Hidden; filled from the table's column type and saved unchanged with the record.
        Dim ColDatatype As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_DATATYPE")
        ColDatatype.ReadOnly = False
        ColDatatype.Title = "Datos"
        ColDatatype.Width = 120
        ColDatatype.Visible = False

        Me.GCFields.Columns.Add(ColDatatype)

        Me.GCFields.EndInit()

        'recupera el grid si existe ya
        Dim aunit As New cUnitOfWork(True, m_conentities)
        Dim agridservice As New cGridService(aunit)
        Dim agrid As ZALMETEC_GRID
        agrid = agridservice.getByCode(m_grid)
        ' Without a definition there is no table to list, so construction stops here.
        If (agrid Is Nothing) Then
            Throw New Exception("No se encuentra la definición del grid")
        End If
        'recupera los datos que tenga el grid p0ara esta cabecera
        Dim aorden As Integer = 1
        ' Column info is read through the data manager's connection, not through the unit of work
        ' above.
        Dim svcgrid As New cDBCamposService(m_apendm.pConnectionString)
        For Each amatch As TableInfo In svcgrid.getInfoFromTable(agrid.ZALMETEC_TABLA)
            Dim adatarow As Xceed.Grid.DataRow

            adatarow = Me.GCFields.DataRows.AddNew()
            adatarow.BeginEdit()
            adatarow.Cells("ZALMETEC_NOMBRE").Value = amatch.ColName
            adatarow.Cells("ZALMETEC_CAMPO").Value = amatch.ColName
            adatarow.Cells("ZALMETEC_DATATYPE").Value = amatch.TypeName
            ' Order follows the table's column sequence: a table with columns ID, NAME, PRICE
            ' gives rows with order 1, 2 and 3.
            adatarow.Cells("ZALMETEC_ORDEN").Value = aorden
            adatarow.Cells("ZALMETEC_WIDTH").Value = 100
            ' Only rows created here get the save handler, so every row that can be saved comes
            ' from this loop.
            AddHandler adatarow.EditEnded, AddressOf RowEndPrevision

            ' EditEnded fires here while m_loadinggrids is True, so the new row is not saved.
            adatarow.EndEdit()
            aorden = aorden + 1
        Next
        m_loadinggrids = False
    End Sub

    ''' <summary>
    ''' Handles a row's EditEnded. For rows with a stored key it loads the record, then deletes it
    ''' if the row is unchecked or overwrites it if checked. For rows without a key it builds a new
    ''' record, which is only saved if the row is checked. An unchecked row without a key does
    ''' nothing.
    ''' </summary>
    Private Sub RowEndPrevision(sender As Object, e As System.EventArgs)

        If m_loadinggrids = True Then
            Exit Sub
        End If

        Dim afila As Xceed.Grid.DataRow
        'escribirmos los datos en la infomación que hay en la prevision 
        afila = CType(sender, Xceed.Grid.DataRow)


        If afila Is Nothing = False Then
            Try
                ' A fresh unit of work per edit, so each row's save or delete is committed on its
                ' own.
                Dim aunit As New cUnitOfWork(True, m_conentities)
                Dim afieldsservice As New cGridCamposService(aunit)
                Dim afield As ZALMETEC_GRIDCAMPOS

                'necesitamos eliminar las filas que no estén seleccionadas y que estén en la base de datos
                If afila.Cells("ZALMETEC_CODGRIDCAMPOS") Is Nothing = False AndAlso afila.Cells("ZALMETEC_CODGRIDCAMPOS").Value Is Nothing = False Then
                    afield = afieldsservice.getByCode(CType(afila.Cells("ZALMETEC_CODGRIDCAMPOS").Value, String))

                    ' Exits after deleting, so an unchecked row never reaches Save. The key goes
                    ' with the record, so checking the row again stores a new one.
                    If afila.Cells("ZALMETEC_SELECCIONADO").Value = False Then
                        afieldsservice.Delete(afield, True)
                        afila.Cells("ZALMETEC_CODGRIDCAMPOS").Value = Nothing
                        'saltamos esta fila, no la guardamos
                        Exit Sub
                    End If
                Else
                    afield = New ZALMETEC_GRIDCAMPOS
                End If

                ' Boolean cells are stored as cConst.CONST_SI or CONST_NO strings; loadElements
                ' turns them back into booleans by comparing with CONST_SI.
                If afila.Cells("ZALMETEC_SELECCIONADO").Value = True Then
                    'El momento no permite ver las previsiones en grid master detaill
                    Dim acabecera As String = cConst.CONST_NO
                    ' The header or detail flag is the view the rows were loaded for, so an edit
                    ' ended by switching the view is stored under the view it was made in.
                    If m_cabecera = True Then
                        acabecera = cConst.CONST_SI
                    End If

                    afield.ZALMETEC_ESCABECERA = acabecera
                    afield.ZALMETEC_CODGRID = m_grid
                    Dim ak As String = cConst.CONST_NO
                    If afila.Cells("ZALMETEC_ESCLAVE").Value = True Then
                        ak = cConst.CONST_SI
                    End If
                    afield.ZALMETEC_ESCLAVE = ak


                    afield.ZALMETEC_CAMPO = CType(afila.Cells("ZALMETEC_CAMPO").Value, String)
                    afield.ZALMETEC_NOMBRE = CType(afila.Cells("ZALMETEC_NOMBRE").Value, String)
                    afield.ZALMETEC_DATATYPE = CType(afila.Cells("ZALMETEC_DATATYPE").Value, String)

                    ' An empty order cell converts to 0 here, while width goes through Integer? so
                    ' an empty cell is stored as Nothing.
                    afield.ZALMETEC_ORDEN = CType(afila.Cells("ZALMETEC_ORDEN").Value, Integer)
                    afield.ZALMETEC_WIDTH = CType(afila.Cells("ZALMETEC_WIDTH").Value, Integer?)
                    afield.ZALMETEC_FORMATSTRING = CType(afila.Cells("ZALMETEC_FORMATSTRING").Value, String)
                    afield.ZALMETEC_POSIBLESOPCIONES = CType(afila.Cells("ZALMETEC_POSIBLESOPCIONES").Value, String)
                    afield.ZALMETEC_VALORDEFECTO = CType(afila.Cells("ZALMETEC_VALORDEFECTO").Value, String)

                    afield.ZALMETEC_ACTUALIZARTABLA = CType(afila.Cells("ZALMETEC_ACTUALIZARTABLA").Value, String)
                    afield.ZALMETEC_ACTUALIZARCLAVE = CType(afila.Cells("ZALMETEC_ACTUALIZARCLAVE").Value, String)
                    afield.ZALMETEC_ACTUALIZARCAMPO = CType(afila.Cells("ZALMETEC_ACTUALIZARCAMPO").Value, String)
                    afield.ZALMETEC_SELECTVISTA = CType(afila.Cells("ZALMETEC_SELECTVISTA").Value, String)

                    afield.ZALMETEC_POSIBLESCOLORES = CType(afila.Cells("ZALMETEC_POSIBLESCOLORES").Value, String)
                    Dim atot As String = cConst.CONST_NO
                    If afila.Cells("ZALMETEC_TOTAL").Value = True Then
                        atot = cConst.CONST_SI
                    End If
                    afield.ZALMETEC_TOTAL = atot

                    Dim avis As String = cConst.CONST_NO
                    If afila.Cells("ZALMETEC_VISIBLE").Value = True Then
                        avis = cConst.CONST_SI
                    End If

                    afield.ZALMETEC_VISIBLE = avis

                    Dim aupd As String = cConst.CONST_NO
                    If afila.Cells("ZALMETEC_ACTUALIZABLE").Value = True Then
                        aupd = cConst.CONST_SI
                    End If
                    afield.ZALMETEC_ACTUALIZABLE = aupd
                    aupd = cConst.CONST_NO
                    If afila.Cells("ZALMETEC_ACTUALIZABLEMEMO").Value = True Then
                        aupd = cConst.CONST_SI
                    End If
                    afield.ZALMETEC_ACTUALIZABLEMEMO = aupd
                    afieldsservice.Save(afield, True, True)
                    ' Writing the new key back means the next edit of this row loads and updates
                    ' the same record instead of creating another.
                    afila.Cells("ZALMETEC_CODGRIDCAMPOS").Value = afield.ZALMETEC_CODGRIDCAMPOS
                End If

            Catch ex As Exception
                ' The row keeps its edited cells, and its key stays as it was, so the same edit
                ' can be ended again to retry.
                KryptonMessageBox.Show("Error al guardar previsión. " & ex.Message, "Error")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Fills every row from the stored records of the view chosen by RadioCabecera, then deletes
    ''' records of that view that matched no row. It also records the view in m_cabecera, which
    ''' RowEndPrevision uses for later saves.
    ''' </summary>
    Public Sub loadElements()
        m_loadinggrids = True
        ' Cleared in Finally, so a failed load does not leave later row edits unsaved.
        Try

            Dim aunit As New cUnitOfWork(True, m_conentities)
            Dim afieldsservice As New cGridCamposService(aunit)
            Dim acabecera As String = cConst.CONST_NO
            If Me.RadioCabecera.Checked = True Then
                acabecera = cConst.CONST_SI
            End If
            ' Set only here, so rows are saved under the view they were last loaded for, not the
            ' radio state at save time.
            m_cabecera = Me.RadioCabecera.Checked
            Dim alist As New List(Of String)
            For Each arow As Xceed.Grid.DataRow In Me.GCFields.DataRows
                ' Matched by grid code, table column name and view flag. A column can have one
                ' record for the header view and another for the detail view.
                Dim afield As ZALMETEC_GRIDCAMPOS = afieldsservice.getByCodGridCampoCabecera(m_grid, CType(arow.Cells("ZALMETEC_CAMPO").Value, String), acabecera)
                arow.BeginEdit()
                ' No record: the row is unchecked and its options are reset, but its name and
                ' order keep whatever they held before.
                If afield Is Nothing = True Then
                    arow.Cells("ZALMETEC_SELECCIONADO").Value = False
                    arow.Cells("ZALMETEC_CODGRIDCAMPOS").Value = Nothing
                    arow.Cells("ZALMETEC_VISIBLE").Value = False
                    arow.Cells("ZALMETEC_TOTAL").Value = False
                    arow.Cells("ZALMETEC_ACTUALIZABLE").Value = False
                    arow.Cells("ZALMETEC_ACTUALIZABLEMEMO").Value = False
                    arow.Cells("ZALMETEC_ESCLAVE").Value = False
                    arow.Cells("ZALMETEC_WIDTH").Value = 100
                    arow.Cells("ZALMETEC_FORMATSTRING").Value = ""
                    arow.Cells("ZALMETEC_POSIBLESOPCIONES").Value = ""
                    arow.Cells("ZALMETEC_VALORDEFECTO").Value = ""
                    arow.Cells("ZALMETEC_ACTUALIZARTABLA").Value = ""
                    arow.Cells("ZALMETEC_ACTUALIZARCLAVE").Value = ""
                    arow.Cells("ZALMETEC_ACTUALIZARCAMPO").Value = ""
                    arow.Cells("ZALMETEC_SELECTVISTA").Value = ""
                    arow.Cells("ZALMETEC_POSIBLESCOLORES").Value = ""

                Else
                    ' Collects the column names that matched, for the deletion pass below.
                    alist.Add(afield.ZALMETEC_CAMPO)
                    arow.Cells("ZALMETEC_SELECCIONADO").Value = True
                    arow.Cells("ZALMETEC_CODGRIDCAMPOS").Value = afield.ZALMETEC_CODGRIDCAMPOS
                    arow.Cells("ZALMETEC_NOMBRE").Value = afield.ZALMETEC_NOMBRE
                    arow.Cells("ZALMETEC_VISIBLE").Value = (afield.ZALMETEC_VISIBLE = cConst.CONST_SI)
                    arow.Cells("ZALMETEC_TOTAL").Value = (afield.ZALMETEC_TOTAL = cConst.CONST_SI)
                    arow.Cells("ZALMETEC_ORDEN").Value = afield.ZALMETEC_ORDEN
                    arow.Cells("ZALMETEC_ACTUALIZABLE").Value = (afield.ZALMETEC_ACTUALIZABLE = cConst.CONST_SI)
                    arow.Cells("ZALMETEC_ACTUALIZABLEMEMO").Value = (afield.ZALMETEC_ACTUALIZABLEMEMO = cConst.CONST_SI)
                    arow.Cells("ZALMETEC_ESCLAVE").Value = (afield.ZALMETEC_ESCLAVE = cConst.CONST_SI)
                    arow.Cells("ZALMETEC_WIDTH").Value = afield.ZALMETEC_WIDTH
                    arow.Cells("ZALMETEC_FORMATSTRING").Value = afield.ZALMETEC_FORMATSTRING
                    arow.Cells("ZALMETEC_POSIBLESOPCIONES").Value = afield.ZALMETEC_POSIBLESOPCIONES
                    arow.Cells("ZALMETEC_VALORDEFECTO").Value = afield.ZALMETEC_VALORDEFECTO
                    arow.Cells("ZALMETEC_ACTUALIZARTABLA").Value = afield.ZALMETEC_ACTUALIZARTABLA
                    arow.Cells("ZALMETEC_ACTUALIZARCLAVE").Value = afield.ZALMETEC_ACTUALIZARCLAVE
                    arow.Cells("ZALMETEC_ACTUALIZARCAMPO").Value = afield.ZALMETEC_ACTUALIZARCAMPO
                    arow.Cells("ZALMETEC_SELECTVISTA").Value = afield.ZALMETEC_SELECTVISTA
                    arow.Cells("ZALMETEC_POSIBLESCOLORES").Value = afield.ZALMETEC_POSIBLESCOLORES
                End If
                arow.EndEdit()
            Next

            'elimina de la previsión los que estén en ella y no estén en la lista
            If alist.Count > 0 Then
                ' Example: table columns A, B, C, and stored records for A and D. Only A matched,
                ' so alist is {A}, D is marked not existing and is deleted.
                Dim alistaeliminar As List(Of ZALMETEC_GRIDCAMPOS) = afieldsservice.getByCodGrid(m_grid, acabecera).ToList
                For Each afiel As ZALMETEC_GRIDCAMPOS In alistaeliminar
                    For Each adesc As String In alist
                        If afiel.ZALMETEC_CAMPO = adesc Then
                            'está en la lista
                            afiel.Exists = True
                            Exit For
                        End If
                    Next
                Next
                ' SaveChanges on this unit of work runs once after the loop, and only when at
                ' least one record was deleted.
                Dim ahaschanges As Boolean = False
                For Each afiel As ZALMETEC_GRIDCAMPOS In alistaeliminar
                    If afiel.Exists = False Then
                        afieldsservice.Delete(afiel, False)
                        ahaschanges = True
                    End If
                Next
                If ahaschanges = True Then
                    aunit.SaveChanges()
                End If
            End If
        Finally
            m_loadinggrids = False
        End Try

    End Sub

    ''' <summary>
    ''' Ends pending edits, then reloads the rows for the view the radio now shows.
    ''' </summary>
    Private Sub RadioCabecera_CheckedChanged(sender As Object, e As EventArgs) Handles RadioCabecera.CheckedChanged
        ' Pending edits on selected rows are ended first, so they are saved, under the view they
        ' were made in, before loadElements overwrites the cells.
        doEndEditLineas()
        loadElements()
    End Sub
    ''' <summary>
    ''' loadElements reads RadioCabecera, not the sender, so this handler loads the same view as the
    ''' one above.
    ''' </summary>
    Private Sub RadioDetalle_CheckedChanged(sender As Object, e As EventArgs) Handles RadioDetalle.CheckedChanged
        doEndEditLineas()
        loadElements()
    End Sub
    ''' <summary>
    ''' First fill of the rows, for whichever radio is checked when the form loads.
    ''' </summary>
    Private Sub FormZalmetecEditFields_Load(sender As Object, e As EventArgs) Handles Me.Load
        loadElements()
    End Sub
    ''' <summary>
    ''' Keeps the grid 20 narrower than the form, and below the group box with 40 to spare in
    ''' height.
    ''' </summary>
    Private Sub FormZalmetecEditFields_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.GCFields.Width = Me.Width - 20
        Me.GCFields.Height = Me.Height - Me.KryptonGroup1.Height - 40
    End Sub


    ''' <summary>
    ''' Ending an edit raises EditEnded, so RowEndPrevision saves the row while m_loadinggrids is
    ''' False. Only selected rows are checked, and any exception is swallowed so the caller still
    ''' goes on.
    ''' </summary>
    Private Sub doEndEditLineas()
        Try
            If Me.GCFields.SelectedRows.Count > 0 Then
                For Each selectedrow As Xceed.Grid.DataRow In Me.GCFields.SelectedRows
                    If selectedrow.IsBeingEdited = True Then
                        selectedrow.EndEdit()
                    End If
                Next

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Ends pending edits when the form is shown or hidden, so closing or hiding it saves the row
    ''' being edited.
    ''' </summary>
    Private Sub FormZalmetecEditFields_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doEndEditLineas()
    End Sub
End Class
