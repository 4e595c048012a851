Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Public Class DocCreator


    ''' <summary>
    ''' Each run rebuilds the name by appending this value as the last format argument, so it must
    ''' hold only the extension at that point. For example, client code ABC, Audit, from 2 Jan 2016
    ''' gives "ABC_A_160102.docx".
    ''' </summary>
    Private fileName As String = ".docx"
    Private fileNameTransition As String = ".docx"
    Private varDocType As String = ""
    Private varDocTypeChar As String = ""
    Private strDate As String = ""
    Private strOneDay As String = ""
    Private strDateToday As String = ""
    Private strDateFileName As String = ""

    ''' <summary>
    ''' Runs once, before the first DocCreator is built, so the skins are registered before the
    ''' designer applies the form's look and feel.
    ''' </summary>
    Shared Sub New()
        DevExpress.UserSkins.BonusSkins.Register()
        DevExpress.Skins.SkinManager.EnableFormSkins()
    End Sub

    Private Sub butBrowseToXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butBrowseToXML.Click

        Dim fileDialog As New OpenFileDialog

        'Set the filter
        fileDialog.Filter = "XML Files (*.xml)|*.xml"

        'Open a dialog to allow the user to pick an Environment configuration file
        If fileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If fileDialog.FileName <> "" Then
                ' Clear before loading so rows from a previously opened file are not mixed with
                ' the new one.
                subClearDataSets()
                Dim XMLFileLocation As String = fileDialog.FileName()
                txtInstallationServerHomeLocation.Text = XMLFileLocation
                subLoadApplication(XMLFileLocation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies TB database rows, then A1 rows, into dsDatabasesTB. A row is skipped when its
    ''' instance and login already appear there. TB runs first, so when an A1 row shares instance
    ''' and login with a TB row, the TB row is the one kept.
    ''' </summary>
    Private Sub subGetTBDataRows()
        Dim blnInsert As Boolean = True

        For Each dsDatabaseRow As DataRow In DataSets.dsDatabases.Tables(0).Rows
            If dsDatabaseRow("DB_SystemID").ToString.ToUpper = "TB" Then
                blnInsert = True
                For Each dsDatabaseTBRow As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows
                    ' The comparison is upper-cased, so instance and login names that differ only
                    ' in case count as a duplicate. The check also covers rows added earlier in
                    ' this same loop.
                    If dsDatabaseRow("DB_Instance").ToString.ToUpper = dsDatabaseTBRow("DB_Instance").ToString.ToUpper And dsDatabaseRow("DB_Login").ToString.ToUpper = dsDatabaseTBRow("DB_Login").ToString.ToUpper Then
                        blnInsert = False
                        Exit For
                    End If
                Next
                If blnInsert Then
                    Dim row1 As DataRow = DataSets.dsDatabasesTB.Tables(0).NewRow

                    ' CInt throws on a non-numeric ID. subAfterSelectEnv reports that failure as
                    ' step 2.
                    row1("DB_SEC_ID") = CInt(dsDatabaseRow("DB_SEC_ID").ToString)
                    row1("DB_Suite") = dsDatabaseRow("DB_Suite").ToString
                    row1("DB_Env") = dsDatabaseRow("DB_Env").ToString
                    row1("DB_ConfigName") = dsDatabaseRow("DB_ConfigName").ToString
                    row1("DB_SystemID") = dsDatabaseRow("DB_SystemID").ToString
                    row1("DB_Type") = dsDatabaseRow("DB_Type").ToString
                    row1("DB_Name") = dsDatabaseRow("DB_Name").ToString
                    row1("DB_Instance") = dsDatabaseRow("DB_Instance").ToString
                    row1("DB_Login") = dsDatabaseRow("DB_Login").ToString
                    row1("DB_Password") = dsDatabaseRow("DB_Password").ToString
                    DataSets.dsDatabasesTB.Tables(0).Rows.Add(row1)
                End If
            End If
        Next

        For Each dsDatabaseRow As DataRow In DataSets.dsDatabases.Tables(0).Rows
            If dsDatabaseRow("DB_SystemID").ToString.ToUpper = "A1" Then
                blnInsert = True
                For Each dsDatabaseTBRow As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows
                    If dsDatabaseRow("DB_Instance").ToString.ToUpper = dsDatabaseTBRow("DB_Instance").ToString.ToUpper And dsDatabaseRow("DB_Login").ToString.ToUpper = dsDatabaseTBRow("DB_Login").ToString.ToUpper Then
                        blnInsert = False
                        Exit For
                    End If
                Next
                If blnInsert Then
                    Dim row1 As DataRow = DataSets.dsDatabasesTB.Tables(0).NewRow

                    row1("DB_SEC_ID") = CInt(dsDatabaseRow("DB_SEC_ID").ToString)
                    row1("DB_Suite") = dsDatabaseRow("DB_Suite").ToString
                    row1("DB_Env") = dsDatabaseRow("DB_Env").ToString
                    row1("DB_SystemID") = dsDatabaseRow("DB_SystemID").ToString
                    row1("DB_Type") = dsDatabaseRow("DB_Type").ToString
                    row1("DB_Name") = dsDatabaseRow("DB_Name").ToString
                    row1("DB_Instance") = dsDatabaseRow("DB_Instance").ToString
                    row1("DB_Login") = dsDatabaseRow("DB_Login").ToString
                    row1("DB_Password") = dsDatabaseRow("DB_Password").ToString
                    DataSets.dsDatabasesTB.Tables(0).Rows.Add(row1)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' DataSet.Clear removes rows but keeps the tables and their columns. The grid's binding to
    ''' dsSuiteEnvs.Tables(0) therefore survives a reload.
    ''' </summary>
    Private Sub subClearDataSets()
        DataSets.dsCiA.Clear()
        DataSets.dsConfigs.Clear()
        DataSets.dsDatabases.Clear()
        DataSets.dsDatabasesTB.Clear()
        DataSets.dsRoles.Clear()
        DataSets.dsServers.Clear()
        DataSets.dsServersToDelete.Clear()
        DataSets.dsSuiteEnvs.Clear()
        DataSets.dsSQLInstance.Clear()
        DataSets.dsProperties.Clear()
        DataSets.dsPrintersTB.Clear()
        DataSets.dsValidate.Clear()
        DataSets.dsIISSettings.Clear()
        DataSets.dsDPQueues.Clear()
        Variables.dsDBInstance.Clear()
        Variables.dsDBDatabase.Clear()
        Variables.dsQueues.Clear()
        Variables.dsPrinters.Clear()
        Variables.dsDBFileSize.Clear()
        DataSets.dsDBFileSizeTB.Clear()
        Variables.dsFolders.Clear()
        DataSets.dsSelectedEnvironments.Clear()
        DataSets.dsT1Connect.Clear()
        DataSets.dsTableCount.Clear()
        DataSets.dsServerFolders.Clear()
        DataSets.dsECMConfigs.Clear()
    End Sub
    ''' <summary>
    ''' Maps the activity combo index to the document type text and the single letter used in the
    ''' file name. The indexes follow the designer's item order. Index 3 (EAS) reuses Upgrade/U.
    ''' Index 4 leaves both values as they were after the previous call.
    ''' </summary>
    Public Sub subSetType()
        Select Case cbeActivity.SelectedIndex
            Case 0
                varDocType = "New Installation"
                varDocTypeChar = "I"
            Case 1
                varDocType = "Upgrade"
                varDocTypeChar = "U"
            Case 2
                varDocType = "Audit"
                varDocTypeChar = "A"
            Case 3
                varDocType = "Upgrade"
                varDocTypeChar = "U"
        End Select
    End Sub
    ''' <summary>
    ''' Example: From 2 Jan 2016, To 5 Jan 2016 gives strDate "2 Jan 2016 to 5 Jan 2016", strOneDay
    ''' " from ", strDateFileName "160102" and gDocDate "02/01/16". The same day on both gives "2
    ''' Jan 2016" and " on ". Both date editors must hold a value. Month names follow the current
    ''' culture.
    ''' </summary>
    Private Sub subSetDates()
        strDateToday = Date.Now.ToLongDateString
        Dim strDtFrom = Date.Parse(dteDateFrom.EditValue.ToString).ToString("d MMM yyyy")
        Dim strDtTo = Date.Parse(dteDateTo.EditValue.ToString).ToString("d MMM yyyy")
        strDateFileName = Date.Parse(dteDateFrom.EditValue.ToString).ToString("yyMMdd")
        gDocDate = Date.Parse(dteDateFrom.EditValue.ToString).ToString("dd/MM/yy")
        ' The comparison is on the formatted day text, so different times on the same day still
        ' count as one day.
        If strDtFrom <> strDtTo Then
            strDate = String.Format("{0} to {1}", strDtFrom, strDtTo)
            strOneDay = " from "
        Else
            strDate = strDtFrom
            strOneDay = " on "
        End If
    End Sub
    ''' <summary>
    ''' Takes the distinct SE_DPDomain values and formats them with funGetListString. They are
    ''' wrapped in a one-column DataSet because that is the type funGetListString takes.
    ''' </summary>
    Private Sub subSetDomainVar()
        Dim dd As New DataSet()
        Dim dtDomains As New DataTable("UniqueValues")
        dtDomains.Columns.Add("Value", GetType(String))
        dd.Tables.Add(dtDomains)

        Dim tabEnvs As DataTable = DataSets.dsSuiteEnvs.Tables(0)
        For Each dr As DataRow In tabEnvs.DefaultView.ToTable(True, "SE_DPDomain").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("SE_DPDomain").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        gDPDomains = funGetListString(dd)
    End Sub
    ''' <summary>
    ''' Counts distinct environment names, not suite/environment rows. CES PROD and PR PROD count as
    ''' one, so the introduction says "environment" in the singular.
    ''' </summary>
    Private Sub subSetEnvironmentVar()
        Dim dd As New DataSet()
        Dim dtEnvironments As New DataTable("Environments")
        dtEnvironments.Columns.Add("Value", GetType(String))
        dd.Tables.Add(dtEnvironments)

        Dim tabenvs As DataTable = DataSets.dsSuiteEnvs.Tables(0)
        For Each dr As DataRow In tabenvs.DefaultView.ToTable(True, "SE_Env").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("SE_Env").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        gEnvironments = funGetListString(dd)
        gEnvironmentCount = dd.Tables(0).Rows.Count
    End Sub
    Private Sub subSetDPUserVar()
        Dim dd As New DataSet()
        Dim dtValues As New DataTable("UniqueValues")
        dtValues.Columns.Add("Value", GetType(String))
        dd.Tables.Add(dtValues)

        Dim tabQueues As DataTable = DataSets.dsDPQueues.Tables(0)
        For Each dr As DataRow In tabQueues.DefaultView.ToTable(True, "DP_Service_Account").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("DP_Service_Account").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        gDPDomainsUsers = funGetListString(dd)
    End Sub
    Private Sub subSetDPList()
        Dim dd As New DataSet()
        Dim dtValues As New DataTable("UniqueValues")
        dtValues.Columns.Add("Value", GetType(String))
        dd.Tables.Add(dtValues)

        Dim tabQueues As DataTable = DataSets.dsDPQueues.Tables(0)
        For Each dr As DataRow In tabQueues.DefaultView.ToTable(True, "DP_Server").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("DP_Server").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        gDPServerList = funGetListString(dd)
    End Sub
    Private Sub subSetServerOSList()
        Dim dd As New DataSet()
        Dim dtValues As New DataTable("UniqueValues")
        dtValues.Columns.Add("Value", GetType(String))
        dd.Tables.Add(dtValues)

        Dim tabServers As DataTable = DataSets.dsServers.Tables(0)
        For Each dr As DataRow In tabServers.DefaultView.ToTable(True, "S_OS").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("S_OS").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        gServerOS = funGetListString(dd)
    End Sub
    Private Sub subSetRDBMSList()
        Dim dd As New DataSet()
        Dim dtValues As New DataTable("UniqueValues")
        dtValues.Columns.Add("Value", GetType(String))
        dd.Tables.Add(dtValues)

        Dim tabInstances As DataTable = Variables.dsDBInstance.Tables(0)
        For Each dr As DataRow In tabInstances.DefaultView.ToTable(True, "InstanceType").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("InstanceType").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        gRDBMSVersionList = funGetListString(dd)
    End Sub
    Private Sub subSetDBList()
        Dim dd As New DataSet()
        Dim dtValues As New DataTable("UniqueValues")
        dtValues.Columns.Add("Value", GetType(String))
        dd.Tables.Add(dtValues)

        Dim tabInstances As DataTable = Variables.dsDBInstance.Tables(0)
        For Each dr As DataRow In tabInstances.DefaultView.ToTable(True, "PhysicalServer").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("PhysicalServer").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        gDBServerList = funGetListString(dd)
    End Sub
    ''' <summary>
    ''' More than one distinct SE_SingleSignOn value means the environments are mixed. This reads
    ''' gDPDomains, so it must run after subSetDomainVar. With no environment rows, gAuthentication
    ''' keeps its previous value.
    ''' </summary>
    Private Sub subCheckAuthentication()
        Dim dd As New DataSet()
        Dim dtAuth As New DataTable("UniqueValues")
        dtAuth.Columns.Add("Value", GetType(Boolean))
        dd.Tables.Add(dtAuth)

        Dim tabEnvs As DataTable = DataSets.dsSuiteEnvs.Tables(0)
        For Each dr As DataRow In tabEnvs.DefaultView.ToTable(True, "SE_SingleSignOn").Rows
            Dim daRow As DataRow = dd.Tables(0).NewRow
            daRow("Value") = dr("SE_SingleSignOn").ToString
            dd.Tables(0).Rows.Add(daRow)
        Next
        If dd.Tables(0).Rows.Count > 1 Then
            gAuthentication = String.Format("has a mixture of Standard Authentication and Windows Integrated Authentication. The valid domain for Windows Integrated Authentication is {0}.", gDPDomains)
        Else
            For Each dr As DataRow In dd.Tables(0).Rows
                If CBool(dr("Value").ToString) = False Then
                    gAuthentication = "is using Standard Authentication."
                Else
                    gAuthentication = String.Format("is using Windows Integrated Authentication. The valid domain for Windows Integrated Authentication is {0}.", gDPDomains)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Reads the values set by subSetType, subSetDates and the list builders, so it must run after
    ''' them. Placeholders are matched as literal text. The SERVER1 tokens are blanked rather than
    ''' filled.
    ''' </summary>
    Private Sub subSetVariables(ByVal lDoc As Document)
        If gTransDoc Then
            ' Example: "ABC_Cloud_Transition_160102.docx".
            fileName = String.Format("{0}_{1}_{2}{3}", txtClientCode.Text, "Cloud_Transition", strDateFileName, fileName)
        Else
            fileName = String.Format("{0}_{1}_{2}{3}", txtClientCode.Text, varDocTypeChar, strDateFileName, fileName)
        End If

        lDoc.ReplaceAll("<<T1CLIENTNAME>>", txtClientName.Text, SearchOptions.None)
        lDoc.ReplaceAll("<<T1FILENAME>>", fileName, SearchOptions.None)
        lDoc.ReplaceAll("<<T1FILENAMETD>>", fileNameTransition, SearchOptions.None)
        lDoc.ReplaceAll("<<T1CONSULTANT>>", txtConsultant.Text, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DATE>>", strDate, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DATERANGE>>", strOneDay, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DATETODAY>>", strDateToday, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DOCTYPE>>", varDocType, SearchOptions.None)
        lDoc.ReplaceAll("<<T1SERVEROS>>", gServerOS, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DPSERVER>>", gDPServerList, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DBSERVER>>", gDBServerList, SearchOptions.None)

        lDoc.ReplaceAll("<<SERVER1 NAME>>", "", SearchOptions.None)
        lDoc.ReplaceAll("<<SERVER1 ROLE>>", "", SearchOptions.None)
        lDoc.ReplaceAll("<<SERVER1 TABLE>>", "", SearchOptions.None)

        lDoc.ReplaceAll("<<T1BASE>>", gBasePath, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DPDOMAIN>>", gDPDomains, SearchOptions.None)
        lDoc.ReplaceAll("<<T1DPDOMAINANDUSER>>", gDPDomainsUsers, SearchOptions.None)
        lDoc.ReplaceAll("<<T1RDBMS>>", gRDBMSVersionList, SearchOptions.None)
        lDoc.ReplaceAll("<<T1AUTHENTICATION>>", gAuthentication, SearchOptions.None)
    End Sub
    Private Sub subGenerateDoc()
        If funFormFilled() = False Then
            MsgBox("Enter Consultant, Client Name and Client Code before generating the document.")
            Exit Sub
        End If
        ' An empty grid means no configuration file has been loaded yet.
        If gvCodesets.RowCount = 0 Then
            MsgBox("Browse for the XML file before generating the document.")
            Exit Sub
        End If

        SplashScreenManager.ShowForm(GetType(WaitForm2))
        ' Put the extension back before subSetVariables rebuilds the name. Without this, a second
        ' run would produce "ABC_A_160102ABC_A_160102.docx".
        fileName = ".docx"

        Using server As New RichEditDocumentServer()
            ' The template must sit in gAppPath. The stream is closed as soon as loading finishes,
            ' before any content is written.
            Using fileStream As New FileStream(String.Format("{0}\DW_TEMPLATE_01.docx", gAppPath), System.IO.FileMode.Open)
                server.LoadDocument(fileStream, DocumentFormat.OpenXml)
            End Using

            server.Unit = DevExpress.Office.DocumentUnit.Document

            ' Heading1 to Heading9 are created on each new server so the section writers can apply
            ' them. The template must contain a "Normal" style to act as their parent.
            For intHeading As Integer = 1 To 9
                Dim strStyleName As String = String.Format("Heading{0}", intHeading)
                Dim heading As ParagraphStyle = server.Document.ParagraphStyles.CreateNew()
                heading.Name = strStyleName
                heading.Parent = server.Document.ParagraphStyles("Normal")
                Functions.SetupHeadingParagraphStyle(heading, intHeading)
                server.Document.ParagraphStyles.Add(heading)
            Next

            Dim document As Document = server.Document

            ' These steps fill the global values that subSetVariables and the section writers
            ' read. Keep them ahead of those writers.
            subSetType()
            subSetDates()
            subSetDomainVar()
            subSetEnvironmentVar()
            subSetDPUserVar()
            subSetDPList()
            subSetRDBMSList()
            subSetDBList()
            subSetServerOSList()
            subCheckAuthentication()
            subSetVariables(document)

            'Builds suite servers
            subDrawServerTables(document)
            'Write the environments
            subSetEnvironments(document)
            'Write the instances
            subSetDatabaseInstance(document)
            'Write the databases
            subSetDatabase(document)
            'Write the Database backups
            subSetDBBackup(document)
            'Write the External Data
            subSetExternalData(document)
            'write Domain Policy
            subSetDP(document)
            'Write the Prerequisites
            subSetPreReqs(document)
            'Get Cia Location
            subSetCiALocation(document)
            'Get Software Location
            Functions.subSetSoftwareLocation(document)
            'T1Connect Location
            Functions.subGetT1Connect(document)
            'Write the Introduction
            subIntroduction(document)
            'Write the client email format
            Functions.subGetClientEmail(document)
            'Write the server email format
            Functions.subGetServerEmail(document)
            'Write the printers
            subSetPrinters(document)
            'Write the NTier table
            Functions.subSetNTier(document)
            'Set ECM Settings
            Functions.subSetECMSettings(document)

            ' Fields are updated last so that fields such as contents entries reflect every
            ' section inserted above.
            document.Fields.Update()

            ' Saved into gAppPath under the rebuilt name. An existing file with that name is
            ' replaced.
            server.SaveDocument(String.Format("{0}\{1}", gAppPath, fileName), DocumentFormat.OpenXml)
        End Using

        SplashScreenManager.CloseForm()

        If ceOpenWord.Checked Then
            ' Opens the file with whatever program Windows associates with .docx.
            Process.Start(String.Format("{0}\{1}", gAppPath, fileName))
        End If
    End Sub
    Private Sub subGenerateTransitionDoc()
        If funFormFilled() = False Then
            MsgBox("Enter Consultant, Client Name and Client Code before generating the document.")
            Exit Sub
        End If
        If gvCodesets.RowCount = 0 Then
            MsgBox("Browse for the XML file before generating the document.")
            Exit Sub
        End If
        ' Shared helpers such as subSetVariables and subIntroduction read gTransDoc to pick
        ' transition wording and file naming. It stays True until the document has been saved.
        gTransDoc = True

        SplashScreenManager.ShowForm(GetType(WaitForm2))
        ' Same as in subGenerateDoc: the name is rebuilt from this value on every run.
        fileName = ".docx"

        Using server As New RichEditDocumentServer()
            Using fileStream As New FileStream(String.Format("{0}\TD_TEMPLATE_01.docx", gAppPath), System.IO.FileMode.Open)
                server.LoadDocument(fileStream, DocumentFormat.OpenXml)
            End Using

            server.Unit = DevExpress.Office.DocumentUnit.Document

            For intHeading As Integer = 1 To 9
                Dim strStyleName As String = String.Format("Heading{0}", intHeading)
                Dim heading As ParagraphStyle = server.Document.ParagraphStyles.CreateNew()
                heading.Name = strStyleName
                heading.Parent = server.Document.ParagraphStyles("Normal")
                Functions.SetupHeadingParagraphStyle(heading, intHeading)
                server.Document.ParagraphStyles.Add(heading)
            Next

            Dim document As Document = server.Document

            subSetType()
            subSetDates()
            subSetDomainVar()
            subSetEnvironmentVar()
            subSetDPUserVar()
            subSetDPList()
            subSetRDBMSList()
            subSetDBList()
            subSetServerOSList()
            subCheckAuthentication()
            subSetVariables(document)
            'Builds suite servers
            subDrawServerTables(document)
            'Write the environments
            subSetEnvironments(document)
            'Write the instances
            subSetDatabaseInstance(document)
            'Write the databases
            subSetDatabase(document)
            'T1Connect Location
            Functions.subGetT1Connect(document)
            'Write the Introduction
            subIntroduction(document)
            'Write the client email format
            Functions.subGetClientEmail(document)
            'Write the server email format
            Functions.subGetServerEmail(document)
            'Write the NTier table
            Functions.subSetNTier(document)

            subSetAbsoluteServerFolders(document)
            subSetMappedServerFolders(document)
            subSetRelativeServerFolders(document)

            document.Fields.Update()
            server.SaveDocument(String.Format("{0}\{1}", gAppPath, fileName), DocumentFormat.OpenXml)
        End Using
        ' Clear the flag so a later normal document is not named or worded as a transition.
        gTransDoc = False

        SplashScreenManager.CloseForm()
        If ceOpenWord.Checked Then
            Process.Start(String.Format("{0}\{1}", gAppPath, fileName))
        End If
    End Sub
    Private Sub butProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butProperties.Click
        If gvCodesets.SelectedRowsCount = 0 Then Exit Sub
        ' Values come from the focused row. SelectedRowsCount only guards the case where nothing
        ' is selected.
        gSelectedEnv = CInt(gvCodesets.GetRowCellValue(gvCodesets.FocusedRowHandle, "SE_ID"))
        gSelectedEnvName = CStr(gvCodesets.GetRowCellValue(gvCodesets.FocusedRowHandle, "SE_Env"))
        gSelectedSuiteName = CStr(gvCodesets.GetRowCellValue(gvCodesets.FocusedRowHandle, "SE_Suite"))
        Dim frmEnvProperties As Form = New EnvProperties

        frmEnvProperties.ShowDialog()
    End Sub
    Private Sub butConfigs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butConfigs.Click
        If gvCodesets.SelectedRowsCount = 0 Then Exit Sub
        gSelectedEnv = CInt(gvCodesets.GetRowCellValue(gvCodesets.FocusedRowHandle, "SE_ID"))
        gSelectedEnvName = CStr(gvCodesets.GetRowCellValue(gvCodesets.FocusedRowHandle, "SE_Env"))
        gSelectedSuiteName = CStr(gvCodesets.GetRowCellValue(gvCodesets.FocusedRowHandle, "SE_Suite"))
        Dim frmConfigurations As Form = New frmConfigs

        frmConfigurations.ShowDialog()
    End Sub
    Private Sub butServers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butServers.Click
        If gvCodesets.SelectedRowsCount = 0 Then Exit Sub
        Dim frmServerList As Form = New frmServers

        frmServerList.ShowDialog()
    End Sub
    Private Sub butCiA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butCiA.Click
        ' The CiAnywhere view is offered only when the loaded file produced CiA rows.
        If DataSets.dsCiA.Tables(0).Rows.Count > 0 Then
            If gvCodesets.SelectedRowsCount = 0 Then Exit Sub
            Dim frmCiAnywhereConfigs As Form = New frmCiAnywhere

            frmCiAnywhereConfigs.ShowDialog()
        Else
            MsgBox("CiAnywhere is not installed.")
        End If
    End Sub
    Private Sub butRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butRefresh.Click
        If txtInstallationServerHomeLocation.Text.Trim = "" Then Exit Sub
        ' Clear before reloading so the same file is not loaded on top of its own rows.
        subClearDataSets()
        Dim XMLFileLocation As String = txtInstallationServerHomeLocation.Text
        txtInstallationServerHomeLocation.Text = XMLFileLocation

        subLoadApplication(XMLFileLocation)
    End Sub
    Private Sub butViewValidations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butViewValidations.Click
        Dim frmValidation As Form = New Validate
        frmValidation.ShowDialog()
    End Sub
    Private Sub DocCreator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        subLoadDataSets()
    End Sub
    ''' <summary>
    ''' Builds the dataset schemas once, when the form loads. The grid is bound to the
    ''' suite/environment table built here, and later clears reuse these same tables. The dates are
    ''' set to today here, which replaces the values stored in the designer.
    ''' </summary>
    Public Sub subLoadDataSets()
        DataSets.subBuildSuiteEnvsDS()
        DataSets.subBuildDatabaseDS()
        DataSets.subBuildConfigsDS()
        DataSets.subBuildServersDS()
        DataSets.subBuildServersToDeleteDS()
        DataSets.subBuildRolesDS()
        DataSets.subBuildCiADS()
        DataSets.subBuildDatabaseTBDS()
        DataSets.subBuildPropertiesDS()
        DataSets.subBuildPrintersDS()
        DataSets.subBuildDBFileSizeDS()
        DataSets.subBuildValidateDS()
        DataSets.subBuildIISSettingsDS()
        DataSets.subBuildDPQueuesDS()
        DataSets.subBuildSelectEnvsDS()
        DataSets.subBuildT1ConnectDS()
        DataSets.subBuildTableCountDS()
        DataSets.subBuildServerFolderDS()
        DataSets.subBuildECMConfigsDS()
        dteDateFrom.DateTime = Now
        dteDateTo.DateTime = Now
        gcCodesets.DataSource = DataSets.dsSuiteEnvs.Tables(0)
        gcCodesets.ForceInitialize()
    End Sub
    ''' <summary>
    ''' Only empty strings fail the check. A value of spaces passes.
    ''' </summary>
    Public Function funFormFilled() As Boolean
        funFormFilled = True
        If txtConsultant.Text = "" Then funFormFilled = False
        If txtClientName.Text = "" Then funFormFilled = False
        If txtClientCode.Text = "" Then funFormFilled = False
    End Function
    ''' <summary>
    ''' Reads the environment list first, lets the user pick environments in a modal dialog, and
    ''' then runs the full load. gConfigFile is stored because subAfterSelectEnv reloads from it.
    ''' </summary>
    Public Sub subLoadApplication(ByVal fileXMLIn As String)
        ReadEASConfig.subGetEnvironmentsFromDocument(fileXMLIn)
        gConfigFile = fileXMLIn

        Dim frmEnvironments As Form = New frmSelectEnvironments

        frmEnvironments.ShowDialog()
        subAfterSelectEnv()
    End Sub
    ''' <summary>
    ''' iErrorStep records the last step reached, so the error message shows which load step failed.
    ''' Any failure skips every later step, including validation and the grid refresh.
    ''' </summary>
    Private Sub subAfterSelectEnv()
        Dim iErrorStep As Integer = 0
        Dim oldCursor As Cursor = Cursor

        Cursor = Cursors.WaitCursor
        SplashScreenManager.ShowForm(GetType(WaitForm1))
        Try
            ReadEASConfig.subloadDocument(gConfigFile)

            iErrorStep = 1
            Functions.subGetServerConsoleSystemSettings()

            iErrorStep = 2
            subGetTBDataRows()

            iErrorStep = 3
            Functions.subLoadInstances()

            iErrorStep = 4
            Functions.subLoadDatabases()

            iErrorStep = 5
            ReadEASConfig.subLoadRDBMSServers()
            iErrorStep = 6
            ReadEASConfig.subGetComputerSettings()

            iErrorStep = 7
            Functions.subLoadPrinters()

            iErrorStep = 8
            Functions.subLoadDBFileSize()

            iErrorStep = 9
            Functions.subLoadIISSettings()

            iErrorStep = 10
            Functions.subLoadDPQueues()

            iErrorStep = 11
            Functions.subLoadT1Connect()

            iErrorStep = 12
            Functions.subLoadServerFolders()
            iErrorStep = 13
            Functions.subGetRenderingInfo()

            iErrorStep = 14
            Validation.subValidateAll()

            iErrorStep = 15
            gvCodesets.RefreshData()

            iErrorStep = 16
            SplashScreenManager.CloseForm()
            Cursor = oldCursor

        Catch exp As Exception
            ' The argument order puts the step number first, then gValidateMessage, then the
            ' exception text.
            MsgBox(String.Format("Error: {0} - {2} - {1}", iErrorStep, exp.Message, gValidateMessage))

            'Display validation even if an error occurs - to help troubleshoot
            Cursor = oldCursor
            ' The cursor and the splash form are restored on the error path as well as the success
            ' path.
            SplashScreenManager.CloseForm()
        End Try
    End Sub
    ''' <summary>
    ''' The template must contain a bookmark named "bulletTest". The suite names are inserted at its
    ''' start, one per line, always in the order CES, PR, SM, ECR, ECM.
    ''' </summary>
    Private Sub subIntroduction(ByVal varDoc As Document)
        Dim strEnv = ""
        Dim strIntro1 As String
        Dim strIntro2 As String
        If gEnvironmentCount = 1 Then
            strEnv = " environment "
        Else
            strEnv = " environments "
        End If
        strIntro1 = String.Format("This report documents the {0}{1}", gEnvironments, strEnv)
        If gTransDoc = False Then
            ' The activity indexes follow the same designer order as subSetType.
            Select Case cbeActivity.SelectedIndex
                Case 0
                    strIntro1 += "after the new installation of "
                Case 1
                    strIntro1 += "after the upgrade of "
                Case 2
                    strIntro1 += "for the audit of the following software installations: "
                Case 3
                    strIntro1 += "after the upgrade to Enterprise App Store "
                    If funIsCiAnywhere() Then strIntro1 += "and CiAnywhere "
                    strIntro1 += "of the following software installations: "
            End Select
        Else
            strIntro1 += "for cloud transition readiness of the following software installations: "
        End If
        Dim strSuites = ""

        If funCheckSuite("CES") Then
            strSuites = "VelviNix Core Enterprise Suite (CES)"
        End If

        If funCheckSuite("PR") Then
            If strSuites = "" Then
                strSuites = "VelviNix Property & Rating (PR)"
            Else
                strSuites = String.Format("{0}{1}VelviNix Property & Rating (PR)", strSuites, vbNewLine)
            End If
        End If

        If funCheckSuite("SM") Then
            If strSuites = "" Then
                strSuites = "VelviNix Student Management (SM)"
            Else
                strSuites = String.Format("{0}{1}VelviNix Student Management (SM)", strSuites, vbNewLine)
            End If
        End If

        If funCheckSuite("ECR") Then
            If strSuites = "" Then
                strSuites = "VelviNix Enterprise Cash Receipting (ECR)"
            Else
                strSuites = String.Format("{0}{1}VelviNix Enterprise Cash Receipting (ECR)", strSuites, vbNewLine)
            End If
        End If

        If funCheckSuite("ECM") Then
            If strSuites = "" Then
                strSuites = "VelviNix Enterprise Content Management (ECM)"
            Else
                strSuites = String.Format("{0}{1}VelviNix Enterprise Content Management (ECM)", strSuites, vbNewLine)
            End If
        End If


        Dim r As DocumentRange = varDoc.Bookmarks("bulletTest").Range
        varDoc.InsertText(r.Start, strSuites)

        ' Example: "at <client> performed by <consultant> on 2 Jan 2016", using strOneDay and
        ' strDate from subSetDates.
        strIntro2 = String.Format("at {0} performed by {1}{2}{3}", txtClientName.Text, txtConsultant.Text, strOneDay, strDate)

        varDoc.ReplaceAll("<<T1INTRODUCTION1>>", strIntro1, SearchOptions.None)
        varDoc.ReplaceAll("<<T1INTRODUCTION2>>", strIntro2, SearchOptions.None)

    End Sub

    ''' <summary>
    ''' Index 4 is "T1Cloud Transition" in the designer's item list. Reordering those items changes
    ''' which template is used.
    ''' </summary>
    Private Sub butDocument_Click(sender As Object, e As EventArgs) Handles butDocument.Click
        If cbeActivity.SelectedIndex = 4 Then
            subGenerateTransitionDoc()
        Else
            subGenerateDoc()
        End If
    End Sub
End Class
