<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormZalmetecSeleccionaDEV
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormZalmetecSeleccionaDEV))
        Me.btnReset = New DevExpress.XtraEditors.SimpleButton()
        Me.btExcel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btnFiltra = New DevExpress.XtraEditors.SimpleButton()
        Me.tbTextToFind = New DevExpress.XtraEditors.TextEdit()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BTBUSCA = New DevExpress.XtraEditors.SimpleButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.tbTextToFind.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnReset
        '
        Me.btnReset.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnReset.ImageOptions.Image = CType(resources.GetObject("btnReset.ImageOptions.Image"), System.Drawing.Image)
        Me.btnReset.Location = New System.Drawing.Point(381, 6)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(41, 32)
        Me.btnReset.TabIndex = 17
        Me.btnReset.ToolTip = "Reiniciar la configuración visual"
        '
        'btExcel
        '
        Me.btExcel.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btExcel.ImageOptions.Image = CType(resources.GetObject("btExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.btExcel.Location = New System.Drawing.Point(334, 6)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(41, 32)
        Me.btExcel.TabIndex = 16
        Me.btExcel.ToolTip = "Exportar a Excel"
        '
        'btnOk
        '
        Me.btnOk.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnOk.ImageOptions.Image = CType(resources.GetObject("btnOk.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOk.Location = New System.Drawing.Point(287, 6)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(41, 32)
        Me.btnOk.TabIndex = 15
        Me.btnOk.ToolTip = "Aceptar"
        '
        'btnFiltra
        '
        Me.btnFiltra.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnFiltra.ImageOptions.Image = CType(resources.GetObject("btnFiltra.ImageOptions.Image"), System.Drawing.Image)
        Me.btnFiltra.Location = New System.Drawing.Point(242, 6)
        Me.btnFiltra.Name = "btnFiltra"
        Me.btnFiltra.Size = New System.Drawing.Size(39, 32)
        Me.btnFiltra.TabIndex = 14
        Me.btnFiltra.ToolTip = "Crear / Editar filtros"
        '
        'tbTextToFind
        '
        Me.tbTextToFind.Location = New System.Drawing.Point(11, 12)
        Me.tbTextToFind.Name = "tbTextToFind"
        Me.tbTextToFind.Size = New System.Drawing.Size(182, 20)
        Me.tbTextToFind.TabIndex = 20
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Location = New System.Drawing.Point(4, 44)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(559, 566)
        Me.GridControl1.TabIndex = 24
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'BTBUSCA
        '
        Me.BTBUSCA.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.BTBUSCA.ImageOptions.Image = CType(resources.GetObject("BTBUSCA.ImageOptions.Image"), System.Drawing.Image)
        Me.BTBUSCA.Location = New System.Drawing.Point(197, 6)
        Me.BTBUSCA.Name = "BTBUSCA"
        Me.BTBUSCA.Size = New System.Drawing.Size(39, 32)
        Me.BTBUSCA.TabIndex = 25
        Me.BTBUSCA.ToolTip = "Refrescar / Buscar"
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'FormZalmetecSeleccionaDEV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 614)
        Me.Controls.Add(Me.BTBUSCA)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.btExcel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnFiltra)
        Me.Controls.Add(Me.tbTextToFind)
        Me.IconOptions.Icon = CType(resources.GetObject("FormZalmetecSeleccionaDEV.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "FormZalmetecSeleccionaDEV"
        Me.Text = "Búsqueda"
        CType(Me.tbTextToFind.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnReset As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btExcel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFiltra As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbTextToFind As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BTBUSCA As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
