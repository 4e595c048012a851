' Gathers settings for each suite environment and turns them into tables in a DevExpress rich-text
' document. Load routines fill the shared DataSets tables. The server console reader copies
' configuration values per suite environment and derives configuration, database and ECM rows from
' them. WMI queries add hardware details per server, and SQL loaders run a query against each
' listed database into a staging set, then copy its rows, tagged with environment, suite and
' database, into accumulated tables. Render routines then read those tables and insert headings
' and tables at named bookmarks, so the loaders must run first and every bookmark must exist in
' the template.
Imports DevExpress.Office.Utils
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.Office
Imports DevExpress.XtraRichEdit
Imports DevExpress.Utils
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Xml
Imports System.Management
Imports System.Management.Automation.Runspaces
Imports System.Management.Automation
Imports DevExpress.XtraGrid
Imports T1DocWriterLib


''' <summary>
''' Every routine here works directly on the tables in DataSets and Variables, and on module-level
''' globals. Callers pass only the target document or a key.
''' </summary>
Module Functions

    ''' <summary>
    ''' Shared adapter that funLoadDataSet replaces on every call, so it always refers to whichever
    ''' query ran last.
    ''' </summary>
    Public mySqlDataAdapter As SqlDataAdapter

    ''' <summary>
    ''' Background for label cells and header rows in every table built here. It is passed as the
    ''' left colour, and as both colours on header rows.
    ''' </summary>
    Private colBlue As Color = Color.FromArgb(RGB(232, 180, 54))
    ''' <summary>
    ''' Background for value cells and for ordinary data rows.
    ''' </summary>
    Private colWhite As Color = Color.White

#Region "Server Console Settings"
    ''' <summary>
    ''' Runs over every suite environment row. For each one it reads the settings stored under the
    ''' row's SE_Path through EnvironmentT1ConfigsManager, writes them back into that same row, and
    ''' then hands the row's sorted database configurations to subGetDatabaseSettings. The row
    ''' values are overwritten on each call, but the derived configuration, database and ECM tables
    ''' are only appended to, so calling this twice adds every derived row a second time.
    ''' </summary>
    Public Sub subGetServerConsoleSystemSettings()

        For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows

            Dim ServerConsolePath = row.Item("SE_Path").ToString

            ' A new manager is built per row, so each environment's values come only from its own
            ' path.
            Dim envMngr = New EnvironmentT1ConfigsManager(ServerConsolePath)

            ' The folder values written here are read later by subSetEnvironments and
            ' subSetExternalData when they build paths.
            row.Item("SE_DataFolder") = envMngr.EnvironmentT1Config.DataDirectory
            row.Item("SE_CustomFolder") = envMngr.EnvironmentT1Config.CustomDirectory
            row.Item("SE_SystemFolder") = envMngr.EnvironmentT1Config.SystemDirectory


            ' SmartClient URI and password are stored in the row alongside the folders. The URI
            ' appears in the environment tables.
            row.Item("SE_SmartClientURI") = envMngr.EnvironmentT1Config.SmartClientURIDirectory
            row.Item("SE_SCPassword") = envMngr.EnvironmentT1Config.Password

            ' The client mail columns feed subGetClientEmail, and the DP mail columns below feed
            ' subGetServerEmail.
            row.Item("SE_MailTransport") = envMngr.EnvironmentT1Config.MailTransport
            row.Item("SE_MailSMTPServer") = envMngr.EnvironmentT1Config.SMTPMailServer
            row.Item("SE_MailRelayUser") = envMngr.EnvironmentT1Config.RelayUser
            row.Item("SE_UserMailAddresses") = envMngr.EnvironmentT1Config.UserMailAddresses
            row.Item("SE_SMTPDefaultMailSender") = envMngr.EnvironmentT1Config.SMTPDefaultMailSender

            row.Item("SE_DPMailTransport") = envMngr.EnvironmentT1Config.DPMailTransport
            row.Item("SE_DPMailSMTPServer") = envMngr.EnvironmentT1Config.DPSMTPMailServer
            row.Item("SE_DPMailRelayUser") = envMngr.EnvironmentT1Config.DPRelayUser
            row.Item("SE_DPUserMailAddresses") = envMngr.EnvironmentT1Config.DPUserMailAddresses
            row.Item("SE_DPSMTPDefaultMailSender") = envMngr.EnvironmentT1Config.DPSMTPDefaultMailSender

            ' The remaining flags and CPR settings are copied as they stand, for use outside this
            ' module.
            row.Item("SE_SingleSignOn") = envMngr.EnvironmentT1Config.SingleSignOn
            row.Item("SE_ValidDomains") = envMngr.EnvironmentT1Config.ValidDomains
            row.Item("SE_EnableDirectUpgrade") = envMngr.EnvironmentT1Config.EnableDirectUpgrade
            row.Item("SE_EnablePackageFinalise") = envMngr.EnvironmentT1Config.EnablePackageFinaliseSchemaUpdate
            row.Item("SE_CPRProductSetURI") = envMngr.EnvironmentT1Config.CPRURI
            row.Item("SE_CPRTimeout") = envMngr.EnvironmentT1Config.CPRTimeout
            ' The list is sorted by name, and that order decides which SEC_ID each configuration
            ' receives in subGetDatabaseSettings.
            Dim configsSettings = envMngr.GetAlphabeticSortedDatabaseConfigurations

            ' SE_ID must hold text that converts to an integer, because CInt throws on anything
            ' else.
            Dim vSEID As Integer = CInt(row.Item("SE_ID").ToString())
            Dim vSESUITE As String = row.Item("SE_Suite").ToString()
            Dim vSEENV As String = row.Item("SE_Env").ToString()

            ' The suite environment's id, suite and environment travel with the list so every
            ' derived row can be traced back to this row.
            subGetDatabaseSettings(vSEID, vSESUITE, vSEENV, configsSettings)
        Next

    End Sub

    ''' <summary>
    ''' Adds one dsConfigs row per configuration, one dsDatabases row per database inside it, and,
    ''' for the ECM suite, one dsECMConfigs row. All of these are linked by a new configuration key.
    ''' The parameters are ByRef, but none of them is reassigned. After the loop, subSetCPR
    ''' recomputes the CPR flags over every configuration row gathered so far, not only the ones
    ''' added by this call.
    ''' </summary>
    Private Sub subGetDatabaseSettings(ByRef vSEID As Integer, ByRef vSESUITE As String, ByRef vSEENV As String, ByRef vConfigsSettings As List(Of DatabaseConfigurationSettings))

        For i As Integer = 0 To vConfigsSettings.Count - 1

            Dim vRow As DataRow = DataSets.dsConfigs.Tables(0).NewRow
            Dim configEntry = vConfigsSettings.Item(i)

            ' The key is the current row count plus one, and the row is added only at the end of
            ' the iteration, so keys run 1, 2, 3 in order. With 3 rows already present, the next
            ' configuration gets 4. Keys stay distinct only while no rows are removed from this
            ' table.
            Dim vKey = DataSets.dsConfigs.Tables(0).Rows.Count + 1
            vRow.Item("SEC_ID") = vKey
            vRow.Item("SEC_SE_ID") = vSEID
            vRow.Item("SEC_Suite") = vSESUITE
            vRow.Item("SEC_Env") = vSEENV

            vRow.Item("SEC_ConfigName") = configEntry.Name
            vRow.Item("SEC_HasMultipleDBs") = configEntry.HasMultipleDatabases
            vRow.Item("SEC_ShowDomainCombo") = configEntry.ShowDomainCombo
            vRow.Item("SEC_SchemaVersionCheckMode") = configEntry.SchemaVersionCheckMode
            vRow.Item("SEC_AllowDBUtilitiesAutoLogon") = configEntry.AllowDBUtilitiesAutoLogin
            vRow.Item("SEC_NTier") = configEntry.NTier
            vRow.Item("SEC_NTierURL") = configEntry.ApplicationServerUri
            vRow.Item("SEC_CiAURL") = configEntry.BrowserBasedAppsAppsUrl

            ' A non-empty browser-apps URL is copied into every CiA row of the same environment.
            ' The comparison ignores case, and trims spaces only from this suite environment's
            ' name. When one environment has several configurations with URLs, the last one
            ' processed wins.
            If configEntry.BrowserBasedAppsAppsUrl <> "" Then

                For Each rowCiA As DataRow In DataSets.dsCiA.Tables(0).Rows

                    If rowCiA.Item("ANY_Env").ToString.ToUpper = vSEENV.ToUpper.Trim Then
                        rowCiA.Item("ANY_URL") = configEntry.BrowserBasedAppsAppsUrl
                    End If
                Next

            End If

            ' Each database row carries the suite environment id in DB_SEC_ID and the
            ' configuration key in DB_CONF_ID. subSetCPR joins on DB_CONF_ID. The index a stays
            ' within range, so ElementAtOrDefault returns the real element.
            For a As Integer = 0 To configEntry.Databases.Count - 1

                Dim vRow2 As DataRow = DataSets.dsDatabases.Tables(0).NewRow

                vRow2.Item("DB_SEC_ID") = vSEID

                vRow2.Item("DB_CONF_ID") = vKey

                vRow2.Item("DB_Suite") = vSESUITE
                vRow2.Item("DB_Env") = vSEENV

                vRow2.Item("DB_ConfigName") = configEntry.Name    'Name of configuration

                ' SystemId is the code that subSetCPR and the loaders test, for example TB, P1,
                ' AC, F1 or A1.
                vRow2.Item("DB_SystemID") = configEntry.Databases.ElementAtOrDefault(a).SystemId
                vRow2.Item("DB_Instance") = configEntry.Databases.ElementAtOrDefault(a).ConnectionStringServerName
                vRow2.Item("DB_Login") = configEntry.Databases.ElementAtOrDefault(a).ConnectionStringUserName
                vRow2.Item("DB_Password") = configEntry.Databases.ElementAtOrDefault(a).ConnectionStringPassword
                vRow2.Item("DB_Name") = configEntry.Databases.ElementAtOrDefault(a).DatabaseName
                vRow2.Item("DB_Type") = configEntry.Databases.ElementAtOrDefault(a).DatabaseType
                ' Rows are added one by one, so database rows follow the configuration order and,
                ' within it, the database order.
                DataSets.dsDatabases.Tables(0).Rows.Add(vRow2)

            Next

            ' ECM-only settings go to a separate table, matched case-insensitively on the suite
            ' name. subGetRenderingInfo later fills the rendering columns of these rows, and
            ' subSetECMSettings displays them.
            If vSESUITE.ToUpper = "ECM" Then
                Dim vRow3 As DataRow = DataSets.dsECMConfigs.Tables(0).NewRow
                vRow3.Item("ECM_SE_ID") = vSEID
                vRow3.Item("ECM_CONF_ID") = vKey
                vRow3.Item("ECM_Suite") = vSESUITE
                vRow3.Item("ECM_Env") = vSEENV
                vRow3.Item("ECM_ConfigName") = configEntry.Name
                vRow3.Item("ECM_DASServerPassword") = configEntry.DASServerPassword
                vRow3.Item("ECM_DASServerURL") = configEntry.DASServerURL
                vRow3.Item("ECM_ECMProxyHome") = configEntry.ECMProxyHome
                vRow3.Item("ECM_ECMZopeHome") = configEntry.ECMZopeHome
                vRow3.Item("ECM_ECMZopeServiceUser") = configEntry.ECMZopeServiceUser
                vRow3.Item("ECM_URLForMasterSpellingServer") = configEntry.URLForMasterSpellingServer
                vRow3.Item("ECM_NetworkServerDrive") = configEntry.NetworkServerDrive
                DataSets.dsECMConfigs.Tables(0).Rows.Add(vRow3)
            End If
            ' The flags start false. subSetCPR decides their final values after this
            ' configuration's databases are in dsDatabases.
            vRow.Item("SEC_CPR_CES") = False
            vRow.Item("SEC_CPR_PR") = False
            vRow.Item("SEC_CPR_ECR") = False
            vRow.Item("SEC_ProductSet") = configEntry.CPRProductSet

            ' Added last, so the key computed above stays equal to the row count at the time it
            ' was assigned.
            DataSets.dsConfigs.Tables(0).Rows.Add(vRow)

        Next

        subSetCPR()

    End Sub

    ''' <summary>
    ''' Sets three flags per configuration by comparing its databases with its TB database.
    ''' Configurations without multiple databases get all three flags false. Otherwise the instance
    ''' and login of the TB database are recorded, and two other system ids are checked depending on
    ''' the suite. A database on the same instance with the same login clears one flag, and any
    ''' difference sets two flags. Example: a CES configuration whose P1 database sits on another
    ''' instance ends with SEC_CPR_PR and SEC_CPR_CES true.
    ''' </summary>
    Private Sub subSetCPR()

        Dim vPR As String = ""
        Dim vP1 As String = ""

        For Each row2 As DataRow In DataSets.dsConfigs.Tables(0).Rows

            ' The text is converted for this comparison with False, so the column must hold a
            ' value that reads as True or False.
            If row2.Item("SEC_HasMultipleDBs").ToString() = False Then
                row2.Item("SEC_CPR_CES") = False
                row2.Item("SEC_CPR_PR") = False
                row2.Item("SEC_CPR_ECR") = False
            Else
                ' Reset per configuration so the previous configuration's TB values are not
                ' reused. If the configuration has no TB database, both stay empty, and only a
                ' database whose instance and login are also empty counts as matching.
                vPR = ""
                vP1 = ""
                For Each row As DataRow In DataSets.dsDatabases.Tables(0).Rows
                    If CInt(row2.Item("SEC_ID").ToString.ToUpper) = CInt(row.Item("DB_CONF_ID").ToString.ToUpper) Then
                        ' Only the TB database supplies the reference instance and login. If there
                        ' are several, the last one read is used.
                        If row.Item("DB_SystemID").ToString.ToUpper = "TB" Then
                            vPR = row.Item("DB_Instance").ToString
                            vP1 = row.Item("DB_Login").ToString
                        End If
                    End If
                Next
                ' Second pass over the same configuration's databases. CES checks P1 and AC, PR
                ' checks F1 and AC, and ECR checks F1 and P1. Any other suite leaves the flags
                ' unchanged.
                For Each row As DataRow In DataSets.dsDatabases.Tables(0).Rows
                    If CInt(row2.Item("SEC_ID").ToString) = CInt(row.Item("DB_CONF_ID").ToString) Then
                        If row2.Item("SEC_Suite").ToString.ToUpper = "CES" Then
                            If row.Item("DB_SystemID").ToString.ToUpper = "P1" Then
                                ' Instance and login must both match, ignoring case. The And
                                ' operator evaluates both sides before combining them.
                                If vPR.ToUpper = row.Item("DB_Instance").ToString.ToUpper And vP1.ToUpper = row.Item("DB_Login").ToString.ToUpper Then
                                    row2.Item("SEC_CPR_PR") = False
                                Else
                                    row2.Item("SEC_CPR_PR") = True
                                    row2.Item("SEC_CPR_CES") = True
                                End If
                            ElseIf row.Item("DB_SystemID").ToString.ToUpper = "AC" Then
                                If vPR.ToUpper = row.Item("DB_Instance").ToString.ToUpper And vP1.ToUpper = row.Item("DB_Login").ToString.ToUpper Then
                                    row2.Item("SEC_CPR_ECR") = False
                                Else
                                    row2.Item("SEC_CPR_ECR") = True
                                    row2.Item("SEC_CPR_CES") = True
                                End If
                            End If
                        ElseIf row2.Item("SEC_Suite").ToString.ToUpper = "PR" Then
                            ' For PR, a matching F1 database clears SEC_CPR_CES, while a differing
                            ' one sets SEC_CPR_PR and SEC_CPR_CES.
                            If row.Item("DB_SystemID").ToString.ToUpper = "F1" Then
                                If vPR.ToUpper = row.Item("DB_Instance").ToString.ToUpper And vP1.ToUpper = row.Item("DB_Login").ToString.ToUpper Then
                                    row2.Item("SEC_CPR_CES") = False
                                Else
                                    row2.Item("SEC_CPR_PR") = True
                                    row2.Item("SEC_CPR_CES") = True
                                End If
                            ElseIf row.Item("DB_SystemID").ToString.ToUpper = "AC" Then
                                If vPR.ToUpper = row.Item("DB_Instance").ToString.ToUpper And vP1.ToUpper = row.Item("DB_Login").ToString.ToUpper Then
                                    row2.Item("SEC_CPR_ECR") = False
                                Else
                                    row2.Item("SEC_CPR_ECR") = True
                                    row2.Item("SEC_CPR_PR") = True
                                End If
                            End If
                        ElseIf row2.Item("SEC_Suite").ToString.ToUpper = "ECR" Then
                            ' For ECR, a match on either F1 or P1 clears only SEC_CPR_ECR. A
                            ' differing F1 sets CES and ECR, and a differing P1 sets ECR and PR.
                            If row.Item("DB_SystemID").ToString.ToUpper = "F1" Then
                                If vPR.ToUpper = row.Item("DB_Instance").ToString.ToUpper And vP1.ToUpper = row.Item("DB_Login").ToString.ToUpper Then
                                    row2.Item("SEC_CPR_ECR") = False
                                Else
                                    row2.Item("SEC_CPR_CES") = True
                                    row2.Item("SEC_CPR_ECR") = True
                                End If
                            ElseIf row.Item("DB_SystemID").ToString.ToUpper = "P1" Then
                                If vPR.ToUpper = row.Item("DB_Instance").ToString.ToUpper And vP1.ToUpper = row.Item("DB_Login").ToString.ToUpper Then
                                    row2.Item("SEC_CPR_ECR") = False
                                Else
                                    row2.Item("SEC_CPR_ECR") = True
                                    row2.Item("SEC_CPR_PR") = True
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next

    End Sub

#End Region

#Region "Server Console Settings Functions"

    ''' <summary>
    ''' Queries Win32_OperatingSystem on the named machine over WMI. It stores the caption and
    ''' service pack text in S_OS, and the memory in whole gigabytes in S_RAM, for every dsServers
    ''' row with that name, compared ignoring case. Returns 0 on success. If connecting or querying
    ''' throws, it returns -1 and no row is touched.
    ''' </summary>
    Public Function funGetOSAndRAM(ByVal lServerName As String) As Integer

        Dim lOSName As String = ""
        Dim lRAM As Integer = 0

        Try
            ' Default connection options carry no explicit user, so the connection runs as the
            ' current user.
            Dim ConnectionScope As ConnectionOptions = New ConnectionOptions()
            Dim scope As ManagementScope = New ManagementScope(String.Format("\\{0}\root\cimv2", lServerName), ConnectionScope)
            scope.Connect()
            Dim query As ObjectQuery = New ObjectQuery("SELECT * FROM Win32_OperatingSystem")
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(scope, query)
            ' If the query returns several objects, each one overwrites the previous values, so
            ' the last one is stored.
            Dim m As ManagementObjectCollection = searcher.Get()
            For Each mo As ManagementObject In m
                ' A machine without a service pack value still gets the caption followed by a
                ' space.
                lOSName = String.Format("{0} {1}", CType(mo("Caption"), String), CType(mo("CSDVersion"), String))
                ' TotalVisibleMemorySize is reported in kilobytes, so dividing by 1024^2 gives
                ' gigabytes. The division is floating point, and CInt rounds to the nearest whole
                ' number, with ties going to even: 16777216 becomes 16, and 12000000 (about 11.44)
                ' becomes 11.
                lRAM = CInt(CInt(mo("TotalVisibleMemorySize")) / (1024 ^ 2))
            Next
        Catch ex As Exception
            Return -1
        End Try

        ' Runs only after a successful query. Every row whose name matches is updated, so
        ' duplicate server rows all receive the same values.
        For Each row As DataRow In DataSets.dsServers.Tables(0).Rows
            If row.Item("S_Name").ToString.ToUpper = lServerName.ToUpper Then
                row.Item("S_OS") = lOSName
                row.Item("S_RAM") = lRAM
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Same WMI pattern against Win32_ComputerSystem. It stores manufacturer and model, joined by a
    ''' space, in S_Model, and the logical processor count in S_CPUCount. Returns -1 without
    ''' touching any rows if WMI fails.
    ''' </summary>
    Public Function funGetModel(ByVal lServerName As String) As Integer

        Dim lManufacturer As String = ""
        Dim lCPUCount As Integer = 0

        Try
            Dim ConnectionScope As ConnectionOptions = New ConnectionOptions()
            Dim scope As ManagementScope = New ManagementScope(String.Format("\\{0}\root\cimv2", lServerName), ConnectionScope)
            scope.Connect()
            Dim query As ObjectQuery = New ObjectQuery("SELECT * FROM Win32_ComputerSystem")
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(scope, query)
            Dim m As ManagementObjectCollection = searcher.Get()
            For Each mo As ManagementObject In m
                lManufacturer = String.Format("{0} {1}", CType(mo("Manufacturer"), String), CType(mo("Model"), String))
                lCPUCount = CType(mo("NumberOfLogicalProcessors"), Integer)
            Next
        Catch ex As Exception
            Return -1
        End Try

        ' The processor count shown later as virtual CPU cores comes from this column.
        For Each row As DataRow In DataSets.dsServers.Tables(0).Rows
            If row.Item("S_Name").ToString.ToUpper = lServerName.ToUpper Then
                row.Item("S_Model") = lManufacturer
                row.Item("S_CPUCount") = lCPUCount
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Reads the processor name from Win32_Processor. WMI returns one object per processor, and
    ''' only the last one's name is kept in S_CPU.
    ''' </summary>
    Public Function funGetCPU(ByVal lServerName As String) As Integer

        Dim lCPU As String = ""

        Try
            Dim ConnectionScope As ConnectionOptions = New ConnectionOptions()
            Dim scope As ManagementScope = New ManagementScope(String.Format("\\{0}\root\cimv2", lServerName), ConnectionScope)
            scope.Connect()
            Dim query As ObjectQuery = New ObjectQuery("SELECT * FROM Win32_Processor")
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(scope, query)
            Dim m As ManagementObjectCollection = searcher.Get()
            For Each mo As ManagementObject In m
                lCPU = CType(mo("name"), String)
            Next
        Catch ex As Exception
            Return -1
        End Try

        For Each row As DataRow In DataSets.dsServers.Tables(0).Rows
            If row.Item("S_Name").ToString.ToUpper = lServerName.ToUpper Then
                row.Item("S_CPU") = lCPU
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Lists the IPv4 addresses of every IP-enabled adapter, using late-bound COM access to WMI,
    ''' and stores them space-separated in S_IP of matching servers. Returns -1 on any failure,
    ''' including errors raised by late binding.
    ''' </summary>
    Public Function funGetIP(ByVal lServerName As String) As Integer

        Dim lHostAddress As String = ""

        Try
            Dim objWMI As Object
            Dim colAdapters As Object
            Dim objAdapter As Object
            Dim lIP As Object

            ' The moniker asks WMI to impersonate the caller on the remote machine.
            objWMI = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & lServerName & "\root\cimv2")
            colAdapters = objWMI.ExecQuery("Select IPAddress from Win32_NetworkAdapterConfiguration WHERE IPEnabled = 'True'")

            For Each objAdapter In colAdapters
                ' Adapters that report no addresses are skipped.
                If Not IsDBNull(objAdapter.IPAddress) Then
                    For lIP = 0 To objAdapter.IPAddress.length - 1
                        ' Addresses that contain a colon are IPv6 and are left out. InStr returns
                        ' 0 when the colon is absent.
                        If InStr(objAdapter.IPAddress(lIP), ":") <= 0 Then
                            ' Each kept address is appended after a space, so the stored text
                            ' starts with a space, and addresses from all adapters share one
                            ' string.
                            lHostAddress = String.Format("{0} {1}", lHostAddress, CStr(objAdapter.IPAddress(lIP)))
                        End If
                    Next
                End If


            Next
        Catch ex As Exception
            Return -1
        End Try

        For Each row As DataRow In DataSets.dsServers.Tables(0).Rows
            If row.Item("S_Name").ToString.ToUpper = lServerName.ToUpper Then
                row.Item("S_IP") = lHostAddress
            End If
        Next

        Return 0

    End Function

#End Region

#Region "Server Roles, Environments and General WordDoc Functions"

    ''' <summary>
    ''' Builds the roles line shown under each server heading from the dsRoles rows whose SR_S_ID
    ''' equals the given id. CIANYWHEREWEB roles show only the environment, and other roles show
    ''' suite and environment. Each new role is put in front, so rows R1, R2, R3 produce "Roles: R3,
    ''' R2, R1". With no roles, the result is "Roles: " followed by nothing.
    ''' </summary>
    Public Function funGetRoles(ByVal lServerID As Integer) As String

        Dim vRolesString As String = ""
        Dim vCount As Integer = 0
        Dim vRole As String = ""

        For Each row As DataRow In DataSets.dsRoles.Tables(0).Rows
            ' SR_S_ID must convert to an integer, because CInt throws on other text.
            If CInt(row.Item("SR_S_ID").ToString) = lServerID Then
                If row.Item("SR_Role").ToString.ToUpper = "CIANYWHEREWEB" Then
                    vRole = String.Format("{0} - {1}", row.Item("SR_Role"), row.Item("SR_Env"))
                Else
                    vRole = String.Format("{0} - {1} {2}", row.Item("SR_Role"), row.Item("SR_Suite"), row.Item("SR_Env"))
                End If
                If vCount > 0 Then
                    vRolesString = String.Format("{0}, {1}", vRole, vRolesString)
                Else
                    vRolesString = vRole
                End If
                vCount += 1
            End If
        Next

        ' The prefix is added once, after all roles are joined.
        vRolesString = String.Format("Roles: {0}", vRolesString)

        Return vRolesString

    End Function

    ''' <summary>
    ''' Inserts, at the svrTable1 bookmark, one numbered heading, a roles line and a six-row table
    ''' per dsServers row, and then styles the headings. Rows are processed from last to first, and
    ''' every insert goes to the bookmark's start, which is looked up again on each pass. The
    ''' heading texts are kept so they can be styled after all inserts are done.
    ''' </summary>
    Public Sub subDrawServerTables(ByVal lDoc As Document)

        ' Section prefix for the numbering: 2 when gTransDoc is True, 4 otherwise.
        Dim lHeadingNumber As Integer = 4
        If gTransDoc = True Then
            lHeadingNumber = 2
        Else
            lHeadingNumber = 4
        End If

        Dim lK As Integer

        ' Arrays sized to the server count. With zero servers, the upper bound is -1, the loops do
        ' nothing, and nothing is inserted.
        Dim arrHeading1(DataSets.dsServers.Tables(0).Rows.Count - 1) As String
        Dim arrHeading2(DataSets.dsServers.Tables(0).Rows.Count - 1) As String

        Dim tblServer As Table
        tblServer = Nothing

        ' lK starts at the row count and is decremented once per pass. This keeps it equal to X +
        ' 1 inside the loop.
        lK = DataSets.dsServers.Tables(0).Rows.Count
        Dim lCount As Integer = lK - 1

        Dim row As DataRow
        Dim vUpper As String
        Dim vHeading2 As String

        For X As Integer = lCount To 0 Step -1
            row = DataSets.dsServers.Tables(0).Rows(X)

            vUpper = row("S_Name").ToString.ToUpper
            ' Example with gTransDoc False and three servers: row 0 gets "4.1", a tab and its
            ' upper-case name, and row 2 gets "4.3". The text is stored at index X.
            vUpper = String.Format("{0}.{1}{2}{3}", lHeadingNumber, lK, vbTab, vUpper)
            arrHeading1(lK - 1) = vUpper

            ' S_ID must convert to an integer for CInt.
            vHeading2 = funGetRoles(CInt(row("S_ID").ToString))
            arrHeading2(lK - 1) = vHeading2

            Dim vRange As DocumentRange = lDoc.Bookmarks("svrTable1").Range

            lDoc.InsertText(vRange.Start, vbCrLf & vUpper & vbCrLf)
            lDoc.InsertText(vRange.Start, vHeading2 & vbCrLf)
            ' Six rows and two columns, so the row indexes used below must stay under 6.
            tblServer = lDoc.Tables.Create(vRange.Start, 6, 2)

            With tblServer
                ' BeginUpdate and EndUpdate wrap the filling so the table changes are applied as
                ' one batch.
                .BeginUpdate()

                subCreateRow(lDoc, tblServer, 0, "Manufacturer/Model", row("S_Model").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblServer, 1, "CPU", row("S_CPU").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblServer, 2, "Virtual CPU Cores (#)", row("S_CPUCount").ToString, colBlue, colWhite)
                ' The RAM value is the whole-gigabyte figure from funGetOSAndRAM, with the unit
                ' appended.
                subCreateRow(lDoc, tblServer, 3, "RAM", row("S_RAM").ToString & "GB", colBlue, colWhite)
                subCreateRow(lDoc, tblServer, 4, "Operating System", row("S_OS").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblServer, 5, "IP Address", row("S_IP").ToString, colBlue, colWhite)

                .EndUpdate()
            End With
            lK -= 1
        Next


        Dim lEndHead1 As Integer = arrHeading1.Count - 1

        ' Styling happens after all inserts. funFormatDoc styles only the paragraph of the first
        ' whole-word match, so two servers with identical headings would style the same paragraph
        ' twice. Each text must be present in the document.
        For i As Integer = 0 To lEndHead1
            lDoc = funFormatDoc(lDoc, arrHeading1(i), "Heading2")
            lDoc = funFormatDoc(lDoc, arrHeading2(i), "Heading6")
        Next

    End Sub

    ''' <summary>
    ''' Inserts, at the appName1 bookmark, a numbered heading and a location table per suite
    ''' environment, processed from last to first. Every heading then gets the Heading3 style.
    ''' Headings read "5.2.n" (or "3.2.n" when gTransDoc is True), then a tab, then suite and
    ''' environment, where n is the row position plus one.
    ''' </summary>
    Public Sub subSetEnvironments(ByVal lDoc As Document)

        Dim lHeadingNumber As Integer = 5
        If gTransDoc = True Then
            lHeadingNumber = 3
        Else
            lHeadingNumber = 5
        End If

        Dim arrHeading1(DataSets.dsSuiteEnvs.Tables(0).Rows.Count - 1) As String

        Dim tblSEVEnvs As Table
        Dim lRowNo As Integer = 7

        tblSEVEnvs = Nothing

        Dim lQuery As String = ""
        Dim lHeading2 As String

        Dim lCount As Integer
        ' With no suite environments, the loop does not run and the styling loop finds nothing to
        ' do.
        lCount = DataSets.dsSuiteEnvs.Tables(0).Rows.Count
        Dim lMax As Integer = lCount - 1

        For i As Integer = lMax To 0 Step -1

            ' Reset per row, so the previous environment's CiA path and row count are not reused.
            lQuery = ""
            lRowNo = 7

            Dim row As DataRow
            row = DataSets.dsSuiteEnvs.Tables(0).Rows(i)

            ' A CiA row for the same environment, compared ignoring case, adds an eighth row
            ' holding that row's path. If several CiA rows match, the last one's path is used.
            For Each row2 As DataRow In DataSets.dsCiA.Tables(0).Rows
                If row("SE_Env").ToString.ToUpper = row2("ANY_Env").ToString.ToUpper Then
                    lRowNo = 8
                    lQuery = row2("ANY_Path").ToString
                End If
            Next

            ' Example: the third row, with suite S and environment E, gives "5.2.3", a tab, then
            ' "S E".
            lHeading2 = String.Format("{0} {1}", row("SE_Suite"), row("SE_Env"))

            lHeading2 = String.Format("{0}.2.{1}{2}{3}", lHeadingNumber, i + 1, vbTab, lHeading2)
            arrHeading1(i) = lHeading2
            Dim vRange As DocumentRange = lDoc.Bookmarks("appName1").Range

            lDoc.InsertText(vRange.Start, vbCrLf & lHeading2 & vbCrLf)
            ' The table size must match the rows filled below: 7, or 8 when the CiA row is added.
            tblSEVEnvs = lDoc.Tables.Create(vRange.Start, lRowNo, 2)

            With tblSEVEnvs
                .BeginUpdate()


                ' The first row is a header, coloured on both sides.
                subCreateRow(lDoc, tblSEVEnvs, 0, "Description", "Location", colBlue, colBlue)
                subCreateRow(lDoc, tblSEVEnvs, 1, "Software Version", row("SE_SoftwareVersion").ToString, colWhite, colWhite)
                ' Every environment shows the same base path, taken from gBasePath.
                subCreateRow(lDoc, tblSEVEnvs, 2, "Base", gBasePath, colWhite, colWhite)
                subCreateRow(lDoc, tblSEVEnvs, 3, "Software", row("SE_Path").ToString, colWhite, colWhite)
                subCreateRow(lDoc, tblSEVEnvs, 4, "Data/Hold areas", row("SE_DataFolder").ToString, colWhite, colWhite)
                subCreateRow(lDoc, tblSEVEnvs, 5, "Custom", row("SE_CustomFolder").ToString, colWhite, colWhite)
                subCreateRow(lDoc, tblSEVEnvs, 6, "SmartClient URI", row("SE_SmartClientURI").ToString, colWhite, colWhite)
                If lRowNo = 8 Then
                    subCreateRow(lDoc, tblSEVEnvs, 7, "CiAnywhere", lQuery, colWhite, colWhite)
                End If

                .EndUpdate()
            End With

        Next

        Dim lEndHead1 As Integer = arrHeading1.Count - 1

        For i As Integer = 0 To lEndHead1
            lDoc = funFormatDoc(lDoc, arrHeading1(i), "Heading3")
        Next

    End Sub

#End Region

#Region "Instances, Database, Server Folders and Printer Tables"

    ''' <summary>
    ''' Inserts one seven-row table per dsDBInstance row at the dbInst1 bookmark, from the last row
    ''' to the first. subLoadInstances fills those rows, adding one result set per distinct
    ''' instance.
    ''' </summary>
    Public Sub subSetDatabaseInstance(ByVal lDoc As Document)

        Dim lRows As Integer = Variables.dsDBInstance.Tables(0).Rows.Count
        Dim tblInst As Table
        tblInst = Nothing


        For i As Integer = lRows - 1 To 0 Step -1

            Dim row As DataRow
            row = Variables.dsDBInstance.Tables(0).Rows(i)

            Dim vRange As DocumentRange = lDoc.Bookmarks("dbInst1").Range

            lDoc.InsertText(vRange.Start, vbCrLf)
            tblInst = lDoc.Tables.Create(vRange.Start, 7, 2)

            With tblInst
                .BeginUpdate()

                subCreateRow(lDoc, tblInst, 0, "Instance", row("ServerName").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblInst, 1, "Type", row("InstanceType").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblInst, 2, "Service Pack", row("InstanceSP").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblInst, 3, "Instance Collation", row("InstanceCollation").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblInst, 4, "Compatibility", row("Compatibility").ToString, colBlue, colWhite)
                ' Version and memory values are trimmed before display.
                subCreateRow(lDoc, tblInst, 5, "Version", row("Version").ToString.Trim, colBlue, colWhite)
                subCreateRow(lDoc, tblInst, 6, "Maximum Memory (MB)", row("MemoryInMB").ToString.Trim, colBlue, colWhite)

                .EndUpdate()
            End With
        Next

    End Sub

    ''' <summary>
    ''' Inserts one table per dsDBDatabase row at the dbTable1 bookmark, from the last row to the
    ''' first. Each table has ten fixed rows plus one row per data file found in dsDBFileSizeTB for
    ''' the same database on the same host.
    ''' </summary>
    Public Sub subSetDatabase(ByVal lDoc As Document)

        Dim dsFileSize As DataTable
        Dim lFileName As String = ""

        ' File rows come from subLoadDBFileSize, so it must run first or every table shows no file
        ' rows.
        dsFileSize = DataSets.dsDBFileSizeTB.Tables(0)

        Dim vConnect As Integer = 0
        Dim lRows As Integer = Variables.dsDBDatabase.Tables(0).Rows.Count

        Dim tblDB As Table
        tblDB = Nothing

        For i As Integer = lRows - 1 To 0 Step -1

            Dim row As DataRow
            row = Variables.dsDBDatabase.Tables(0).Rows(i)

            Dim vRange As DocumentRange = lDoc.Bookmarks("dbTable1").Range
            lDoc.InsertText(vRange.Start, vbCrLf)

            vConnect = 0

            ' ToTable(True, ...) keeps only distinct combinations of the listed columns, so
            ' identical file rows count once here and are drawn once below.
            For Each rowDBFile As DataRow In dsFileSize.DefaultView.ToTable(True, "DBF_Instance", "DBF_Database", "DBF_Name", "DBF_Type", "DBF_Size", "DBF_FileID").Rows

                ' Instances are compared on the text before the first dot, ignoring case. An
                ' instance written with a dotted suffix therefore matches the same name without
                ' it.
                If BeforeFirst(rowDBFile.Item("DBF_Instance").ToString.ToUpper, ".") = BeforeFirst(row("InstanceOrAlias").ToString.ToUpper, ".") Then
                    ' The database name must also match, ignoring case.
                    If rowDBFile("DBF_Database").ToString.ToUpper = row("database").ToString.ToUpper Then
                        vConnect += 1
                    End If
                End If
            Next

            ' Worked sizing: with two matching files the table has 12 rows. The files fill rows 2
            ' and 3, and the fixed properties fill rows 4 to 11.
            tblDB = lDoc.Tables.Create(vRange.Start, 10 + vConnect, 2)

            With tblDB
                .BeginUpdate()

                subCreateRow(lDoc, tblDB, 0, "Instance Name", row("ServerName").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 1, "Database", row("database").ToString, colBlue, colWhite)

                ' vIndex starts at 1, so the first file lands on row 2, right after the two header
                ' rows. The same filter as the counting loop keeps the filled rows equal to the
                ' counted ones.
                Dim vIndex As Integer = 1
                For Each rowDBFileSize As DataRow In dsFileSize.DefaultView.ToTable(True, "DBF_Instance", "DBF_Database", "DBF_Name", "DBF_Type", "DBF_Size", "DBF_FileID").Rows

                    If BeforeFirst(rowDBFileSize("DBF_Instance").ToString.ToUpper, ".") = BeforeFirst(row("InstanceOrAlias").ToString.ToUpper, ".") Then
                        If rowDBFileSize("DBF_Database").ToString.ToUpper = row("database").ToString.ToUpper Then
                            lFileName = rowDBFileSize("DBF_Name").ToString
                            ' Only the name after the last backslash is shown. LastIndexOf returns
                            ' -1 when there is no backslash, so the whole name is kept.
                            subCreateRow(lDoc, tblDB, 1 + vIndex, String.Format("Database File Size ({0})", rowDBFileSize("DBF_FileID")), String.Format("{0} ({1}) - {2} MB", lFileName.Substring(lFileName.LastIndexOf("\") + 1), rowDBFileSize("DBF_Type"), rowDBFileSize("DBF_Size")), colBlue, colWhite)
                            vIndex += 1
                        End If
                    End If
                Next

                ' Each offset adds vConnect, so these rows follow the file rows.
                subCreateRow(lDoc, tblDB, 2 + vConnect, "Compatibility", row("compat").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 3 + vConnect, "Collation", row("collation").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 4 + vConnect, "Read Committed Snapshot", row("snapshot").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 5 + vConnect, "Recovery Model", row("recovery").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 6 + vConnect, "Auto Create Stats", row("autocreatestats").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 7 + vConnect, "Auto Update Stats", row("autoupdatestats").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 8 + vConnect, "Ansi-Null Default", row("ansinull").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblDB, 9 + vConnect, "Full-text Enabled", row("fulltext").ToString, colBlue, colWhite)

                .EndUpdate()
            End With
        Next

    End Sub

    ''' <summary>
    ''' Inserts, at arcTable1, a three-row table per suite environment, from the last to the first.
    ''' Each table lists the log, hold and work paths under the environment's data folder. Example:
    ''' data folder D with database X gives D\X\log, D\X\hold and D\X\work\*.TWF.
    ''' </summary>
    Public Sub subSetExternalData(ByVal lDoc As Document)

        Dim lFolder As String = ""

        Dim lCount As Integer
        lCount = DataSets.dsSuiteEnvs.Tables(0).Rows.Count

        Dim tblArchive As Table = Nothing

        ' lFolder is reset per environment. When no database row matches, the paths sit directly
        ' under the data folder.
        For i As Integer = lCount - 1 To 0 Step -1

            lFolder = ""

            Dim row As DataRow
            row = DataSets.dsSuiteEnvs.Tables(0).Rows(i)

            For Each rowS As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows

                If row("SE_Env").ToString.ToUpper = rowS("DB_Env").ToString.ToUpper Then
                    If row("SE_Suite").ToString.ToUpper = rowS("DB_Suite").ToString.ToUpper Then
                        ' The trimmed name is given a leading backslash. Later matching rows
                        ' overwrite earlier ones, so the last match decides the subfolder.
                        lFolder = String.Format("\{0}", rowS("DB_Name").ToString.Trim())
                    End If
                End If
            Next

            ' The heading appears only in the first row. The next two rows pass a single space
            ' instead.
            Dim vHeading2 As String = String.Format("{0} {1}", row("SE_Suite"), row("SE_Env"))
            Dim vRange As DocumentRange = lDoc.Bookmarks("arcTable1").Range
            lDoc.InsertText(vRange.Start, vbCrLf)
            tblArchive = lDoc.Tables.Create(vRange.Start, 3, 2)
            With tblArchive
                .BeginUpdate()

                ' The left cell has a top border only on the first row and a bottom border only on
                ' the last, so the label column reads as one block.
                subCreateArcRow(lDoc, tblArchive, 0, vHeading2, String.Format("{0}{1}\log", row("SE_DataFolder"), lFolder), colBlue, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.None)
                subCreateArcRow(lDoc, tblArchive, 1, " ", String.Format("{0}{1}\hold", row("SE_DataFolder"), lFolder), colBlue, colWhite, TableBorderLineStyle.None, TableBorderLineStyle.None)
                subCreateArcRow(lDoc, tblArchive, 2, " ", String.Format("{0}{1}\work\*.TWF", row("SE_DataFolder"), lFolder), colBlue, colWhite, TableBorderLineStyle.None, TableBorderLineStyle.Single)

                .EndUpdate()
            End With
        Next

    End Sub

    ''' <summary>
    ''' Builds one table at dbBackup, with one row per dsDatabasesTB row showing suite, environment,
    ''' database and instance. Nothing is inserted when that table is empty.
    ''' </summary>
    Public Sub subSetDBBackup(ByVal lDoc As Document)

        Dim tblDBBackup As Table
        Dim lTitle As String = ""
        Dim lBackupString As String = ""

        tblDBBackup = Nothing

        Dim lCount As Integer = 0

        If DataSets.dsDatabasesTB.Tables(0).Rows.Count > 0 Then

            Dim vRange As DocumentRange = lDoc.Bookmarks("dbBackup").Range
            ' Rows are created up front, one per database, so lCount never passes the last row
            ' index.
            tblDBBackup = lDoc.Tables.Create(vRange.Start, DataSets.dsDatabasesTB.Tables(0).Rows.Count, 2)

            With tblDBBackup
                .BeginUpdate()

                For Each row As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows

                    ' The title uses suite then environment. The database name is trimmed, and the
                    ' instance is shown as stored.
                    lTitle = String.Format("{0} - {1}", row("DB_Suite"), row("DB_Env"))
                    lBackupString = String.Format("Database: {0} - Instance: {1}", row("DB_Name").ToString.Trim, row("DB_Instance"))

                    subCreateArcRow(lDoc, tblDBBackup, lCount, lTitle, lBackupString, colBlue, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)

                    lCount += 1

                Next
                .EndUpdate()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Inserts one three-column table per queue group at dpTable1. Groups come from a distinct view
    ''' over environment, suite, name, database, server and service account. Queue rows are matched
    ''' to a group on environment, suite, name and database only, and that matching is
    ''' case-sensitive. Each table has six fixed rows, followed by one row per matching queue.
    ''' </summary>
    Public Sub subSetDP(ByVal lDoc As Document)

        Dim lRowTotal As Integer = 0
        Dim lRowCount As Integer = 5

        Dim dsDP As DataTable
        dsDP = DataSets.dsDPQueues.Tables(0)
        Dim tblDPQueues As Table

        For Each row As DataRow In dsDP.DefaultView.ToTable(True, "DP_Env", "DP_Suite", "DP_Name", "DP_Database", "DP_Server", "DP_Service_Account").Rows

            lRowTotal = 0

            For Each row2 As DataRow In DataSets.dsDPQueues.Tables(0).Rows

                ' The counting loop and the filling loop below use this same filter, so the
                ' created rows and the filled rows agree.
                If row2("DP_Env").ToString = row("DP_Env").ToString And row2("DP_Suite").ToString = row("DP_Suite").ToString Then
                    If row2("DP_Name").ToString = row("DP_Name").ToString Then
                        If row2("DP_Database").ToString = row("DP_Database").ToString Then
                            lRowTotal += 1
                        End If
                    End If
                End If
            Next

            ' Example: three matching queues give 3 + 6 = 9 rows, with the queues on rows 6 to 8.
            lRowTotal = lRowTotal + 6

            tblDPQueues = Nothing

            Dim vRange As DocumentRange = lDoc.Bookmarks("dpTable1").Range

            lDoc.InsertText(vRange.Start, vbCrLf)
            tblDPQueues = lDoc.Tables.Create(vRange.Start, lRowTotal, 3)

            With tblDPQueues

                .BeginUpdate()
                ' The fixed rows leave the third column as a single space.
                subCreateDPRow(lDoc, tblDPQueues, 0, "Suite", row("DP_Suite").ToString.Trim, " ", colBlue, colWhite)
                subCreateDPRow(lDoc, tblDPQueues, 1, "Environment", row("DP_Env").ToString.Trim, " ", colBlue, colWhite)
                subCreateDPRow(lDoc, tblDPQueues, 2, "Database", row("DP_Database").ToString.Trim, " ", colBlue, colWhite)
                subCreateDPRow(lDoc, tblDPQueues, 3, "Name", row("DP_Name").ToString.Trim, " ", colBlue, colWhite)
                subCreateDPRow(lDoc, tblDPQueues, 4, "Server", row("DP_Server").ToString.Trim, " ", colBlue, colWhite)
                subCreateDPRow(lDoc, tblDPQueues, 5, "Service Account", row("DP_Service_Account").ToString.Trim, " ", colBlue, colWhite)

                ' Queue rows start right after the six fixed rows. Queue and processor fill the
                ' second and third cells.
                lRowCount = 6
                For Each row2 As DataRow In DataSets.dsDPQueues.Tables(0).Rows
                    If row2("DP_Env").ToString = row("DP_Env").ToString And row2("DP_Suite").ToString = row("DP_Suite").ToString Then
                        If row2("DP_Name").ToString = row("DP_Name").ToString Then
                            If row2("DP_Database").ToString = row("DP_Database").ToString Then
                                subCreateDPRow(lDoc, tblDPQueues, lRowCount, " ", row2("DP_Queue").ToString, row2("DP_Processor").ToString, colWhite, colWhite)
                                lRowCount += 1
                            End If
                        End If
                    End If
                Next

                ' lRowCount above 7 means at least two queue rows were written. The first column
                ' is then merged from row 5 down to the last queue row. Example: three queues
                ' leave lRowCount at 9, so rows 5 to 8 are merged.
                If lRowCount > 7 Then
                    tblDPQueues.MergeCells(tblDPQueues.Rows(5).Cells(0), tblDPQueues.Rows(lRowCount - 1).Cells(0))
                End If

                .EndUpdate()
            End With
        Next

    End Sub

    ''' <summary>
    ''' Inserts a heading and a nine-row table per dsECMConfigs row at bmkECM. The rendering values
    ''' come from subGetRenderingInfo, which must run first. When there are no ECM rows, the range
    ''' of bmkECMDelete is deleted instead.
    ''' </summary>
    Public Sub subSetECMSettings(ByVal lDoc As Document)

        Dim tblECM As Table
        Dim vRange As DocumentRange
        Dim vHeading As String

        tblECM = Nothing

        For Each row As DataRow In DataSets.dsECMConfigs.Tables(0).Rows

            vRange = lDoc.Bookmarks("bmkECM").Range
            ' The heading is the environment and configuration name, inserted on its own line
            ' ahead of the table.
            vHeading = String.Format("{0} - {1}", row("ECM_Env"), row("ECM_ConfigName"))
            lDoc.InsertText(vRange.Start, vbCrLf & vHeading & vbCrLf)
            tblECM = lDoc.Tables.Create(vRange.Start, 9, 2)

            With tblECM
                .BeginUpdate()

                subCreateRow(lDoc, tblECM, 0, "DAS Server Password", row("ECM_DASServerPassword").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblECM, 1, "DAS Server URL", row("ECM_DASServerURL").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblECM, 2, "ECM Proxy Home", row("ECM_ECMProxyHome").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblECM, 3, "ECM Zope Home", row("ECM_ECMZopeHome").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblECM, 4, "Zope Service Account", row("ECM_ECMZopeServiceUser").ToString, colBlue, colWhite)
                subCreateRow(lDoc, tblECM, 5, "Spelling Server URL", row("ECM_URLForMasterSpellingServer").ToString.Trim, colBlue, colWhite)
                subCreateRow(lDoc, tblECM, 6, "Network Server Drive", row("ECM_NetworkServerDrive").ToString, colBlue, colWhite)

                ' An empty rendering URL is shown as "(DASLess)". A DBNull value also converts to
                ' empty text and lands here.
                If Not row("ECM_RenderingURL").ToString = "" Then
                    subCreateRow(lDoc, tblECM, 7, "ECM Rendering URL", row("ECM_RenderingURL").ToString, colBlue, colWhite)
                Else
                    subCreateRow(lDoc, tblECM, 7, "ECM Rendering URL", "(DASLess)", colBlue, colWhite)
                End If

                subCreateRow(lDoc, tblECM, 8, "ECM Rendering Location", row("ECM_TempRenderingLocation").ToString, colBlue, colWhite)

                .EndUpdate()
            End With
        Next

        ' The deletion happens only when the loop inserted nothing.
        If DataSets.dsECMConfigs.Tables(0).Rows.Count = 0 Then
            vRange = lDoc.Bookmarks("bmkECMDelete").Range
            lDoc.Delete(vRange)
        End If

    End Sub

    ''' <summary>
    ''' Fills one row of a two-column table. For each cell it sets width, background and four single
    ''' borders, then inserts the text at the cell's start. varRowIndex must be below the table's
    ''' row count.
    ''' </summary>
    Public Sub subCreateRow(ByVal varDoc As Document, ByVal varTable As Table, ByVal varRowIndex As Integer, ByVal varCell0 As String, ByVal varCell1 As String, ByVal varColLeft As Color, ByVal varColRight As Color)

        Dim nRow As DevExpress.XtraRichEdit.API.Native.TableRow
        nRow = varTable.Rows(varRowIndex)

        ' Widths are in fiftieths of a percent, so 800 is 16% and 2000 below is 40%.
        nRow.Cells(0).PreferredWidthType = WidthType.FiftiethsOfPercent
        nRow.Cells(0).PreferredWidth = 800
        nRow.Cells(0).BackgroundColor = varColLeft
        nRow.Cells(0).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single
        varDoc.InsertText(nRow.Cells(0).Range.Start, varCell0)

        nRow.Cells(1).PreferredWidthType = WidthType.FiftiethsOfPercent
        nRow.Cells(1).PreferredWidth = 2000
        nRow.Cells(1).BackgroundColor = varColRight
        nRow.Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single
        varDoc.InsertText(nRow.Cells(1).Range.Start, varCell1)

        nRow = Nothing

    End Sub

    ''' <summary>
    ''' Works like subCreateRow, but with fixed widths of 800 and 2000 in document units. The caller
    ''' chooses the top and bottom borders of the left cell only, which lets stacked rows share one
    ''' visual label cell.
    ''' </summary>
    Public Sub subCreateArcRow(ByVal varDoc As Document, ByVal varTable As Table, ByVal lRowIndex As Integer, ByVal varCell0 As String, ByVal varCell1 As String, ByVal varColLeft As Color, ByVal varColRight As Color, ByVal varBorderTop As TableBorderLineStyle, ByVal varBorderBottom As TableBorderLineStyle)

        Dim nRow As DevExpress.XtraRichEdit.API.Native.TableRow
        nRow = varTable.Rows(lRowIndex)

        nRow.Cells(0).PreferredWidthType = WidthType.Fixed
        nRow.Cells(0).PreferredWidth = 800
        nRow.Cells(0).BackgroundColor = varColLeft
        nRow.Cells(0).Borders.Top.LineStyle = varBorderTop
        nRow.Cells(0).Borders.Bottom.LineStyle = varBorderBottom
        nRow.Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(0).Range.Start, varCell0)

        nRow.Cells(1).PreferredWidthType = WidthType.Fixed
        nRow.Cells(1).PreferredWidth = 2000
        nRow.Cells(1).BackgroundColor = varColRight
        nRow.Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(1).Range.Start, varCell1)

        nRow = Nothing

    End Sub

    ''' <summary>
    ''' Variant for the T1Connect tables: a wider label cell of 1000 and a value cell of 1800, both
    ''' fixed, with caller-chosen top and bottom borders on the left cell.
    ''' </summary>
    Public Sub subCreateConnectRow(ByVal varDoc As Document, ByVal varTable As Table, ByVal lRowIndex As Integer, ByVal varCell0 As String, ByVal varCell1 As String, ByVal varColLeft As Color, ByVal varColRight As Color, ByVal varBorderTop As TableBorderLineStyle, ByVal varBorderBottom As TableBorderLineStyle)

        Dim nRow As DevExpress.XtraRichEdit.API.Native.TableRow
        nRow = varTable.Rows(lRowIndex)

        nRow.Cells(0).PreferredWidthType = WidthType.Fixed
        nRow.Cells(0).PreferredWidth = 1000
        nRow.Cells(0).BackgroundColor = varColLeft
        nRow.Cells(0).Borders.Top.LineStyle = varBorderTop
        nRow.Cells(0).Borders.Bottom.LineStyle = varBorderBottom
        nRow.Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(0).Range.Start, varCell0)

        nRow.Cells(1).PreferredWidthType = WidthType.Fixed
        nRow.Cells(1).PreferredWidth = 1800
        nRow.Cells(1).BackgroundColor = varColRight
        nRow.Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(1).Range.Start, varCell1)

        nRow = Nothing

    End Sub

    ''' <summary>
    ''' Three-cell row for the document processor tables. It uses three equal fixed widths of 1100,
    ''' all borders are single, and the middle and right cells share the right colour.
    ''' </summary>
    Public Sub subCreateDPRow(ByVal varDoc As Document, ByVal varTable As Table, ByVal lRowIndex As Integer, ByVal varCell0 As String, ByVal varCell1 As String, ByVal varCell2 As String, ByVal varColLeft As Color, ByVal varColRight As Color)

        Dim nRow As DevExpress.XtraRichEdit.API.Native.TableRow
        nRow = varTable.Rows(lRowIndex)

        nRow.Cells(0).PreferredWidthType = WidthType.Fixed
        nRow.Cells(0).PreferredWidth = 1100
        nRow.Cells(0).BackgroundColor = varColLeft
        nRow.Cells(0).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(0).Range.Start, varCell0)

        nRow.Cells(1).PreferredWidthType = WidthType.Fixed
        nRow.Cells(1).PreferredWidth = 1100
        nRow.Cells(1).BackgroundColor = varColRight
        nRow.Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(1).Range.Start, varCell1)

        nRow.Cells(2).PreferredWidthType = WidthType.Fixed
        nRow.Cells(2).PreferredWidth = 1100
        nRow.Cells(2).BackgroundColor = varColRight
        nRow.Cells(2).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(2).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(2).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(2).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(2).Range.Start, varCell2)

        nRow = Nothing

    End Sub

    ''' <summary>
    ''' Three-cell row for the email tables. It has two narrow fixed cells of 800 and a wide third
    ''' cell of 2000, and cells 1 and 2 take the right colour.
    ''' </summary>
    Public Sub subCreateEmailRow(ByVal varDoc As Document, ByVal varTable As Table, ByVal lRowIndex As Integer, ByVal varCell0 As String, ByVal varCell1 As String, ByVal varCell2 As String, ByVal varColLeft As Color, ByVal varColRight As Color)

        Dim nRow As DevExpress.XtraRichEdit.API.Native.TableRow
        nRow = varTable.Rows(lRowIndex)

        nRow.Cells(0).PreferredWidthType = WidthType.Fixed
        nRow.Cells(0).PreferredWidth = 800
        nRow.Cells(0).BackgroundColor = varColLeft
        nRow.Cells(0).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(0).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(0).Range.Start, varCell0)

        nRow.Cells(1).PreferredWidthType = WidthType.Fixed
        nRow.Cells(1).PreferredWidth = 800
        nRow.Cells(1).BackgroundColor = varColRight
        nRow.Cells(1).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(1).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(1).Range.Start, varCell1)

        nRow.Cells(2).PreferredWidthType = WidthType.Fixed
        nRow.Cells(2).PreferredWidth = 2000
        nRow.Cells(2).BackgroundColor = varColRight
        nRow.Cells(2).Borders.Top.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(2).Borders.Bottom.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(2).Borders.Left.LineStyle = TableBorderLineStyle.Single
        nRow.Cells(2).Borders.Right.LineStyle = TableBorderLineStyle.Single

        varDoc.InsertText(nRow.Cells(2).Range.Start, varCell2)

        nRow = Nothing

    End Sub

    ''' <summary>
    ''' Writes seven installer paths at bookmarks preReq1 to preReq7. All of them sit under the
    ''' SE_Path of the first suite environment row. With no rows, the prefix is empty and each entry
    ''' starts at the backslash.
    ''' </summary>
    Public Sub subSetPreReqs(ByVal lDoc As Document)

        Dim lPath As String = ""

        For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows
            lPath = row.Item("SE_Path").ToString
            ' Exit For keeps only the first row's path.
            Exit For
        Next

        ' Each bookmark must exist, and the text is inserted at its start.
        Dim vRange As DocumentRange = lDoc.Bookmarks("preReq1").Range
        lDoc.InsertText(vRange.Start, lPath & "\software\Distribution\Install\Trust-T1.msi")

        vRange = lDoc.Bookmarks("preReq2").Range
        lDoc.InsertText(vRange.Start, lPath & "\software\Distribution\Install\T1INSCRV.msi")

        vRange = lDoc.Bookmarks("preReq3").Range
        lDoc.InsertText(vRange.Start, lPath & "\software\Distribution\Install\CRRuntime_12_7_mlb.msi")

        vRange = lDoc.Bookmarks("preReq7").Range
        lDoc.InsertText(vRange.Start, lPath & "\software\Distribution\Install\CRRuntime_32bit_13_0_25.msi")

        vRange = lDoc.Bookmarks("preReq4").Range
        lDoc.InsertText(vRange.Start, lPath & "\software\Distribution\Install\XLOneSetup.msi")

        vRange = lDoc.Bookmarks("preReq5").Range
        lDoc.InsertText(vRange.Start, lPath & "\software\Distribution\Install\XLOne64Setup.msi")

        vRange = lDoc.Bookmarks("preReq6").Range
        lDoc.InsertText(vRange.Start, lPath & "\software\Distribution\Install\CILinkSetup.msi")

    End Sub

    ''' <summary>
    ''' Builds one table at bmkShortcuts1, with a row per suite environment pairing "suite - env"
    ''' with the SmartClient start executable under that environment's path. The row count is taken
    ''' up front, and vRow tracks the row being filled.
    ''' </summary>
    Public Sub subSetSoftwareLocation(ByVal lDoc As Document)

        Dim lRows As Integer = DataSets.dsSuiteEnvs.Tables(0).Rows.Count
        Dim vRow As Integer = 0
        Dim tblShortCut As Table

        tblShortCut = Nothing

        Dim vRange As DocumentRange = lDoc.Bookmarks("bmkShortcuts1").Range
        lDoc.InsertText(vRange.Start, vbCrLf)
        tblShortCut = lDoc.Tables.Create(vRange.Start, lRows, 2)

        With tblShortCut
            .BeginUpdate()
            For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows
                subCreateRow(lDoc, tblShortCut, vRow, String.Format("{0} - {1}", row.Item("SE_Suite"), row.Item("SE_Env")), row.Item("SE_Path").ToString & "\software\Distribution\SmartClient\T1.Tb.Start.App.exe", colBlue, colWhite)
                vRow += 1
            Next
            .EndUpdate()
        End With

    End Sub

    ''' <summary>
    ''' Same layout for CiA rows at bmkCiAnywhere: the environment, and the URL that
    ''' subGetDatabaseSettings copied there.
    ''' </summary>
    Public Sub subSetCiALocation(ByVal lDoc As Document)

        Dim lRows As Integer = DataSets.dsCiA.Tables(0).Rows.Count
        Dim vRow As Integer = 0
        Dim tblCiA As Table

        tblCiA = Nothing

        Dim vRange As DocumentRange = lDoc.Bookmarks("bmkCiAnywhere").Range
        lDoc.InsertText(vRange.Start, vbCrLf)
        tblCiA = lDoc.Tables.Create(vRange.Start, lRows, 2)

        With tblCiA
            .BeginUpdate()
            For Each row As DataRow In DataSets.dsCiA.Tables(0).Rows
                subCreateRow(lDoc, tblCiA, vRow, row.Item("ANY_Env").ToString, row.Item("ANY_URL").ToString, colBlue, colWhite)
                vRow += 1
            Next
            .EndUpdate()
        End With

    End Sub

#End Region

#Region "Formatting Sub and Functions"

    ''' <summary>
    ''' Applies a named paragraph style to the paragraph holding the first whole-word match of the
    ''' text, and returns the same document. The text must occur in the document, because indexing
    ''' an empty match array throws.
    ''' </summary>
    Public Function funFormatDoc(ByRef ldoc As Document, ByRef lSubString As String, ByRef lStyle As String) As Document

        Dim lRanges As DocumentRange()
        lRanges = ldoc.FindAll(lSubString, SearchOptions.WholeWord)
        Dim lParProperties As ParagraphProperties
        ' BeginUpdateParagraphs and EndUpdateParagraphs must be paired, and the style is set
        ' between them.
        lParProperties = ldoc.BeginUpdateParagraphs(lRanges(0))
        ' The style is looked up by name in the document's paragraph styles.
        lParProperties.Style = ldoc.ParagraphStyles.Item(lStyle)
        ldoc.EndUpdateParagraphs(lParProperties)

        Return ldoc

    End Function

    ''' <summary>
    ''' Configures a heading style for a given outline level. It sets the outline level, zeroes the
    ''' spacing after, and sets the spacing before to 24 points for level 1 or 10 points otherwise.
    ''' Each level from 1 to 9 then gets its own size, weight, slant and colour, and levels outside
    ''' that range keep only the outline level and spacing.
    ''' </summary>
    Public Sub SetupHeadingParagraphStyle(ByVal style As ParagraphStyle, ByVal level As Integer)
        style.OutlineLevel = level
        style.SpacingAfter = 0.0F

        If level = 1 Then
            ' PointsToDocuments converts points into the document's units.
            style.SpacingBefore = Units.PointsToDocuments(24)
        Else
            style.SpacingBefore = Units.PointsToDocuments(10)
        End If

        Select Case level
            Case 1
                style.FontSize = 14
                style.Bold = True
                style.ForeColor = DXColor.FromArgb(&H36, &H5F, &H91)

            Case 2

                style.FontSize = 13
                style.Bold = True
                style.ForeColor = DXColor.FromArgb(&H4F, &H81, &HBD)

            Case 3
                style.Bold = True
                style.ForeColor = DXColor.FromArgb(&H4F, &H81, &HBD)

            Case 4
                style.Bold = True
                style.Italic = True
                style.ForeColor = DXColor.FromArgb(&H4F, &H81, &HBD)

            Case 5
                style.ForeColor = DXColor.FromArgb(&H24, &H3F, &H60)

            ' Level 6 overrides both spacings set above with 3 points.
            Case 6
                style.Italic = True
                style.ForeColor = DXColor.FromArgb(&H24, &H3F, &H60)
                style.SpacingBefore = Units.PointsToDocuments(3)   'Space Before
                style.SpacingAfter = Units.PointsToDocuments(3)    'Space After

            Case 7
                style.Italic = True
                style.ForeColor = DXColor.FromArgb(&H40, &H40, &H40)

            Case 8
                style.FontSize = 10
                style.ForeColor = DXColor.FromArgb(&H40, &H40, &H40)

            Case 9
                style.FontSize = 10
                style.Italic = True
                style.ForeColor = DXColor.FromArgb(&H40, &H40, &H40)

        End Select

    End Sub

