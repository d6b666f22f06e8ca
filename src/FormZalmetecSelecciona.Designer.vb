<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormZalmetecSelecciona
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormZalmetecSelecciona))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GRUPSEL = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.btnReset = New DevExpress.XtraEditors.SimpleButton()
        Me.btExcel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btnFiltra = New DevExpress.XtraEditors.SimpleButton()
        Me.GRUPOBOTON = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.btnNuevo = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.tbTextToFind = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRUPSEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRUPSEL.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRUPSEL.Panel.SuspendLayout()
        Me.GRUPSEL.SuspendLayout()
        CType(Me.GRUPOBOTON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRUPOBOTON.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRUPOBOTON.Panel.SuspendLayout()
        Me.GRUPOBOTON.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KryptonPanel.Controls.Add(Me.GridControl1)
        Me.KryptonPanel.Controls.Add(Me.GRUPSEL)
        Me.KryptonPanel.Controls.Add(Me.GRUPOBOTON)
        Me.KryptonPanel.Location = New System.Drawing.Point(12, 43)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(819, 547)
        Me.KryptonPanel.TabIndex = 0
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(819, 465)
        Me.GridControl1.TabIndex = 10
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        '
        'GridView1.OptionsFind
        '
        Me.GridView1.OptionsFind.AllowFindPanel = False
        Me.GridView1.OptionsFind.FindDelay = 500
        Me.GridView1.OptionsFind.FindMode = DevExpress.XtraEditors.FindMode.FindClick
        Me.GridView1.OptionsFind.ShowClearButton = False
        Me.GridView1.OptionsFind.ShowCloseButton = False
        '
        'GRUPSEL
        '
        Me.GRUPSEL.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GRUPSEL.Location = New System.Drawing.Point(0, 465)
        Me.GRUPSEL.Name = "GRUPSEL"
        '
        'GRUPSEL.Panel
        '
        Me.GRUPSEL.Panel.Controls.Add(Me.btnReset)
        Me.GRUPSEL.Panel.Controls.Add(Me.btExcel)
        Me.GRUPSEL.Panel.Controls.Add(Me.btnOk)
        Me.GRUPSEL.Panel.Controls.Add(Me.btnFiltra)
        Me.GRUPSEL.Size = New System.Drawing.Size(819, 40)
        Me.GRUPSEL.TabIndex = 9
        Me.GRUPSEL.Values.Heading = ""
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnReset.Appearance.Options.UseBackColor = True
        Me.btnReset.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnReset.ImageOptions.Image = CType(resources.GetObject("btnReset.ImageOptions.Image"), System.Drawing.Image)
        Me.btnReset.Location = New System.Drawing.Point(771, 1)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(41, 32)
        Me.btnReset.TabIndex = 14
        Me.btnReset.ToolTip = "Reiniciar la configuración visual"
        '
        'btExcel
        '
        Me.btExcel.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btExcel.Appearance.Options.UseBackColor = True
        Me.btExcel.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btExcel.ImageOptions.Image = CType(resources.GetObject("btExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.btExcel.Location = New System.Drawing.Point(102, 1)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(41, 32)
        Me.btExcel.TabIndex = 13
        Me.btExcel.ToolTip = "Exportar a Excel"
        '
        'btnOk
        '
        Me.btnOk.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOk.Appearance.Options.UseBackColor = True
        Me.btnOk.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnOk.ImageOptions.Image = CType(resources.GetObject("btnOk.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOk.Location = New System.Drawing.Point(55, 1)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(41, 32)
        Me.btnOk.TabIndex = 12
        Me.btnOk.ToolTip = "Aceptar"
        '
        'btnFiltra
        '
        Me.btnFiltra.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnFiltra.Appearance.Options.UseBackColor = True
        Me.btnFiltra.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnFiltra.ImageOptions.Image = CType(resources.GetObject("btnFiltra.ImageOptions.Image"), System.Drawing.Image)
        Me.btnFiltra.Location = New System.Drawing.Point(10, 1)
        Me.btnFiltra.Name = "btnFiltra"
        Me.btnFiltra.Size = New System.Drawing.Size(39, 32)
        Me.btnFiltra.TabIndex = 11
        Me.btnFiltra.ToolTip = "Crear / Editar filtros"
        '
        'GRUPOBOTON
        '
        Me.GRUPOBOTON.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GRUPOBOTON.Location = New System.Drawing.Point(0, 505)
        Me.GRUPOBOTON.Name = "GRUPOBOTON"
        '
        'GRUPOBOTON.Panel
        '
        Me.GRUPOBOTON.Panel.Controls.Add(Me.btnNuevo)
        Me.GRUPOBOTON.Panel.Controls.Add(Me.btnDelete)
        Me.GRUPOBOTON.Panel.Controls.Add(Me.btnEdit)
        Me.GRUPOBOTON.Size = New System.Drawing.Size(819, 42)
        Me.GRUPOBOTON.TabIndex = 4
        Me.GRUPOBOTON.Values.Heading = ""
        '
        'btnNuevo
        '
        Me.btnNuevo.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnNuevo.Appearance.Options.UseBackColor = True
        Me.btnNuevo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnNuevo.ImageOptions.Image = CType(resources.GetObject("btnNuevo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNuevo.Location = New System.Drawing.Point(10, 3)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(41, 32)
        Me.btnNuevo.TabIndex = 15
        Me.btnNuevo.ToolTip = "Nuevo"
        '
        'btnDelete
        '
        Me.btnDelete.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnDelete.Appearance.Options.UseBackColor = True
        Me.btnDelete.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnDelete.ImageOptions.Image = CType(resources.GetObject("btnDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(102, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(41, 32)
        Me.btnDelete.TabIndex = 17
        Me.btnDelete.ToolTip = "Eliminar"
        '
        'btnEdit
        '
        Me.btnEdit.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEdit.Appearance.Options.UseBackColor = True
        Me.btnEdit.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnEdit.ImageOptions.Image = CType(resources.GetObject("btnEdit.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEdit.Location = New System.Drawing.Point(57, 2)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(41, 32)
        Me.btnEdit.TabIndex = 16
        Me.btnEdit.ToolTip = "Editar"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.SimpleButton1.Location = New System.Drawing.Point(293, 10)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButton1.TabIndex = 15
        Me.SimpleButton1.Text = "(F5) Buscar"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'tbTextToFind
        '
        Me.tbTextToFind.Location = New System.Drawing.Point(12, 12)
        Me.tbTextToFind.Name = "tbTextToFind"
        Me.tbTextToFind.Size = New System.Drawing.Size(275, 20)
        Me.tbTextToFind.TabIndex = 16
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(394, 12)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(8, 8)
        Me.FlowLayoutPanel1.TabIndex = 17
        '
        'FormZalmetecSelecciona
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(843, 602)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.tbTextToFind)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(377, 412)
        Me.Name = "FormZalmetecSelecciona"
        Me.Text = "Selección"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRUPSEL.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRUPSEL.Panel.ResumeLayout(False)
        CType(Me.GRUPSEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRUPSEL.ResumeLayout(False)
        CType(Me.GRUPOBOTON.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRUPOBOTON.Panel.ResumeLayout(False)
        CType(Me.GRUPOBOTON, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRUPOBOTON.ResumeLayout(False)
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents GRUPOBOTON As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents GRUPSEL As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnFiltra As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btExcel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnReset As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNuevo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbTextToFind As TextBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
End Class
