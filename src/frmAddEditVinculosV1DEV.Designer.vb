<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditVinculosV1DEV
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditVinculosV1DEV))
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.buttCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.buttGrabar = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDescripcion = New DevExpress.XtraEditors.TextEdit()
        Me.butSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.txtArchivo = New DevExpress.XtraEditors.TextEdit()
        Me.cbtipos = New DevExpress.XtraEditors.LookUpEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescripcion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArchivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbtipos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = Global.WeltaRex.My.Resources.Resources.zalmetec32x32
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 1
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2007
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(590, 49)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 245)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(590, 31)
        '
        'buttCancel
        '
        Me.buttCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttCancel.Appearance.Options.UseFont = True
        Me.buttCancel.ImageOptions.Image = CType(resources.GetObject("buttCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.buttCancel.Location = New System.Drawing.Point(418, 183)
        Me.buttCancel.Name = "buttCancel"
        Me.buttCancel.Size = New System.Drawing.Size(98, 31)
        Me.buttCancel.TabIndex = 223
        Me.buttCancel.Text = "Cancelar"
        '
        'buttGrabar
        '
        Me.buttGrabar.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttGrabar.Appearance.Options.UseFont = True
        Me.buttGrabar.ImageOptions.Image = CType(resources.GetObject("buttGrabar.ImageOptions.Image"), System.Drawing.Image)
        Me.buttGrabar.Location = New System.Drawing.Point(314, 183)
        Me.buttGrabar.Name = "buttGrabar"
        Me.buttGrabar.Size = New System.Drawing.Size(98, 31)
        Me.buttGrabar.TabIndex = 222
        Me.buttGrabar.Text = "Guardar"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(88, 142)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(428, 20)
        Me.txtDescripcion.TabIndex = 221
        '
        'butSearch
        '
        Me.butSearch.ImageOptions.Image = CType(resources.GetObject("butSearch.ImageOptions.Image"), System.Drawing.Image)
        Me.butSearch.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.butSearch.Location = New System.Drawing.Point(523, 107)
        Me.butSearch.Name = "butSearch"
        Me.butSearch.Size = New System.Drawing.Size(31, 27)
        Me.butSearch.TabIndex = 220
        '
        'txtArchivo
        '
        Me.txtArchivo.Location = New System.Drawing.Point(88, 110)
        Me.txtArchivo.Name = "txtArchivo"
        Me.txtArchivo.Size = New System.Drawing.Size(428, 20)
        Me.txtArchivo.TabIndex = 219
        '
        'cbtipos
        '
        Me.cbtipos.Location = New System.Drawing.Point(88, 79)
        Me.cbtipos.Name = "cbtipos"
        Me.cbtipos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbtipos.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ZALMETEC_TIPOARCHIVO", "ZALMETEC_TIPOARCHIVO")})
        Me.cbtipos.Properties.DisplayMember = "ZALMETEC_TIPOARCHIVO"
        Me.cbtipos.Properties.ShowFooter = False
        Me.cbtipos.Properties.ShowHeader = False
        Me.cbtipos.Properties.ValueMember = "ZALMETEC_TIPOARCHIVO"
        Me.cbtipos.Size = New System.Drawing.Size(293, 20)
        Me.cbtipos.TabIndex = 218
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 146)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 217
        Me.Label3.Text = "Descrip."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 215
        Me.Label1.Text = "Archivo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(49, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 216
        Me.Label2.Text = "Tipo"
        '
        'frmAddEditVinculosV1DEV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 276)
        Me.Controls.Add(Me.buttCancel)
        Me.Controls.Add(Me.buttGrabar)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.butSearch)
        Me.Controls.Add(Me.txtArchivo)
        Me.Controls.Add(Me.cbtipos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.Name = "frmAddEditVinculosV1DEV"
        Me.Ribbon = Me.RibbonControl
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "Vinculos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescripcion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArchivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbtipos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents buttCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents buttGrabar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDescripcion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents butSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtArchivo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cbtipos As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
