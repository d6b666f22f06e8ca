<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormZalmetecConfigurador
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormZalmetecConfigurador))
        Me.GridControlConfig = New DevExpress.XtraGrid.GridControl()
        Me.CMDelete = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BorrarZalmetecConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridViewConfig = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BTALTA = New System.Windows.Forms.Button()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        CType(Me.GridControlConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMDelete.SuspendLayout()
        CType(Me.GridViewConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControlConfig
        '
        Me.GridControlConfig.ContextMenuStrip = Me.CMDelete
        Me.GridControlConfig.Location = New System.Drawing.Point(1, 106)
        Me.GridControlConfig.MainView = Me.GridViewConfig
        Me.GridControlConfig.Name = "GridControlConfig"
        Me.GridControlConfig.Size = New System.Drawing.Size(1156, 507)
        Me.GridControlConfig.TabIndex = 0
        Me.GridControlConfig.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewConfig})
        '
        'CMDelete
        '
        Me.CMDelete.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BorrarZalmetecConfigToolStripMenuItem})
        Me.CMDelete.Name = "CMDelete"
        Me.CMDelete.Size = New System.Drawing.Size(177, 26)
        '
        'BorrarZalmetecConfigToolStripMenuItem
        '
        Me.BorrarZalmetecConfigToolStripMenuItem.Name = "BorrarZalmetecConfigToolStripMenuItem"
        Me.BorrarZalmetecConfigToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.BorrarZalmetecConfigToolStripMenuItem.Text = "Borrar Zalmetec Config"
        '
        'GridViewConfig
        '
        Me.GridViewConfig.GridControl = Me.GridControlConfig
        Me.GridViewConfig.Name = "GridViewConfig"
        Me.GridViewConfig.OptionsBehavior.Editable = False
        '
        'BTALTA
        '
        Me.BTALTA.Image = CType(resources.GetObject("BTALTA.Image"), System.Drawing.Image)
        Me.BTALTA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTALTA.Location = New System.Drawing.Point(8, 58)
        Me.BTALTA.Name = "BTALTA"
        Me.BTALTA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTALTA.Size = New System.Drawing.Size(139, 35)
        Me.BTALTA.TabIndex = 2
        Me.BTALTA.Text = "Nueva configuracion"
        Me.BTALTA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTALTA.UseVisualStyleBackColor = True
        '
        'RibbonControl1
        '
        Me.RibbonControl1.ApplicationButtonImageOptions.Image = Global.WeltaRex.My.Resources.Resources.zalmetec32x32
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 1
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2007
        Me.RibbonControl1.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(1158, 49)
        Me.RibbonControl1.StatusBar = Me.RibbonStatusBar1
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 586)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControl1
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1158, 31)
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "RibbonPage2"
        '
        'FormZalmetecConfigurador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1158, 617)
        Me.Controls.Add(Me.BTALTA)
        Me.Controls.Add(Me.GridControlConfig)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormZalmetecConfigurador"
        Me.Ribbon = Me.RibbonControl1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar1
        Me.Text = "Zalmetec Config"
        CType(Me.GridControlConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMDelete.ResumeLayout(False)
        CType(Me.GridViewConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GridControlConfig As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewConfig As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BTALTA As Button
    Friend WithEvents CMDelete As ContextMenuStrip
    Friend WithEvents BorrarZalmetecConfigToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonStatusBar1 As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
End Class
