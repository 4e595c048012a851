<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServerProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ServerProperties))
        Me.gcServerProperties = New DevExpress.XtraGrid.GridControl()
        Me.gvServerProperties = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colProperty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValue = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcServerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvServerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcServerProperties
        '
        Me.gcServerProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcServerProperties.Location = New System.Drawing.Point(0, 0)
        Me.gcServerProperties.MainView = Me.gvServerProperties
        Me.gcServerProperties.Name = "gcServerProperties"
        Me.gcServerProperties.Size = New System.Drawing.Size(584, 245)
        Me.gcServerProperties.TabIndex = 3
        Me.gcServerProperties.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvServerProperties})
        '
        'gvServerProperties
        '
        Me.gvServerProperties.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colProperty, Me.colValue})
        Me.gvServerProperties.GridControl = Me.gcServerProperties
        Me.gvServerProperties.Name = "gvServerProperties"
        Me.gvServerProperties.OptionsBehavior.Editable = False
        Me.gvServerProperties.OptionsCustomization.AllowFilter = False
        Me.gvServerProperties.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvServerProperties.OptionsView.EnableAppearanceEvenRow = True
        Me.gvServerProperties.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvServerProperties.OptionsView.ShowGroupPanel = False
        Me.gvServerProperties.OptionsView.ShowIndicator = False
        '
        'colProperty
        '
        Me.colProperty.Caption = "Property"
        Me.colProperty.FieldName = "PropertyName"
        Me.colProperty.Name = "colProperty"
        Me.colProperty.Visible = True
        Me.colProperty.VisibleIndex = 0
        '
        'colValue
        '
        Me.colValue.Caption = "Value"
        Me.colValue.FieldName = "PropertyValue"
        Me.colValue.Name = "colValue"
        Me.colValue.Visible = True
        Me.colValue.VisibleIndex = 1
        '
        'ServerProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 245)
        Me.Controls.Add(Me.gcServerProperties)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ServerProperties"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Server Properties"
        CType(Me.gcServerProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvServerProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcServerProperties As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvServerProperties As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colProperty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValue As DevExpress.XtraGrid.Columns.GridColumn
End Class
