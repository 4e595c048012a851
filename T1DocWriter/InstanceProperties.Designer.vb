<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstanceProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InstanceProperties))
        Me.gcInstanceProperties = New DevExpress.XtraGrid.GridControl()
        Me.gvInstanceProperties = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colProperty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValue = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcInstanceProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvInstanceProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcInstanceProperties
        '
        Me.gcInstanceProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcInstanceProperties.Location = New System.Drawing.Point(0, 0)
        Me.gcInstanceProperties.MainView = Me.gvInstanceProperties
        Me.gcInstanceProperties.Name = "gcInstanceProperties"
        Me.gcInstanceProperties.Size = New System.Drawing.Size(584, 416)
        Me.gcInstanceProperties.TabIndex = 1
        Me.gcInstanceProperties.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvInstanceProperties})
        '
        'gvInstanceProperties
        '
        Me.gvInstanceProperties.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colProperty, Me.colValue})
        Me.gvInstanceProperties.GridControl = Me.gcInstanceProperties
        Me.gvInstanceProperties.Name = "gvInstanceProperties"
        Me.gvInstanceProperties.OptionsBehavior.Editable = False
        Me.gvInstanceProperties.OptionsCustomization.AllowFilter = False
        Me.gvInstanceProperties.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvInstanceProperties.OptionsView.EnableAppearanceEvenRow = True
        Me.gvInstanceProperties.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvInstanceProperties.OptionsView.ShowGroupPanel = False
        Me.gvInstanceProperties.OptionsView.ShowIndicator = False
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
        'InstanceProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 416)
        Me.Controls.Add(Me.gcInstanceProperties)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InstanceProperties"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " DB Instance Properties - TB Connector"
        CType(Me.gcInstanceProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvInstanceProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcInstanceProperties As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvInstanceProperties As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colProperty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValue As DevExpress.XtraGrid.Columns.GridColumn
End Class
