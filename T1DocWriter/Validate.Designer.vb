<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Validate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Validate))
        Me.gcValidate = New DevExpress.XtraGrid.GridControl()
        Me.gvValidate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcValidate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvValidate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcValidate
        '
        Me.gcValidate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcValidate.Location = New System.Drawing.Point(0, 0)
        Me.gcValidate.MainView = Me.gvValidate
        Me.gcValidate.Name = "gcValidate"
        Me.gcValidate.Size = New System.Drawing.Size(1023, 547)
        Me.gcValidate.TabIndex = 0
        Me.gcValidate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvValidate})
        '
        'gvValidate
        '
        Me.gvValidate.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colType, Me.colDescription})
        Me.gvValidate.GridControl = Me.gcValidate
        Me.gvValidate.Name = "gvValidate"
        Me.gvValidate.OptionsBehavior.Editable = False
        Me.gvValidate.OptionsCustomization.AllowFilter = False
        Me.gvValidate.OptionsSelection.MultiSelect = True
        Me.gvValidate.OptionsView.EnableAppearanceEvenRow = True
        Me.gvValidate.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvValidate.OptionsView.ShowGroupPanel = False
        '
        'colType
        '
        Me.colType.Caption = "Type"
        Me.colType.FieldName = "V_Code"
        Me.colType.MaxWidth = 200
        Me.colType.Name = "colType"
        Me.colType.OptionsFilter.AllowFilter = False
        Me.colType.Visible = True
        Me.colType.VisibleIndex = 0
        Me.colType.Width = 200
        '
        'colDescription
        '
        Me.colDescription.Caption = "Description"
        Me.colDescription.FieldName = "V_Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.OptionsFilter.AllowFilter = False
        Me.colDescription.Visible = True
        Me.colDescription.VisibleIndex = 1
        '
        'Validate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 547)
        Me.Controls.Add(Me.gcValidate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Validate"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Validate"
        CType(Me.gcValidate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvValidate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcValidate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvValidate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
End Class