#End Region

#Region "DataSet and SQL Functions"

    ''' <summary>
    ''' Builds a SQL Server login connection string from instance, user and password. No database is
    ''' named, so the login's default database applies.
    ''' </summary>
    Public Function setConnectionString(ByVal SQLInstance As String, ByVal Login As String, ByVal Password As String) As String
        setConnectionString = (String.Format("data source={0};user id={1};password={2};", SQLInstance, Login, Password))
    End Function

    ''' <summary>
    ''' Runs sqlString on a new connection and fills dsToLoad, returning True. On any error it shows
    ''' the message in a box and returns False. Fill opens and closes the connection itself, and it
    ''' adds rows to tables already present, which is why callers clear their staging sets between
    ''' loads.
    ''' </summary>
    Public Function funLoadDataSet(ByRef sqlString As String, ByRef dsToLoad As DataSet, ByRef myConnection As String, ByRef connectionType As String) As Boolean

        Try
            Dim mySqlConnection As New SqlConnection(myConnection)
            mySqlDataAdapter = New SqlDataAdapter(sqlString, mySqlConnection)
            ' The command builder attaches to the adapter and generates insert, update and delete
            ' commands from its select.
            Dim mySqlCommandBuilder As New SqlCommandBuilder(mySqlDataAdapter)
            mySqlDataAdapter.Fill(dsToLoad)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' For each distinct instance in dsDatabasesTB, takes the login, password, environment and
    ''' suite of the first database row on that instance. When login and password are both
    ''' non-empty, it sets the instance and type globals, calls subSetInstanceDetails, and loads
    ''' sqlInstanceDetails into dsDBInstance. dsDBInstance is never cleared here, so each instance
    ''' appends its rows, and a second call appends them again.
    ''' </summary>
    Public Sub subLoadInstances()

        Dim tBServer As DataRow
        Dim sDatabase As DataRow
        Dim lUsername As String = ""
        Dim lPassword As String = ""
        Dim lConnectionString As String = ""
        Dim vDefaultDatabase As String = ""
        Dim sSystemTable As DataTable = DataSets.dsDatabasesTB.Tables(0)

        ' Distinct instances come from the same table as the rows searched below, so every
        ' instance finds at least one matching row. Exit For leaves sDatabase on that row.
        For Each tBServer In sSystemTable.DefaultView.ToTable(True, "DB_Instance").Rows
            For Each sDatabase In DataSets.dsDatabasesTB.Tables(0).Rows
                If tBServer.Item("DB_Instance").ToString.ToUpper = sDatabase.Item("DB_Instance").ToString.ToUpper Then
                    lUsername = sDatabase.Item("DB_Login").ToString
                    lPassword = sDatabase.Item("DB_Password").ToString
                    gSelectedEnvName = sDatabase.Item("DB_Env").ToString
                    gSelectedSuiteName = sDatabase.Item("DB_Suite").ToString
                    Exit For
                End If
            Next

            ' If either credential is empty, the instance is skipped and no details are loaded for
            ' it.
            If lUsername <> "" And lPassword <> "" Then

                lConnectionString = setConnectionString(tBServer.Item("DB_Instance").ToString, lUsername, lPassword)
                gInstanceOrAliasName = tBServer.Item("DB_Instance").ToString
                ' sDatabase still refers to the row found above, so the type comes from that first
                ' database.
                gDBType = sDatabase.Item("DB_Type").ToString

                ' Called before the load that uses sqlInstanceDetails.
                subSetInstanceDetails()
                funLoadDataSet(sqlInstanceDetails, dsDBInstance, lConnectionString, gDBType)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs the database-details query once per dsDatabasesTB row that has non-empty credentials.
    ''' Before each query it sets the environment, suite, system id, database, instance and type
    ''' globals and calls subSetDBDetails. Results accumulate in dsDBDatabase in row order, and
    ''' subSetDatabase draws one table per accumulated row.
    ''' </summary>
    Public Sub subLoadDatabases()

        Dim rowDB As DataRow
        Dim lUsername As String = ""
        Dim lPassword As String = ""
        Dim lConnectionString As String = ""

        For Each rowDB In DataSets.dsDatabasesTB.Tables(0).Rows

            lUsername = rowDB.Item("DB_Login").ToString
            lPassword = rowDB.Item("DB_Password").ToString
            ' The environment, suite and system id globals are set for every row, even rows
            ' skipped for missing credentials.
            gSelectedEnvName = rowDB.Item("DB_Env").ToString
            gSelectedSuiteName = rowDB.Item("DB_Suite").ToString
            gSystemID = rowDB.Item("DB_SystemID").ToString

            If lUsername <> "" And lPassword <> "" Then

                lConnectionString = setConnectionString(rowDB.Item("DB_Instance").ToString, lUsername, lPassword)
                gTBDBDatabase = rowDB.Item("DB_Name").ToString
                gInstanceOrAliasName = rowDB.Item("DB_Instance").ToString
                gDBType = rowDB.Item("DB_Type").ToString

                subSetDBDetails()
                funLoadDataSet(sqlDatabaseDetails, dsDBDatabase, lConnectionString, gDBType)

            End If
        Next

    End Sub

    ''' <summary>
    ''' For every TB database, runs sqlPrinters into the staging set dsPrinters. Each result is
    ''' copied into dsPrintersTB, tagged with environment, suite and database name, and
    ''' subSetPrinters later groups by those three values. Credentials are not checked for emptiness
    ''' before the query.
    ''' </summary>
    Public Sub subLoadPrinters()

        Dim tBServer As DataRow
        Dim rowPrinter As DataRow
        Dim rowP2 As DataRow
        Dim lUsername As String = ""
        Dim lPassword As String = ""
        Dim lConnectionString As String = ""

        For Each tBServer In DataSets.dsDatabasesTB.Tables(0).Rows
            ' The system id is compared ignoring case.
            If tBServer.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                lUsername = tBServer.Item("DB_Login").ToString
                lPassword = tBServer.Item("DB_Password").ToString

                lConnectionString = setConnectionString(tBServer.Item("DB_Instance").ToString, lUsername, lPassword)
                gTBDBDatabase = tBServer.Item("DB_Name").ToString
                gDBType = tBServer.Item("DB_Type").ToString

                funLoadDataSet(sqlPrinters, dsPrinters, lConnectionString, gDBType)

                ' A failed load leaves dsPrinters as it was, and its rows are copied as they
                ' stand.
                For Each rowPrinter In dsPrinters.Tables(0).Rows
                    rowP2 = DataSets.dsPrintersTB.Tables(0).NewRow
                    rowP2.Item("P_Env") = tBServer.Item("DB_Env").ToString
                    rowP2.Item("P_Suite") = tBServer.Item("DB_Suite").ToString
                    rowP2.Item("P_Database") = tBServer.Item("DB_Name").ToString
                    rowP2.Item("P_Name") = rowPrinter.Item("name").ToString
                    rowP2.Item("P_Printer") = rowPrinter.Item("printer").ToString
                    DataSets.dsPrintersTB.Tables(0).Rows.Add(rowP2)
                Next

                ' Clearing the staging set stops the next database's load from appending to, and
                ' recopying, these rows.
                dsPrinters.Clear()
            End If

        Next

    End Sub
#End Region

#Region "Database File Size Queries"

    ''' <summary>
    ''' Collects data file rows into dsDBFileSizeTB in two passes: first every TB database, then
    ''' every A1 database. Each time it sets the matching database global, runs sqlDBFileSize into
    ''' the staging set, and copies the rows tagged with instance and database name. subSetDatabase
    ''' later matches these rows by instance host and database.
    ''' </summary>
    Public Sub subLoadDBFileSize()

        Dim tBServer As DataRow
        Dim rowDB1 As DataRow
        Dim rowDB2 As DataRow
        Dim lUsername As String = ""
        Dim lPassword As String = ""
        Dim lConnectionString As String = ""

        For Each tBServer In DataSets.dsDatabasesTB.Tables(0).Rows
            If tBServer.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                lUsername = tBServer.Item("DB_Login").ToString
                lPassword = tBServer.Item("DB_Password").ToString

                lConnectionString = setConnectionString(tBServer.Item("DB_Instance").ToString, lUsername, lPassword)
                gTBDBDatabase = tBServer.Item("DB_Name").ToString
                gDBType = tBServer.Item("DB_Type").ToString

                funLoadDataSet(sqlDBFileSize, dsDBFileSize, lConnectionString, gDBType)

                For Each rowDB1 In dsDBFileSize.Tables(0).Rows
                    rowDB2 = DataSets.dsDBFileSizeTB.Tables(0).NewRow
                    rowDB2.Item("DBF_Instance") = tBServer.Item("DB_Instance").ToString
                    rowDB2.Item("DBF_Database") = gTBDBDatabase
                    rowDB2.Item("DBF_Name") = rowDB1.Item("name").ToString
                    rowDB2.Item("DBF_Type") = rowDB1.Item("type").ToString
                    rowDB2.Item("DBF_Size") = rowDB1.Item("size").ToString
                    rowDB2.Item("DBF_FileID") = rowDB1.Item("fileid").ToString
                    DataSets.dsDBFileSizeTB.Tables(0).Rows.Add(rowDB2)
                Next
                ' Cleared after each copy, so each database contributes only its own files.
                dsDBFileSize.Clear()
            End If

        Next

        ' The A1 pass repeats the TB pass. Its rows follow all TB rows in the table.
        For Each tBServer In DataSets.dsDatabasesTB.Tables(0).Rows
            If tBServer.Item("DB_SystemID").ToString.ToUpper = "A1" Then

                lUsername = tBServer.Item("DB_Login").ToString
                lPassword = tBServer.Item("DB_Password").ToString

                lConnectionString = setConnectionString(tBServer.Item("DB_Instance").ToString, lUsername, lPassword)
                gA1DBDatabase = tBServer.Item("DB_Name").ToString
                gDBType = tBServer.Item("DB_Type").ToString

                funLoadDataSet(sqlDBFileSize, dsDBFileSize, lConnectionString, gDBType)

                For Each rowDB1 In dsDBFileSize.Tables(0).Rows
                    rowDB2 = DataSets.dsDBFileSizeTB.Tables(0).NewRow
                    rowDB2.Item("DBF_Instance") = tBServer.Item("DB_Instance").ToString
                    ' A1 rows are tagged with gA1DBDatabase, which is set from this row just
                    ' above.
                    rowDB2.Item("DBF_Database") = gA1DBDatabase
                    rowDB2.Item("DBF_Name") = rowDB1.Item("name").ToString
                    rowDB2.Item("DBF_Type") = rowDB1.Item("type").ToString
                    rowDB2.Item("DBF_Size") = rowDB1.Item("size").ToString
                    rowDB2.Item("DBF_FileID") = rowDB1.Item("fileid").ToString
                    DataSets.dsDBFileSizeTB.Tables(0).Rows.Add(rowDB2)
                Next
                dsDBFileSize.Clear()
            End If

        Next

    End Sub

#End Region

#Region "IIS versions and Role Settings"

    ''' <summary>
    ''' For each CiA row, sets the selected CiA path and environment globals. It then passes
    ''' subloadIISXML the full name of the CiAnywhereWeb role defaults file under that path.
    ''' </summary>
    Public Sub subLoadIISSettings()

        For Each row As DataRow In DataSets.dsCiA.Tables(0).Rows

            gSelectedCiAPath = row.Item("ANY_Path").ToString
            gSelectedCiAEnv = row.Item("ANY_Env").ToString

            subloadIISXML(String.Format("{0}\Environment\configfiles\RoleUserDefaults\CiAnywhereWeb_roledefaults.xml", gSelectedCiAPath))

        Next

    End Sub

#End Region

#Region "Document Processor Queue Settings"

    ''' <summary>
    ''' For each TB database, runs sqlDPQueues into dsQueues and adds one dsDPQueues row per result.
    ''' Each row is tagged with environment, suite and database, and given the service account built
    ''' from the suite environment. subSetDP groups these rows into tables.
    ''' </summary>
    Public Sub subLoadDPQueues()

        Dim rowDB1 As DataRow
        Dim rowDB2 As DataRow
        Dim lUsername As String = ""
        Dim lPassword As String = ""
        Dim lConnectionString As String = ""

        For Each rowDB As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows
            If rowDB.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                lUsername = rowDB.Item("DB_Login").ToString
                lPassword = rowDB.Item("DB_Password").ToString

                lConnectionString = setConnectionString(rowDB.Item("DB_Instance").ToString, lUsername, lPassword)
                gTBDBDatabase = rowDB.Item("DB_Name").ToString
                gDBType = rowDB.Item("DB_Type").ToString

                funLoadDataSet(sqlDPQueues, dsQueues, lConnectionString, gDBType)

                For Each rowDB1 In dsQueues.Tables(0).Rows
                    rowDB2 = DataSets.dsDPQueues.Tables(0).NewRow
                    rowDB2.Item("DP_Env") = rowDB.Item("DB_Env").ToString
                    rowDB2.Item("DP_Suite") = rowDB.Item("DB_Suite").ToString
                    rowDB2.Item("DP_Database") = rowDB.Item("DB_Name").ToString
                    rowDB2.Item("DP_Server") = rowDB1.Item("ServerName").ToString
                    ' The account is looked up for every result row from dsSuiteEnvs, using the
                    ' SE_DPDomain and SE_DPAccount values held at this point.
                    rowDB2.Item("DP_Service_Account") = funGetDPAccountFromSuites(rowDB.Item("DB_Suite").ToString, rowDB.Item("DB_Env").ToString)
                    rowDB2.Item("DP_Name") = rowDB1.Item("DPName").ToString
                    rowDB2.Item("DP_Queue") = rowDB1.Item("Queue").ToString
                    rowDB2.Item("DP_Processor") = rowDB1.Item("Processor").ToString
                    DataSets.dsDPQueues.Tables(0).Rows.Add(rowDB2)
                Next
                ' Cleared so the next database's queues are not copied twice.
                dsQueues.Clear()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Loads the XML file at the path and returns the text of the RoleProperty whose Id is
    ''' DpServiceUserDomain, or empty text when none exists. If several match, the last one wins.
    ''' Every RoleProperty must carry an Id attribute, because a missing one makes Attributes("Id")
    ''' Nothing, and reading Value then throws. Errors from loading reach the caller.
    ''' </summary>
    Public Function funGetDPDomain(ByVal lEnvPath As String) As String

        Dim lDPDomain As String = ""

        Dim objXmlDoc As New XmlDocument
        ' With no resolver set, DTDs and external entities referenced by the file are not fetched.
        objXmlDoc.XmlResolver = Nothing
        objXmlDoc.Load(lEnvPath)

        Dim elemlist As XmlNodeList = objXmlDoc.SelectNodes("/Role/RoleProperties/RoleProperty")

        If elemlist.Count > 0 Then
            For Each xNode As XmlNode In elemlist
                If xNode.Attributes("Id").Value = "DpServiceUserDomain" Then
                    lDPDomain = xNode.InnerText
                End If
            Next
        End If

        Return lDPDomain

    End Function

    ''' <summary>
    ''' Same lookup as funGetDPDomain, for the property with Id DpServiceUserName.
    ''' </summary>
    Public Function funGetDPAccount(ByVal lEnvPath As String) As String

        Dim lDPAccount As String = ""

        Dim objXmlDoc As New XmlDocument
        objXmlDoc.XmlResolver = Nothing
        objXmlDoc.Load(lEnvPath)

        Dim elemlist As XmlNodeList = objXmlDoc.SelectNodes("/Role/RoleProperties/RoleProperty")

        If elemlist.Count > 0 Then
            For Each xNode As XmlNode In elemlist
                If xNode.Attributes("Id").Value = "DpServiceUserName" Then
                    lDPAccount = xNode.InnerText
                End If
            Next
        End If

        Return lDPAccount

    End Function

    ''' <summary>
    ''' Returns "domain\account" built from the DP columns of the suite environment row whose suite
    ''' and environment match, ignoring case. If several rows match, the last one wins. With no
    ''' match the result is empty, and with a match whose columns are empty it is a lone backslash.
    ''' </summary>
    Public Function funGetDPAccountFromSuites(ByVal lSuite As String, ByVal lEnv As String) As String

        Dim lDPAccountFromSuite As String = ""

        For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows
            If row.Item("SE_Suite").ToString.ToUpper = lSuite.ToUpper Then
                If row.Item("SE_Env").ToString.ToUpper = lEnv.ToUpper Then
                    lDPAccountFromSuite = String.Format("{0}\{1}", row.Item("SE_DPDomain"), row.Item("SE_DPAccount"))
                End If
            End If
        Next

        Return lDPAccountFromSuite

    End Function

