''' <summary>
''' Shows two license grids and opens dialogs to change them: GRID lists the serial numbers assigned
''' to each user, grouped by product, and GRIDP lists the registered product serials with activation
''' date and license number. The data comes from the clsLicencia object passed to the constructor,
''' and the data manager is only handed on to the child dialogs. On load, columns are built before
''' rows are filled, because the fill routines write cells by column name. Every toolbar action
''' works on the first selected row, then reloads the affected grids after the dialog or call
''' returns, whatever the dialog result.
''' </summary>
Public Class FormLicRegistra
    Private apendm As Zalmetec.clsDataManager
    Private lic As clsLicencia

    ''' <summary>
    ''' The license keys are assigned before InitializeComponent, so they are already set when the
    ''' designer code creates the grid and editor controls.
    ''' </summary>
    Public Sub New(ByRef papendm As Zalmetec.clsDataManager, plic As clsLicencia)
        Xceed.Grid.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-GRID"
        Xceed.Editors.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-EDIT"
        Xceed.Validation.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-VALI"
        apendm = papendm
        lic = plic
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Column setup must run before filling, because llenagrid and llenagridp address cells by the
    ''' column names created in initializeGrid and initializeGridP.
    ''' </summary>
    Private Sub FormLicRegistra_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        initializeGrid()
        initializeGridP()
        llenagrid()
        llenagridp()


    End Sub

    ''' <summary>
    ''' Rebuilds GRID from scratch by clearing its rows and adding one row per record from
    ''' lic.GetProductoUsuario; it is also called after adding or deleting a user assignment.
    ''' </summary>
    Private Sub llenagrid()
        Try
            Dim irow As Integer = 0
            GRID.DataRows.Clear()
            GRID.BeginInit()
            Dim usr As DataSet = lic.GetProductoUsuario()

            For Each dr As DataRow In usr.Tables(0).Rows
                Dim nr As Xceed.Grid.DataRow = GRID.DataRows.AddNew()
                nr.Cells("ZALMETEC_NUMSERIE").Value = dr("ZALMETEC_NUMSERIE")
                nr.Cells("ZALMETEC_USUARIO").Value = dr("ZALMETEC_USUARIO")
                nr.Cells("ZALMETEC_DESCPRODUCTO").Value = dr("ZALMETEC_DESCPRODUCTO")
                nr.EndEdit()
                irow = irow + 1
            Next
            GRID.EndInit()
        Catch ex As Exception

        End Try
       
    End Sub

    ''' <summary>
    ''' Rebuilds GRIDP from lic.GetProductosZalmetec; each row also gets a license number taken from
    ''' inside the serial.
    ''' </summary>
    Private Sub llenagridp()
        Try
            Dim irow As Integer = 0
            GRIDP.DataRows.Clear()
            GRIDP.BeginInit()
            Dim prod As DataSet = lic.GetProductosZalmetec()

            For Each dr As DataRow In prod.Tables(0).Rows
                Dim nr As Xceed.Grid.DataRow = GRIDP.DataRows.AddNew()
                nr.Cells("ZALMETEC_NUMSERIE").Value = dr("ZALMETEC_NUMSERIE")
                nr.Cells("ZALMETEC_FECHAACTIVACION").Value = dr("ZALMETEC_FECHAACTIVACION")
                nr.Cells("ZALMETEC_DESCPRODUCTO").Value = dr("ZALMETEC_DESCPRODUCTO")
                ' The license number is the two characters at zero-based positions 16 and 17 of
                ' the serial, so serials need at least 18 characters; for a 20-character serial,
                ' its 17th and 18th characters are shown.
                nr.Cells("ZALMETEC_NUMLIC").Value = dr("ZALMETEC_NUMSERIE").ToString.Substring(16, 2)
                nr.EndEdit()
                irow = irow + 1
            Next
            GRIDP.EndInit()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub initializeGrid()
        GRID.BeginInit()

        '-------------------- CONFIGURACION DE LAS COLUMNAS --------------------------------

        ' Numero Serie
        Dim col1 As New Xceed.Grid.Column("ZALMETEC_NUMSERIE")
        ' The serial stays hidden but still holds the value that BTDELUSU reads to identify which
        ' assignment to delete.
        col1.Visible = False
        GRID.Columns.Add(col1)

        ' INFORMACION
        Dim col2 As New Xceed.Grid.Column("ZALMETEC_USUARIO")
        col2.Width = 150
        col2.Visible = True
        col2.ReadOnly = True
        col2.Title = "Usuario"
        GRID.Columns.Add(col2)

        ' INFORMACION
        Dim col3 As New Xceed.Grid.Column("ZALMETEC_DESCPRODUCTO")
        col3.Width = 150
        col3.Visible = True
        col3.ReadOnly = True
        col3.Title = "Producto"
        GRID.Columns.Add(col3)

        ''---------------------------------------------

        'Agrupamos por producto, con una fila de cabecera para cada grupo
        Dim gr As Xceed.Grid.Group = New Xceed.Grid.Group()
        ' Rows are grouped by product description, and each group gets a header row whose title is
        ' the group key, i.e. the product description itself.
        gr.GroupBy = "ZALMETEC_DESCPRODUCTO"
        Dim GroupManagerRow1 As Xceed.Grid.GroupManagerRow = New Xceed.Grid.GroupManagerRow()
        GroupManagerRow1.TitleFormat = "%GROUPKEY%"
        gr.HeaderRows.Add(GroupManagerRow1)
        GRID.GroupTemplates.Add(gr)
        GRID.EndInit()

    End Sub

    ''' <summary>
    ''' Unlike GRID, the serial column here is visible and not marked read-only.
    ''' </summary>
    Private Sub initializeGridP()
        GRIDP.BeginInit()

        '-------------------- CONFIGURACION DE LAS COLUMNAS --------------------------------


        ' INFORMACION
        Dim col2 As New Xceed.Grid.Column("ZALMETEC_NUMSERIE")
        col2.Visible = True
        col2.Width = 150
        col2.Title = "Num.Serie"
        GRIDP.Columns.Add(col2)

        ' INFORMACION
        Dim col3 As New Xceed.Grid.Column("ZALMETEC_DESCPRODUCTO")
        col3.Width = 150
        col3.Visible = True
        col3.ReadOnly = True
        col3.Title = "Producto"
        GRIDP.Columns.Add(col3)

        ' INFORMACION
        Dim col4 As New Xceed.Grid.Column("ZALMETEC_FECHAACTIVACION", GetType(DateTime))
        col4.Width = 150
        col4.Visible = True
        col4.ReadOnly = True
        col4.Title = "Fecha Act."
        GRIDP.Columns.Add(col4)

        ' INFORMACION
        Dim col7 As New Xceed.Grid.Column("ZALMETEC_NUMLIC")
        col7.Width = 50
        col7.Visible = True
        col7.ReadOnly = True
        col7.Title = "Nº. Lic."
        GRIDP.Columns.Add(col7)

        ''---------------------------------------------



        GRIDP.EndInit()

    End Sub

    ''' <summary>
    ''' Opens the user-product assignment dialog; its result is ignored and GRID is reloaded in
    ''' every case.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles BTADDUSU.Click
        Dim R As New FormLicUsuarioProd(apendm, lic)
        Dim resp = R.ShowDialog()
        llenagrid()


    End Sub

    ''' <summary>
    ''' Opens product registration; GRIDP is always reloaded afterwards, but GRID is not.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles BTADDPROD.Click
        Dim R As New FormLicRegProducto(apendm, lic)
        Dim resp = R.ShowDialog()
        llenagridp()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles BTDELPROD.Click
        'desregistra el producto
        If Me.GRIDP.SelectedRows.Count = 0 Then Return
        Dim drow As Xceed.Grid.DataRow = CType(Me.GRIDP.SelectedRows(0), Xceed.Grid.DataRow)
        If (Not drow Is Nothing) Then
            Dim llave As String
            llave = drow.Cells("ZALMETEC_NUMSERIE").Value
            ' Only serials whose first five characters, after trimming, equal lic.idproducto may
            ' be unregistered here; other products are refused with a warning.
            If (llave.Trim.Substring(0, 5) <> lic.idproducto) Then
                MessageBox.Show("Este producto no puede ser desregistrado desde este punto.", "Aviso", MessageBoxButtons.OK)
                Return

            End If
            If (MessageBox.Show("Esta seguro/a?", "Desregistrar", MessageBoxButtons.YesNo) = DialogResult.Yes) Then
                'desregistra el Numero de Serie
                lic.Desregistra(llave)
                ' Both grids are reloaded, since unregistering a serial can affect the user
                ' assignments listed in GRID as well as GRIDP.
                llenagridp()
                llenagrid()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes one user-product assignment, identified by the pair of user and serial read from the
    ''' selected row, after a Yes/No confirmation.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles BTDELUSU.Click
        If Me.GRID.SelectedRows.Count = 0 Then Return
        Dim drow As Xceed.Grid.DataRow = CType(Me.GRID.SelectedRows(0), Xceed.Grid.DataRow)
        If (Not drow Is Nothing) Then
            Dim llave As String
            Dim usuario As String
            llave = drow.Cells("ZALMETEC_NUMSERIE").Value
            usuario = drow.Cells("ZALMETEC_USUARIO").Value
            If (MessageBox.Show("Esta seguro/a?", "Borrar Usuario/Producto", MessageBoxButtons.YesNo) = DialogResult.Yes) Then
                lic.BorraProductoUsuario(usuario, llave)
                llenagrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reactivation uses the same five-character product check as unregistering, then opens
    ''' FormLicRegProdAct for the chosen serial and reloads both grids when it closes.
    ''' </summary>
    Private Sub TBREACT_Click(sender As Object, e As EventArgs) Handles TBREACT.Click
        If Me.GRIDP.SelectedRows.Count = 0 Then Return
        Dim drow As Xceed.Grid.DataRow = CType(Me.GRIDP.SelectedRows(0), Xceed.Grid.DataRow)
        If (Not drow Is Nothing) Then
            Dim llave As String
            llave = drow.Cells("ZALMETEC_NUMSERIE").Value
            If (llave.Trim.Substring(0, 5) <> lic.idproducto) Then
                MessageBox.Show("Este producto no puede ser reactivado desde este punto.", "Aviso", MessageBoxButtons.OK)
                Return

            End If
            Dim react As New FormLicRegProdAct(apendm, lic, llave)
            Dim resp = react.ShowDialog()
            llenagridp()
            llenagrid()
        End If

    End Sub

    ''' <summary>
    ''' Opens FormLicRegCambiaNS for the selected serial, again limited to serials of the current
    ''' product, and refreshes both grids afterwards.
    ''' </summary>
    Private Sub BTCAMBIONS_Click(sender As Object, e As EventArgs) Handles BTCAMBIONS.Click
        If Me.GRIDP.SelectedRows.Count = 0 Then Return
        Dim drow As Xceed.Grid.DataRow = CType(Me.GRIDP.SelectedRows(0), Xceed.Grid.DataRow)
        If (Not drow Is Nothing) Then
            Dim llave As String
            llave = drow.Cells("ZALMETEC_NUMSERIE").Value
            If (llave.Trim.Substring(0, 5) <> lic.idproducto) Then
                MessageBox.Show("Este producto no puede ser modificado desde este punto.", "Aviso", MessageBoxButtons.OK)
                Return

            End If
            Dim ns As New FormLicRegCambiaNS(apendm, lic, llave)
            Dim resp = ns.ShowDialog()
            llenagridp()
            llenagrid()
        End If
    End Sub
End Class
