<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoles))
        Me.gcRoles = New DevExpress.XtraGrid.GridControl()
        Me.gvRoles = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcRole = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSuite = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcEnv = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcRoles
        '
        Me.gcRoles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcRoles.Location = New System.Drawing.Point(0, 0)
        Me.gcRoles.MainView = Me.gvRoles
        Me.gcRoles.Name = "gcRoles"
        Me.gcRoles.Size = New System.Drawing.Size(403, 226)
        Me.gcRoles.TabIndex = 0
        Me.gcRoles.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRoles})
        '
        'gvRoles
        '
        Me.gvRoles.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcRole, Me.gcSuite, Me.gcEnv})
        Me.gvRoles.GridControl = Me.gcRoles
        Me.gvRoles.Name = "gvRoles"
        Me.gvRoles.OptionsBehavior.Editable = False
        Me.gvRoles.OptionsCustomization.AllowFilter = False
        Me.gvRoles.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRoles.OptionsView.EnableAppearanceEvenRow = True
        Me.gvRoles.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvRoles.OptionsView.ShowGroupPanel = False
        '
        'gcRole
        '
        Me.gcRole.Caption = "Roles"
        Me.gcRole.FieldName = "SR_Role"
        Me.gcRole.Name = "gcRole"
        Me.gcRole.ToolTip = "Roles for the selected server"
        Me.gcRole.Visible = True
        Me.gcRole.VisibleIndex = 0
        '
        'gcSuite
        '
        Me.gcSuite.Caption = "Suite"
        Me.gcSuite.FieldName = "SR_Suite"
        Me.gcSuite.Name = "gcSuite"
        Me.gcSuite.Visible = True
        Me.gcSuite.VisibleIndex = 1
        '
        'gcEnv
        '
        Me.gcEnv.Caption = "Environment"
        Me.gcEnv.FieldName = "SR_Env"
        Me.gcEnv.Name = "gcEnv"
        Me.gcEnv.Visible = True
        Me.gcEnv.VisibleIndex = 2
        '
        'frmRoles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 226)
        Me.Controls.Add(Me.gcRoles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRoles"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Roles"
        CType(Me.gcRoles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRoles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcRoles As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRoles As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcRole As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcSuite As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcEnv As DevExpress.XtraGrid.Columns.GridColumn
End Class
