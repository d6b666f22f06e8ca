<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormZalmetecGestionVinculosV3DEV
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormZalmetecGestionVinculosV3DEV))
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.buttNuevo = New DevExpress.XtraBars.BarButtonItem()
        Me.buttRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.GridControlVinculos = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridViewVinculos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.MarcarVisibleIntranetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesmarcarVisibleIntranetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlVinculos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GridViewVinculos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = Global.WeltaRex.My.Resources.Resources.zalmetec32x32
        Me.RibbonControl.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.buttNuevo, Me.buttRefresh})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 3
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2007
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(1102, 125)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'buttNuevo
        '
        Me.buttNuevo.Caption = "Añadir"
        Me.buttNuevo.Id = 1
        Me.buttNuevo.ImageOptions.Image = CType(resources.GetObject("buttNuevo.ImageOptions.Image"), System.Drawing.Image)
        Me.buttNuevo.ImageOptions.LargeImage = CType(resources.GetObject("buttNuevo.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.buttNuevo.Name = "buttNuevo"
        '
        'buttRefresh
        '
        Me.buttRefresh.Caption = "Actualizar"
        Me.buttRefresh.Id = 2
        Me.buttRefresh.ImageOptions.Image = CType(resources.GetObject("buttRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.buttRefresh.ImageOptions.LargeImage = CType(resources.GetObject("buttRefresh.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.buttRefresh.Name = "buttRefresh"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "RibbonPage1"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.buttNuevo)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.buttRefresh)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "RibbonPageGroup1"
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 556)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(1102, 31)
        '
        'GridControlVinculos
        '
        Me.GridControlVinculos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlVinculos.ContextMenuStrip = Me.ContextMenuStrip1
        Me.GridControlVinculos.Location = New System.Drawing.Point(-1, 121)
        Me.GridControlVinculos.MainView = Me.GridViewVinculos
        Me.GridControlVinculos.MenuManager = Me.RibbonControl
        Me.GridControlVinculos.Name = "GridControlVinculos"
        Me.GridControlVinculos.Size = New System.Drawing.Size(1102, 435)
        Me.GridControlVinculos.TabIndex = 2
        Me.GridControlVinculos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewVinculos})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarToolStripMenuItem, Me.EliminarToolStripMenuItem1, Me.MarcarVisibleIntranetToolStripMenuItem, Me.DesmarcarVisibleIntranetToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(211, 114)
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.EditarToolStripMenuItem.Text = "Editar"
        '
        'EliminarToolStripMenuItem1
        '
        Me.EliminarToolStripMenuItem1.Name = "EliminarToolStripMenuItem1"
        Me.EliminarToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.EliminarToolStripMenuItem1.Text = "Eliminar"
        '
        'GridViewVinculos
        '
        Me.GridViewVinculos.GridControl = Me.GridControlVinculos
        Me.GridViewVinculos.Name = "GridViewVinculos"
        Me.GridViewVinculos.OptionsBehavior.Editable = False
        Me.GridViewVinculos.OptionsView.ShowGroupPanel = False
        '
        'MarcarVisibleIntranetToolStripMenuItem
        '
        Me.MarcarVisibleIntranetToolStripMenuItem.Name = "MarcarVisibleIntranetToolStripMenuItem"
        Me.MarcarVisibleIntranetToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.MarcarVisibleIntranetToolStripMenuItem.Text = "Marcar visible intranet"
        '
        'DesmarcarVisibleIntranetToolStripMenuItem
        '
        Me.DesmarcarVisibleIntranetToolStripMenuItem.Name = "DesmarcarVisibleIntranetToolStripMenuItem"
        Me.DesmarcarVisibleIntranetToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.DesmarcarVisibleIntranetToolStripMenuItem.Text = "Desmarcar visible intranet"
        '
        'FormZalmetecGestionVinculosV3DEV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 587)
        Me.Controls.Add(Me.GridControlVinculos)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.Name = "FormZalmetecGestionVinculosV3DEV"
        Me.Ribbon = Me.RibbonControl
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "Mantenimiento Vinculos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlVinculos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GridViewVinculos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents GridControlVinculos As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewVinculos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents buttNuevo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarcarVisibleIntranetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesmarcarVisibleIntranetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