#End Region

#Region "NTier Role Settings"

    ''' <summary>
    ''' Same XML lookup as funGetDPDomain, for IisApplicationPoolUserDomain.
    ''' </summary>
    Public Function funGetNtierDomain(ByVal lEnvPath As String) As String

        Dim lNtierDomain As String = ""

        Dim objXmlDoc As New XmlDocument
        objXmlDoc.XmlResolver = Nothing
        objXmlDoc.Load(lEnvPath)

        Dim elemlist As XmlNodeList = objXmlDoc.SelectNodes("/Role/RoleProperties/RoleProperty")

        If elemlist.Count > 0 Then
            For Each xNode As XmlNode In elemlist
                If xNode.Attributes("Id").Value = "IisApplicationPoolUserDomain" Then
                    lNtierDomain = xNode.InnerText
                End If
            Next
        End If

        Return lNtierDomain

    End Function

    ''' <summary>
    ''' Same XML lookup, for IisApplicationPoolUserName.
    ''' </summary>
    Public Function funGetNtierAccount(ByVal lEnvPath As String) As String

        Dim lNtierAccount As String = ""

        Dim objXmlDoc As New XmlDocument
        objXmlDoc.XmlResolver = Nothing
        objXmlDoc.Load(lEnvPath)

        Dim elemlist As XmlNodeList = objXmlDoc.SelectNodes("/Role/RoleProperties/RoleProperty")

        If elemlist.Count > 0 Then
            For Each xNode As XmlNode In elemlist
                If xNode.Attributes("Id").Value = "IisApplicationPoolUserName" Then
                    lNtierAccount = xNode.InnerText
                End If
            Next
        End If

        Return lNtierAccount

    End Function

    ''' <summary>
    ''' Same as funGetDPAccountFromSuites, but built from the NTier domain and account columns.
    ''' subSetNTier shows the result as the anonymous user.
    ''' </summary>
    Public Function funGetNtierAccountFromSuites(ByVal lSuite As String, ByVal lEnv As String) As String

        Dim lNtierAccountFromSuite As String = ""

        For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows
            If row.Item("SE_Suite").ToString.ToUpper = lSuite.ToUpper Then
                If row.Item("SE_Env").ToString.ToUpper = lEnv.ToUpper Then
                    lNtierAccountFromSuite = String.Format("{0}\{1}", row.Item("SE_NtierDomain"), row.Item("SE_NtierAccount"))
                End If
            End If
        Next

        Return lNtierAccountFromSuite

    End Function

