<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServers))
        Me.gcServers = New DevExpress.XtraGrid.GridControl()
        Me.gvServers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colServerName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOS = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colModel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.butRoles = New DevExpress.XtraEditors.SimpleButton()
        Me.butInstances = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcServers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvServers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcServers
        '
        Me.gcServers.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcServers.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.gcServers.Location = New System.Drawing.Point(0, 0)
        Me.gcServers.MainView = Me.gvServers
        Me.gcServers.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.gcServers.Name = "gcServers"
        Me.gcServers.Size = New System.Drawing.Size(507, 202)
        Me.gcServers.TabIndex = 0
        Me.gcServers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvServers})
        '
        'gvServers
        '
        Me.gvServers.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colServerName, Me.colOS, Me.colModel})
        Me.gvServers.DetailHeight = 284
        Me.gvServers.GridControl = Me.gcServers
        Me.gvServers.Name = "gvServers"
        Me.gvServers.OptionsBehavior.Editable = False
        Me.gvServers.OptionsCustomization.AllowFilter = False
        Me.gvServers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvServers.OptionsView.EnableAppearanceEvenRow = True
        Me.gvServers.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvServers.OptionsView.ShowGroupPanel = False
        '
        'colServerName
        '
        Me.colServerName.Caption = "Server Name"
        Me.colServerName.FieldName = "S_Name"
        Me.colServerName.MinWidth = 86
        Me.colServerName.Name = "colServerName"
        Me.colServerName.ToolTip = "Server Name"
        Me.colServerName.Visible = True
        Me.colServerName.VisibleIndex = 0
        Me.colServerName.Width = 86
        '
        'colOS
        '
        Me.colOS.Caption = "Operating System"
        Me.colOS.FieldName = "S_OS"
        Me.colOS.MinWidth = 154
        Me.colOS.Name = "colOS"
        Me.colOS.Visible = True
        Me.colOS.VisibleIndex = 1
        Me.colOS.Width = 154
        '
        'colModel
        '
        Me.colModel.Caption = "Model"
        Me.colModel.FieldName = "S_Model"
        Me.colModel.MinWidth = 129
        Me.colModel.Name = "colModel"
        Me.colModel.ToolTip = "Model whether virtual or physical"
        Me.colModel.Visible = True
        Me.colModel.VisibleIndex = 2
        Me.colModel.Width = 129
        '
        'butRoles
        '
        Me.butRoles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butRoles.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butRoles.ImageOptions.Image = CType(resources.GetObject("butRoles.ImageOptions.Image"), System.Drawing.Image)
        Me.butRoles.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butRoles.Location = New System.Drawing.Point(39, 211)
        Me.butRoles.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.butRoles.Name = "butRoles"
        Me.butRoles.Size = New System.Drawing.Size(26, 24)
        Me.butRoles.TabIndex = 81
        Me.butRoles.ToolTip = "View roles for selected server"
        '
        'butInstances
        '
        Me.butInstances.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butInstances.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butInstances.ImageOptions.Image = CType(resources.GetObject("butInstances.ImageOptions.Image"), System.Drawing.Image)
        Me.butInstances.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butInstances.Location = New System.Drawing.Point(9, 211)
        Me.butInstances.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.butInstances.Name = "butInstances"
        Me.butInstances.Size = New System.Drawing.Size(26, 24)
        Me.butInstances.TabIndex = 80
        Me.butInstances.ToolTip = "Server Properties of the selected server"
        '
        'frmServers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 245)
        Me.Controls.Add(Me.butRoles)
        Me.Controls.Add(Me.butInstances)
        Me.Controls.Add(Me.gcServers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServers"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Servers"
        CType(Me.gcServers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvServers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcServers As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvServers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colServerName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colModel As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents butRoles As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents butInstances As DevExpress.XtraEditors.SimpleButton
End Class
