<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCiAnywhere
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCiAnywhere))
        Me.gcCiAEnvs = New DevExpress.XtraGrid.GridControl()
        Me.gvCiAEnvs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcEnvironments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcPaths = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDefaultSuite = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.butIISSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.butT1Connect = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcCiAEnvs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCiAEnvs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcCiAEnvs
        '
        Me.gcCiAEnvs.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcCiAEnvs.Location = New System.Drawing.Point(0, 0)
        Me.gcCiAEnvs.MainView = Me.gvCiAEnvs
        Me.gcCiAEnvs.Name = "gcCiAEnvs"
        Me.gcCiAEnvs.Size = New System.Drawing.Size(522, 156)
        Me.gcCiAEnvs.TabIndex = 0
        Me.gcCiAEnvs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCiAEnvs})
        '
        'gvCiAEnvs
        '
        Me.gvCiAEnvs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcEnvironments, Me.gcPaths, Me.gcDefaultSuite})
        Me.gvCiAEnvs.GridControl = Me.gcCiAEnvs
        Me.gvCiAEnvs.Name = "gvCiAEnvs"
        Me.gvCiAEnvs.OptionsBehavior.Editable = False
        Me.gvCiAEnvs.OptionsCustomization.AllowFilter = False
        Me.gvCiAEnvs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvCiAEnvs.OptionsView.EnableAppearanceEvenRow = True
        Me.gvCiAEnvs.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvCiAEnvs.OptionsView.ShowGroupPanel = False
        '
        'gcEnvironments
        '
        Me.gcEnvironments.Caption = "Environments"
        Me.gcEnvironments.FieldName = "ANY_Env"
        Me.gcEnvironments.MaxWidth = 100
        Me.gcEnvironments.MinWidth = 100
        Me.gcEnvironments.Name = "gcEnvironments"
        Me.gcEnvironments.ToolTip = "Environments"
        Me.gcEnvironments.Visible = True
        Me.gcEnvironments.VisibleIndex = 0
        Me.gcEnvironments.Width = 100
        '
        'gcPaths
        '
        Me.gcPaths.Caption = "Paths"
        Me.gcPaths.FieldName = "ANY_Path"
        Me.gcPaths.MinWidth = 120
        Me.gcPaths.Name = "gcPaths"
        Me.gcPaths.ToolTip = "Paths"
        Me.gcPaths.Visible = True
        Me.gcPaths.VisibleIndex = 1
        Me.gcPaths.Width = 234
        '
        'gcDefaultSuite
        '
        Me.gcDefaultSuite.Caption = "Default Suite"
        Me.gcDefaultSuite.FieldName = "ANY_DefaultSuite"
        Me.gcDefaultSuite.MinWidth = 25
        Me.gcDefaultSuite.Name = "gcDefaultSuite"
        Me.gcDefaultSuite.Visible = True
        Me.gcDefaultSuite.VisibleIndex = 2
        Me.gcDefaultSuite.Width = 168
        '
        'butIISSettings
        '
        Me.butIISSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butIISSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butIISSettings.ImageOptions.Image = CType(resources.GetObject("butIISSettings.ImageOptions.Image"), System.Drawing.Image)
        Me.butIISSettings.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butIISSettings.Location = New System.Drawing.Point(10, 164)
        Me.butIISSettings.Name = "butIISSettings"
        Me.butIISSettings.Size = New System.Drawing.Size(30, 30)
        Me.butIISSettings.TabIndex = 79
        Me.butIISSettings.ToolTip = "IIS Settings for the selected CiAnywhere environment"
        '
        'butT1Connect
        '
        Me.butT1Connect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butT1Connect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butT1Connect.ImageOptions.Image = CType(resources.GetObject("butT1Connect.ImageOptions.Image"), System.Drawing.Image)
        Me.butT1Connect.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butT1Connect.Location = New System.Drawing.Point(46, 164)
        Me.butT1Connect.Name = "butT1Connect"
        Me.butT1Connect.Size = New System.Drawing.Size(30, 30)
        Me.butT1Connect.TabIndex = 80
        Me.butT1Connect.ToolTip = "T1Connect Settings for the selected CiAnywhere environment"
        '
        'frmCiAnywhere
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(522, 204)
        Me.Controls.Add(Me.butT1Connect)
        Me.Controls.Add(Me.butIISSettings)
        Me.Controls.Add(Me.gcCiAEnvs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCiAnywhere"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CiAnywhere Environments"
        CType(Me.gcCiAEnvs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCiAEnvs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcCiAEnvs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvCiAEnvs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents butIISSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcEnvironments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPaths As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDefaultSuite As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents butT1Connect As DevExpress.XtraEditors.SimpleButton
End Class
