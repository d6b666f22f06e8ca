<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLicRegistra
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLicRegistra))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GRID = New Xceed.Grid.GridControl()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.GroupByRow1 = New Xceed.Grid.GroupByRow()
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.aaaa = New System.Windows.Forms.ToolStrip()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GRIDP = New Xceed.Grid.GridControl()
        Me.DataRow1 = New Xceed.Grid.DataRow()
        Me.GroupByRow2 = New Xceed.Grid.GroupByRow()
        Me.ColumnManagerRow2 = New Xceed.Grid.ColumnManagerRow()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.BTADDUSU = New System.Windows.Forms.ToolStripButton()
        Me.BTDELUSU = New System.Windows.Forms.ToolStripButton()
        Me.BTADDPROD = New System.Windows.Forms.ToolStripButton()
        Me.BTDELPROD = New System.Windows.Forms.ToolStripButton()
        Me.TBREACT = New System.Windows.Forms.ToolStripButton()
        Me.BTCAMBIONS = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.GRID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.aaaa.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.GRIDP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(554, 337)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GRID)
        Me.TabPage1.Controls.Add(Me.aaaa)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(546, 311)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Usuarios"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GRID
        '
        Me.GRID.DataRowTemplate = Me.dataRowTemplate1
        Me.GRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRID.FixedHeaderRows.Add(Me.GroupByRow1)
        Me.GRID.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.GRID.Location = New System.Drawing.Point(3, 28)
        Me.GRID.Name = "GRID"
        Me.GRID.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.GRID.Size = New System.Drawing.Size(540, 280)
        Me.GRID.TabIndex = 1
        Me.GroupByRow1.Visible = True
        '
        'aaaa
        '
        Me.aaaa.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.aaaa.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BTADDUSU, Me.BTDELUSU})
        Me.aaaa.Location = New System.Drawing.Point(3, 3)
        Me.aaaa.Name = "aaaa"
        Me.aaaa.Size = New System.Drawing.Size(540, 25)
        Me.aaaa.TabIndex = 0
        Me.aaaa.Text = "ToolStrip1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GRIDP)
        Me.TabPage2.Controls.Add(Me.ToolStrip2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(546, 311)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Registrar Productos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GRIDP
        '
        Me.GRIDP.DataRowTemplate = Me.DataRow1
        Me.GRIDP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRIDP.FixedHeaderRows.Add(Me.GroupByRow2)
        Me.GRIDP.FixedHeaderRows.Add(Me.ColumnManagerRow2)
        Me.GRIDP.Location = New System.Drawing.Point(3, 28)
        Me.GRIDP.Name = "GRIDP"
        Me.GRIDP.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.GRIDP.Size = New System.Drawing.Size(540, 280)
        Me.GRIDP.TabIndex = 2
        Me.GroupByRow2.Visible = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BTADDPROD, Me.BTDELPROD, Me.TBREACT, Me.BTCAMBIONS})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(540, 25)
        Me.ToolStrip2.TabIndex = 1
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'BTADDUSU
        '
        Me.BTADDUSU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTADDUSU.Image = CType(resources.GetObject("BTADDUSU.Image"), System.Drawing.Image)
        Me.BTADDUSU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTADDUSU.Name = "BTADDUSU"
        Me.BTADDUSU.Size = New System.Drawing.Size(23, 22)
        Me.BTADDUSU.Text = "Añadir Permiso"
        '
        'BTDELUSU
        '
        Me.BTDELUSU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTDELUSU.Image = CType(resources.GetObject("BTDELUSU.Image"), System.Drawing.Image)
        Me.BTDELUSU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTDELUSU.Name = "BTDELUSU"
        Me.BTDELUSU.Size = New System.Drawing.Size(23, 22)
        Me.BTDELUSU.Text = "Eliminar Permiso"
        '
        'BTADDPROD
        '
        Me.BTADDPROD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTADDPROD.Image = CType(resources.GetObject("BTADDPROD.Image"), System.Drawing.Image)
        Me.BTADDPROD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTADDPROD.Name = "BTADDPROD"
        Me.BTADDPROD.Size = New System.Drawing.Size(23, 22)
        Me.BTADDPROD.Text = "Registrar Producto"
        '
        'BTDELPROD
        '
        Me.BTDELPROD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTDELPROD.Image = CType(resources.GetObject("BTDELPROD.Image"), System.Drawing.Image)
        Me.BTDELPROD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTDELPROD.Name = "BTDELPROD"
        Me.BTDELPROD.Size = New System.Drawing.Size(23, 22)
        Me.BTDELPROD.Text = "Eliminar Registro"
        '
        'TBREACT
        '
        Me.TBREACT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TBREACT.Image = CType(resources.GetObject("TBREACT.Image"), System.Drawing.Image)
        Me.TBREACT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TBREACT.Name = "TBREACT"
        Me.TBREACT.Size = New System.Drawing.Size(23, 22)
        Me.TBREACT.Text = "Reactivar Producto"
        '
        'BTCAMBIONS
        '
        Me.BTCAMBIONS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTCAMBIONS.Image = CType(resources.GetObject("BTCAMBIONS.Image"), System.Drawing.Image)
        Me.BTCAMBIONS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTCAMBIONS.Name = "BTCAMBIONS"
        Me.BTCAMBIONS.Size = New System.Drawing.Size(23, 22)
        Me.BTCAMBIONS.Text = "Cambio de Numero de Serie"
        '
        'FormLicRegistra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 337)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLicRegistra"
        Me.Text = "Registro de Módulos"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.GRID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.aaaa.ResumeLayout(False)
        Me.aaaa.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.GRIDP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataRow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents aaaa As ToolStrip
    Friend WithEvents BTADDUSU As ToolStripButton
    Friend WithEvents BTDELUSU As ToolStripButton
    Friend WithEvents GRID As Xceed.Grid.GridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents GroupByRow1 As Xceed.Grid.GroupByRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GRIDP As Xceed.Grid.GridControl
    Friend WithEvents DataRow1 As Xceed.Grid.DataRow
    Friend WithEvents GroupByRow2 As Xceed.Grid.GroupByRow
    Friend WithEvents ColumnManagerRow2 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents BTADDPROD As ToolStripButton
    Friend WithEvents BTDELPROD As ToolStripButton
    Friend WithEvents TBREACT As ToolStripButton
    Friend WithEvents BTCAMBIONS As ToolStripButton
End Class
