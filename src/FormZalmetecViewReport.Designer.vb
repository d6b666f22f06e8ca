<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormZalmetecViewReport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormZalmetecViewReport))
        Me.SuspendLayout()
        '
        'RPV1
        '
        Me.RPV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RPV1.Location = New System.Drawing.Point(0, 0)
        Me.RPV1.Name = "RPV1"
        Me.RPV1.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Remote
        Me.RPV1.Size = New System.Drawing.Size(900, 442)
        Me.RPV1.TabIndex = 0
        '
        'FormZalmetecViewReport
        '
        Me.ClientSize = New System.Drawing.Size(900, 442)
        Me.Controls.Add(Me.RPV1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormZalmetecViewReport"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents RPV1 As Microsoft.Reporting.WinForms.ReportViewer
End Class
