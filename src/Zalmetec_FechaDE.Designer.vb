<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zalmetec_FechaDE
  Inherits DevExpress.XtraEditors.XtraUserControl

  'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
    Me.BTHOY = New DevExpress.XtraEditors.CheckButton()
    Me.lbltitulo = New DevExpress.XtraEditors.LabelControl()
    Me.BTULTSEM = New DevExpress.XtraEditors.CheckButton()
    Me.BTMES = New DevExpress.XtraEditors.CheckButton()
    Me.BTTRIMESTRE = New DevExpress.XtraEditors.CheckButton()
    Me.BTULTMES = New DevExpress.XtraEditors.CheckButton()
    Me.BTAÑO = New DevExpress.XtraEditors.CheckButton()
    Me.BTTODO = New DevExpress.XtraEditors.CheckButton()
    Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
    Me.CBTRI = New DevExpress.XtraEditors.ComboBoxEdit()
    Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
    Me.CBMES = New DevExpress.XtraEditors.ComboBoxEdit()
    Me.lblanyo = New DevExpress.XtraEditors.LabelControl()
    Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
    Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
    Me.FECHAD = New DevExpress.XtraEditors.DateEdit()
    Me.FECHAH = New DevExpress.XtraEditors.DateEdit()
    Me.CBAÑO = New DevExpress.XtraEditors.SpinEdit()
    CType(Me.CBTRI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.CBMES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FECHAD.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FECHAD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FECHAH.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FECHAH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.CBAÑO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'BTHOY
    '
    Me.BTHOY.GroupIndex = 1
    Me.BTHOY.Location = New System.Drawing.Point(16, 29)
    Me.BTHOY.Name = "BTHOY"
    Me.BTHOY.Size = New System.Drawing.Size(59, 30)
    Me.BTHOY.TabIndex = 0
    Me.BTHOY.TabStop = False
    Me.BTHOY.Text = "Hoy"
    '
    'lbltitulo
    '
    Me.lbltitulo.Location = New System.Drawing.Point(16, 8)
    Me.lbltitulo.Name = "lbltitulo"
    Me.lbltitulo.Size = New System.Drawing.Size(96, 13)
    Me.lbltitulo.TabIndex = 3
    Me.lbltitulo.Text = "Selección de Fechas"
    '
    'BTULTSEM
    '
    Me.BTULTSEM.GroupIndex = 1
    Me.BTULTSEM.Location = New System.Drawing.Point(81, 29)
    Me.BTULTSEM.Name = "BTULTSEM"
    Me.BTULTSEM.Size = New System.Drawing.Size(68, 30)
    Me.BTULTSEM.TabIndex = 0
    Me.BTULTSEM.TabStop = False
    Me.BTULTSEM.Text = "Ult.Semana"
    '
    'BTMES
    '
    Me.BTMES.GroupIndex = 1
    Me.BTMES.Location = New System.Drawing.Point(155, 29)
    Me.BTMES.Name = "BTMES"
    Me.BTMES.Size = New System.Drawing.Size(59, 30)
    Me.BTMES.TabIndex = 0
    Me.BTMES.TabStop = False
    Me.BTMES.Text = "Mes"
    '
    'BTTRIMESTRE
    '
    Me.BTTRIMESTRE.GroupIndex = 1
    Me.BTTRIMESTRE.Location = New System.Drawing.Point(220, 29)
    Me.BTTRIMESTRE.Name = "BTTRIMESTRE"
    Me.BTTRIMESTRE.Size = New System.Drawing.Size(59, 30)
    Me.BTTRIMESTRE.TabIndex = 0
    Me.BTTRIMESTRE.TabStop = False
    Me.BTTRIMESTRE.Text = "Trimestre"
    '
    'BTULTMES
    '
    Me.BTULTMES.GroupIndex = 1
    Me.BTULTMES.Location = New System.Drawing.Point(285, 29)
    Me.BTULTMES.Name = "BTULTMES"
    Me.BTULTMES.Size = New System.Drawing.Size(59, 30)
    Me.BTULTMES.TabIndex = 0
    Me.BTULTMES.TabStop = False
    Me.BTULTMES.Text = "Ult.Mes"
    '
    'BTAÑO
    '
    Me.BTAÑO.GroupIndex = 1
    Me.BTAÑO.Location = New System.Drawing.Point(350, 29)
    Me.BTAÑO.Name = "BTAÑO"
    Me.BTAÑO.Size = New System.Drawing.Size(59, 30)
    Me.BTAÑO.TabIndex = 0
    Me.BTAÑO.TabStop = False
    Me.BTAÑO.Text = "Año"
    '
    'BTTODO
    '
    Me.BTTODO.Checked = True
    Me.BTTODO.GroupIndex = 1
    Me.BTTODO.Location = New System.Drawing.Point(415, 29)
    Me.BTTODO.Name = "BTTODO"
    Me.BTTODO.Size = New System.Drawing.Size(59, 30)
    Me.BTTODO.TabIndex = 0
    Me.BTTODO.Text = "Todo"
    '
    'LabelControl2
    '
    Me.LabelControl2.Location = New System.Drawing.Point(495, 37)
    Me.LabelControl2.Name = "LabelControl2"
    Me.LabelControl2.Size = New System.Drawing.Size(16, 13)
    Me.LabelControl2.TabIndex = 3
    Me.LabelControl2.Text = "Tri."
    '
    'CBTRI
    '
    Me.CBTRI.Location = New System.Drawing.Point(517, 34)
    Me.CBTRI.Name = "CBTRI"
    Me.CBTRI.Properties.AutoComplete = False
    Me.CBTRI.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.CBTRI.Properties.DropDownRows = 4
    Me.CBTRI.Properties.Items.AddRange(New Object() {"1T", "2T", "3T", "4T"})
    Me.CBTRI.Size = New System.Drawing.Size(44, 20)
    Me.CBTRI.TabIndex = 4
    '
    'LabelControl3
    '
    Me.LabelControl3.Location = New System.Drawing.Point(577, 37)
    Me.LabelControl3.Name = "LabelControl3"
    Me.LabelControl3.Size = New System.Drawing.Size(19, 13)
    Me.LabelControl3.TabIndex = 3
    Me.LabelControl3.Text = "Mes"
    '
    'CBMES
    '
    Me.CBMES.Location = New System.Drawing.Point(600, 34)
    Me.CBMES.Name = "CBMES"
    Me.CBMES.Properties.AutoComplete = False
    Me.CBMES.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.CBMES.Properties.DropDownRows = 12
    Me.CBMES.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
    Me.CBMES.Size = New System.Drawing.Size(108, 20)
    Me.CBMES.TabIndex = 4
    '
    'lblanyo
    '
    Me.lblanyo.Location = New System.Drawing.Point(716, 37)
    Me.lblanyo.Name = "lblanyo"
    Me.lblanyo.Size = New System.Drawing.Size(19, 13)
    Me.lblanyo.TabIndex = 3
    Me.lblanyo.Text = "Año"
    '
    'LabelControl5
    '
    Me.LabelControl5.Location = New System.Drawing.Point(207, 74)
    Me.LabelControl5.Name = "LabelControl5"
    Me.LabelControl5.Size = New System.Drawing.Size(59, 13)
    Me.LabelControl5.TabIndex = 5
    Me.LabelControl5.Text = "Fecha Inicial"
    '
    'LabelControl6
    '
    Me.LabelControl6.Location = New System.Drawing.Point(420, 74)
    Me.LabelControl6.Name = "LabelControl6"
    Me.LabelControl6.Size = New System.Drawing.Size(54, 13)
    Me.LabelControl6.TabIndex = 5
    Me.LabelControl6.Text = "Fecha Final"
    '
    'FECHAD
    '
    Me.FECHAD.EditValue = Nothing
    Me.FECHAD.Location = New System.Drawing.Point(272, 71)
    Me.FECHAD.Name = "FECHAD"
    Me.FECHAD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.FECHAD.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.FECHAD.Size = New System.Drawing.Size(100, 20)
    Me.FECHAD.TabIndex = 6
    '
    'FECHAH
    '
    Me.FECHAH.EditValue = Nothing
    Me.FECHAH.Location = New System.Drawing.Point(480, 71)
    Me.FECHAH.Name = "FECHAH"
    Me.FECHAH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.FECHAH.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.FECHAH.Size = New System.Drawing.Size(100, 20)
    Me.FECHAH.TabIndex = 7
    '
    'CBAÑO
    '
    Me.CBAÑO.EditValue = New Decimal(New Integer() {2000, 0, 0, 0})
    Me.CBAÑO.Location = New System.Drawing.Point(739, 34)
    Me.CBAÑO.Name = "CBAÑO"
    Me.CBAÑO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.CBAÑO.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
    Me.CBAÑO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.None
    Me.CBAÑO.Properties.MaxValue = New Decimal(New Integer() {2040, 0, 0, 0})
    Me.CBAÑO.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
    Me.CBAÑO.Size = New System.Drawing.Size(53, 20)
    Me.CBAÑO.TabIndex = 4
    '
    'Zalmetec_FechaDE
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Controls.Add(Me.FECHAH)
    Me.Controls.Add(Me.FECHAD)
    Me.Controls.Add(Me.LabelControl6)
    Me.Controls.Add(Me.LabelControl5)
    Me.Controls.Add(Me.lblanyo)
    Me.Controls.Add(Me.CBMES)
    Me.Controls.Add(Me.LabelControl3)
    Me.Controls.Add(Me.CBTRI)
    Me.Controls.Add(Me.LabelControl2)
    Me.Controls.Add(Me.lbltitulo)
    Me.Controls.Add(Me.BTTODO)
    Me.Controls.Add(Me.BTAÑO)
    Me.Controls.Add(Me.BTULTMES)
    Me.Controls.Add(Me.BTTRIMESTRE)
    Me.Controls.Add(Me.BTMES)
    Me.Controls.Add(Me.BTULTSEM)
    Me.Controls.Add(Me.BTHOY)
    Me.Controls.Add(Me.CBAÑO)
    Me.Name = "Zalmetec_FechaDE"
    Me.Size = New System.Drawing.Size(807, 100)
    CType(Me.CBTRI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.CBMES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FECHAD.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FECHAD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FECHAH.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FECHAH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.CBAÑO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents BTHOY As DevExpress.XtraEditors.CheckButton
  Friend WithEvents lbltitulo As DevExpress.XtraEditors.LabelControl
  Friend WithEvents BTULTSEM As DevExpress.XtraEditors.CheckButton
  Friend WithEvents BTMES As DevExpress.XtraEditors.CheckButton
  Friend WithEvents BTTRIMESTRE As DevExpress.XtraEditors.CheckButton
  Friend WithEvents BTULTMES As DevExpress.XtraEditors.CheckButton
  Friend WithEvents BTAÑO As DevExpress.XtraEditors.CheckButton
  Friend WithEvents BTTODO As DevExpress.XtraEditors.CheckButton
  Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
  Friend WithEvents CBTRI As DevExpress.XtraEditors.ComboBoxEdit
  Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
  Friend WithEvents CBMES As DevExpress.XtraEditors.ComboBoxEdit
  Friend WithEvents lblanyo As DevExpress.XtraEditors.LabelControl
  Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
  Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
  Friend WithEvents FECHAD As DevExpress.XtraEditors.DateEdit
  Friend WithEvents FECHAH As DevExpress.XtraEditors.DateEdit
  Friend WithEvents CBAÑO As DevExpress.XtraEditors.SpinEdit

End Class
