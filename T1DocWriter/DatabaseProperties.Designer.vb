<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DatabaseProperties
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatabaseProperties))
        Me.gcDatabaseProperties = New DevExpress.XtraGrid.GridControl()
        Me.gvDatabaseProperties = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colProperty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValue = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcDatabaseProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDatabaseProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcDatabaseProperties
        '
        Me.gcDatabaseProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcDatabaseProperties.Location = New System.Drawing.Point(0, 0)
        Me.gcDatabaseProperties.MainView = Me.gvDatabaseProperties
        Me.gcDatabaseProperties.Name = "gcDatabaseProperties"
        Me.gcDatabaseProperties.Size = New System.Drawing.Size(584, 392)
        Me.gcDatabaseProperties.TabIndex = 2
        Me.gcDatabaseProperties.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDatabaseProperties})
        '
        'gvDatabaseProperties
        '
        Me.gvDatabaseProperties.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colProperty, Me.colValue})
        Me.gvDatabaseProperties.GridControl = Me.gcDatabaseProperties
        Me.gvDatabaseProperties.Name = "gvDatabaseProperties"
        Me.gvDatabaseProperties.OptionsBehavior.Editable = False
        Me.gvDatabaseProperties.OptionsCustomization.AllowFilter = False
        Me.gvDatabaseProperties.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDatabaseProperties.OptionsView.EnableAppearanceEvenRow = True
        Me.gvDatabaseProperties.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDatabaseProperties.OptionsView.ShowGroupPanel = False
        Me.gvDatabaseProperties.OptionsView.ShowIndicator = False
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
        'DatabaseProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 392)
        Me.Controls.Add(Me.gcDatabaseProperties)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatabaseProperties"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DatabaseProperties - TB Connector"
        CType(Me.gcDatabaseProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDatabaseProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcDatabaseProperties As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDatabaseProperties As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colProperty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValue As DevExpress.XtraGrid.Columns.GridColumn
End Class
