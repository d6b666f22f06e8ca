<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormZalmetecGestionVinculosV1DEV
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormZalmetecGestionVinculosV1DEV))
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.buttNuevo = New DevExpress.XtraBars.BarButtonItem()
        Me.buttrefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.buttAñadirConImagen = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.GridControlVinculos = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirCarpetaRaizToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridViewVinculos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.APENVINCULTIPBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlVinculos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GridViewVinculos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APENVINCULTIPBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = Global.WeltaRex.My.Resources.Resources.zalmetec32x32
        Me.RibbonControl.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.RibbonControl.SearchEditItem, Me.buttNuevo, Me.buttrefresh, Me.buttAñadirConImagen})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 4
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2007
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(1125, 125)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'buttNuevo
        '
        Me.buttNuevo.Caption = "Añadir archivo"
        Me.buttNuevo.Id = 1
        Me.buttNuevo.ImageOptions.Image = CType(resources.GetObject("buttNuevo.ImageOptions.Image"), System.Drawing.Image)
        Me.buttNuevo.ImageOptions.LargeImage = CType(resources.GetObject("buttNuevo.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.buttNuevo.Name = "buttNuevo"
        '
        'buttrefresh
        '
        Me.buttrefresh.Caption = "Actualizar"
        Me.buttrefresh.Id = 2
        Me.buttrefresh.ImageOptions.Image = CType(resources.GetObject("buttrefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.buttrefresh.ImageOptions.LargeImage = CType(resources.GetObject("buttrefresh.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.buttrefresh.Name = "buttrefresh"
        '
        'buttAñadirConImagen
        '
        Me.buttAñadirConImagen.Caption = "Añadir Imagen"
        Me.buttAñadirConImagen.Id = 3
        Me.buttAñadirConImagen.ImageOptions.Image = CType(resources.GetObject("buttAñadirConImagen.ImageOptions.Image"), System.Drawing.Image)
        Me.buttAñadirConImagen.ImageOptions.LargeImage = CType(resources.GetObject("buttAñadirConImagen.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.buttAñadirConImagen.Name = "buttAñadirConImagen"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "RibbonPage1"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.buttrefresh)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.buttNuevo)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.buttAñadirConImagen)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "RibbonPageGroup1"
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 556)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(1125, 31)
        '
        'GridControlVinculos
        '
        Me.GridControlVinculos.AllowDrop = True
        Me.GridControlVinculos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridControlVinculos.ContextMenuStrip = Me.ContextMenuStrip1
        Me.GridControlVinculos.EmbeddedNavigator.AllowDrop = True
        Me.GridControlVinculos.Location = New System.Drawing.Point(0, 122)
        Me.GridControlVinculos.MainView = Me.GridViewVinculos
        Me.GridControlVinculos.MenuManager = Me.RibbonControl
        Me.GridControlVinculos.Name = "GridControlVinculos"
        Me.GridControlVinculos.Size = New System.Drawing.Size(1124, 436)
        Me.GridControlVinculos.TabIndex = 2
        Me.GridControlVinculos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewVinculos})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarToolStripMenuItem, Me.AbrirCarpetaRaizToolStripMenuItem, Me.EliminarToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(164, 70)
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.EditarToolStripMenuItem.Text = "Editar"
        '
        'AbrirCarpetaRaizToolStripMenuItem
        '
        Me.AbrirCarpetaRaizToolStripMenuItem.Name = "AbrirCarpetaRaizToolStripMenuItem"
        Me.AbrirCarpetaRaizToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AbrirCarpetaRaizToolStripMenuItem.Text = "Abrir carpeta raiz"
        '
        'EliminarToolStripMenuItem
        '
        Me.EliminarToolStripMenuItem.Name = "EliminarToolStripMenuItem"
        Me.EliminarToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.EliminarToolStripMenuItem.Text = "Eliminar"
        '
        'GridViewVinculos
        '
        Me.GridViewVinculos.Appearance.GroupPanel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridViewVinculos.Appearance.GroupPanel.ForeColor = System.Drawing.Color.Red
        Me.GridViewVinculos.Appearance.GroupPanel.Options.UseFont = True
        Me.GridViewVinculos.Appearance.GroupPanel.Options.UseForeColor = True
        Me.GridViewVinculos.Appearance.GroupRow.Options.UseTextOptions = True
        Me.GridViewVinculos.GridControl = Me.GridControlVinculos
        Me.GridViewVinculos.GroupPanelText = " "
        Me.GridViewVinculos.Name = "GridViewVinculos"
        Me.GridViewVinculos.OptionsBehavior.Editable = False
        '
        'APENVINCULTIPBindingSource
        '
        Me.APENVINCULTIPBindingSource.DataSource = GetType(WeltaRex.v10ZalmetecModel.ZALMETEC_VINCULTIP)
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(108, 133)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(400, 18)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "Arrastre un documento a la grid para adjuntarlo directamente"
        '
        'FormZalmetecGestionVinculosV1DEV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1125, 587)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.GridControlVinculos)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.Name = "FormZalmetecGestionVinculosV1DEV"
        Me.Ribbon = Me.RibbonControl
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "Archivos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlVinculos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GridViewVinculos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APENVINCULTIPBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents GridControlVinculos As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewVinculos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents APENVINCULTIPBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents buttNuevo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttrefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirCarpetaRaizToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buttAñadirConImagen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
