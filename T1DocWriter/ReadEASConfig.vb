' Reads an environments configuration XML and fills shared DataSets with the selected
' environments, their install paths and build versions, the servers named in each environment's
' server repository file, and the roles those servers hold. subloadDocument is the entry point: it
' walks the EAS suites and the series suites and hands each element's inner XML down a chain of
' private loaders, each of which wraps its fragment, queries it, and then either adds rows or
' descends further. Environments load only when a matching row in dsSelectedEnvironments is marked
' selected, so that table must be filled first, for example by subGetEnvironmentsFromDocument.
' Servers and roles come from repository files only in Full download mode. Later public calls
' probe, enrich or prune the server rows, and they add RDBMS roles from the database tables.
Imports System.IO
Imports System.Xml
Imports System.Net.Sockets
Imports System.Management.Automation
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Module ReadEASConfig
    ''' <summary>
    ''' Path of the configuration file last passed to subloadDocument. funGetDefaultSuite reloads
    ''' the file from here, so it holds a usable path only after subloadDocument has set it.
    ''' </summary>
    Private fileXMLIn As String
    Public Sub subloadDocument(ByVal docName As String)
        Try

            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode
            Dim xmlNodes As XmlNodeList

            fileXMLIn = docName

            ' Errors end in the Catch, which shows a message; this covers errors here and in every
            ' loader called below, such as a missing file, malformed XML, a missing id attribute
            ' or DownloadOnlyMode text that is not Boolean. Rows added before the error stay in
            ' the tables.
            xmlDoc.Load(fileXMLIn)

            xmlNodes = xmlDoc.SelectNodes("/EnvironmentsConfiguration/DownloadOnlyMode")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    ' CBool accepts text such as true or False. If several DownloadOnlyMode
                    ' elements exist, the last one decides the mode; with none, the global keeps
                    ' its earlier value.
                    If CBool(xmlNode.InnerText) = False Then
                        gVarDownloadMode = "Full"
                    Else
                        gVarDownloadMode = "Download Only"
                    End If

                Next
            End If

            'EAS Suites
            xmlNodes = xmlDoc.SelectNodes("/EnvironmentsConfiguration/EnvironmentSuites/EnvironmentSuite")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    ' Each suite's children go down as a text fragment together with the suite's
                    ' id. The id becomes SE_Suite on the environment rows and SR_Suite on the role
                    ' rows.
                    subLoadEnvironments(xmlNode.InnerXml, xmlNode.Attributes("id").Value)
                Next
            End If

            'OnBoard Suite
            xmlNodes = xmlDoc.SelectNodes("/EnvironmentsConfiguration/Series/SeriesSuite")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    ' Series suites carry no suite name, and their environments go to dsCiA
                    ' instead of dsSuiteEnvs.
                    subLoadEnvironmentsCiA(xmlNode.InnerXml)
                Next
            End If


        Catch ex As Exception
            MessageBox.Show("Cannot open XML file. Original error: " & ex.Message)
        End Try
    End Sub

    Private Sub subLoadEnvironments(ByVal lXmlDocText As String, ByVal varSuiteName As String)
        Dim xmlDocText As New XmlDocument
        ' InnerXml can hold several sibling elements with no single root, which LoadXml rejects.
        ' The fragment is therefore wrapped in an XMLTEXT element first; every loader below does
        ' the same and queries from /XMLTEXT.
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode

        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/Environments/Environment")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                ' Every selected row is checked against each Environment id, trimmed and
                ' case-insensitively, so an id that matches two selected rows is loaded twice.
                ' subGetEnvironmentsFromDocument removes such duplicates when it builds the table.
                For Each dr As DataRow In dsSelectedEnvironments.Tables(0).Rows
                    ' The column text is converted to Boolean, so the row counts only when it
                    ' reads as True; text that cannot convert raises an error.
                    If dr("SE_Selected").ToString Then
                        If dr("SE_Env").ToString.Trim.ToUpper = xmlNode.Attributes("id").Value.Trim.ToUpper Then
                            subLoadPath(xmlNode.InnerXml, varSuiteName)
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Turns one environment fragment into dsSuiteEnvs rows and, in Full mode, loads that
    ''' environment's servers.
    ''' </summary>
    Private Sub subLoadPath(ByVal lXmlDocText As String, ByVal varSuiteName As String)
        Dim xmlDocText As XmlDocument
        Dim xmlNode As XmlNode
        Dim xmlNodeList As XmlNodeList
        Dim drEnv As DataRow
        Dim varEnv As String = ""
        Dim varPath As String = ""


        xmlDocText = New XmlDocument
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        xmlNodeList = xmlDocText.SelectNodes("/XMLTEXT/EnvironmentName")
        If xmlNodeList.Count > 0 Then
            ' gVarSuiteEnvCount rises once per EnvironmentName element, and varEnv keeps the last
            ' name. The counter becomes the SE_ID of the rows added below.
            For Each xmlNode In xmlNodeList
                gVarSuiteEnvCount = gVarSuiteEnvCount + 1
                varEnv = xmlNode.InnerText
            Next
        End If

        xmlNodeList = xmlDocText.SelectNodes("/XMLTEXT/EnvironmentInstallHomePath")
        If xmlNodeList.Count > 0 Then
            For Each xmlNode In xmlNodeList
                varPath = xmlNode.InnerText
                ' Only non-blank paths produce a row, and several non-blank paths in one fragment
                ' share the same SE_ID.
                If varPath.Trim <> "" Then
                    drEnv = dsSuiteEnvs.Tables(0).NewRow
                    drEnv("SE_ID") = gVarSuiteEnvCount
                    drEnv("SE_Suite") = varSuiteName
                    drEnv("SE_Env") = varEnv
                    drEnv("SE_Path") = varPath
                    ' funloadSoftwareVersion also updates earlier rows with the same path. It runs
                    ' before this row is added, so this row gets its version only through the
                    ' return value.
                    drEnv("SE_SoftwareVersion") = funloadSoftwareVersion(varPath)
                    ' varPath is joined with a backslash, so it is expected without a trailing
                    ' one. The DP and NTier role-default files under it supply the domain and
                    ' account columns.
                    drEnv("SE_DPDomain") = funGetDPDomain(varPath & "\Environment\configfiles\RoleUserDefaults\DP_roledefaults.xml")
                    drEnv("SE_DPAccount") = funGetDPAccount(varPath & "\Environment\configfiles\RoleUserDefaults\DP_roledefaults.xml")
                    drEnv("SE_NtierDomain") = funGetNtierDomain(varPath & "\Environment\configfiles\RoleUserDefaults\NTier_roledefaults.xml")
                    drEnv("SE_NtierAccount") = funGetNtierAccount(varPath & "\Environment\configfiles\RoleUserDefaults\NTier_roledefaults.xml")
                    dsSuiteEnvs.Tables(0).Rows.Add(drEnv)

                    ' Servers are read from the repository only in Full mode; in Download Only
                    ' mode just the environment rows exist.
                    If gVarDownloadMode = "Full" Then
                        subLoadServers(varPath, varSuiteName, varEnv)
                    End If
                Else
                    ' A blank path undoes the increment, so the next environment reuses the ID.
                    ' Example: with the counter at 3, a fragment with one name and a blank path
                    ' moves it to 4 and back to 3, and the next environment gets 4.
                    gVarSuiteEnvCount -= 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the server repository under one install path and passes each Server fragment on,
    ''' together with the suite and environment names that tag its roles.
    ''' </summary>
    Private Sub subLoadServers(ByVal lCodePath As String, ByVal varSuiteName As String, ByVal varEnvName As String)
        Dim xmlDocText As New XmlDocument
        lCodePath = lCodePath & "\Environment\T1ServerRepository.xml"
        ' Dir returns an empty string when the repository file is missing, so such an environment
        ' silently contributes no servers.
        If Dir(lCodePath) <> "" Then
            xmlDocText.Load(lCodePath)

            Dim xmlNodes As XmlNodeList
            Dim xmlNode As XmlNode

            ' gBasePath is filled from the first repository that has an agent path and is kept for
            ' all later environments.
            If gBasePath = "" Then
                xmlNodes = xmlDocText.SelectNodes("/ServersEnvironment/EnvironmentServerAgentPath")
                If xmlNodes.Count > 0 Then
                    For Each xmlNode In xmlNodes
                        gBasePath = xmlNode.InnerText
                        ' Mid keeps the first Length - 29 characters, so a 40-character path
                        ' leaves 11. The path must be at least 29 characters long, or Mid raises
                        ' an error. If there are several elements, the last one wins.
                        gBasePath = Mid(gBasePath, 1, gBasePath.Length - 29)
                    Next
                End If
            End If

            xmlNodes = xmlDocText.SelectNodes("/ServersEnvironment/Servers/Server")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    subLoadServer(xmlNode.InnerXml, varSuiteName, varEnvName)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Registers each server name once in dsServers and records its roles under the resolved S_ID.
    ''' </summary>
    Private Sub subLoadServer(ByVal lXmlDocText As String, ByVal varSuiteName As String, ByVal varEnvName As String)
        Dim xmlDocText As New XmlDocument
        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode
        Dim xmlNode2 As XmlNode
        Dim varServer As String
        Dim varResult As String
        Dim drServer As DataRow
        Dim varID As Integer = 0
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/ServerName")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                varServer = xmlNode.InnerText
                varResult = "NotFound"
                For Each dr As DataRow In dsServers.Tables(0).Rows
                    ' The lookup is trimmed, case-insensitive and stops at the first match. A
                    ' server named in several environments therefore gets one dsServers row, and
                    ' one S_ID shared by all its role rows.
                    If dr("S_Name").ToString.ToUpper.Trim = varServer.ToUpper.Trim Then
                        varResult = "Found"
                        varID = dr("S_ID").ToString
                        Exit For
                    End If
                Next
                If varResult = "NotFound" Then
                    drServer = dsServers.Tables(0).NewRow
                    ' gVarServerCount is the ID source for dsServers. subLoadServerCiA and
                    ' subLoadRDBMSServers draw from it too, so IDs handed out by the three paths
                    ' do not collide.
                    gVarServerCount += 1
                    drServer("S_ID") = gVarServerCount
                    drServer("S_Name") = varServer
                    dsServers.Tables(0).Rows.Add(drServer)
                    varID = gVarServerCount
                End If

                'Check its role and load servers into that table
                xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/Roles")
                If xmlNodes.Count > 0 Then
                    For Each xmlNode2 In xmlNodes
                        subLoadRoles(xmlNode2.InnerXml, varID, varSuiteName, varEnvName)
                    Next
                End If
            Next
        End If
    End Sub

    Private Sub subLoadRoles(ByVal lXmlDocText As String, ByVal varServerID As Integer, ByVal varSuiteName As String, ByVal varEnvName As String)
        Dim xmlDocText As New XmlDocument
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode
        Dim drRole As DataRow

        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/Role")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                ' XML attribute names are case-sensitive, so roles must carry Id, not id. The
                ' Ci2DP comparison is case-sensitive as well, and roles with that Id are not
                ' recorded.
                If xmlNode.Attributes("Id").Value <> "Ci2DP" Then
                    drRole = dsRoles.Tables(0).NewRow
                    drRole("SR_S_ID") = varServerID
                    drRole("SR_Role") = xmlNode.Attributes("Id").Value
                    drRole("SR_Suite") = varSuiteName
                    drRole("SR_Env") = varEnvName
                    dsRoles.Tables(0).Rows.Add(drRole)
                End If
            Next
        End If

    End Sub

    Private Sub subLoadEnvironmentsCiA(ByVal lXmlDocText As String)
        Dim xmlDocText As New XmlDocument
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode
        Dim varEnv As String

        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/Environments/Environment")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                For Each dr As DataRow In dsSelectedEnvironments.Tables(0).Rows
                    If dr("SE_Selected").ToString Then
                        If dr("SE_Env").ToString.Trim.ToUpper = xmlNode.Attributes("id").Value.Trim.ToUpper Then
                            ' Unlike the EAS path, the environment name passed on is the raw id
                            ' attribute, untrimmed and in its original case.
                            varEnv = xmlNode.Attributes("id").Value
                            subLoadPathCiA(xmlNode.InnerXml, varEnv)
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    Private Sub subLoadPathCiA(ByVal lXmlDocText As String, ByVal varEnv As String)
        Dim xmlDocText As New XmlDocument
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode
        Dim varPath As String
        Dim drEnv As DataRow


        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/InstallHomePath")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                ' There is no blank-path check here, unlike subLoadPath, so every InstallHomePath
                ' element yields a dsCiA row.
                varPath = xmlNode.InnerText
                'Add to the Envs table so that the Combo boxes load correctly
                gVarCiAEnvCount = gVarCiAEnvCount + 1
                drEnv = dsCiA.Tables(0).NewRow
                drEnv("ANY_ID") = gVarCiAEnvCount
                drEnv("ANY_Env") = varEnv
                drEnv("ANY_Path") = varPath
                ' funGetDefaultSuite reloads the whole configuration file on each call, once per
                ' InstallHomePath.
                drEnv("ANY_DefaultSuite") = funGetDefaultSuite(varEnv)
                dsCiA.Tables(0).Rows.Add(drEnv)

                If gVarDownloadMode = "Full" Then
                    ' Reads the servers from this install path's own repository file.
                    subLoadServersCiA(xmlNode.InnerText)
                End If
            Next
        End If
    End Sub

    Private Sub subLoadServersCiA(ByVal lCodePath As String)
        Dim xmlDocText As New XmlDocument
        Dim varSuite As String = ""
        Dim varEnv As String = ""
        lCodePath = lCodePath & "\Environment\T1ServerRepository.xml"
        If Dir(lCodePath) <> "" Then
            xmlDocText.Load(lCodePath)

            Dim xmlNodes As XmlNodeList
            Dim xmlNode As XmlNode

            xmlNodes = xmlDocText.SelectNodes("/ServersEnvironment/EnvironmentSuite")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    varSuite = xmlNode.InnerText
                Next
            End If

            ' The environment name for the role rows comes from the repository's EnvironmentId,
            ' not from the configuration id. The last element wins, and the name stays empty if
            ' there is none.
            xmlNodes = xmlDocText.SelectNodes("/ServersEnvironment/EnvironmentId")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    varEnv = xmlNode.InnerText
                Next
            End If

            xmlNodes = xmlDocText.SelectNodes("/ServersEnvironment/EnvironmentServerAgentPath")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    ' gServerAgent keeps the first agent path found across all repositories; later
                    ' ones are ignored.
                    If gServerAgent = "" Then
                        gServerAgent = xmlNode.InnerText
                    End If
                Next
            End If

            xmlNodes = xmlDocText.SelectNodes("/ServersEnvironment/Servers/Server")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    subLoadServerCiA(xmlNode.InnerXml, varEnv)
                Next
            End If
        End If
    End Sub

    Private Sub subLoadServerCiA(ByVal lXmlDocText As String, ByVal varEnv As String)
        Dim xmlDocText As New XmlDocument
        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode
        Dim xmlNode2 As XmlNode
        Dim varServer As String
        Dim varResult As String
        Dim drServer As DataRow
        Dim varID As Integer = 0
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/ServerName")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                varServer = xmlNode.InnerText
                varResult = "NotFound"
                For Each dr As DataRow In dsServers.Tables(0).Rows
                    ' This lookup neither trims nor stops at the first match, so the S_ID of the
                    ' last matching row is used. New names are stored trimmed.
                    If dr("S_Name").ToString.ToUpper = varServer.ToUpper Then
                        varResult = "Found"
                        varID = dr("S_ID").ToString
                    End If
                Next
                If varResult = "NotFound" Then
                    drServer = dsServers.Tables(0).NewRow
                    gVarServerCount = gVarServerCount + 1
                    drServer("S_ID") = gVarServerCount
                    drServer("S_Name") = varServer.Trim
                    varID = gVarServerCount
                    dsServers.Tables(0).Rows.Add(drServer)
                End If

                'Check its role and load servers into that table
                xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/Roles")
                If xmlNodes.Count > 0 Then
                    For Each xmlNode2 In xmlNodes
                        subLoadRolesCiA(xmlNode2.InnerXml, varID, varEnv)
                    Next
                End If
            Next
        End If
    End Sub

    Private Sub subLoadRolesCiA(ByVal lXmlDocText As String, ByVal varServerID As Integer, ByVal varEnv As String)
        Dim xmlDocText As New XmlDocument
        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        Dim xmlNodes As XmlNodeList
        Dim xmlNode As XmlNode
        Dim drRole As DataRow

        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/Role")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                ' Series roles are stored with an empty suite and without the Ci2DP filter used on
                ' the EAS path.
                drRole = dsRoles.Tables(0).NewRow
                drRole("SR_S_ID") = varServerID
                drRole("SR_Role") = xmlNode.Attributes("Id").Value
                drRole("SR_Suite") = ""
                drRole("SR_Env") = varEnv
                dsRoles.Tables(0).Rows.Add(drRole)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes placeholder details into every dsServers row whose name matches case-insensitively,
    ''' without trimming. It logs one dsValidate entry per matching row so the document records the
    ''' gap.
    ''' </summary>
    Public Sub subAddServerNoDetails(ByVal vServer As String)
        For Each drServers As DataRow In dsServers.Tables(0).Rows
            If drServers("S_Name").ToString.ToUpper = vServer.ToUpper Then
                drServers("S_OS") = "Access denied"
                drServers("S_RAM") = 0
                drServers("S_CPU") = 0
                drServers("S_CPUCount") = 0
                drServers("S_IP") = "0.0.0.0"
                drServers("S_Model") = "Unknown"
                Dim drNew As DataRow = dsValidate.Tables(0).NewRow
                drNew("V_Code") = "ALNETIA Doc Writer Access"
                drNew("V_Description") = String.Format("Could not retrieve details for server {0}. Details will have to be entered into the document manually.", drServers("S_Name"))
                dsValidate.Tables(0).Rows.Add(drNew)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Probes each server in dsServers, asks the detail functions about reachable ones, and removes
    ''' the unreachable ones afterwards.
    ''' </summary>
    Public Sub subGetComputerSettings()
        Dim varResult As Integer
        Dim varModel As Integer
        Dim varCPU As Integer
        Dim varIP As Integer
        Dim varCount As Integer
        Dim varID As Integer

        ' Rows are not removed inside this loop, because deleting while enumerating the same
        ' collection would break the enumeration; unreachable names are queued instead.
        For Each drComputer As DataRow In dsServers.Tables(0).Rows
            'Verify servers are online and can be contacted
            If funComputerFound(drComputer("S_Name").ToString) Then
                'Get Os and ram
                varResult = funGetOSAndRAM(drComputer("S_Name").ToString)
                'If varResult is -1 then there was an exception. We will add data to the table manually.
                If varResult = -1 Then
                    subAddServerNoDetails(drComputer("S_Name").ToString)
                Else
                    'Get model, CPU and IP
                    varModel = funGetModel(drComputer("S_Name").ToString)
                    varCPU = funGetCPU(drComputer("S_Name").ToString())
                    varIP = funGetIP(drComputer("S_Name").ToString)
                End If
            Else
                Dim drNewComputer As DataRow
                drNewComputer = dsServersToDelete.Tables(0).NewRow
                drNewComputer("STD_Name") = drComputer("S_Name").ToString
                dsServersToDelete.Tables(0).Rows.Add(drNewComputer)
            End If
        Next

        If dsServersToDelete.Tables(0).Rows.Count > 0 Then
            For Each dr As DataRow In dsServersToDelete.Tables(0).Rows
                ' The position is searched afresh for each queued name, because deleting a row
                ' that was added and never accepted removes it from the collection and shifts
                ' later indexes. Example: with rows A, B and C, where A and C are unreachable, A
                ' is found at 0 and removed, then C is found at 1.
                varCount = 0
                For Each drS As DataRow In dsServers.Tables(0).Rows
                    If dr("STD_Name").ToString.ToUpper = drS("S_Name").ToString.ToUpper Then
                        varID = varCount
                        Exit For
                    End If
                    varCount += 1
                Next
                dsServers.Tables(0).Rows(varID).Delete()
            Next
        End If

    End Sub

    Public Function funComputerFound(ByVal varComputername As String) As Boolean
        ' Runs Test-Connection with -Quiet in an in-process PowerShell instance. With one computer
        ' name, -Quiet yields a single Boolean, which is read back through its text.
        Dim lCmd As New PSCommand()
        lCmd.AddCommand("Test-Connection")
        lCmd.AddParameter("ComputerName", varComputername)
        lCmd.AddParameter("Quiet")

        Dim lInvokeResults As Collections.ObjectModel.Collection(Of PSObject)

        Dim lPowerShell As System.Management.Automation.PowerShell = System.Management.Automation.PowerShell.Create()
        lPowerShell.Commands = lCmd

        lInvokeResults = lPowerShell.Invoke()
        ' Invoke has already gathered the output into lInvokeResults, which stays readable after
        ' Dispose.
        lPowerShell.Dispose()


        ' The result is compared as text, so only a result whose string form is exactly True
        ' counts as reachable.
        If lInvokeResults(0).ToString = "True" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Loads one IIS role-properties file into five globals and appends a dsIISSettings row built
    ''' from them.
    ''' </summary>
    Public Sub subloadIISXML(ByVal docName As String)
        Try


            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode
            Dim xmlNodes As XmlNodeList
            Dim newRow As DataRow

            xmlDoc.Load(docName)

            xmlNodes = xmlDoc.SelectNodes("/Role/RoleProperties/RoleProperty")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes

                    ' Each RoleProperty is matched by its Id attribute against five property
                    ' names. If a name appears more than once, the last matching element wins.
                    If xmlNode.Attributes("Id").Value = "IisApplicationPoolQueueLength" Then
                        gIISAppPoolQueueLength = xmlNode.InnerText
                    End If

                    If xmlNode.Attributes("Id").Value = "IisApplicationPoolRecyclingRegularTimeInterval" Then
                        gIISAppPoolRecycleTime = xmlNode.InnerText
                    End If

                    If xmlNode.Attributes("Id").Value = "IisApplicationPoolStartMode" Then
                        gIISAppPoolStartMode = xmlNode.InnerText
                    End If

                    If xmlNode.Attributes("Id").Value = "IisApplicationPoolIdleTimeoutAction" Then
                        gIISAppPoolIdleTimeoutAction = xmlNode.InnerText
                    End If

                    If xmlNode.Attributes("Id").Value = "IisApplicationPreloadEnabled" Then
                        gIISAppPoolIdlePreloadEnabled = xmlNode.InnerText
                    End If

                Next
            End If


            ' Adds one row per call, tagged with the currently selected series environment. A
            ' property absent from this file keeps whatever value the global held from an earlier
            ' call.
            newRow = dsIISSettings.Tables(0).NewRow
            newRow("I_Env") = gSelectedCiAEnv
            newRow("I_PoolQueueLength") = gIISAppPoolQueueLength
            newRow("I_PoolRecyclingRegularTimeInterval") = gIISAppPoolRecycleTime
            newRow("I_PoolStartMode") = gIISAppPoolStartMode
            newRow("I_PoolIdleTimeoutAction") = gIISAppPoolIdleTimeoutAction
            newRow("I_PreloadEnabled") = gIISAppPoolIdlePreloadEnabled
            dsIISSettings.Tables(0).Rows.Add(newRow)
        Catch ex As Exception
            MessageBox.Show("Cannot open XML file. Original error: " & ex.Message)
        End Try
    End Sub

    Public Sub subGetEnvironmentsFromDocument(ByVal docName As String)
        Try

            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode
            Dim xmlNodes As XmlNodeList

            xmlDoc.Load(docName)

            'EAS Suites
            xmlNodes = xmlDoc.SelectNodes("/EnvironmentsConfiguration/EnvironmentSuites/EnvironmentSuite/Environments/Environment")
            ' Collects every environment id from every EAS suite and marks it selected. The same
            ' id in two suites yields two rows until the duplicate pass below.
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    subAddEnvsToDS(xmlNode.Attributes("id").Value)
                Next
            End If

        Catch ex As Exception
            MessageBox.Show("Cannot open XML file. Original error: " & ex.Message)
        End Try
        ' This runs outside the Try, so duplicates are removed even when loading failed. Matching
        ' is exact and case-sensitive, so DEV and dev both stay.
        RemoveDuplicateRows(dsSelectedEnvironments.Tables(0), "SE_Env")
    End Sub

    ''' <summary>
    ''' Adds one selected row for an environment name; it does no duplicate check of its own.
    ''' </summary>
    Public Sub subAddEnvsToDS(ByVal lEnv As String)
        Dim drNew As DataRow
        drNew = dsSelectedEnvironments.Tables(0).NewRow
        drNew("SE_Env") = lEnv
        drNew("SE_Selected") = True
        dsSelectedEnvironments.Tables(0).Rows.Add(drNew)
    End Sub

    ''' <summary>
    ''' Keeps the first row for each value of colName and removes the later ones, changing dTable in
    ''' place and returning the same instance. Example: values A, B, A leave rows A and B.
    ''' </summary>
    Public Function RemoveDuplicateRows(ByVal dTable As DataTable, ByVal colName As String) As DataTable
        Dim hTable As New Hashtable()
        Dim duplicateList As New ArrayList()

        'Add list of all the unique item value to hashtable, which stores combination of key, value pair.
        'And add duplicate item value in arraylist.
        For Each drow As DataRow In dTable.Rows
            If hTable.Contains(drow(colName)) Then
                duplicateList.Add(drow)
            Else
                hTable.Add(drow(colName), String.Empty)
            End If
        Next

        'Removing a list of duplicate items from datatable.
        For Each dRow As DataRow In duplicateList
            ' Removal waits until the scan ends, because changing Rows while enumerating it would
            ' throw.
            dTable.Rows.Remove(dRow)
        Next

        'Datatable which contains unique records will be return as output.
        Return dTable
    End Function

    ''' <summary>
    ''' Scans the series environments in the file set by subloadDocument for an exact,
    ''' case-sensitive id match and returns that environment's DefaultSuite text. The last match
    ''' wins, and the result is an empty string when no environment or element matches.
    ''' </summary>
    Private Function funGetDefaultSuite(ByVal lEnv As String) As String
        Dim varDefaultValue As String = ""
        Dim xmlDoc As New XmlDocument
        Dim xmlNode As XmlNode
        Dim xmlNodes As XmlNodeList
        xmlDoc.Load(fileXMLIn)
        xmlNodes = xmlDoc.SelectNodes("/EnvironmentsConfiguration/Series/SeriesSuite/Environments/Environment")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                If xmlNode.Attributes("id").Value = lEnv Then
                    varDefaultValue = funGetDefaultValue(xmlNode.InnerXml)
                End If
            Next
        End If
        funGetDefaultSuite = varDefaultValue
    End Function

    Private Function funGetDefaultValue(ByVal lXmlDocText As String) As String
        Dim varDefaultValue As String = ""
        Dim xmlDocText As New XmlDocument
        Dim xmlNode As XmlNode
        Dim xmlNodes As XmlNodeList

        lXmlDocText = String.Format("<XMLTEXT>{0}</XMLTEXT>", lXmlDocText)
        xmlDocText.LoadXml(lXmlDocText)

        xmlNodes = xmlDocText.SelectNodes("/XMLTEXT/DefaultSuite")
        If xmlNodes.Count > 0 Then
            For Each xmlNode In xmlNodes
                varDefaultValue = xmlNode.InnerText
            Next
        End If
        funGetDefaultValue = varDefaultValue
    End Function


    ''' <summary>
    ''' Pairs each database row with each instance row sharing its InstanceOrAlias, trimmed and
    ''' case-insensitively. It makes sure the instance's physical server is in dsServers and links
    ''' that server to an RDBMS role.
    ''' </summary>
    Public Sub subLoadRDBMSServers()
        Dim varID As Integer
        For Each drServer As DataRow In dsDBDatabase.Tables(0).Rows
            For Each drInstance As DataRow In dsDBInstance.Tables(0).Rows
                If drInstance("InstanceOrAlias").ToString.ToUpper.Trim = drServer("InstanceOrAlias").ToString.ToUpper.Trim Then
                    Dim varResult As String = "NotFound"
                    For Each drS As DataRow In dsServers.Tables(0).Rows
                        If drS("S_Name").ToString.ToUpper.Trim = drInstance("PhysicalServer").ToString.ToUpper.Trim Then
                            varResult = "Found"
                            varID = drS("S_ID").ToString
                            Exit For
                        End If
                    Next

                    If varResult = "NotFound" Then
                        Dim drNew As DataRow = dsServers.Tables(0).NewRow
                        gVarServerCount += 1
                        drNew("S_ID") = gVarServerCount
                        drNew("S_Name") = drInstance("PhysicalServer").ToString
                        dsServers.Tables(0).Rows.Add(drNew)
                        varID = gVarServerCount
                    End If
                    ' The Do block runs once: Exit Do inside the For ends both loops when an RDBMS
                    ' role already exists for this suite and environment, on any server, and
                    ' otherwise the row below is added. Example: two databases in the same suite
                    ' and environment on different servers give only the first server an RDBMS
                    ' role.
                    Do While True
                        For Each drRole As DataRow In dsRoles.Tables(0).Rows
                            If drRole("SR_Role").ToString.ToUpper = "RDBMS" And drRole("SR_Suite").ToString.ToUpper = drServer("Suite").ToString.ToUpper And drRole("SR_Env").ToString.ToUpper = drServer("Env").ToString.ToUpper Then
                                Exit Do
                            End If
                        Next
                        Dim drRole1 As DataRow = dsRoles.Tables(0).NewRow
                        drRole1("SR_S_ID") = varID
                        drRole1("SR_Role") = "RDBMS"
                        drRole1("SR_Suite") = drServer("Suite").ToString
                        drRole1("SR_Env") = drServer("Env").ToString
                        dsRoles.Tables(0).Rows.Add(drRole1)
                        Exit Do
                    Loop
                End If
            Next
        Next
    End Sub

    Public Function funloadSoftwareVersion(ByVal basePath As String) As String
        Dim varBuild As String = ""
        Try

            ' This local shadows the module field, so reading a build file does not change the
            ' configuration path that funGetDefaultSuite relies on.
            Dim fileXMLIn As String
            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode
            Dim xmlNodes As XmlNodeList


            ' basePath is expected without a trailing backslash.
            fileXMLIn = basePath & "\software\distribution\system\rts\schema\T1BuildInformation.xml"

            xmlDoc.Load(fileXMLIn)

            xmlNodes = xmlDoc.SelectNodes("/BuildInformation/Version")
            If xmlNodes.Count > 0 Then
                For Each xmlNode In xmlNodes
                    varBuild = xmlNode.InnerText
                Next
            End If

            ' Existing rows with the same install path, compared case-insensitively, get the new
            ' version too. The row subLoadPath is building is not yet in the table.
            For Each dr As DataRow In dsSuiteEnvs.Tables(0).Rows
                If dr("SE_Path").ToString.ToUpper = basePath.ToUpper Then
                    dr("SE_SoftwareVersion") = varBuild
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Cannot open XML file. Original error: " & ex.Message)
        End Try
        ' On any error the message is shown, and the function returns whatever version was read
        ' before the error: an empty string if the file could not be loaded.
        funloadSoftwareVersion = varBuild
    End Function

End Module
