<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLicRegProducto
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLicRegProducto))
        Me.BTCANCEL = New System.Windows.Forms.Button()
        Me.BTOK = New System.Windows.Forms.Button()
        Me.TBACTI = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TBINST = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TBNUMSERIE = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBDESC = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'BTCANCEL
        '
        Me.BTCANCEL.Location = New System.Drawing.Point(300, 203)
        Me.BTCANCEL.Name = "BTCANCEL"
        Me.BTCANCEL.Size = New System.Drawing.Size(75, 23)
        Me.BTCANCEL.TabIndex = 4
        Me.BTCANCEL.Text = "Cancelar"
        Me.BTCANCEL.UseVisualStyleBackColor = True
        '
        'BTOK
        '
        Me.BTOK.Location = New System.Drawing.Point(211, 203)
        Me.BTOK.Name = "BTOK"
        Me.BTOK.Size = New System.Drawing.Size(75, 23)
        Me.BTOK.TabIndex = 3
        Me.BTOK.Text = "Aceptar"
        Me.BTOK.UseVisualStyleBackColor = True
        '
        'TBACTI
        '
        Me.TBACTI.Location = New System.Drawing.Point(104, 109)
        Me.TBACTI.Name = "TBACTI"
        Me.TBACTI.Size = New System.Drawing.Size(274, 20)
        Me.TBACTI.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "ID de Activación"
        '
        'TBINST
        '
        Me.TBINST.Location = New System.Drawing.Point(104, 64)
        Me.TBINST.Name = "TBINST"
        Me.TBINST.ReadOnly = True
        Me.TBINST.Size = New System.Drawing.Size(274, 20)
        Me.TBINST.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ID Instalación"
        '
        'TBNUMSERIE
        '
        Me.TBNUMSERIE.Location = New System.Drawing.Point(104, 25)
        Me.TBNUMSERIE.Name = "TBNUMSERIE"
        Me.TBNUMSERIE.Size = New System.Drawing.Size(274, 20)
        Me.TBNUMSERIE.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Número de Serie"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Producto"
        '
        'TBDESC
        '
        Me.TBDESC.Location = New System.Drawing.Point(104, 154)
        Me.TBDESC.Name = "TBDESC"
        Me.TBDESC.ReadOnly = True
        Me.TBDESC.Size = New System.Drawing.Size(274, 20)
        Me.TBDESC.TabIndex = 2
        '
        'FormLicRegProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 261)
        Me.Controls.Add(Me.TBDESC)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BTCANCEL)
        Me.Controls.Add(Me.BTOK)
        Me.Controls.Add(Me.TBACTI)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TBINST)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TBNUMSERIE)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLicRegProducto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registrar Producto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BTCANCEL As System.Windows.Forms.Button
    Friend WithEvents BTOK As System.Windows.Forms.Button
    Friend WithEvents TBACTI As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBINST As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TBNUMSERIE As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBDESC As System.Windows.Forms.TextBox
End Class
