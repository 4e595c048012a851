<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnvProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnvProperties))
        Me.gcEnvProperties = New DevExpress.XtraGrid.GridControl()
        Me.gvEnvProperties = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colProperty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValue = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcEnvProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEnvProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcEnvProperties
        '
        Me.gcEnvProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcEnvProperties.Location = New System.Drawing.Point(0, 0)
        Me.gcEnvProperties.MainView = Me.gvEnvProperties
        Me.gcEnvProperties.Name = "gcEnvProperties"
        Me.gcEnvProperties.Size = New System.Drawing.Size(584, 416)
        Me.gcEnvProperties.TabIndex = 0
        Me.gcEnvProperties.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEnvProperties})
        '
        'gvEnvProperties
        '
        Me.gvEnvProperties.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colProperty, Me.colValue})
        Me.gvEnvProperties.GridControl = Me.gcEnvProperties
        Me.gvEnvProperties.Name = "gvEnvProperties"
        Me.gvEnvProperties.OptionsBehavior.Editable = False
        Me.gvEnvProperties.OptionsCustomization.AllowFilter = False
        Me.gvEnvProperties.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvEnvProperties.OptionsView.EnableAppearanceEvenRow = True
        Me.gvEnvProperties.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvEnvProperties.OptionsView.ShowGroupPanel = False
        Me.gvEnvProperties.OptionsView.ShowIndicator = False
        '
        'colProperty
        '
        Me.colProperty.Caption = "Property"
        Me.colProperty.FieldName = "PropertyName"
        Me.colProperty.Name = "colProperty"
        Me.colProperty.OptionsColumn.AllowEdit = False
        Me.colProperty.Visible = True
        Me.colProperty.VisibleIndex = 0
        '
        'colValue
        '
        Me.colValue.Caption = "Value"
        Me.colValue.FieldName = "PropertyValue"
        Me.colValue.Name = "colValue"
        Me.colValue.OptionsColumn.AllowEdit = False
        Me.colValue.Visible = True
        Me.colValue.VisibleIndex = 1
        '
        'EnvProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 416)
        Me.Controls.Add(Me.gcEnvProperties)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EnvProperties"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Suite and Environment Properties"
        CType(Me.gcEnvProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEnvProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcEnvProperties As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEnvProperties As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colProperty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValue As DevExpress.XtraGrid.Columns.GridColumn
End Class
