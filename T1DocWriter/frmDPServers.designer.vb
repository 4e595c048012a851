<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDPServers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDPServers))
        Me.gcDPServer = New DevExpress.XtraGrid.GridControl()
        Me.gvDPServer = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcServer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDatabase = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.butDPQueues = New DevExpress.XtraEditors.SimpleButton()
        Me.gcServiceAccount = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcDPServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDPServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcDPServer
        '
        Me.gcDPServer.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcDPServer.Location = New System.Drawing.Point(0, 0)
        Me.gcDPServer.MainView = Me.gvDPServer
        Me.gcDPServer.Name = "gcDPServer"
        Me.gcDPServer.Size = New System.Drawing.Size(577, 163)
        Me.gcDPServer.TabIndex = 0
        Me.gcDPServer.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDPServer})
        '
        'gvDPServer
        '
        Me.gvDPServer.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcServer, Me.gcName, Me.gcServiceAccount, Me.gcDatabase})
        Me.gvDPServer.GridControl = Me.gcDPServer
        Me.gvDPServer.Name = "gvDPServer"
        Me.gvDPServer.OptionsBehavior.Editable = False
        Me.gvDPServer.OptionsCustomization.AllowFilter = False
        Me.gvDPServer.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDPServer.OptionsView.EnableAppearanceEvenRow = True
        Me.gvDPServer.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDPServer.OptionsView.ShowGroupPanel = False
        '
        'gcServer
        '
        Me.gcServer.Caption = "Server"
        Me.gcServer.FieldName = "DP_Server"
        Me.gcServer.Name = "gcServer"
        Me.gcServer.Visible = True
        Me.gcServer.VisibleIndex = 0
        '
        'gcName
        '
        Me.gcName.Caption = "Name"
        Me.gcName.FieldName = "DP_Name"
        Me.gcName.Name = "gcName"
        Me.gcName.Visible = True
        Me.gcName.VisibleIndex = 1
        '
        'gcDatabase
        '
        Me.gcDatabase.Caption = "Database"
        Me.gcDatabase.FieldName = "DB_Database"
        Me.gcDatabase.Name = "gcDatabase"
        '
        'butDPQueues
        '
        Me.butDPQueues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butDPQueues.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butDPQueues.ImageOptions.Image = CType(resources.GetObject("butDPQueues.ImageOptions.Image"), System.Drawing.Image)
        Me.butDPQueues.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.butDPQueues.Location = New System.Drawing.Point(12, 172)
        Me.butDPQueues.Name = "butDPQueues"
        Me.butDPQueues.Size = New System.Drawing.Size(30, 30)
        Me.butDPQueues.TabIndex = 82
        Me.butDPQueues.ToolTip = "View DP Queues for TB connector row"
        '
        'gcServiceAccount
        '
        Me.gcServiceAccount.Caption = "DP Service Account"
        Me.gcServiceAccount.FieldName = "DP_Service_Account"
        Me.gcServiceAccount.MinWidth = 25
        Me.gcServiceAccount.Name = "gcServiceAccount"
        Me.gcServiceAccount.Visible = True
        Me.gcServiceAccount.VisibleIndex = 2
        Me.gcServiceAccount.Width = 94
        '
        'frmDPServers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 214)
        Me.Controls.Add(Me.butDPQueues)
        Me.Controls.Add(Me.gcDPServer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDPServers"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DP Servers"
        CType(Me.gcDPServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDPServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcDPServer As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDPServer As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcServer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents butDPQueues As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcDatabase As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcServiceAccount As DevExpress.XtraGrid.Columns.GridColumn
End Class
