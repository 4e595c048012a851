<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectEnvironments
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectEnvironments))
        Me.gcSelectEnv = New DevExpress.XtraGrid.GridControl()
        Me.gvSelectEnv = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcEnvironment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSelected = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.butOK = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcSelectEnv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSelectEnv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcSelectEnv
        '
        GridLevelNode1.RelationName = "Level1"
        Me.gcSelectEnv.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.gcSelectEnv.Location = New System.Drawing.Point(11, 12)
        Me.gcSelectEnv.MainView = Me.gvSelectEnv
        Me.gcSelectEnv.Name = "gcSelectEnv"
        Me.gcSelectEnv.Size = New System.Drawing.Size(400, 159)
        Me.gcSelectEnv.TabIndex = 0
        Me.gcSelectEnv.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSelectEnv})
        '
        'gvSelectEnv
        '
        Me.gvSelectEnv.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcEnvironment, Me.gcSelected})
        Me.gvSelectEnv.GridControl = Me.gcSelectEnv
        Me.gvSelectEnv.Name = "gvSelectEnv"
        Me.gvSelectEnv.OptionsCustomization.AllowFilter = False
        Me.gvSelectEnv.OptionsView.EnableAppearanceEvenRow = True
        Me.gvSelectEnv.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvSelectEnv.OptionsView.ShowGroupPanel = False
        Me.gvSelectEnv.OptionsView.ShowIndicator = False
        '
        'gcEnvironment
        '
        Me.gcEnvironment.Caption = "Environment"
        Me.gcEnvironment.FieldName = "SE_Env"
        Me.gcEnvironment.Name = "gcEnvironment"
        Me.gcEnvironment.OptionsColumn.AllowEdit = False
        Me.gcEnvironment.OptionsFilter.AllowFilter = False
        Me.gcEnvironment.Visible = True
        Me.gcEnvironment.VisibleIndex = 0
        '
        'gcSelected
        '
        Me.gcSelected.Caption = "Selected?"
        Me.gcSelected.FieldName = "SE_Selected"
        Me.gcSelected.Name = "gcSelected"
        Me.gcSelected.OptionsFilter.AllowFilter = False
        Me.gcSelected.Visible = True
        Me.gcSelected.VisibleIndex = 1
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(311, 177)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(100, 30)
        Me.butOK.TabIndex = 1
        Me.butOK.Text = "OK"
        '
        'frmSelectEnvironments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(427, 215)
        Me.ControlBox = False
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.gcSelectEnv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectEnvironments"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Environments to report on"
        CType(Me.gcSelectEnv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSelectEnv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcSelectEnv As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSelectEnv As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents butOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcEnvironment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcSelected As DevExpress.XtraGrid.Columns.GridColumn
End Class
