<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Zalmetec_GridConfigurableDEVEXPRESS
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.GC = New DevExpress.XtraGrid.GridControl()
        Me.GW = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GWDetail = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.GC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GWDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC
        '
        Me.GC.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.LevelTemplate = Me.GWDetail
        GridLevelNode1.RelationName = "Level1"
        Me.GC.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.GC.Location = New System.Drawing.Point(0, 0)
        Me.GC.MainView = Me.GW
        Me.GC.Name = "GC"
        Me.GC.Size = New System.Drawing.Size(822, 421)
        Me.GC.TabIndex = 0
        Me.GC.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GW, Me.GWDetail})
        '
        'GW
        '
        Me.GW.GridControl = Me.GC
        Me.GW.Name = "GW"
        '
        'GWDetail
        '
        Me.GWDetail.GridControl = Me.GC
        Me.GWDetail.Name = "GWDetail"
        '
        'Zalmetec_GridConfigurableDEVEXPRESS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GC)
        Me.Name = "Zalmetec_GridConfigurableDEVEXPRESS"
        Me.Size = New System.Drawing.Size(822, 421)
        CType(Me.GC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GWDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GC As DevExpress.XtraGrid.GridControl
    Friend WithEvents GW As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GWDetail As DevExpress.XtraGrid.Views.Grid.GridView

End Class
