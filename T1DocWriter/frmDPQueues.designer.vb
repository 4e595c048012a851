<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDPQueues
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDPQueues))
        Me.gcDPQueues = New DevExpress.XtraGrid.GridControl()
        Me.gvDPQueues = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcDPQueue = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcProcessor = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcDPQueues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDPQueues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcDPQueues
        '
        Me.gcDPQueues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcDPQueues.Location = New System.Drawing.Point(0, 0)
        Me.gcDPQueues.MainView = Me.gvDPQueues
        Me.gcDPQueues.Name = "gcDPQueues"
        Me.gcDPQueues.Size = New System.Drawing.Size(397, 474)
        Me.gcDPQueues.TabIndex = 0
        Me.gcDPQueues.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDPQueues})
        '
        'gvDPQueues
        '
        Me.gvDPQueues.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcDPQueue, Me.gcProcessor})
        Me.gvDPQueues.GridControl = Me.gcDPQueues
        Me.gvDPQueues.Name = "gvDPQueues"
        Me.gvDPQueues.OptionsBehavior.Editable = False
        Me.gvDPQueues.OptionsCustomization.AllowFilter = False
        Me.gvDPQueues.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDPQueues.OptionsView.EnableAppearanceEvenRow = True
        Me.gvDPQueues.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDPQueues.OptionsView.ShowGroupPanel = False
        '
        'gcDPQueue
        '
        Me.gcDPQueue.Caption = "Queue"
        Me.gcDPQueue.FieldName = "DP_Queue"
        Me.gcDPQueue.Name = "gcDPQueue"
        Me.gcDPQueue.Visible = True
        Me.gcDPQueue.VisibleIndex = 0
        '
        'gcProcessor
        '
        Me.gcProcessor.Caption = "Processor"
        Me.gcProcessor.FieldName = "DP_Processor"
        Me.gcProcessor.Name = "gcProcessor"
        Me.gcProcessor.Visible = True
        Me.gcProcessor.VisibleIndex = 1
        '
        'frmDPQueues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 474)
        Me.Controls.Add(Me.gcDPQueues)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDPQueues"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDPQueues"
        CType(Me.gcDPQueues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDPQueues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcDPQueues As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDPQueues As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcDPQueue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcProcessor As DevExpress.XtraGrid.Columns.GridColumn
End Class
