<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class grZalmetecGestionVinculos
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(grZalmetecGestionVinculos))
        Me.BTSALIR = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PANEL = New System.Windows.Forms.Panel()
        Me.CBTIPO = New System.Windows.Forms.ComboBox()
        Me.BTGRABA = New System.Windows.Forms.Button()
        Me.BTCANCEL = New System.Windows.Forms.Button()
        Me.TBDESCRIP = New Xceed.Editors.WinTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TBFILE = New Xceed.Editors.WinTextBox()
        Me.BTBUSCA = New Xceed.Editors.WinButton()
        Me.BTREFRESH = New System.Windows.Forms.Button()
        Me.BTRAIZ = New System.Windows.Forms.Button()
        Me.BTBORRA = New System.Windows.Forms.Button()
        Me.BTALTA = New System.Windows.Forms.Button()
        Me.GRIDCABE = New Xceed.Grid.GridControl()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.GroupByRow1 = New Xceed.Grid.GroupByRow()
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.PANEL.SuspendLayout()
        CType(Me.TBDESCRIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TBFILE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TBFILE.SuspendLayout()
        CType(Me.GRIDCABE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTSALIR
        '
        Me.BTSALIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTSALIR.Location = New System.Drawing.Point(632, 297)
        Me.BTSALIR.Name = "BTSALIR"
        Me.BTSALIR.Size = New System.Drawing.Size(37, 40)
        Me.BTSALIR.TabIndex = 3
        Me.BTSALIR.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PANEL
        '
        Me.PANEL.Controls.Add(Me.CBTIPO)
        Me.PANEL.Controls.Add(Me.BTGRABA)
        Me.PANEL.Controls.Add(Me.BTCANCEL)
        Me.PANEL.Controls.Add(Me.TBDESCRIP)
        Me.PANEL.Controls.Add(Me.Label3)
        Me.PANEL.Controls.Add(Me.Label2)
        Me.PANEL.Controls.Add(Me.Label1)
        Me.PANEL.Controls.Add(Me.TBFILE)
        Me.PANEL.Location = New System.Drawing.Point(0, 342)
        Me.PANEL.Name = "PANEL"
        Me.PANEL.Size = New System.Drawing.Size(678, 105)
        Me.PANEL.TabIndex = 5
        '
        'CBTIPO
        '
        Me.CBTIPO.FormattingEnabled = True
        Me.CBTIPO.Location = New System.Drawing.Point(61, 10)
        Me.CBTIPO.Name = "CBTIPO"
        Me.CBTIPO.Size = New System.Drawing.Size(166, 21)
        Me.CBTIPO.TabIndex = 10
        '
        'BTGRABA
        '
        Me.BTGRABA.Image = CType(resources.GetObject("BTGRABA.Image"), System.Drawing.Image)
        Me.BTGRABA.Location = New System.Drawing.Point(534, 55)
        Me.BTGRABA.Name = "BTGRABA"
        Me.BTGRABA.Size = New System.Drawing.Size(39, 40)
        Me.BTGRABA.TabIndex = 7
        Me.BTGRABA.UseVisualStyleBackColor = True
        '
        'BTCANCEL
        '
        Me.BTCANCEL.Image = CType(resources.GetObject("BTCANCEL.Image"), System.Drawing.Image)
        Me.BTCANCEL.Location = New System.Drawing.Point(580, 55)
        Me.BTCANCEL.Name = "BTCANCEL"
        Me.BTCANCEL.Size = New System.Drawing.Size(39, 40)
        Me.BTCANCEL.TabIndex = 6
        Me.BTCANCEL.UseVisualStyleBackColor = True
        '
        'TBDESCRIP
        '
        Me.TBDESCRIP.DropDownButton = Nothing
        Me.TBDESCRIP.Location = New System.Drawing.Point(61, 75)
        Me.TBDESCRIP.Name = "TBDESCRIP"
        Me.TBDESCRIP.Size = New System.Drawing.Size(353, 20)
        Me.TBDESCRIP.TabIndex = 12
        Me.TBDESCRIP.TextBoxArea.Name = ""
        Me.TBDESCRIP.TextBoxArea.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Descrip."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tipo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Archivo"
        '
        'TBFILE
        '
        Me.TBFILE.Controls.Add(Me.BTBUSCA)
        Me.TBFILE.DropDownButton = Nothing
        Me.TBFILE.Location = New System.Drawing.Point(61, 39)
        Me.TBFILE.Name = "TBFILE"
        Me.TBFILE.Size = New System.Drawing.Size(454, 30)
        Me.TBFILE.TabIndex = 11
        Me.TBFILE.TextBoxArea.Name = ""
        Me.TBFILE.TextBoxArea.TabIndex = 0
        '
        'BTBUSCA
        '
        Me.BTBUSCA.CausesValidation = False
        Me.BTBUSCA.Dock = System.Windows.Forms.DockStyle.Right
        Me.BTBUSCA.Image = CType(resources.GetObject("BTBUSCA.Image"), System.Drawing.Image)
        Me.BTBUSCA.Location = New System.Drawing.Point(415, 0)
        Me.BTBUSCA.Name = "BTBUSCA"
        Me.BTBUSCA.Size = New System.Drawing.Size(37, 28)
        Me.BTBUSCA.TabIndex = 1
        Me.BTBUSCA.Text = "1"
        '
        'BTREFRESH
        '
        Me.BTREFRESH.Image = CType(resources.GetObject("BTREFRESH.Image"), System.Drawing.Image)
        Me.BTREFRESH.Location = New System.Drawing.Point(154, 297)
        Me.BTREFRESH.Name = "BTREFRESH"
        Me.BTREFRESH.Size = New System.Drawing.Size(39, 40)
        Me.BTREFRESH.TabIndex = 6
        Me.BTREFRESH.UseVisualStyleBackColor = True
        '
        'BTRAIZ
        '
        Me.BTRAIZ.Image = CType(resources.GetObject("BTRAIZ.Image"), System.Drawing.Image)
        Me.BTRAIZ.Location = New System.Drawing.Point(109, 297)
        Me.BTRAIZ.Name = "BTRAIZ"
        Me.BTRAIZ.Size = New System.Drawing.Size(39, 40)
        Me.BTRAIZ.TabIndex = 4
        Me.BTRAIZ.UseVisualStyleBackColor = True
        '
        'BTBORRA
        '
        Me.BTBORRA.Image = CType(resources.GetObject("BTBORRA.Image"), System.Drawing.Image)
        Me.BTBORRA.Location = New System.Drawing.Point(61, 297)
        Me.BTBORRA.Name = "BTBORRA"
        Me.BTBORRA.Size = New System.Drawing.Size(41, 40)
        Me.BTBORRA.TabIndex = 2
        Me.BTBORRA.UseVisualStyleBackColor = True
        '
        'BTALTA
        '
        Me.BTALTA.Image = CType(resources.GetObject("BTALTA.Image"), System.Drawing.Image)
        Me.BTALTA.Location = New System.Drawing.Point(12, 297)
        Me.BTALTA.Name = "BTALTA"
        Me.BTALTA.Size = New System.Drawing.Size(43, 40)
        Me.BTALTA.TabIndex = 1
        Me.BTALTA.UseVisualStyleBackColor = True
        '
        'GRIDCABE
        '
        Me.GRIDCABE.DataRowTemplate = Me.dataRowTemplate1
        Me.GRIDCABE.Dock = System.Windows.Forms.DockStyle.Top
        Me.GRIDCABE.FixedHeaderRows.Add(Me.GroupByRow1)
        Me.GRIDCABE.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.GRIDCABE.Location = New System.Drawing.Point(0, 0)
        Me.GRIDCABE.Name = "GRIDCABE"
        Me.GRIDCABE.Size = New System.Drawing.Size(681, 292)
        Me.GRIDCABE.TabIndex = 9
        '
        'grZalmetecGestionVinculos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GRIDCABE)
        Me.Controls.Add(Me.BTREFRESH)
        Me.Controls.Add(Me.PANEL)
        Me.Controls.Add(Me.BTRAIZ)
        Me.Controls.Add(Me.BTSALIR)
        Me.Controls.Add(Me.BTBORRA)
        Me.Controls.Add(Me.BTALTA)
        Me.MinimumSize = New System.Drawing.Size(538, 382)
        Me.Name = "grZalmetecGestionVinculos"
        Me.Size = New System.Drawing.Size(681, 447)
        Me.PANEL.ResumeLayout(False)
        Me.PANEL.PerformLayout()
        CType(Me.TBDESCRIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TBFILE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TBFILE.ResumeLayout(False)
        CType(Me.GRIDCABE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BTALTA As System.Windows.Forms.Button
    Friend WithEvents BTBORRA As System.Windows.Forms.Button
    Friend WithEvents BTSALIR As System.Windows.Forms.Button
    Friend WithEvents BTRAIZ As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PANEL As System.Windows.Forms.Panel
    Friend WithEvents BTGRABA As System.Windows.Forms.Button
    Friend WithEvents BTCANCEL As System.Windows.Forms.Button
    Friend WithEvents TBDESCRIP As Xceed.Editors.WinTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TBFILE As Xceed.Editors.WinTextBox
    Friend WithEvents BTBUSCA As Xceed.Editors.WinButton
    Friend WithEvents CBTIPO As System.Windows.Forms.ComboBox
    Friend WithEvents BTREFRESH As System.Windows.Forms.Button
    Friend WithEvents GRIDCABE As Xceed.Grid.GridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents GroupByRow1 As Xceed.Grid.GroupByRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow

End Class
