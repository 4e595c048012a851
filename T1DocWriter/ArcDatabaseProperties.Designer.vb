<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArcDatabaseProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ArcDatabaseProperties))
        Me.gcArcDatabaseProperties = New DevExpress.XtraGrid.GridControl()
        Me.gvArcDatabaseProperties = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colProperty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValue = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcArcDatabaseProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvArcDatabaseProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcArcDatabaseProperties
        '
        Me.gcArcDatabaseProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcArcDatabaseProperties.Location = New System.Drawing.Point(0, 0)
        Me.gcArcDatabaseProperties.MainView = Me.gvArcDatabaseProperties
        Me.gcArcDatabaseProperties.Name = "gcArcDatabaseProperties"
        Me.gcArcDatabaseProperties.Size = New System.Drawing.Size(584, 407)
        Me.gcArcDatabaseProperties.TabIndex = 3
        Me.gcArcDatabaseProperties.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvArcDatabaseProperties})
        '
        'gvArcDatabaseProperties
        '
        Me.gvArcDatabaseProperties.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colProperty, Me.colValue})
        Me.gvArcDatabaseProperties.GridControl = Me.gcArcDatabaseProperties
        Me.gvArcDatabaseProperties.Name = "gvArcDatabaseProperties"
        Me.gvArcDatabaseProperties.OptionsBehavior.Editable = False
        Me.gvArcDatabaseProperties.OptionsCustomization.AllowFilter = False
        Me.gvArcDatabaseProperties.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvArcDatabaseProperties.OptionsView.EnableAppearanceEvenRow = True
        Me.gvArcDatabaseProperties.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvArcDatabaseProperties.OptionsView.ShowGroupPanel = False
        Me.gvArcDatabaseProperties.OptionsView.ShowIndicator = False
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
        'ArcDatabaseProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 407)
        Me.Controls.Add(Me.gcArcDatabaseProperties)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ArcDatabaseProperties"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Properties - A1 Connector"
        CType(Me.gcArcDatabaseProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvArcDatabaseProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcArcDatabaseProperties As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvArcDatabaseProperties As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colProperty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValue As DevExpress.XtraGrid.Columns.GridColumn
End Class
