' Lists licence connections in a read-only Xceed grid grouped by user, and lets the user release
' one. On load, initializeGrid defines the columns and the grouping, then llenagrid fills rows
' from the licence object's connection data set. The release button calls back into that same
' licence object and then refills the grid. The licence object passed to the constructor is the
' shared source for all of this, including the F10 popup.
Imports Xceed.Grid

Public Class FormLicConexiones

    Private apendm As Zalmetec.clsDataManager
    Private lic As clsLicencia
    Public Sub New(ByRef papendm As Zalmetec.clsDataManager, ByVal plic As clsLicencia)
        ' Licence keys are assigned before InitializeComponent runs, ahead of any Xceed control
        ' built there.
        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"
        Xceed.Editors.Licenser.LicenseKey = "XCEED-EDITORS-LICENSE-KEY"
        Xceed.Validation.Licenser.LicenseKey = "XCEED-VALIDATION-LICENSE-KEY"
        lic = plic
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean
        Dim keyCode As Integer = m.WParam.ToInt32 And Keys.KeyCode

        Select Case keyCode
            Case Keys.F10
                MessageBox.Show(lic.id_sid, "Conexión Local", MessageBoxButtons.OK)
        End Select
        ' The base call still runs, so F10 shows the popup without consuming the key.
        Return MyBase.ProcessKeyPreview(m)
    End Function

    Private Sub FormLicConexiones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        initializeGrid()
        llenagrid()
    End Sub

    Private Sub llenagrid()
        Try
            Dim i As Integer = 0
            ' Existing rows are cleared first, so refilling after a release does not duplicate
            ' entries.
            GRID.DataRows.Clear()
            GRID.BeginInit()
            Dim dset As DataSet = lic.GetAllConexion
            For Each row As System.Data.DataRow In dset.Tables(0).Rows
                Dim newRow As Xceed.Grid.DataRow = GRID.DataRows.AddNew
                newRow.Cells("ZALMETEC_NUMSERIE").Value = row("ZALMETEC_NUMSERIE")
                ' The product name is not taken from the data set; it is looked up per row from
                ' the serial number.
                newRow.Cells("ZALMETEC_NOMPROD").Value = lic.GetNomProducto(CStr(row("ZALMETEC_NUMSERIE")))
                newRow.Cells("ZALMETEC_USUARIO").Value = row("ZALMETEC_USUARIO")
                ' The date goes in as text, so the cell holds a string rather than a date value.
                newRow.Cells("ZALMETEC_FECHAULTACTIVIDAD").Value = row("ZALMETEC_FECHAULTACTIVIDAD").ToString()
                newRow.Cells("ZALMETEC_IDCONEXION").Value = row("ZALMETEC_IDCONEXION")


                newRow.EndEdit()
                i += 1
            Next
            GRID.EndInit()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub initializeGrid()
        GRID.BeginInit()

        Dim Col As Xceed.Grid.Column

        ' Each column name must match a cell key used in llenagrid; renaming one requires changing
        ' the other.
        Col = New Xceed.Grid.Column("ZALMETEC_USUARIO")
        Col.Width = 150

        Col.Visible = True
        Col.ReadOnly = True
        Col.Title = "Usuario"
        GRID.Columns.Add(Col)

        Col = New Xceed.Grid.Column("ZALMETEC_NUMSERIE")
        Col.Width = 180

        Col.Visible = True
        Col.ReadOnly = True
        Col.Title = "Número de Serie"
        GRID.Columns.Add(Col)

        Col = New Xceed.Grid.Column("ZALMETEC_NOMPROD")
        Col.Width = 180

        Col.Visible = True
        Col.ReadOnly = True
        Col.Title = "Producto"
        GRID.Columns.Add(Col)

        Col = New Xceed.Grid.Column("ZALMETEC_FECHAULTACTIVIDAD")
        Col.Width = 150

        Col.Visible = True
        Col.ReadOnly = True
        Col.Title = "Ultima Actividad"
        GRID.Columns.Add(Col)

        Col = New Xceed.Grid.Column("ZALMETEC_IDCONEXION")
        Col.Width = 280

        Col.Visible = True
        Col.ReadOnly = True
        Col.Title = "Id. Conexión"
        GRID.Columns.Add(Col)
        ' Rows are grouped by user, and each group header shows only the group key, which is the
        ' user value.
        Dim gr As Xceed.Grid.Group = New Xceed.Grid.Group
        gr.GroupBy = "ZALMETEC_USUARIO"
        Dim gb As Xceed.Grid.GroupManagerRow = New Xceed.Grid.GroupManagerRow
        gb.TitleFormat = "%GROUPKEY%"
        gr.HeaderRows.Add(gb)

        GRID.GroupTemplates.Add(gr)
        GRID.EndInit()

    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim sel As Xceed.Grid.DataRow = Nothing
        ' Only the first selected row is used, even when several rows are selected.
        If GRID.SelectedRows.Count > 0 Then sel = GRID.SelectedRows.Item(0)
        If Not sel Is Nothing Then
            Dim id_conex As String
            id_conex = CStr(sel.Cells("ZALMETEC_IDCONEXION").Value)
            Dim snum As String
            snum = CStr(sel.Cells("ZALMETEC_NUMSERIE").Value)
            If MessageBox.Show("Esta seguro/a?", "Borrar Conexión", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' The connection is released by id and serial number, then the grid is reloaded to
                ' show the change.
                lic.LiberaConexionbyIdProd(id_conex, snum)
                llenagrid()
            End If


        End If
    End Sub
End Class
