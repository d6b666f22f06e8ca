<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zalmetec_Fecha_Lite_DevExpress
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.lblTri = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAnyo = New System.Windows.Forms.Label()
        Me.CBAÑO = New DevExpress.XtraEditors.SpinEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FECHAD = New DevExpress.XtraEditors.DateEdit()
        Me.FECHAH = New DevExpress.XtraEditors.DateEdit()
        Me.CBPRESELECCION = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CBTRI = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CBMES = New DevExpress.XtraEditors.ComboBoxEdit()
        CType(Me.CBAÑO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAD.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAH.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBPRESELECCION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBTRI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBMES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Location = New System.Drawing.Point(3, 7)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(107, 13)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Selección de Fechas"
        '
        'lblTri
        '
        Me.lblTri.AutoSize = True
        Me.lblTri.Location = New System.Drawing.Point(189, 23)
        Me.lblTri.Name = "lblTri"
        Me.lblTri.Size = New System.Drawing.Size(22, 13)
        Me.lblTri.TabIndex = 2
        Me.lblTri.Text = "Tri."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(281, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Mes"
        '
        'lblAnyo
        '
        Me.lblAnyo.AutoSize = True
        Me.lblAnyo.Location = New System.Drawing.Point(428, 26)
        Me.lblAnyo.Name = "lblAnyo"
        Me.lblAnyo.Size = New System.Drawing.Size(26, 13)
        Me.lblAnyo.TabIndex = 6
        Me.lblAnyo.Text = "Año"
        '
        'CBAÑO
        '
        Me.CBAÑO.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.CBAÑO.Location = New System.Drawing.Point(467, 23)
        Me.CBAÑO.Name = "CBAÑO"
        Me.CBAÑO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBAÑO.Properties.MaxValue = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.CBAÑO.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.CBAÑO.Size = New System.Drawing.Size(58, 20)
        Me.CBAÑO.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(69, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Fecha Inicial"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(273, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Fecha Final"
        '
        'FECHAD
        '
        Me.FECHAD.EditValue = Nothing
        Me.FECHAD.Location = New System.Drawing.Point(152, 53)
        Me.FECHAD.Name = "FECHAD"
        Me.FECHAD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAD.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAD.Size = New System.Drawing.Size(88, 20)
        Me.FECHAD.TabIndex = 10
        '
        'FECHAH
        '
        Me.FECHAH.EditValue = Nothing
        Me.FECHAH.Location = New System.Drawing.Point(350, 53)
        Me.FECHAH.Name = "FECHAH"
        Me.FECHAH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAH.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAH.Size = New System.Drawing.Size(88, 20)
        Me.FECHAH.TabIndex = 11
        '
        'CBPRESELECCION
        '
        Me.CBPRESELECCION.Location = New System.Drawing.Point(12, 23)
        Me.CBPRESELECCION.Name = "CBPRESELECCION"
        Me.CBPRESELECCION.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBPRESELECCION.Properties.Items.AddRange(New Object() {"Hoy", "Última Semana", "Mes", "Trimestre", "Último Mes", "Año", "Todo ", "Último Año"})
        Me.CBPRESELECCION.Size = New System.Drawing.Size(168, 20)
        Me.CBPRESELECCION.TabIndex = 12
        '
        'CBTRI
        '
        Me.CBTRI.Location = New System.Drawing.Point(222, 23)
        Me.CBTRI.Name = "CBTRI"
        Me.CBTRI.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBTRI.Properties.Items.AddRange(New Object() {"1T", "2T", "3T", "4T"})
        Me.CBTRI.Size = New System.Drawing.Size(53, 20)
        Me.CBTRI.TabIndex = 13
        '
        'CBMES
        '
        Me.CBMES.Location = New System.Drawing.Point(320, 23)
        Me.CBMES.Name = "CBMES"
        Me.CBMES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBMES.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.CBMES.Size = New System.Drawing.Size(102, 20)
        Me.CBMES.TabIndex = 14
        '
        'Zalmetec_Fecha_Lite_DevExpress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.CBMES)
        Me.Controls.Add(Me.CBTRI)
        Me.Controls.Add(Me.CBPRESELECCION)
        Me.Controls.Add(Me.FECHAH)
        Me.Controls.Add(Me.FECHAD)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CBAÑO)
        Me.Controls.Add(Me.lblAnyo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblTri)
        Me.Controls.Add(Me.lblTitulo)
        Me.Name = "Zalmetec_Fecha_Lite_DevExpress"
        Me.Size = New System.Drawing.Size(540, 76)
        CType(Me.CBAÑO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAD.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAH.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBPRESELECCION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBTRI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBMES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents lblTri As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblAnyo As System.Windows.Forms.Label
    Friend WithEvents CBAÑO As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FECHAD As DevExpress.XtraEditors.DateEdit
    Friend WithEvents FECHAH As DevExpress.XtraEditors.DateEdit
    Friend WithEvents CBPRESELECCION As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CBTRI As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CBMES As DevExpress.XtraEditors.ComboBoxEdit

End Class
