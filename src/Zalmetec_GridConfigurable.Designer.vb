<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zalmetec_GridConfigurable
    Inherits System.Windows.Forms.UserControl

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
        Me.GCLineas = New Xceed.Grid.GridControl()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.detailGridTemplate1 = New Xceed.Grid.DetailGrid()
        Me.dataRowTemplate2 = New Xceed.Grid.DataRow()
        Me.ColumnManagerRow2 = New Xceed.Grid.ColumnManagerRow()
        Me.GroupByRow1 = New Xceed.Grid.GroupByRow()
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        CType(Me.GCLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.detailGridTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GCLineas
        '
        Me.GCLineas.ClipCurrentCellSelection = False
        Me.GCLineas.DataRowTemplate = Me.dataRowTemplate1
        Me.GCLineas.DetailGridTemplates.Add(Me.detailGridTemplate1)
        Me.GCLineas.FixedHeaderRows.Add(Me.GroupByRow1)
        Me.GCLineas.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.GCLineas.Location = New System.Drawing.Point(0, 3)
        Me.GCLineas.Name = "GCLineas"
        Me.GCLineas.ScrollBars = Xceed.Grid.GridScrollBars.Both
        Me.GCLineas.ShowFocusRectangle = False
        Me.GCLineas.Size = New System.Drawing.Size(703, 431)
        Me.GCLineas.TabIndex = 5
        '
        'detailGridTemplate1
        '
        Me.detailGridTemplate1.CellEditorDisplayConditions = CType(8, Xceed.Grid.CellEditorDisplayConditions)
        Me.detailGridTemplate1.DataRowTemplate = Me.dataRowTemplate2
        Me.detailGridTemplate1.HeaderRows.Add(Me.ColumnManagerRow2)
        '
        'GroupByRow1
        '
        Me.GroupByRow1.Visible = False
        '
        'Zalmetec_GridConfigurable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GCLineas)
        Me.Name = "Zalmetec_GridConfigurable"
        Me.Size = New System.Drawing.Size(668, 437)
        CType(Me.GCLineas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.detailGridTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GCLineas As Xceed.Grid.GridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Private WithEvents detailGridTemplate1 As Xceed.Grid.DetailGrid
    Private WithEvents dataRowTemplate2 As Xceed.Grid.DataRow
    Private WithEvents ColumnManagerRow2 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents GroupByRow1 As Xceed.Grid.GroupByRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow

End Class
