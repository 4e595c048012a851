<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServerFolders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServerFolders))
        Me.gcServerFolders = New DevExpress.XtraGrid.GridControl()
        Me.gvServerFolders = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcPath = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.viewCombo = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        CType(Me.gcServerFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvServerFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.viewCombo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcServerFolders
        '
        Me.gcServerFolders.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcServerFolders.Location = New System.Drawing.Point(0, 0)
        Me.gcServerFolders.MainView = Me.gvServerFolders
        Me.gcServerFolders.Name = "gcServerFolders"
        Me.gcServerFolders.Size = New System.Drawing.Size(712, 363)
        Me.gcServerFolders.TabIndex = 0
        Me.gcServerFolders.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvServerFolders})
        '
        'gvServerFolders
        '
        Me.gvServerFolders.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcName, Me.gcType, Me.gcPath})
        Me.gvServerFolders.GridControl = Me.gcServerFolders
        Me.gvServerFolders.Name = "gvServerFolders"
        Me.gvServerFolders.OptionsBehavior.Editable = False
        Me.gvServerFolders.OptionsCustomization.AllowFilter = False
        Me.gvServerFolders.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvServerFolders.OptionsView.EnableAppearanceEvenRow = True
        Me.gvServerFolders.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvServerFolders.OptionsView.ShowGroupPanel = False
        Me.gvServerFolders.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcName, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'gcName
        '
        Me.gcName.Caption = "Dir Code"
        Me.gcName.FieldName = "SF_DirCode"
        Me.gcName.MinWidth = 230
        Me.gcName.Name = "gcName"
        Me.gcName.Visible = True
        Me.gcName.VisibleIndex = 0
        Me.gcName.Width = 230
        '
        'gcType
        '
        Me.gcType.Caption = "Type"
        Me.gcType.FieldName = "SF_DirType"
        Me.gcType.MinWidth = 80
        Me.gcType.Name = "gcType"
        Me.gcType.Visible = True
        Me.gcType.VisibleIndex = 1
        Me.gcType.Width = 80
        '
        'gcPath
        '
        Me.gcPath.Caption = "Path"
        Me.gcPath.FieldName = "SF_DirPath"
        Me.gcPath.MinWidth = 382
        Me.gcPath.Name = "gcPath"
        Me.gcPath.Visible = True
        Me.gcPath.VisibleIndex = 2
        Me.gcPath.Width = 382
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(47, 382)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(28, 16)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "View"
        '
        'viewCombo
        '
        Me.viewCombo.EditValue = "1, 2, 3, 4, 5"
        Me.viewCombo.Location = New System.Drawing.Point(100, 379)
        Me.viewCombo.Name = "viewCombo"
        Me.viewCombo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.viewCombo.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("1", "Dollar Values", System.Windows.Forms.CheckState.Checked), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("2", "Non-dollar Values", System.Windows.Forms.CheckState.Checked), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("3", "Mapped Path (i.e. C:\Path)", System.Windows.Forms.CheckState.Checked), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("4", "UNC Path (i.e. \\Path)", System.Windows.Forms.CheckState.Checked), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("5", "Relative Path (i.e. \..\..\Path)", System.Windows.Forms.CheckState.Checked)})
        Me.viewCombo.Size = New System.Drawing.Size(198, 22)
        Me.viewCombo.TabIndex = 3
        '
        'frmServerFolders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 422)
        Me.Controls.Add(Me.viewCombo)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.gcServerFolders)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServerFolders"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Server Folders"
        CType(Me.gcServerFolders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvServerFolders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.viewCombo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gcServerFolders As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvServerFolders As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPath As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents viewCombo As DevExpress.XtraEditors.CheckedComboBoxEdit
End Class
