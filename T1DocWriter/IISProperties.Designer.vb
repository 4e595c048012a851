<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IISProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IISProperties))
        Me.gcIISProperties = New DevExpress.XtraGrid.GridControl()
        Me.gvIISProperties = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colProperty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValue = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcIISProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvIISProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcIISProperties
        '
        Me.gcIISProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcIISProperties.Location = New System.Drawing.Point(0, 0)
        Me.gcIISProperties.MainView = Me.gvIISProperties
        Me.gcIISProperties.Name = "gcIISProperties"
        Me.gcIISProperties.Size = New System.Drawing.Size(584, 428)
        Me.gcIISProperties.TabIndex = 3
        Me.gcIISProperties.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvIISProperties})
        '
        'gvIISProperties
        '
        Me.gvIISProperties.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colProperty, Me.colValue})
        Me.gvIISProperties.GridControl = Me.gcIISProperties
        Me.gvIISProperties.Name = "gvIISProperties"
        Me.gvIISProperties.OptionsBehavior.Editable = False
        Me.gvIISProperties.OptionsCustomization.AllowFilter = False
        Me.gvIISProperties.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvIISProperties.OptionsView.EnableAppearanceEvenRow = True
        Me.gvIISProperties.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvIISProperties.OptionsView.ShowGroupPanel = False
        Me.gvIISProperties.OptionsView.ShowIndicator = False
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
        'IISProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 428)
        Me.Controls.Add(Me.gcIISProperties)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IISProperties"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IIS Properties"
        CType(Me.gcIISProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvIISProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcIISProperties As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvIISProperties As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colProperty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValue As DevExpress.XtraGrid.Columns.GridColumn
End Class
