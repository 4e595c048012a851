<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Printers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Printers))
        Me.gcPrinter = New DevExpress.XtraGrid.GridControl()
        Me.gvPrinter = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrinterName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrinter = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcPrinter
        '
        Me.gcPrinter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcPrinter.Location = New System.Drawing.Point(0, 0)
        Me.gcPrinter.MainView = Me.gvPrinter
        Me.gcPrinter.Name = "gcPrinter"
        Me.gcPrinter.Size = New System.Drawing.Size(455, 359)
        Me.gcPrinter.TabIndex = 0
        Me.gcPrinter.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvPrinter})
        '
        'gvPrinter
        '
        Me.gvPrinter.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrinterName, Me.colPrinter})
        Me.gvPrinter.GridControl = Me.gcPrinter
        Me.gvPrinter.Name = "gvPrinter"
        Me.gvPrinter.OptionsBehavior.Editable = False
        Me.gvPrinter.OptionsCustomization.AllowFilter = False
        Me.gvPrinter.OptionsCustomization.AllowSort = False
        Me.gvPrinter.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvPrinter.OptionsView.EnableAppearanceEvenRow = True
        Me.gvPrinter.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvPrinter.OptionsView.ShowGroupPanel = False
        Me.gvPrinter.OptionsView.ShowIndicator = False
        '
        'colPrinterName
        '
        Me.colPrinterName.Caption = "Name"
        Me.colPrinterName.FieldName = "P_Name"
        Me.colPrinterName.Name = "colPrinterName"
        Me.colPrinterName.Visible = True
        Me.colPrinterName.VisibleIndex = 0
        '
        'colPrinter
        '
        Me.colPrinter.Caption = "Printer"
        Me.colPrinter.FieldName = "P_Printer"
        Me.colPrinter.Name = "colPrinter"
        Me.colPrinter.Visible = True
        Me.colPrinter.VisibleIndex = 1
        '
        'Printers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 359)
        Me.Controls.Add(Me.gcPrinter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Printers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Printers"
        CType(Me.gcPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcPrinter As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvPrinter As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPrinterName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrinter As DevExpress.XtraGrid.Columns.GridColumn
End Class
