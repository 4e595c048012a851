<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseConnectors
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseConnectors))
        Me.gcConnectors = New DevExpress.XtraGrid.GridControl()
        Me.gvConnectors = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSystemID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colInstance = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDatabaseName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDatabaseLogin = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.butDataConnectors = New DevExpress.XtraEditors.SimpleButton()
        Me.butInstances = New DevExpress.XtraEditors.SimpleButton()
        Me.butPrinters = New DevExpress.XtraEditors.SimpleButton()
        Me.butDPQueues = New DevExpress.XtraEditors.SimpleButton()
        Me.checkUnique = New DevExpress.XtraEditors.CheckEdit()
        Me.butArchiving = New DevExpress.XtraEditors.SimpleButton()
        Me.butServerFolders = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcConnectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvConnectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkUnique.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcConnectors
        '
        Me.gcConnectors.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcConnectors.Location = New System.Drawing.Point(0, 0)
        Me.gcConnectors.MainView = Me.gvConnectors
        Me.gcConnectors.Name = "gcConnectors"
        Me.gcConnectors.Size = New System.Drawing.Size(591, 381)
        Me.gcConnectors.TabIndex = 0
        Me.gcConnectors.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvConnectors})
        '
        'gvConnectors
        '
        Me.gvConnectors.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colID, Me.colSystemID, Me.colInstance, Me.colDatabaseName, Me.colDatabaseLogin})
        Me.gvConnectors.GridControl = Me.gcConnectors
        Me.gvConnectors.Name = "gvConnectors"
        Me.gvConnectors.OptionsBehavior.Editable = False
        Me.gvConnectors.OptionsCustomization.AllowFilter = False
        Me.gvConnectors.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvConnectors.OptionsView.EnableAppearanceEvenRow = True
        Me.gvConnectors.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvConnectors.OptionsView.ShowGroupPanel = False
        '
        'colID
        '
        Me.colID.Caption = "colID"
        Me.colID.FieldName = "DB_SEC_ID"
        Me.colID.Name = "colID"
        '
        'colSystemID
        '
        Me.colSystemID.Caption = "Connector"
        Me.colSystemID.FieldName = "DB_SystemID"
        Me.colSystemID.MaxWidth = 75
        Me.colSystemID.Name = "colSystemID"
        Me.colSystemID.ToolTip = "Connector ID"
        Me.colSystemID.Visible = True
        Me.colSystemID.VisibleIndex = 0
        '
        'colInstance
        '
        Me.colInstance.Caption = "Instance Name"
        Me.colInstance.FieldName = "DB_Instance"
        Me.colInstance.MinWidth = 100
        Me.colInstance.Name = "colInstance"
        Me.colInstance.ToolTip = "Instance Name"
        Me.colInstance.Visible = True
        Me.colInstance.VisibleIndex = 1
        Me.colInstance.Width = 100
        '
        'colDatabaseName
        '
        Me.colDatabaseName.Caption = "Database Name"
        Me.colDatabaseName.FieldName = "DB_Name"
        Me.colDatabaseName.MinWidth = 100
        Me.colDatabaseName.Name = "colDatabaseName"
        Me.colDatabaseName.ToolTip = "Database Name"
        Me.colDatabaseName.Visible = True
        Me.colDatabaseName.VisibleIndex = 2
        Me.colDatabaseName.Width = 100
        '
        'colDatabaseLogin
        '
        Me.colDatabaseLogin.Caption = "Database Login"
        Me.colDatabaseLogin.FieldName = "DB_Login"
        Me.colDatabaseLogin.MinWidth = 100
        Me.colDatabaseLogin.Name = "colDatabaseLogin"
        Me.colDatabaseLogin.ToolTip = "Database Login"
        Me.colDatabaseLogin.Visible = True
        Me.colDatabaseLogin.VisibleIndex = 3
        Me.colDatabaseLogin.Width = 100
        '
        'butDataConnectors
        '
        Me.butDataConnectors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butDataConnectors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butDataConnectors.ImageOptions.Image = CType(resources.GetObject("butDataConnectors.ImageOptions.Image"), System.Drawing.Image)
        Me.butDataConnectors.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butDataConnectors.Location = New System.Drawing.Point(47, 393)
        Me.butDataConnectors.Name = "butDataConnectors"
        Me.butDataConnectors.Size = New System.Drawing.Size(30, 30)
        Me.butDataConnectors.TabIndex = 79
        Me.butDataConnectors.ToolTip = "Database properties for the TB connector row"
        '
        'butInstances
        '
        Me.butInstances.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butInstances.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butInstances.ImageOptions.Image = CType(resources.GetObject("butInstances.ImageOptions.Image"), System.Drawing.Image)
        Me.butInstances.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butInstances.Location = New System.Drawing.Point(11, 393)
        Me.butInstances.Name = "butInstances"
        Me.butInstances.Size = New System.Drawing.Size(30, 30)
        Me.butInstances.TabIndex = 78
        Me.butInstances.ToolTip = "Instance Properties of the TB connector row"
        '
        'butPrinters
        '
        Me.butPrinters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butPrinters.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butPrinters.ImageOptions.Image = CType(resources.GetObject("butPrinters.ImageOptions.Image"), System.Drawing.Image)
        Me.butPrinters.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butPrinters.Location = New System.Drawing.Point(83, 393)
        Me.butPrinters.Name = "butPrinters"
        Me.butPrinters.Size = New System.Drawing.Size(30, 30)
        Me.butPrinters.TabIndex = 80
        Me.butPrinters.ToolTip = "View printers for TB connector row"
        '
        'butDPQueues
        '
        Me.butDPQueues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butDPQueues.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butDPQueues.ImageOptions.Image = CType(resources.GetObject("butDPQueues.ImageOptions.Image"), System.Drawing.Image)
        Me.butDPQueues.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butDPQueues.Location = New System.Drawing.Point(119, 393)
        Me.butDPQueues.Name = "butDPQueues"
        Me.butDPQueues.Size = New System.Drawing.Size(30, 30)
        Me.butDPQueues.TabIndex = 81
        Me.butDPQueues.ToolTip = "View DP Queues for TB connector row"
        '
        'checkUnique
        '
        Me.checkUnique.Location = New System.Drawing.Point(506, 404)
        Me.checkUnique.Name = "checkUnique"
        Me.checkUnique.Properties.Caption = "Unique"
        Me.checkUnique.Size = New System.Drawing.Size(75, 20)
        Me.checkUnique.TabIndex = 82
        '
        'butArchiving
        '
        Me.butArchiving.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butArchiving.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butArchiving.ImageOptions.Image = CType(resources.GetObject("butArchiving.ImageOptions.Image"), System.Drawing.Image)
        Me.butArchiving.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butArchiving.Location = New System.Drawing.Point(191, 394)
        Me.butArchiving.Name = "butArchiving"
        Me.butArchiving.Size = New System.Drawing.Size(30, 30)
        Me.butArchiving.TabIndex = 83
        Me.butArchiving.ToolTip = "Database properties for the Archiving connector row"
        Me.butArchiving.Visible = False
        '
        'butServerFolders
        '
        Me.butServerFolders.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butServerFolders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butServerFolders.ImageOptions.Image = CType(resources.GetObject("butServerFolders.ImageOptions.Image"), System.Drawing.Image)
        Me.butServerFolders.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butServerFolders.Location = New System.Drawing.Point(155, 394)
        Me.butServerFolders.Name = "butServerFolders"
        Me.butServerFolders.Size = New System.Drawing.Size(30, 30)
        Me.butServerFolders.TabIndex = 84
        Me.butServerFolders.ToolTip = "View Server Folders for TB connector row"
        '
        'frmDatabaseConnectors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(591, 435)
        Me.Controls.Add(Me.butServerFolders)
        Me.Controls.Add(Me.butArchiving)
        Me.Controls.Add(Me.checkUnique)
        Me.Controls.Add(Me.butDPQueues)
        Me.Controls.Add(Me.butPrinters)
        Me.Controls.Add(Me.butDataConnectors)
        Me.Controls.Add(Me.butInstances)
        Me.Controls.Add(Me.gcConnectors)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseConnectors"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Connectors"
        CType(Me.gcConnectors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvConnectors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkUnique.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcConnectors As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConnectors As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents butDataConnectors As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents butInstances As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colSystemID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colInstance As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDatabaseName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDatabaseLogin As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents butPrinters As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents butDPQueues As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents checkUnique As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents butArchiving As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents butServerFolders As DevExpress.XtraEditors.SimpleButton
End Class
