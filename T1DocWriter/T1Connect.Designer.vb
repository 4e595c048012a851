<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T1Connect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(T1Connect))
        Me.gcConfigProperties = New DevExpress.XtraGrid.GridControl()
        Me.gvConfigProperties = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colProperty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colValue = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcConfigProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvConfigProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcConfigProperties
        '
        Me.gcConfigProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcConfigProperties.Location = New System.Drawing.Point(0, 0)
        Me.gcConfigProperties.MainView = Me.gvConfigProperties
        Me.gcConfigProperties.Name = "gcConfigProperties"
        Me.gcConfigProperties.Size = New System.Drawing.Size(584, 387)
        Me.gcConfigProperties.TabIndex = 2
        Me.gcConfigProperties.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvConfigProperties})
        '
        'gvConfigProperties
        '
        Me.gvConfigProperties.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colProperty, Me.colValue})
        Me.gvConfigProperties.GridControl = Me.gcConfigProperties
        Me.gvConfigProperties.Name = "gvConfigProperties"
        Me.gvConfigProperties.OptionsBehavior.Editable = False
        Me.gvConfigProperties.OptionsCustomization.AllowFilter = False
        Me.gvConfigProperties.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvConfigProperties.OptionsView.EnableAppearanceEvenRow = True
        Me.gvConfigProperties.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvConfigProperties.OptionsView.ShowGroupPanel = False
        Me.gvConfigProperties.OptionsView.ShowIndicator = False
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
        'T1Connect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 387)
        Me.Controls.Add(Me.gcConfigProperties)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "T1Connect"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "T1Connect"
        CType(Me.gcConfigProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvConfigProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcConfigProperties As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConfigProperties As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colProperty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colValue As DevExpress.XtraGrid.Columns.GridColumn
End Class
