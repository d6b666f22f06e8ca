<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLicUsuarioProd
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLicUsuarioProd))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboUser = New System.Windows.Forms.ComboBox()
        Me.ComboNS = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BTCANCEL = New System.Windows.Forms.Button()
        Me.BTOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Usuario A3erp"
        '
        'ComboUser
        '
        Me.ComboUser.FormattingEnabled = True
        Me.ComboUser.Location = New System.Drawing.Point(102, 20)
        Me.ComboUser.Name = "ComboUser"
        Me.ComboUser.Size = New System.Drawing.Size(305, 21)
        Me.ComboUser.TabIndex = 1
        '
        'ComboNS
        '
        Me.ComboNS.FormattingEnabled = True
        Me.ComboNS.Location = New System.Drawing.Point(102, 56)
        Me.ComboNS.Name = "ComboNS"
        Me.ComboNS.Size = New System.Drawing.Size(305, 21)
        Me.ComboNS.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Producto"
        '
        'BTCANCEL
        '
        Me.BTCANCEL.Location = New System.Drawing.Point(332, 89)
        Me.BTCANCEL.Name = "BTCANCEL"
        Me.BTCANCEL.Size = New System.Drawing.Size(75, 23)
        Me.BTCANCEL.TabIndex = 5
        Me.BTCANCEL.Text = "Cancelar"
        Me.BTCANCEL.UseVisualStyleBackColor = True
        '
        'BTOK
        '
        Me.BTOK.Location = New System.Drawing.Point(243, 89)
        Me.BTOK.Name = "BTOK"
        Me.BTOK.Size = New System.Drawing.Size(75, 23)
        Me.BTOK.TabIndex = 4
        Me.BTOK.Text = "Aceptar"
        Me.BTOK.UseVisualStyleBackColor = True
        '
        'FormLicUsuarioProd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 124)
        Me.Controls.Add(Me.BTCANCEL)
        Me.Controls.Add(Me.BTOK)
        Me.Controls.Add(Me.ComboNS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboUser)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLicUsuarioProd"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Usuario / Producto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboUser As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNS As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BTCANCEL As System.Windows.Forms.Button
    Friend WithEvents BTOK As System.Windows.Forms.Button
End Class