#End Region

#Region "Email and Check Schema"

    ''' <summary>
    ''' Joins the Value column of the first table into readable text, skipping rows whose value is
    ''' "ACCESS DENIED" in any case. Items are separated by ", ", except the last pair, which uses "
    ''' and ". Example: A, B, C gives lRowCount 3 and lCount 2. After A, lRow is 1, so ", " follows;
    ''' after B, lRow equals lCount, so " and " follows; after C nothing is added, giving "A, B and
    ''' C". With no kept rows, the sentinel "++EMPTY++STRING++" is returned.
    ''' </summary>
    Public Function funGetListString(ByVal lDataset As DataSet) As String

        Dim strReturnString As String = "++EMPTY++STRING++"

        Dim vFirstRow As Boolean = True
        Dim lRowCount As Integer
        ' Counting first lets the loop know which item is last before it reaches it.
        lRowCount = lDataset.Tables(0).Rows.Cast(Of DataRow).Count(Function(r) Not r.Item("Value").ToString.ToUpper = "ACCESS DENIED")

        Dim lRow As Integer = 0
        Dim lCount As Integer = lRowCount - 1

        For Each row As DataRow In lDataset.Tables(0).Rows
            If Not row.Item("Value").ToString.ToUpper = "ACCESS DENIED" Then
                ' The sentinel is replaced by empty text on the first kept row only.
                If lRow = 0 Then
                    strReturnString = ""
                End If
                lRow += 1
                strReturnString = String.Format("{0}{1}", strReturnString, row.Item("Value").ToString)
                ' No separator follows the final kept item. A single item is returned on its own.
                If lRowCount > lRow Then
                    If lCount = lRow Then
                        strReturnString = String.Format("{0}{1}", strReturnString, " and ")
                    Else
                        strReturnString = String.Format("{0}{1}", strReturnString, ", ")
                    End If
                End If
            End If
        Next

        Return strReturnString

    End Function

    Public Function funGetSendSecure(ByVal lValue As String) As String

        Dim lSecure As String = "Undefined"

        Select Case lValue
            Case "Y"
                lSecure = "STARTTLS"
            Case "I"
                lSecure = "SSL/TLS"
            Case "N"
                lSecure = "None"
        End Select

        Return lSecure

    End Function


    ''' <summary>
    ''' Receive codes differ from send codes: here E means STARTTLS and Y means SSL/TLS, while N is
    ''' None and anything else is Undefined.
    ''' </summary>
    Public Function funGetReceiveSecure(ByVal lValue As String) As String

        Dim lSecure As String = "Undefined"

        Select Case lValue
            Case "E"
                lSecure = "STARTTLS"
            Case "Y"
                lSecure = "SSL/TLS"
            Case "N"
                lSecure = "None"
        End Select

        Return lSecure

    End Function

#End Region

#Region "Get T1Connect Settings for CES or ACE"

    ''' <summary>
    ''' Inserts, at t1cTable1, a heading and an eleven-row table per dsT1Connect row, from the last
    ''' to the first, and then styles every heading as Heading3. When there are no rows, the range
    ''' of t1ConnectDelete is deleted instead.
    ''' </summary>
    Public Sub subGetT1Connect(ByVal lDoc As Document)

        Dim lNo As Integer

        ' Sized from the row count. With zero rows the array is empty, and the Else branch with
        ' its loops is skipped.
        Dim arrHeading1(DataSets.dsT1Connect.Tables(0).Rows.Count - 1) As String


        lNo = DataSets.dsT1Connect.Tables(0).Rows.Count

        Dim tblT1Configs As Table
        Dim lEnv As String = ""
        Dim lDefaultSuite As String = ""
        Dim vHostLabel As String = ""
        Dim vHost As String = ""
        Dim vPortLabel As String = "Undefined"
        Dim vPort As String = "Undefined"

        tblT1Configs = Nothing

        If DataSets.dsT1Connect.Tables(0).Rows.Count = 0 Then

            Dim vRange As DocumentRange = lDoc.Bookmarks("t1ConnectDelete").Range
            lDoc.Delete(vRange)

        Else

            For i As Integer = lNo - 1 To 0 Step -1

                Dim row As DataRow
                row = DataSets.dsT1Connect.Tables(0).Rows(i)

                lEnv = row("T1_Env").ToString.Trim

                ' lDefaultSuite is not reset per row. When no CiA row matches, the suite found for
                ' the previously handled row stays, and for the first handled row it is empty.
                For Each row2 As DataRow In DataSets.dsCiA.Tables(0).Rows
                    If row2("ANY_Env").ToString.ToUpper = lEnv.ToUpper Then
                        lDefaultSuite = row2("ANY_DefaultSuite").ToString
                    End If
                Next

                ' Example: the third row, with environment E, default suite S and database X,
                ' gives "5.6.3", a tab, then "E   (Default Suite = S) - X".
                lEnv = String.Format("5.6.{0}{1}{2}", i + 1, vbTab, lEnv & "   (Default Suite = " & lDefaultSuite & ") - " & row("T1_Database").ToString)
                arrHeading1(i) = lEnv
                Dim vRange As DocumentRange = lDoc.Bookmarks("t1cTable1").Range

                lDoc.InsertText(vRange.Start, vbCrLf & lEnv & vbCrLf)

                ' Eleven rows: one header row and ten property rows, indexed 0 to 10 below.
                tblT1Configs = lDoc.Tables.Create(vRange.Start, 11, 2)

                With tblT1Configs

                    .BeginUpdate()

                    subCreateConnectRow(lDoc, tblT1Configs, 0, "Property", "Value", colBlue, colBlue, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 1, "Mailbox Address", row.Item("T1_MailboxAddress").ToString.Trim, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 2, "Mailbox Name", row.Item("T1_MailboxUsername").ToString.Trim, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 3, "Sending - SMTP Host", row.Item("T1_SMTPHost").ToString.Trim, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 4, "Sending - SMTP Port", row.Item("T1_SMTPPort").ToString.Trim, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    ' funGetSendSecure turns the security code into a label. The receive row below
                    ' uses funGetReceiveSecure, whose codes differ.
                    subCreateConnectRow(lDoc, tblT1Configs, 5, "Sending - Secure Channel", funGetSendSecure(row.Item("T1_EnableSSLSend").ToString.Trim), colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 6, "Sending - Use Authentication", row.Item("T1_EnableAuthSend").ToString.Trim, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)

                    ' An IMAP host takes precedence; POP3 values are shown only when no IMAP host
                    ' is set.
                    If Not row.Item("T1_IMAPHost").ToString.Trim = "" Then
                        vHostLabel = "Receiving - IMAP4 Host"
                        vHost = row.Item("T1_IMAPHost").ToString.Trim
                        vPortLabel = "Receiving - IMAP4 Port"
                        vPort = row.Item("T1_IMAPPort").ToString.Trim
                    Else
                        vHostLabel = "Receiving - POP3 Host"
                        vHost = row.Item("T1_POP3Host").ToString.Trim
                        vPortLabel = "Receiving - POP3 Port"
                        vPort = row.Item("T1_POP3Port").ToString.Trim
                    End If

                    subCreateConnectRow(lDoc, tblT1Configs, 7, vHostLabel, vHost, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 8, vPortLabel, vPort, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 9, "Receiving - Secure Channel", funGetReceiveSecure(row.Item("T1_EnableSSLReceive").ToString.Trim), colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    subCreateConnectRow(lDoc, tblT1Configs, 10, "Receiving - Use Authentication", row.Item("T1_EnableAuthReceive").ToString.Trim, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)

                    .EndUpdate()
                End With
            Next

            ' Styling runs after all inserts, so each heading text must still be findable in the
            ' document.
            Dim lEndHead1 As Integer = arrHeading1.Count - 1

            For i As Integer = 0 To lEndHead1
                lDoc = funFormatDoc(lDoc, arrHeading1(i), "Heading3")
            Next
        End If

    End Sub

    ''' <summary>
    ''' For each suite environment that is the default suite of a CiA row in the same environment,
    ''' finds its TB databases. When login and password are both non-empty, it runs sqlT1Connect
    ''' into dsT1C and copies each result into dsT1Connect with the environment and database name. A
    ''' suite environment matched by several CiA rows is loaded once per match.
    ''' </summary>
    Public Sub subLoadT1Connect()

        Dim vPswd As String = ""
        Dim vUName As String = ""
        Dim vConnectionString As String = ""

        For Each rowC As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows

            For Each rowEnv As DataRow In DataSets.dsCiA.Tables(0).Rows
                If rowEnv.Item("ANY_Env").ToString.ToUpper = rowC.Item("SE_Env").ToString.ToUpper Then
                    ' Only the default suite of the CiA environment is loaded, compared ignoring
                    ' case.
                    If rowEnv.Item("ANY_DefaultSuite").ToString.ToUpper = rowC.Item("SE_Suite").ToString.ToUpper Then
                        For Each rowDB As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows
                            If rowDB.Item("DB_Env").ToString.ToUpper = rowC.Item("SE_Env").ToString.ToUpper Then
                                If rowDB.Item("DB_Suite").ToString.ToUpper = rowC.Item("SE_Suite").ToString.ToUpper Then

                                    If rowDB.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                                        vUName = rowDB.Item("DB_Login").ToString
                                        vPswd = rowDB.Item("DB_Password").ToString

                                        If vUName <> "" And vPswd <> "" Then

                                            vConnectionString = setConnectionString(rowDB.Item("DB_Instance").ToString, vUName, vPswd)
                                            DataSets.dsTableCount.Clear()
                                            gDBType = rowDB.Item("DB_Type").ToString
                                            funLoadDataSet(sqlT1Connect, dsT1C, vConnectionString, gDBType)

                                            ' Each mailbox row becomes one dsT1Connect row, and so
                                            ' one table in subGetT1Connect.
                                            For Each rowT1C As DataRow In dsT1C.Tables(0).Rows
                                                Dim row As DataRow = DataSets.dsT1Connect.Tables(0).NewRow
                                                row.Item("T1_Env") = rowDB.Item("DB_Env").ToString
                                                row.Item("T1_MailboxUsername") = rowT1C.Item("T1_MailboxUsername").ToString
                                                row.Item("T1_Database") = rowDB.Item("DB_Name").ToString
                                                row.Item("T1_MailboxAddress") = rowT1C.Item("T1_MailboxAddress").ToString
                                                row.Item("T1_MailboxDisplayName") = rowT1C.Item("T1_MailboxDisplayName").ToString
                                                row.Item("T1_SMTPHost") = rowT1C.Item("T1_SMTPHost").ToString
                                                row.Item("T1_SMTPPort") = rowT1C.Item("T1_SMTPPort").ToString
                                                row.Item("T1_EnableSSLSend") = rowT1C.Item("T1_EnableSSLSend").ToString
                                                row.Item("T1_EnableAuthSend") = rowT1C.Item("T1_EnableAuthSend").ToString
                                                row.Item("T1_POP3Host") = rowT1C.Item("T1_POP3Host").ToString
                                                row.Item("T1_POP3Port") = rowT1C.Item("T1_POP3Port").ToString
                                                row.Item("T1_IMAPHost") = rowT1C.Item("T1_IMAPHost").ToString
                                                row.Item("T1_IMAPPort") = rowT1C.Item("T1_IMAPPort").ToString
                                                row.Item("T1_EnableSSLReceive") = rowT1C.Item("T1_EnableSSLReceive").ToString
                                                row.Item("T1_EnableAuthReceive") = rowT1C.Item("T1_EnableAuthReceive").ToString
                                                DataSets.dsT1Connect.Tables(0).Rows.Add(row)
                                            Next
                                            ' Cleared so the next database's rows are not copied
                                            ' again.
                                            dsT1C.Clear()
                                        End If
                                    End If

                                End If
                            End If
                        Next

                    End If
                End If

            Next

        Next

    End Sub

#End Region

#Region "Server Folders Settings"

    ''' <summary>
    ''' For each TB database with credentials, runs sqlServerFolders into dsFolders and copies each
    ''' folder into dsServerFolders with environment, database and suite. The system id is compared
    ''' exactly, so case matters here. Afterwards the folder type codes across the whole table
    ''' become labels: C is Custom, D is Data, Y is System and N is empty text, while other codes
    ''' are kept.
    ''' </summary>
    Public Sub subLoadServerFolders()

        Dim rowFolder As DataRow
        Dim rowF As DataRow
        Dim lUsername As String = ""
        Dim lPassword As String = ""
        Dim lConnectionString As String = ""

        For Each row As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows

            lUsername = row.Item("DB_Login").ToString
            lPassword = row.Item("DB_Password").ToString
            gSelectedEnvName = row.Item("DB_Env").ToString
            gSelectedSuiteName = row.Item("DB_Suite").ToString


            If row.Item("DB_SystemID").ToString = "TB" Then
                If Not lUsername = "" And Not lPassword = "" Then

                    lConnectionString = setConnectionString(row.Item("DB_Instance").ToString, lUsername, lPassword)
                    gTBDBDatabase = row.Item("DB_Name").ToString
                    gInstanceOrAliasName = row.Item("DB_Instance").ToString
                    gDBType = row.Item("DB_Type").ToString

                    ' Cleared before loading, so only this database's folders are copied.
                    dsFolders.Clear()
                    funLoadDataSet(sqlServerFolders, dsFolders, lConnectionString, gDBType)

                    For Each rowFolder In dsFolders.Tables(0).Rows
                        rowF = DataSets.dsServerFolders.Tables(0).NewRow
                        rowF.Item("SF_Env") = row.Item("DB_Env").ToString
                        rowF.Item("SF_Database") = row.Item("DB_Name").ToString
                        rowF.Item("SF_Suite") = row.Item("DB_Suite").ToString
                        rowF.Item("SF_DirCode") = rowFolder.Item("SF_DirCode").ToString
                        rowF.Item("SF_DirType") = rowFolder.Item("SF_DirType").ToString
                        rowF.Item("SF_DirPath") = rowFolder.Item("SF_DirPath").ToString
                        DataSets.dsServerFolders.Tables(0).Rows.Add(rowF)
                    Next

                End If
            End If
        Next

        ' Rows already converted keep their labels if this pass runs again, because values such as
        ' CUSTOM match none of the single-letter codes.
        For Each row As DataRow In DataSets.dsServerFolders.Tables(0).Rows

            If row.Item("SF_DirType").ToString.ToUpper = "C" Then
                row.Item("SF_DirType") = "Custom"
            ElseIf row.Item("SF_DirType").ToString.ToUpper = "D" Then
                row.Item("SF_DirType") = "Data"
            ElseIf row.Item("SF_DirType").ToString.ToUpper = "Y" Then
                row.Item("SF_DirType") = "System"
            ElseIf row.Item("SF_DirType").ToString.ToUpper = "N" Then
                row.Item("SF_DirType") = ""
            End If

        Next

    End Sub

#End Region

#Region "CiA and Suite Verification"

    ''' <summary>
    ''' Returns True when any environment marked as selected in dsSelectedEnvironments has a CiA
    ''' row, comparing names without case. SE_Selected must read as True or False, because CType
    ''' throws on other text.
    ''' </summary>
    Public Function funIsCiAnywhere() As Boolean

        Dim lIsCiAnywhere As Boolean = False

        For Each rowEnv As DataRow In DataSets.dsSelectedEnvironments.Tables(0).Rows
            If CType(rowEnv.Item("SE_Selected").ToString, Boolean) = True Then
                For Each row As DataRow In DataSets.dsCiA.Tables(0).Rows
                    If row.Item("ANY_Env").ToString.ToUpper = rowEnv.Item("SE_Env").ToString.ToUpper Then
                        lIsCiAnywhere = True
                    End If
                Next
            End If
        Next

        funIsCiAnywhere = lIsCiAnywhere

    End Function

    ''' <summary>
    ''' Returns True when any selected environment has a suite environment row for the given suite,
    ''' comparing names without case.
    ''' </summary>
    Public Function funCheckSuite(ByVal lSuite As String) As Boolean

        Dim lIsSuite As Boolean = False

        For Each rowEnv As DataRow In DataSets.dsSelectedEnvironments.Tables(0).Rows
            If CType(rowEnv.Item("SE_Selected").ToString, Boolean) = True Then
                For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows
                    If row.Item("SE_Env").ToString.ToUpper = rowEnv.Item("SE_Env").ToString.ToUpper Then
                        If row.Item("SE_Suite").ToString.ToUpper = lSuite.ToUpper Then
                            lIsSuite = True
                        End If
                    End If
                Next
            End If
        Next

        funCheckSuite = lIsSuite

    End Function

#End Region

#Region "Client Email and Server Email Settings"

    ''' <summary>
    ''' Builds one table at bmkEmailClient: a header row, then one row per suite environment, so it
    ''' has count plus one rows. Details read "As defined in Active Directory" for MAPI. For SMTP
    ''' they name the relay server, followed by " as " and the relay user when one is set. Any other
    ''' transport leaves the details empty.
    ''' </summary>
    Public Sub subGetClientEmail(ByVal lDoc As Document)

        Dim vReceive As String = ""

        Dim lRow As Integer
        lRow = DataSets.dsSuiteEnvs.Tables(0).Rows.Count


        Dim lRownumber As Integer = 1

        Dim tblEmail As Table
        tblEmail = Nothing

        Dim vRange As DocumentRange = lDoc.Bookmarks("bmkEmailClient").Range
        lDoc.InsertText(vRange.Start, vbCrLf)
        tblEmail = lDoc.Tables.Create(vRange.Start, lRow + 1, 3)

        With tblEmail

            .BeginUpdate()

            subCreateEmailRow(lDoc, tblEmail, 0, "Suite and Environment", "Transport Method", "Details", colBlue, colBlue)

            For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows
                vReceive = ""
                ' The transport is compared ignoring case but displayed as stored.
                If row.Item("SE_MailTransport").ToString.ToUpper = "MAPI" Then
                    vReceive = "As defined in Active Directory"
                ElseIf row.Item("SE_MailTransport").ToString.ToUpper = "SMTP" Then
                    vReceive = "Relayed through " & row.Item("SE_MailSMTPServer").ToString
                    If Not row.Item("SE_MailRelayUser").ToString = "" Then
                        vReceive = String.Format("{0} as {1}", vReceive, row.Item("SE_MailRelayUser"))
                    End If
                End If
                subCreateEmailRow(lDoc, tblEmail, lRownumber, String.Format("{0} - {1}", row.Item("SE_Suite"), row.Item("SE_Env")), row.Item("SE_MailTransport").ToString, vReceive, colWhite, colWhite)
                lRownumber += 1
            Next

            .EndUpdate()
        End With

    End Sub

    ''' <summary>
    ''' Same layout at bmkEmailServer, built from the DP mail columns. MAPI gets the text saying it
    ''' is not supported for the DP server.
    ''' </summary>
    Public Sub subGetServerEmail(ByVal lDoc As Document)

        Dim vReceive As String = ""

        Dim lRow As Integer
        lRow = DataSets.dsSuiteEnvs.Tables(0).Rows.Count

        Dim lRownumber As Integer = 1

        Dim tblEmail As Table
        Dim vRange As DocumentRange

        tblEmail = Nothing

        vRange = lDoc.Bookmarks("bmkEmailServer").Range
        lDoc.InsertText(vRange.Start, vbCrLf)
        tblEmail = lDoc.Tables.Create(vRange.Start, lRow + 1, 3)

        With tblEmail

            .BeginUpdate()

            subCreateEmailRow(lDoc, tblEmail, 0, "Suite and Environment", "Transport Method", "Details", colBlue, colBlue)

            For Each row As DataRow In DataSets.dsSuiteEnvs.Tables(0).Rows
                vReceive = ""
                If row.Item("SE_DPMailTransport").ToString.ToUpper = "MAPI" Then
                    vReceive = "MAPI is not supported for emails via the DP Server"
                ElseIf row.Item("SE_DPMailTransport").ToString.ToUpper = "SMTP" Then
                    vReceive = "Relayed through " & row.Item("SE_DPMailSMTPServer").ToString
                    If Not row.Item("SE_DPMailRelayUser").ToString = "" Then
                        vReceive = String.Format("{0} as {1}", vReceive, row.Item("SE_DPMailRelayUser"))
                    End If
                End If
                subCreateEmailRow(lDoc, tblEmail, lRownumber, String.Format("{0} - {1}", row.Item("SE_Suite"), row.Item("SE_Env")), row.Item("SE_DPMailTransport").ToString, vReceive, colWhite, colWhite)
                lRownumber += 1
            Next

            .EndUpdate()
        End With

    End Sub

#End Region

#Region "Printer Settings"

    ''' <summary>
    ''' For each distinct TB database, by environment, suite, name and system id, inserts a title at
    ''' prtTitle1 and a table of its printers from dsPrintersTB. Printers are matched on those three
    ''' values, ignoring case. The table has a header row plus one row per printer, or a single
    ''' placeholder row when there are none.
    ''' </summary>
    Public Sub subSetPrinters(ByVal lDoc As Document)

        Dim lCount As Integer = 0

        Dim dsPrinter As DataTable
        dsPrinter = DataSets.dsDatabasesTB.Tables(0)

        Dim tblPrinters As Table
        tblPrinters = Nothing

        For Each rowP As DataRow In dsPrinter.DefaultView.ToTable(True, "DB_Env", "DB_Suite", "DB_Name", "DB_SystemID").Rows
            If rowP.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                lCount = 0

                For Each rowP2 As DataRow In DataSets.dsPrintersTB.Tables(0).Rows
                    If rowP.Item("DB_Env").ToString.ToUpper = rowP2.Item("P_Env").ToString.ToUpper Then
                        If rowP.Item("DB_Suite").ToString.ToUpper = rowP2.Item("P_Suite").ToString.ToUpper Then
                            If rowP.Item("DB_Name").ToString.ToUpper = rowP2.Item("P_Database").ToString.ToUpper Then
                                lCount += 1
                            End If
                        End If
                    End If
                Next

                ' Data rows start at 1, below the header.
                Dim lRowIndex As Integer = 1

                Dim vRange As DocumentRange = lDoc.Bookmarks("prtTitle1").Range
                lDoc.InsertText(vRange.Start, String.Format("{0} - {1} - {2}", rowP.Item("DB_Env"), rowP.Item("DB_Suite"), rowP.Item("DB_Name")))

                ' Zero printers still need two rows: the header and the "No Printers Defined" row.
                If lCount = 0 Then
                    tblPrinters = lDoc.Tables.Create(vRange.Start, 2, 2)
                Else
                    tblPrinters = lDoc.Tables.Create(vRange.Start, lCount + 1, 2)
                End If

                With tblPrinters

                    .BeginUpdate()

                    subCreateArcRow(lDoc, tblPrinters, 0, "Name", "Printer", colBlue, colBlue, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    If lCount = 0 Then
                        subCreateArcRow(lDoc, tblPrinters, 1, "No Printers Defined", "No Printers Defined", colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    Else
                        ' Same filter as the counting loop, so exactly lCount rows are filled
                        ' after the header.
                        For Each rowP2 As DataRow In DataSets.dsPrintersTB.Tables(0).Rows
                            If rowP.Item("DB_Env").ToString.ToUpper = rowP2.Item("P_Env").ToString.ToUpper Then
                                If rowP.Item("DB_Suite").ToString.ToUpper = rowP2.Item("P_Suite").ToString.ToUpper Then
                                    If rowP.Item("DB_Name").ToString.ToUpper = rowP2.Item("P_Database").ToString.ToUpper Then
                                        subCreateArcRow(lDoc, tblPrinters, lRowIndex, rowP2.Item("P_Name").ToString, rowP2.Item("P_Printer").ToString, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                                        lRowIndex += 1
                                    End If
                                End If
                            End If
                        Next
                    End If

                    .EndUpdate()
                End With
            End If
        Next

    End Sub

#End Region

#Region "Absolute, Mapped and Relative Folder Settings"

    ''' <summary>
    ''' Works like subSetPrinters, but lists the dsServerFolders rows of each TB database whose path
    ''' matches the Like pattern \\*, inserted at bmAbsolute. Like treats the backslash as an
    ''' ordinary character, so the pattern means a leading double backslash. With none, a row saying
    ''' no absolute paths were found is shown.
    ''' </summary>
    Public Sub subSetAbsoluteServerFolders(ByVal lDoc As Document)

        Dim lCount As Integer = 0

        Dim dsDBs As DataTable
        dsDBs = DataSets.dsDatabasesTB.Tables(0)

        Dim tblFolders As Table
        tblFolders = Nothing

        For Each rowDB As DataRow In dsDBs.DefaultView.ToTable(True, "DB_Env", "DB_Suite", "DB_Name", "DB_SystemID").Rows

            If rowDB.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                lCount = 0

                For Each rowS As DataRow In DataSets.dsServerFolders.Tables(0).Rows
                    If rowDB.Item("DB_Env").ToString.ToUpper = rowS.Item("SF_Env").ToString.ToUpper Then
                        If rowDB.Item("DB_Suite").ToString.ToUpper = rowS.Item("SF_Suite").ToString.ToUpper Then
                            If rowDB.Item("DB_Name").ToString.ToUpper = rowS.Item("SF_Database").ToString.ToUpper Then
                                ' A path that starts with two backslashes counts; a drive path or
                                ' a relative path does not.
                                If rowS.Item("SF_DirPath").ToString Like "\\*" Then
                                    lCount += 1
                                End If
                            End If
                        End If
                    End If
                Next

                Dim lRowIndex As Integer = 1

                Dim vRange As DocumentRange = lDoc.Bookmarks("bmAbsolute").Range
                lDoc.InsertText(vRange.Start, String.Format("{0} - {1} - {2}", rowDB.Item("DB_Env"), rowDB.Item("DB_Suite"), rowDB.Item("DB_Name")))

                If lCount = 0 Then
                    tblFolders = lDoc.Tables.Create(vRange.Start, 2, 2)
                Else
                    tblFolders = lDoc.Tables.Create(vRange.Start, lCount + 1, 2)
                End If

                With tblFolders

                    .BeginUpdate()

                    ' The header row uses the header colour on both cells.
                    subCreateArcRow(lDoc, tblFolders, 0, "Folder Name", "Path", colBlue, colBlue, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    If lCount = 0 Then
                        subCreateArcRow(lDoc, tblFolders, 1, "****", "No absolute folder paths found", colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    Else
                        For Each rowS As DataRow In DataSets.dsServerFolders.Tables(0).Rows
                            If rowDB.Item("DB_Env").ToString.ToUpper = rowS.Item("SF_Env").ToString.ToUpper Then
                                If rowDB.Item("DB_Suite").ToString.ToUpper = rowS.Item("SF_Suite").ToString.ToUpper Then
                                    If rowDB.Item("DB_Name").ToString.ToUpper = rowS.Item("SF_Database").ToString.ToUpper Then
                                        If rowS.Item("SF_DirPath").ToString Like "\\*" Then
                                            subCreateArcRow(lDoc, tblFolders, lRowIndex, rowS.Item("SF_DirCode").ToString, rowS.Item("SF_DirPath").ToString, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                                            lRowIndex += 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    .EndUpdate()
                End With
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same as the absolute table, but at bmMapped and for paths matching ?:\*: any single
    ''' character, a colon and a backslash at the start, which means drive-letter paths.
    ''' </summary>
    Public Sub subSetMappedServerFolders(ByVal lDoc As Document)

        Dim lCount As Integer = 0

        Dim dsDBs As DataTable
        dsDBs = DataSets.dsDatabasesTB.Tables(0)

        Dim tblFolders As Table
        tblFolders = Nothing

        For Each rowDB As DataRow In dsDBs.DefaultView.ToTable(True, "DB_Env", "DB_Suite", "DB_Name", "DB_SystemID").Rows

            If rowDB.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                lCount = 0

                For Each rowS As DataRow In DataSets.dsServerFolders.Tables(0).Rows
                    If rowDB.Item("DB_Env").ToString.ToUpper = rowS.Item("SF_Env").ToString.ToUpper Then
                        If rowDB.Item("DB_Suite").ToString.ToUpper = rowS.Item("SF_Suite").ToString.ToUpper Then
                            If rowDB.Item("DB_Name").ToString.ToUpper = rowS.Item("SF_Database").ToString.ToUpper Then
                                ' Example: X:\data matches. A path starting with two backslashes
                                ' does not, because its second character is not a colon.
                                If rowS.Item("SF_DirPath").ToString Like "?:\*" Then
                                    lCount += 1
                                End If
                            End If
                        End If
                    End If
                Next

                Dim lRowIndex As Integer = 1

                Dim vRange As DocumentRange = lDoc.Bookmarks("bmMapped").Range
                lDoc.InsertText(vRange.Start, String.Format("{0} - {1} - {2}", rowDB.Item("DB_Env"), rowDB.Item("DB_Suite"), rowDB.Item("DB_Name")))

                If lCount = 0 Then
                    tblFolders = lDoc.Tables.Create(vRange.Start, 2, 2)
                Else
                    tblFolders = lDoc.Tables.Create(vRange.Start, lCount + 1, 2)
                End If

                With tblFolders

                    .BeginUpdate()

                    subCreateArcRow(lDoc, tblFolders, 0, "Folder Name", "Path", colBlue, colBlue, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    If lCount = 0 Then
                        subCreateArcRow(lDoc, tblFolders, 1, "****", "No mapped folder paths found", colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    Else
                        For Each rowS As DataRow In DataSets.dsServerFolders.Tables(0).Rows
                            If rowDB.Item("DB_Env").ToString.ToUpper = rowS.Item("SF_Env").ToString.ToUpper Then
                                If rowDB.Item("DB_Suite").ToString.ToUpper = rowS.Item("SF_Suite").ToString.ToUpper Then
                                    If rowDB.Item("DB_Name").ToString.ToUpper = rowS.Item("SF_Database").ToString.ToUpper Then
                                        If rowS.Item("SF_DirPath").ToString Like "?:\*" Then
                                            subCreateArcRow(lDoc, tblFolders, lRowIndex, rowS.Item("SF_DirCode").ToString, rowS.Item("SF_DirPath").ToString, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                                            lRowIndex += 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    .EndUpdate()
                End With
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same again, at bmRelative, for paths that contain ..\ anywhere, since the * on each side
    ''' allows any text around it.
    ''' </summary>
    Public Sub subSetRelativeServerFolders(ByVal lDoc As Document)

        Dim lCount As Integer = 0

        Dim dsDBs As DataTable
        dsDBs = DataSets.dsDatabasesTB.Tables(0)

        Dim tblFolders As Table
        tblFolders = Nothing

        For Each rowDB As DataRow In dsDBs.DefaultView.ToTable(True, "DB_Env", "DB_Suite", "DB_Name", "DB_SystemID").Rows

            If rowDB.Item("DB_SystemID").ToString.ToUpper = "TB" Then

                lCount = 0

                For Each rowS As DataRow In DataSets.dsServerFolders.Tables(0).Rows
                    If rowDB.Item("DB_Env").ToString.ToUpper = rowS.Item("SF_Env").ToString.ToUpper Then
                        If rowDB.Item("DB_Suite").ToString.ToUpper = rowS.Item("SF_Suite").ToString.ToUpper Then
                            If rowDB.Item("DB_Name").ToString.ToUpper = rowS.Item("SF_Database").ToString.ToUpper Then
                                ' A path can match this pattern and one of the other two, such as
                                ' a drive path containing ..\, and then appears in both tables.
                                If rowS.Item("SF_DirPath").ToString Like "*..\*" Then
                                    lCount += 1
                                End If
                            End If
                        End If
                    End If
                Next

                Dim lRowIndex As Integer = 1

                Dim vRange As DocumentRange = lDoc.Bookmarks("bmRelative").Range
                lDoc.InsertText(vRange.Start, String.Format("{0} - {1} - {2}", rowDB.Item("DB_Env"), rowDB.Item("DB_Suite"), rowDB.Item("DB_Name")))

                If lCount = 0 Then
                    tblFolders = lDoc.Tables.Create(vRange.Start, 2, 2)
                Else
                    tblFolders = lDoc.Tables.Create(vRange.Start, lCount + 1, 2)
                End If

                With tblFolders

                    .BeginUpdate()

                    subCreateArcRow(lDoc, tblFolders, 0, "Folder Name", "Path", colBlue, colBlue, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    If lCount = 0 Then
                        subCreateArcRow(lDoc, tblFolders, 1, "****", "No relative folder paths found", colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                    Else
                        For Each rowS As DataRow In DataSets.dsServerFolders.Tables(0).Rows
                            If rowDB.Item("DB_Env").ToString.ToUpper = rowS.Item("SF_Env").ToString.ToUpper Then
                                If rowDB.Item("DB_Suite").ToString.ToUpper = rowS.Item("SF_Suite").ToString.ToUpper Then
                                    If rowDB.Item("DB_Name").ToString.ToUpper = rowS.Item("SF_Database").ToString.ToUpper Then
                                        If rowS.Item("SF_DirPath").ToString Like "*..\*" Then
                                            subCreateArcRow(lDoc, tblFolders, lRowIndex, rowS.Item("SF_DirCode").ToString, rowS.Item("SF_DirPath").ToString, colWhite, colWhite, TableBorderLineStyle.Single, TableBorderLineStyle.Single)
                                            lRowIndex += 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    .EndUpdate()
                End With
            End If
        Next

    End Sub

#End Region

#Region "NTier and Rendering Information, String Functions"

    ''' <summary>
    ''' When no configuration has SEC_NTier true, deletes the t1NTierDelete range. Otherwise it
    ''' inserts, at t1NTierTable, a title and a five-row table per NTier configuration. The virtual
    ''' directory and the SmartClient URI are derived from SEC_NTierURL. SEC_NTier must convert with
    ''' CBool for every row.
    ''' </summary>
    Public Sub subSetNTier(ByVal lDoc As Document)

        Dim lHasNTier As Boolean = False
        Dim baseDirectory As String = ""
        Dim machineName As String = ""
        Dim webAddress As String = ""
        Dim vRange As DocumentRange = Nothing
        Dim tblNtier As Table = Nothing

        For Each row As DataRow In DataSets.dsConfigs.Tables(0).Rows
            If CBool(row.Item("SEC_NTier").ToString) = True Then lHasNTier = True
        Next

        If lHasNTier = False Then
            vRange = lDoc.Bookmarks("t1NTierDelete").Range
            lDoc.Delete(vRange)
        Else
            For Each row As DataRow In DataSets.dsConfigs.Tables(0).Rows

                If CBool(row.Item("SEC_NTier").ToString) = True Then

                    vRange = lDoc.Bookmarks("t1NTierTable").Range
                    lDoc.InsertText(vRange.Start, String.Format("{0} - {1} - {2}", row.Item("SEC_Env"), row.Item("SEC_Suite"), row.Item("SEC_ConfigName")))
                    tblNtier = lDoc.Tables.Create(vRange.Start, 5, 2)

                    baseDirectory = Between(row.Item("SEC_NTierURL").ToString, "//", "/")
                    machineName = Between(baseDirectory, "/", "/")

                    webAddress = BeforeLast(row.Item("SEC_NTierURL").ToString, "/")
                    webAddress = BeforeLast(webAddress, "/")

                    ' Spaces in the configuration name become %20 so the name can sit in the query
                    ' string, and " ntier" is appended in encoded form. Example: configuration A B
                    ' gives d=A%20B%20ntier.
                    webAddress = String.Format("{0}/smartclient/t1.tb.start.app.exe?d={1}%20ntier", webAddress, row.Item("SEC_ConfigName").ToString.Replace(" ", "%20"))
                    With tblNtier
                        .BeginUpdate()

                        subCreateRow(lDoc, tblNtier, 0, "Virtual Directory", machineName, colBlue, colWhite)
                        subCreateRow(lDoc, tblNtier, 1, "Application URI", row.Item("SEC_NTierURL").ToString, colBlue, colWhite)
                        ' Server names come from the NTIER role rows for this suite and
                        ' environment.
                        subCreateRow(lDoc, tblNtier, 2, "NTier Servers", funReturnNtierServer(row.Item("SEC_Suite").ToString, row.Item("SEC_Env").ToString), colBlue, colWhite)
                        subCreateRow(lDoc, tblNtier, 3, "Anonymous User", funGetNtierAccountFromSuites(row.Item("SEC_Suite").ToString, row.Item("SEC_Env").ToString), colBlue, colWhite)
                        subCreateRow(lDoc, tblNtier, 4, "SmartClient URI", webAddress, colBlue, colWhite)

                        .EndUpdate()
                    End With
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the names of servers holding an NTIER role for the given suite and environment,
    ''' joined by funGetListString. When there are none, it returns "No NTier Server Roles defined".
    ''' Role rows are matched on suite and environment, ignoring case, then joined to dsServers on
    ''' id. A server with several such role rows is listed once per row.
    ''' </summary>
    Public Function funReturnNtierServer(ByVal lSuite As String, ByVal lEnv As String) As String

        Dim strRet As String = ""

        Dim dsNTierServers As DataSet
        dsNTierServers = New DataSet

        Dim dtNTierServers As DataTable
        dtNTierServers = New DataTable("UniqueValues")
        dtNTierServers.Columns.Add("Value", GetType(System.String))
        dsNTierServers.Tables.Add(dtNTierServers)

        For Each row As DataRow In DataSets.dsRoles.Tables(0).Rows
            If row.Item("SR_Suite").ToString.ToUpper = lSuite.ToUpper Then
                If row.Item("SR_Env").ToString.ToUpper = lEnv.ToUpper Then

                    For Each rowS As DataRow In DataSets.dsServers.Tables(0).Rows
                        ' Both ids must convert to integers for CInt.
                        If CInt(rowS.Item("S_ID").ToString) = CInt(row.Item("SR_S_ID").ToString) Then

                            If row.Item("SR_Role").ToString.ToUpper = "NTIER" Then
                                Dim r As DataRow = dsNTierServers.Tables(0).NewRow
                                r("Value") = rowS.Item("S_Name").ToString
                                dsNTierServers.Tables(0).Rows.Add(r)
                            End If

                        End If
                    Next

                End If
            End If
        Next

        strRet = funGetListString(dsNTierServers)

        ' The sentinel from funGetListString marks an empty list.
        If strRet = "++EMPTY++STRING++" Then
            Return "No NTier Server Roles defined"
        Else
            Return strRet
        End If

    End Function

    ''' <summary>
    ''' Handles each ECM database whose system id is TB (exact case) and which has non-empty
    ''' credentials. It asks sqlECMTableExist for a table count, loads the rendering URL only when
    ''' that count is above zero, and always loads the rendering location. The last row of each
    ''' result is written into every dsECMConfigs row with the same environment and configuration
    ''' name. It must run after subGetDatabaseSettings creates those rows and before
    ''' subSetECMSettings shows them.
    ''' </summary>
    Public Sub subGetRenderingInfo()

        Dim vTableCount As Integer
        Dim vConnectionString As String = ""
        Dim vLogin As String = ""
        Dim vPswd As String = ""
        Dim vEnv As String = ""

        For Each row As DataRow In DataSets.dsDatabasesTB.Tables(0).Rows
            If row.Item("DB_Suite").ToString.ToUpper = "ECM" Then
                vLogin = row.Item("DB_Login").ToString
                vPswd = row.Item("DB_Password").ToString
                vEnv = row.Item("DB_Env").ToString
                If row.Item("DB_SystemID").ToString = "TB" Then
                    If Not vLogin = "" And Not vPswd = "" Then
                        vConnectionString = setConnectionString(row.Item("DB_Instance").ToString, vLogin, vPswd)
                        ' Staging sets are cleared first because Fill appends. Otherwise values
                        ' from the previous database would be picked up.
                        dsTableExists.Clear()
                        dsRender1.Clear()
                        dsRender2.Clear()
                        funLoadDataSet(sqlECMTableExist, dsTableExists, vConnectionString, gDBType)
                        ' vTableCount keeps the last row's count and is not reset between
                        ' databases, so an empty result reuses the previous database's count.
                        For Each row3 As DataRow In dsTableExists.Tables(0).Rows
                            vTableCount = CInt(row3.Item("tableCount").ToString)
                        Next

                        If vTableCount > 0 Then
                            funLoadDataSet(sqlRenderingURL, dsRender1, vConnectionString, gDBType)
                        End If

                        funLoadDataSet(sqlRenderingLocation, dsRender2, vConnectionString, gDBType)

                        For Each row2 As DataRow In DataSets.dsECMConfigs.Tables(0).Rows
                            If row2.Item("ECM_Env").ToString.ToUpper = vEnv.ToUpper Then
                                ' Configuration names are compared ignoring case, and so is the
                                ' environment above.
                                If row2.Item("ECM_ConfigName").ToString.ToUpper = row.Item("DB_ConfigName").ToString.ToUpper Then

                                    If vTableCount > 0 Then
                                        For Each row3 As DataRow In dsRender1.Tables(0).Rows
                                            ' The loop leaves the last result row's URL in the
                                            ' column.
                                            row2.Item("ECM_RenderingURL") = row3.Item("ECM_RenderURL").ToString
                                        Next
                                    End If

                                    ' The same applies to the location: the last result row wins.
                                    For Each row3 As DataRow In dsRender2.Tables(0).Rows
                                        row2.Item("ECM_TempRenderingLocation") = row3.Item("ECM_RenderLocation").ToString
                                    Next


                                End If

                            End If
                        Next
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the text between the first occurrence of a and the last occurrence of b. It returns
    ''' empty text when either is missing or nothing lies between them. Example: "x[ab]y" with [ and
    ''' ] gives ab, and "[]" gives empty text.
    ''' </summary>
    Public Function Between(ByVal value As String, ByVal a As String, ByVal b As String) As String

        ' Return substring between two strings.
        Dim posA As Integer = value.IndexOf(a)
        Dim posB As Integer = value.LastIndexOf(b)
        If posA = -1 Then
            Return ""
        End If
        If posB = -1 Then
            Return ""
        End If
        Dim adjustedPosA As Integer = posA + a.Length
        ' Also covers the case where the last b ends before or at the end of the first a.
        If adjustedPosA >= posB Then
            Return ""
        End If
        Return value.Substring(adjustedPosA, posB - adjustedPosA)

    End Function


    ''' <summary>
    ''' Returns the text before the last occurrence of a, or empty text when a is absent. Example:
    ''' "a/b/c" with / gives a/b.
    ''' </summary>
    Public Function BeforeLast(value As String, a As String) As String

        ' Return substring before last occurrence of string.
        Dim posA As Integer = value.LastIndexOf(a)
        If posA = -1 Then
            Return ""
        End If
        Return value.Substring(0, posA)

    End Function

    ''' <summary>
    ''' Returns the text before the first occurrence of a. Unlike BeforeLast, it returns the whole
    ''' value when a is absent. Example: SRV.CORP with a dot gives SRV, and SRV alone also gives
    ''' SRV.
    ''' </summary>
    Public Function BeforeFirst(value As String, a As String) As String

        ' Return substring before first occurrence of string.
        Dim pos As Integer = value.IndexOf(a)
        If pos = -1 Then
            Return value
        End If
        Return value.Substring(0, pos)

    End Function

#End Region


End Module
