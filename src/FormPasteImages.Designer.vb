<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPasteImages
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPasteImages))
        Me.richcontrol = New DevExpress.XtraRichEdit.RichEditControl()
        Me.buttguardar = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDescripcion = New DevExpress.XtraEditors.TextEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.txtDescripcion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'richcontrol
        '
        Me.richcontrol.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.richcontrol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.richcontrol.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.richcontrol.EnableToolTips = False
        Me.richcontrol.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.richcontrol.Location = New System.Drawing.Point(1, 60)
        Me.richcontrol.Name = "richcontrol"
        Me.richcontrol.Size = New System.Drawing.Size(939, 457)
        Me.richcontrol.TabIndex = 0
        '
        'buttguardar
        '
        Me.buttguardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttguardar.ImageOptions.Image = CType(resources.GetObject("buttguardar.ImageOptions.Image"), System.Drawing.Image)
        Me.buttguardar.Location = New System.Drawing.Point(9, 525)
        Me.buttguardar.Name = "buttguardar"
        Me.buttguardar.Size = New System.Drawing.Size(98, 36)
        Me.buttguardar.TabIndex = 1
        Me.buttguardar.Text = "Guardar"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(76, 25)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(428, 20)
        Me.txtDescripcion.TabIndex = 223
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 222
        Me.Label3.Text = "Descripción"
        '
        'FormPasteImages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(941, 569)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.buttguardar)
        Me.Controls.Add(Me.richcontrol)
        Me.IconOptions.Icon = CType(resources.GetObject("FormPasteImages.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "FormPasteImages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Añadir Imagen"
        CType(Me.txtDescripcion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents richcontrol As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents buttguardar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDescripcion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label3 As Label
End Class
