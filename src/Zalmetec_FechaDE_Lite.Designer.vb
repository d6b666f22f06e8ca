<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zalmetec_FechaDE_Lite
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Control reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.CBMES = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CBTRI = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CBPRESELECCION = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.FECHAH = New DevExpress.XtraEditors.DateEdit()
        Me.FECHAD = New DevExpress.XtraEditors.DateEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CBAÑO = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lbltitulo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.lblanyo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.CBMES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBTRI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBPRESELECCION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAH.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAD.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FECHAD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBAÑO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CBMES
        '
        Me.CBMES.Location = New System.Drawing.Point(307, 32)
        Me.CBMES.Name = "CBMES"
        Me.CBMES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBMES.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.CBMES.Size = New System.Drawing.Size(102, 20)
        Me.CBMES.TabIndex = 26
        '
        'CBTRI
        '
        Me.CBTRI.Location = New System.Drawing.Point(220, 32)
        Me.CBTRI.Name = "CBTRI"
        Me.CBTRI.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBTRI.Properties.Items.AddRange(New Object() {"1T", "2T", "3T", "4T"})
        Me.CBTRI.Size = New System.Drawing.Size(53, 20)
        Me.CBTRI.TabIndex = 25
        '
        'CBPRESELECCION
        '
        Me.CBPRESELECCION.Location = New System.Drawing.Point(14, 32)
        Me.CBPRESELECCION.Name = "CBPRESELECCION"
        Me.CBPRESELECCION.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBPRESELECCION.Properties.Items.AddRange(New Object() {"Hoy", "Última Semana", "Mes", "Trimestre", "Último Mes", "Año", "Todo ", "Último Año"})
        Me.CBPRESELECCION.Size = New System.Drawing.Size(168, 20)
        Me.CBPRESELECCION.TabIndex = 24
        '
        'FECHAH
        '
        Me.FECHAH.EditValue = Nothing
        Me.FECHAH.Location = New System.Drawing.Point(335, 61)
        Me.FECHAH.Name = "FECHAH"
        Me.FECHAH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAH.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAH.Size = New System.Drawing.Size(88, 20)
        Me.FECHAH.TabIndex = 23
        '
        'FECHAD
        '
        Me.FECHAD.EditValue = Nothing
        Me.FECHAD.Location = New System.Drawing.Point(137, 61)
        Me.FECHAD.Name = "FECHAD"
        Me.FECHAD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAD.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FECHAD.Size = New System.Drawing.Size(88, 20)
        Me.FECHAD.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(65, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Fecha Inicial"
        '
        'CBAÑO
        '
        Me.CBAÑO.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.CBAÑO.Location = New System.Drawing.Point(442, 32)
        Me.CBAÑO.Name = "CBAÑO"
        Me.CBAÑO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBAÑO.Properties.MaxValue = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.CBAÑO.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.CBAÑO.Size = New System.Drawing.Size(58, 20)
        Me.CBAÑO.TabIndex = 19
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(198, 35)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(16, 13)
        Me.LabelControl1.TabIndex = 27
        Me.LabelControl1.Text = "Tri."
        '
        'lbltitulo
        '
        Me.lbltitulo.Location = New System.Drawing.Point(14, 13)
        Me.lbltitulo.Name = "lbltitulo"
        Me.lbltitulo.Size = New System.Drawing.Size(96, 13)
        Me.lbltitulo.TabIndex = 28
        Me.lbltitulo.Text = "Selección de Fechas"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(282, 35)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(19, 13)
        Me.LabelControl3.TabIndex = 27
        Me.LabelControl3.Text = "Mes"
        '
        'lblanyo
        '
        Me.lblanyo.Location = New System.Drawing.Point(417, 35)
        Me.lblanyo.Name = "lblanyo"
        Me.lblanyo.Size = New System.Drawing.Size(19, 13)
        Me.lblanyo.TabIndex = 27
        Me.lblanyo.Text = "Año"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(275, 64)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl6.TabIndex = 28
        Me.LabelControl6.Text = "Fecha Final"
        '
        'Zalmetec_FechaDE_Lite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.lbltitulo)
        Me.Controls.Add(Me.lblanyo)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.CBMES)
        Me.Controls.Add(Me.CBTRI)
        Me.Controls.Add(Me.CBPRESELECCION)
        Me.Controls.Add(Me.FECHAH)
        Me.Controls.Add(Me.FECHAD)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CBAÑO)
        Me.Name = "Zalmetec_FechaDE_Lite"
        Me.Size = New System.Drawing.Size(513, 97)
        CType(Me.CBMES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBTRI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBPRESELECCION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAH.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAD.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FECHAD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBAÑO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CBMES As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CBTRI As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CBPRESELECCION As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents FECHAH As DevExpress.XtraEditors.DateEdit
    Friend WithEvents FECHAD As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CBAÑO As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbltitulo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblanyo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl

End Class
