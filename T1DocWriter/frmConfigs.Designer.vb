<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigs))
        Me.gcConfigs = New DevExpress.XtraGrid.GridControl()
        Me.gvConfigs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSEID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHasMultipleDB = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNTier = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.butDataConnectors = New DevExpress.XtraEditors.SimpleButton()
        Me.butProperties = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcConfigs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvConfigs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcConfigs
        '
        Me.gcConfigs.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcConfigs.Location = New System.Drawing.Point(0, 0)
        Me.gcConfigs.MainView = Me.gvConfigs
        Me.gcConfigs.Name = "gcConfigs"
        Me.gcConfigs.Size = New System.Drawing.Size(571, 219)
        Me.gcConfigs.TabIndex = 0
        Me.gcConfigs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvConfigs})
        '
        'gvConfigs
        '
        Me.gvConfigs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colID, Me.colSEID, Me.colName, Me.colHasMultipleDB, Me.colNTier})
        Me.gvConfigs.GridControl = Me.gcConfigs
        Me.gvConfigs.Name = "gvConfigs"
        Me.gvConfigs.OptionsBehavior.Editable = False
        Me.gvConfigs.OptionsCustomization.AllowFilter = False
        Me.gvConfigs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvConfigs.OptionsView.EnableAppearanceEvenRow = True
        Me.gvConfigs.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvConfigs.OptionsView.ShowGroupPanel = False
        '
        'colID
        '
        Me.colID.Caption = "colID"
        Me.colID.FieldName = "SEC_ID"
        Me.colID.Name = "colID"
        '
        'colSEID
        '
        Me.colSEID.Caption = "colSEID"
        Me.colSEID.FieldName = "SEC_SE_ID"
        Me.colSEID.Name = "colSEID"
        '
        'colName
        '
        Me.colName.Caption = "Name"
        Me.colName.FieldName = "SEC_ConfigName"
        Me.colName.MinWidth = 150
        Me.colName.Name = "colName"
        Me.colName.ToolTip = "Configuration Name"
        Me.colName.Visible = True
        Me.colName.VisibleIndex = 0
        Me.colName.Width = 150
        '
        'colHasMultipleDB
        '
        Me.colHasMultipleDB.Caption = "Has Multiple DBs"
        Me.colHasMultipleDB.FieldName = "SEC_HasMultipleDBs"
        Me.colHasMultipleDB.MinWidth = 75
        Me.colHasMultipleDB.Name = "colHasMultipleDB"
        Me.colHasMultipleDB.ToolTip = "Has Multiple Databases"
        Me.colHasMultipleDB.Visible = True
        Me.colHasMultipleDB.VisibleIndex = 1
        '
        'colNTier
        '
        Me.colNTier.Caption = "NTier"
        Me.colNTier.FieldName = "SEC_NTier"
        Me.colNTier.Name = "colNTier"
        Me.colNTier.ToolTip = "NTier AppServer Setting"
        Me.colNTier.Visible = True
        Me.colNTier.VisibleIndex = 2
        '
        'butDataConnectors
        '
        Me.butDataConnectors.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.butDataConnectors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butDataConnectors.ImageOptions.Image = CType(resources.GetObject("butDataConnectors.ImageOptions.Image"), System.Drawing.Image)
        Me.butDataConnectors.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butDataConnectors.Location = New System.Drawing.Point(47, 225)
        Me.butDataConnectors.Name = "butDataConnectors"
        Me.butDataConnectors.Size = New System.Drawing.Size(30, 30)
        Me.butDataConnectors.TabIndex = 77
        Me.butDataConnectors.ToolTip = "View database connectors for selected row"
        '
        'butProperties
        '
        Me.butProperties.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.butProperties.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butProperties.ImageOptions.Image = CType(resources.GetObject("butProperties.ImageOptions.Image"), System.Drawing.Image)
        Me.butProperties.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butProperties.Location = New System.Drawing.Point(11, 225)
        Me.butProperties.Name = "butProperties"
        Me.butProperties.Size = New System.Drawing.Size(30, 30)
        Me.butProperties.TabIndex = 76
        Me.butProperties.ToolTip = "View Properties of the selected row"
        '
        'frmConfigs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 264)
        Me.Controls.Add(Me.butDataConnectors)
        Me.Controls.Add(Me.butProperties)
        Me.Controls.Add(Me.gcConfigs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigs"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurations"
        CType(Me.gcConfigs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvConfigs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcConfigs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConfigs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents butDataConnectors As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents butProperties As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHasMultipleDB As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNTier As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSEID As DevExpress.XtraGrid.Columns.GridColumn
End Class
