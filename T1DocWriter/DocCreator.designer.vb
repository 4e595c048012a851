Imports DevExpress.XtraEditors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocCreator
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocCreator))
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl()
        Me.lblFrom = New DevExpress.XtraEditors.LabelControl()
        Me.lblClientName = New DevExpress.XtraEditors.LabelControl()
        Me.lblConsultantName = New DevExpress.XtraEditors.LabelControl()
        Me.cbeActivity = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblActivity = New DevExpress.XtraEditors.LabelControl()
        Me.lblClientCode = New DevExpress.XtraEditors.LabelControl()
        Me.txtClientCode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.dteDateTo = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtClientName = New DevExpress.XtraEditors.TextEdit()
        Me.dteDateFrom = New DevExpress.XtraEditors.DateEdit()
        Me.txtConsultant = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.openConfig = New System.Windows.Forms.OpenFileDialog()
        Me.txtInstallationServerHomeLocation = New DevExpress.XtraEditors.TextEdit()
        Me.butBrowseToXML = New DevExpress.XtraEditors.SimpleButton()
        Me.ceOpenWord = New DevExpress.XtraEditors.CheckEdit()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.gcCodesets = New DevExpress.XtraGrid.GridControl()
        Me.gvCodesets = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcSuite = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcEnv = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcPath = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.butProperties = New DevExpress.XtraEditors.SimpleButton()
        Me.icSmall = New DevExpress.Utils.ImageCollection(Me.components)
        Me.butConfigs = New DevExpress.XtraEditors.SimpleButton()
        Me.butCiA = New DevExpress.XtraEditors.SimpleButton()
        Me.butServers = New DevExpress.XtraEditors.SimpleButton()
        Me.butRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.butViewValidations = New DevExpress.XtraEditors.SimpleButton()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.butDocument = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.cbeActivity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteDateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteDateTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteDateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteDateFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsultant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInstallationServerHomeLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ceOpenWord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcCodesets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCodesets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(836, 9)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(28, 13)
        Me.lblVersion.TabIndex = 67
        Me.lblVersion.Text = "V1.14"
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(149, 93)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(24, 13)
        Me.lblFrom.TabIndex = 66
        Me.lblFrom.Text = "From"
        '
        'lblClientName
        '
        Me.lblClientName.Location = New System.Drawing.Point(366, 65)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.Size = New System.Drawing.Size(27, 13)
        Me.lblClientName.TabIndex = 65
        Me.lblClientName.Text = "Client"
        '
        'lblConsultantName
        '
        Me.lblConsultantName.Location = New System.Drawing.Point(119, 63)
        Me.lblConsultantName.Name = "lblConsultantName"
        Me.lblConsultantName.Size = New System.Drawing.Size(52, 13)
        Me.lblConsultantName.TabIndex = 64
        Me.lblConsultantName.Text = "Consultant"
        '
        'cbeActivity
        '
        Me.cbeActivity.EditValue = "Audit"
        Me.cbeActivity.Location = New System.Drawing.Point(719, 91)
        Me.cbeActivity.Name = "cbeActivity"
        Me.cbeActivity.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.cbeActivity.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbeActivity.Properties.Items.AddRange(New Object() {"New Installation", "Upgrade", "Audit", "EAS (Consolidated Release)", "T1Cloud Transition"})
        Me.cbeActivity.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbeActivity.Size = New System.Drawing.Size(197, 20)
        Me.cbeActivity.TabIndex = 58
        '
        'lblActivity
        '
        Me.lblActivity.Location = New System.Drawing.Point(660, 94)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(36, 13)
        Me.lblActivity.TabIndex = 63
        Me.lblActivity.Text = "Activity"
        '
        'lblClientCode
        '
        Me.lblClientCode.Location = New System.Drawing.Point(728, 64)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(55, 13)
        Me.lblClientCode.TabIndex = 62
        Me.lblClientCode.Text = "Client Code"
        '
        'txtClientCode
        '
        Me.txtClientCode.Location = New System.Drawing.Point(816, 63)
        Me.txtClientCode.Name = "txtClientCode"
        Me.txtClientCode.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.txtClientCode.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtClientCode.Size = New System.Drawing.Size(100, 20)
        Me.txtClientCode.TabIndex = 55
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(382, 93)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(12, 13)
        Me.LabelControl3.TabIndex = 61
        Me.LabelControl3.Text = "To"
        '
        'dteDateTo
        '
        Me.dteDateTo.EditValue = New Date(2015, 12, 2, 19, 59, 35, 0)
        Me.dteDateTo.Location = New System.Drawing.Point(427, 90)
        Me.dteDateTo.Name = "dteDateTo"
        Me.dteDateTo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.dteDateTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteDateTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteDateTo.Properties.CalendarTimeProperties.DisplayFormat.FormatString = "dd/MM/yyyy"
        Me.dteDateTo.Properties.CalendarTimeProperties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dteDateTo.Properties.CalendarTimeProperties.EditFormat.FormatString = "dd/MM/yyy"
        Me.dteDateTo.Properties.CalendarTimeProperties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dteDateTo.Size = New System.Drawing.Size(147, 20)
        Me.dteDateTo.TabIndex = 57
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Verdana", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(35, 15)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(167, 22)
        Me.LabelControl2.TabIndex = 59
        Me.LabelControl2.Text = "Document Creator"
        '
        'txtClientName
        '
        Me.txtClientName.Location = New System.Drawing.Point(427, 62)
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.txtClientName.Size = New System.Drawing.Size(278, 20)
        Me.txtClientName.TabIndex = 54
        '
        'dteDateFrom
        '
        Me.dteDateFrom.EditValue = New Date(2016, 1, 2, 0, 0, 0, 0)
        Me.dteDateFrom.Location = New System.Drawing.Point(199, 91)
        Me.dteDateFrom.Name = "dteDateFrom"
        Me.dteDateFrom.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.dteDateFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteDateFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteDateFrom.Properties.CalendarTimeProperties.DisplayFormat.FormatString = "D"
        Me.dteDateFrom.Properties.CalendarTimeProperties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dteDateFrom.Properties.CalendarTimeProperties.EditFormat.FormatString = "D"
        Me.dteDateFrom.Properties.CalendarTimeProperties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dteDateFrom.Size = New System.Drawing.Size(147, 20)
        Me.dteDateFrom.TabIndex = 56
        '
        'txtConsultant
        '
        Me.txtConsultant.Location = New System.Drawing.Point(199, 62)
        Me.txtConsultant.Name = "txtConsultant"
        Me.txtConsultant.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.txtConsultant.Size = New System.Drawing.Size(147, 20)
        Me.txtConsultant.TabIndex = 53
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(35, 146)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(345, 14)
        Me.LabelControl1.TabIndex = 68
        Me.LabelControl1.Text = "Browse to and select the T1EnvironmentsConfiguration.xml file"
        '
        'openConfig
        '
        Me.openConfig.DefaultExt = "xml"
        Me.openConfig.FileName = "T1EnvironmentsConfiguration.xml"
        Me.openConfig.Filter = "XML Files|*.xml|All files|*.*"
        '
        'txtInstallationServerHomeLocation
        '
        Me.txtInstallationServerHomeLocation.Location = New System.Drawing.Point(35, 180)
        Me.txtInstallationServerHomeLocation.Name = "txtInstallationServerHomeLocation"
        Me.txtInstallationServerHomeLocation.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.txtInstallationServerHomeLocation.Size = New System.Drawing.Size(807, 20)
        Me.txtInstallationServerHomeLocation.TabIndex = 69
        '
        'butBrowseToXML
        '
        Me.butBrowseToXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butBrowseToXML.ImageOptions.Image = CType(resources.GetObject("butBrowseToXML.ImageOptions.Image"), System.Drawing.Image)
        Me.butBrowseToXML.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butBrowseToXML.Location = New System.Drawing.Point(848, 178)
        Me.butBrowseToXML.Name = "butBrowseToXML"
        Me.butBrowseToXML.Size = New System.Drawing.Size(29, 24)
        Me.butBrowseToXML.TabIndex = 70
        Me.butBrowseToXML.ToolTip = "Open Environments Configuration XML file"
        '
        'ceOpenWord
        '
        Me.ceOpenWord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ceOpenWord.EditValue = True
        Me.ceOpenWord.Location = New System.Drawing.Point(35, 425)
        Me.ceOpenWord.Name = "ceOpenWord"
        Me.ceOpenWord.Properties.Caption = "Open Site Document after generation (Requires Microsoft Word)"
        Me.ceOpenWord.Size = New System.Drawing.Size(415, 19)
        Me.ceOpenWord.TabIndex = 72
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Office 2010 Blue"
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureEdit1.EditValue = My.Resources.Resources.editfile32
        Me.PictureEdit1.Location = New System.Drawing.Point(868, 9)
        Me.PictureEdit1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.PictureEdit1.Size = New System.Drawing.Size(48, 48)
        Me.PictureEdit1.TabIndex = 60
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'gcCodesets
        '
        Me.gcCodesets.Location = New System.Drawing.Point(35, 220)
        Me.gcCodesets.MainView = Me.gvCodesets
        Me.gcCodesets.Name = "gcCodesets"
        Me.gcCodesets.Size = New System.Drawing.Size(881, 139)
        Me.gcCodesets.TabIndex = 73
        Me.gcCodesets.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCodesets})
        '
        'gvCodesets
        '
        Me.gvCodesets.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcID, Me.gcSuite, Me.gcEnv, Me.gcPath})
        Me.gvCodesets.GridControl = Me.gcCodesets
        Me.gvCodesets.Name = "gvCodesets"
        Me.gvCodesets.OptionsBehavior.Editable = False
        Me.gvCodesets.OptionsFilter.AllowFilterEditor = False
        Me.gvCodesets.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvCodesets.OptionsView.EnableAppearanceEvenRow = True
        Me.gvCodesets.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvCodesets.OptionsView.ShowGroupPanel = False
        '
        'gcID
        '
        Me.gcID.Caption = "ID"
        Me.gcID.FieldName = "SE_ID"
        Me.gcID.Name = "gcID"
        '
        'gcSuite
        '
        Me.gcSuite.Caption = "Suite"
        Me.gcSuite.FieldName = "SE_Suite"
        Me.gcSuite.MaxWidth = 100
        Me.gcSuite.Name = "gcSuite"
        Me.gcSuite.OptionsColumn.AllowEdit = False
        Me.gcSuite.OptionsFilter.AllowFilter = False
        Me.gcSuite.ToolTip = "Suite"
        Me.gcSuite.Visible = True
        Me.gcSuite.VisibleIndex = 0
        Me.gcSuite.Width = 100
        '
        'gcEnv
        '
        Me.gcEnv.Caption = "Environment"
        Me.gcEnv.FieldName = "SE_Env"
        Me.gcEnv.MaxWidth = 100
        Me.gcEnv.Name = "gcEnv"
        Me.gcEnv.OptionsColumn.AllowEdit = False
        Me.gcEnv.OptionsFilter.AllowFilter = False
        Me.gcEnv.ToolTip = "Environment"
        Me.gcEnv.Visible = True
        Me.gcEnv.VisibleIndex = 1
        Me.gcEnv.Width = 100
        '
        'gcPath
        '
        Me.gcPath.Caption = "Path"
        Me.gcPath.FieldName = "SE_Path"
        Me.gcPath.Name = "gcPath"
        Me.gcPath.OptionsColumn.AllowEdit = False
        Me.gcPath.OptionsFilter.AllowFilter = False
        Me.gcPath.ToolTip = "Path"
        Me.gcPath.Visible = True
        Me.gcPath.VisibleIndex = 2
        Me.gcPath.Width = 200
        '
        'butProperties
        '
        Me.butProperties.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butProperties.ImageOptions.Image = CType(resources.GetObject("butProperties.ImageOptions.Image"), System.Drawing.Image)
        Me.butProperties.ImageOptions.ImageList = Me.icSmall
        Me.butProperties.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butProperties.Location = New System.Drawing.Point(37, 369)
        Me.butProperties.Name = "butProperties"
        Me.butProperties.Size = New System.Drawing.Size(30, 30)
        Me.butProperties.TabIndex = 74
        Me.butProperties.ToolTip = "View Properties of the selected row"
        '
        'icSmall
        '
        Me.icSmall.ImageStream = CType(resources.GetObject("icSmall.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.icSmall.InsertGalleryImage("documentproperties_16x16.png", "images/richedit/documentproperties_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/richedit/documentproperties_16x16.png"), 0)
        Me.icSmall.Images.SetKeyName(0, "documentproperties_16x16.png")
        Me.icSmall.InsertGalleryImage("window_16x16.png", "images/ui/window_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/ui/window_16x16.png"), 1)
        Me.icSmall.Images.SetKeyName(1, "window_16x16.png")
        '
        'butConfigs
        '
        Me.butConfigs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butConfigs.ImageOptions.Image = CType(resources.GetObject("butConfigs.ImageOptions.Image"), System.Drawing.Image)
        Me.butConfigs.ImageOptions.ImageList = Me.icSmall
        Me.butConfigs.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butConfigs.Location = New System.Drawing.Point(73, 369)
        Me.butConfigs.Name = "butConfigs"
        Me.butConfigs.Size = New System.Drawing.Size(30, 30)
        Me.butConfigs.TabIndex = 75
        Me.butConfigs.ToolTip = "View configurations for selected row"
        '
        'butCiA
        '
        Me.butCiA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butCiA.ImageOptions.Image = CType(resources.GetObject("butCiA.ImageOptions.Image"), System.Drawing.Image)
        Me.butCiA.ImageOptions.ImageList = Me.icSmall
        Me.butCiA.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butCiA.Location = New System.Drawing.Point(109, 369)
        Me.butCiA.Name = "butCiA"
        Me.butCiA.Size = New System.Drawing.Size(30, 30)
        Me.butCiA.TabIndex = 76
        Me.butCiA.ToolTip = "View CiAnywhere for selected environment"
        '
        'butServers
        '
        Me.butServers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butServers.ImageOptions.Image = CType(resources.GetObject("butServers.ImageOptions.Image"), System.Drawing.Image)
        Me.butServers.ImageOptions.ImageList = Me.icSmall
        Me.butServers.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butServers.Location = New System.Drawing.Point(145, 369)
        Me.butServers.Name = "butServers"
        Me.butServers.Size = New System.Drawing.Size(30, 30)
        Me.butServers.TabIndex = 77
        Me.butServers.ToolTip = "View servers"
        '
        'butRefresh
        '
        Me.butRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butRefresh.ImageOptions.Image = CType(resources.GetObject("butRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.butRefresh.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.butRefresh.Location = New System.Drawing.Point(883, 178)
        Me.butRefresh.Name = "butRefresh"
        Me.butRefresh.Size = New System.Drawing.Size(29, 24)
        Me.butRefresh.TabIndex = 78
        Me.butRefresh.ToolTip = "Refresh from XML file"
        '
        'butViewValidations
        '
        Me.butViewValidations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butViewValidations.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butViewValidations.Location = New System.Drawing.Point(516, 408)
        Me.butViewValidations.Name = "butViewValidations"
        Me.butViewValidations.Size = New System.Drawing.Size(184, 29)
        Me.butViewValidations.TabIndex = 79
        Me.butViewValidations.Text = "Validation Notes"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.MaxItemId = 0
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(934, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 467)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(934, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 467)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(934, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 467)
        '
        'butDocument
        '
        Me.butDocument.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDocument.Cursor = System.Windows.Forms.Cursors.Hand
        Me.butDocument.Location = New System.Drawing.Point(732, 408)
        Me.butDocument.Name = "butDocument"
        Me.butDocument.Size = New System.Drawing.Size(184, 29)
        Me.butDocument.TabIndex = 86
        Me.butDocument.Text = "Document"
        '
        'DocCreator
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseForeColor = True
        Me.ClientSize = New System.Drawing.Size(934, 467)
        Me.Controls.Add(Me.butDocument)
        Me.Controls.Add(Me.butViewValidations)
        Me.Controls.Add(Me.butRefresh)
        Me.Controls.Add(Me.butServers)
        Me.Controls.Add(Me.butCiA)
        Me.Controls.Add(Me.butConfigs)
        Me.Controls.Add(Me.butProperties)
        Me.Controls.Add(Me.gcCodesets)
        Me.Controls.Add(Me.ceOpenWord)
        Me.Controls.Add(Me.butBrowseToXML)
        Me.Controls.Add(Me.txtInstallationServerHomeLocation)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.lblClientName)
        Me.Controls.Add(Me.lblConsultantName)
        Me.Controls.Add(Me.cbeActivity)
        Me.Controls.Add(Me.lblActivity)
        Me.Controls.Add(Me.lblClientCode)
        Me.Controls.Add(Me.txtClientCode)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.dteDateTo)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.txtClientName)
        Me.Controls.Add(Me.dteDateFrom)
        Me.Controls.Add(Me.txtConsultant)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "DocCreator"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Creator"
        CType(Me.cbeActivity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteDateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteDateTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteDateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteDateFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsultant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInstallationServerHomeLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ceOpenWord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcCodesets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCodesets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblVersion As LabelControl
    Friend WithEvents lblFrom As LabelControl
    Friend WithEvents lblClientName As LabelControl
    Friend WithEvents lblConsultantName As LabelControl
    Friend WithEvents cbeActivity As ComboBoxEdit
    Friend WithEvents lblActivity As LabelControl
    Friend WithEvents lblClientCode As LabelControl
    Friend WithEvents txtClientCode As TextEdit
    Friend WithEvents LabelControl3 As LabelControl
    Friend WithEvents dteDateTo As DateEdit
    Friend WithEvents PictureEdit1 As PictureEdit
    Friend WithEvents LabelControl2 As LabelControl
    Friend WithEvents txtClientName As TextEdit
    Friend WithEvents dteDateFrom As DateEdit
    Friend WithEvents txtConsultant As TextEdit
    Friend WithEvents LabelControl1 As LabelControl
    Friend WithEvents openConfig As OpenFileDialog
    Friend WithEvents txtInstallationServerHomeLocation As TextEdit
    Friend WithEvents butBrowseToXML As SimpleButton
    Friend WithEvents ceOpenWord As CheckEdit
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents gcCodesets As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvCodesets As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcSuite As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcEnv As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPath As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents butProperties As SimpleButton
    Friend WithEvents icSmall As DevExpress.Utils.ImageCollection
    Friend WithEvents butConfigs As SimpleButton
    Friend WithEvents butCiA As SimpleButton
    Friend WithEvents butServers As SimpleButton
    Friend WithEvents butRefresh As SimpleButton
    Friend WithEvents butViewValidations As SimpleButton
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents butDocument As SimpleButton
End Class
