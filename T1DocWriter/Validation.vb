''' <summary>
''' Runs a fixed series of configuration checks over the loaded DataSets and records each problem
''' found as a new row in the first table of dsValidate, with a category in V_Code and a readable
''' message in V_Description. subValidateAll is the only public entry point and calls every check in
''' turn. Each check reads the first table of one or two datasets and only adds rows; nothing here
''' clears dsValidate first, so findings from earlier calls stay in the table. Checks that relate
''' two tables use nested loops, matching servers by upper-cased name or by integer ID. Numeric and
''' boolean columns are read through CInt and CBool on their string form, so the source tables must
''' already hold convertible values.
''' </summary>
Module Validation
    ''' <summary>
    ''' The call order sets the order in which findings appear in dsValidate, grouped by check
    ''' rather than by server or environment.
    ''' </summary>
    Public Sub subValidateAll()
        subValidateServerEmailSMTP()
        subValidateDBCompatibility()
        subValidateDBMemory()
        subValidateIISSettings()
        subReadCommittedSnapshot()
        subIsRecoveryModelFull()
        subValidateEnableDirectUpgrade()
        subValidatePackageFinaliseSchemaUpdate()
        subValidateSchemaVersionCheckMode()
        subValidateDBUtilitiesAutoLogon()
        subValidateSmartClientURI()
        subValidateServerRoles()
        subValidateServerCPU()
        subValidateServerRAM()
    End Sub

    Private Sub subValidateServerEmailSMTP()
        Dim DR As DataRow
        Dim NDR As DataRow

        ' One finding is added per suite environment row whose transport is anything other than
        ' SMTP; the comparison ignores case, so "smtp" passes.
        For Each DR In dsSuiteEnvs.Tables(0).Rows
            If (DR("SE_DPMailTransport").ToString.ToUpper <> "SMTP") Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Email"
                NDR("V_Description") = String.Format("Server Email Transport is not set as SMTP in {0} {1}. SMTP is required for Server Email Transport.", DR("SE_Suite"), DR("SE_Env"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If
        Next
    End Sub


    Private Sub subValidateDBCompatibility()
        Dim DR As DataRow
        Dim DR2 As DataRow
        Dim NDR As DataRow

        For Each DR In dsDBInstance.Tables(0).Rows
            For Each DR2 In dsDBDatabase.Tables(0).Rows
                ' Every database row is compared with every instance row on the same server name,
                ' so two instance rows sharing a server name can report the same database twice.
                If (DR("ServerName").ToString.ToUpper = DR2("ServerName").ToString.ToUpper) Then
                    ' A database is flagged only when its level is below the instance's; for
                    ' example, instance 150 and database 130 yields "raise to 150", while equal or
                    ' higher database levels add nothing.
                    If CInt(DR("Compatibility").ToString) > CInt(DR2("compat").ToString) Then
                        NDR = dsValidate.Tables(0).NewRow
                        NDR("V_Code") = "Database"
                        NDR("V_Description") = String.Format("The {0} compatibility level is at {1}. It should be raised to {2}.", DR2("database"), CInt(DR2("compat").ToString), CInt(DR("Compatibility").ToString))
                        dsValidate.Tables(0).Rows.Add(NDR)
                    End If
                End If
            Next
        Next
    End Sub

    Private Sub subValidateDBMemory()
        Dim DR As DataRow
        Dim DR2 As DataRow
        Dim NDR As DataRow
        Dim NDR2 As DataRow

        For Each DR In dsDBInstance.Tables(0).Rows
            For Each DR2 In dsServers.Tables(0).Rows
                ' Instances are tied to servers by case-insensitive name; S_RAM holds gigabytes
                ' and MemoryInMB holds megabytes.
                If (DR("ServerName").ToString.ToUpper = DR2("S_Name").ToString.ToUpper) Then
                    ' A RAM value of 0 means the server memory is unknown, so the instance is
                    ' reported as unchecked and the ElseIf comparison is skipped.
                    If CInt(DR2("S_RAM").ToString) = 0 Then
                        NDR = dsValidate.Tables(0).NewRow
                        NDR("V_Code") = "Database"
                        NDR("V_Description") = String.Format("The Max Memory for Instance {0} was not able to be checked. SQL Server Max Memory should be at least 2GB less than physical memory on the server.", DR("InstanceOrAlias").ToString)
                        dsValidate.Tables(0).Rows.Add(NDR)
                    ElseIf CInt(DR("MemoryInMB").ToString) > (CInt(DR2("S_RAM").ToString) * 1024) Then
                        NDR2 = dsValidate.Tables(0).NewRow
                        NDR2("V_Code") = "Database"
                        NDR2("V_Description") = String.Format("The {0} Max Memory is greater than the avilable memory on the server. SQL Server Max Memory should be at least 2GB less than physical memory on the server.", DR("InstanceOrAlias").ToString)
                        dsValidate.Tables(0).Rows.Add(NDR2)
                    End If
                End If
            Next
        Next
    End Sub

    Private Sub subValidateIISSettings()
        Dim DR As DataRow
        Dim NDR As DataRow
        Dim AllExpected As Boolean

        For Each DR In dsIISSettings.Tables(0).Rows
            ' Reset for each row so each environment is judged on its own; any number of
            ' mismatches produces a single finding for that environment.
            AllExpected = True
            ' The expected pool settings are queue length 10000, no regular recycle interval (0),
            ' start mode AlwaysRunning, idle action Suspend, and preload enabled.
            If (CInt(DR("I_PoolQueueLength").ToString) <> 10000) Then
                AllExpected = False
            End If
            If (CInt(DR("I_PoolRecyclingRegularTimeInterval").ToString) <> 0) Then
                AllExpected = False
            End If
            ' The start mode and idle action comparisons are case-sensitive, unlike most text
            ' checks in this module.
            If (DR("I_PoolStartMode").ToString <> "AlwaysRunning") Then
                AllExpected = False
            End If
            If (DR("I_PoolIdleTimeoutAction").ToString <> "Suspend") Then
                AllExpected = False
            End If
            If (CBool(DR("I_PreloadEnabled").ToString) <> True) Then
                AllExpected = False
            End If
            If (AllExpected <> True) Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "IIS"
                NDR("V_Description") = String.Format("The CiAnywhere IIS Settings for the {0} environment have not been updated in the CiAnywhereWeb_roledefaults.xml file.", DR("I_Env"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If

        Next
    End Sub


    Private Sub subReadCommittedSnapshot()
        Dim DR As DataRow
        Dim NDR As DataRow

        For Each DR In dsDBDatabase.Tables(0).Rows
            ' Every database row is checked regardless of environment; only a value that converts
            ' to False is reported.
            If (CBool(DR("snapshot").ToString) = False) Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Database"
                NDR("V_Description") = String.Format("The database {0} has read committed snapshot turned off. This could impact performance significantly.", DR("database"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If
        Next
    End Sub

    Private Sub subIsRecoveryModelFull()
        Dim DR As DataRow
        Dim NDR As DataRow

        For Each DR In dsDBDatabase.Tables(0).Rows
            ' Only rows whose environment is PROD, in any case, are considered; other environments
            ' are never checked for recovery model.
            If (DR("Env").ToString.ToUpper = "PROD") Then
                If (DR("recovery").ToString.ToUpper <> "FULL") Then
                    NDR = dsValidate.Tables(0).NewRow
                    NDR("V_Code") = "Database"
                    NDR("V_Description") = String.Format("The database {0} is not set to FULL Recovery Model. (Only Prod databases are checked for this setting)", DR("database"))
                    dsValidate.Tables(0).Rows.Add(NDR)
                End If
            End If
        Next
    End Sub

    Private Sub subValidateEnableDirectUpgrade()
        Dim DR As DataRow
        Dim NDR As DataRow

        For Each DR In dsSuiteEnvs.Tables(0).Rows
            ' A finding is added only when the flag converts to False; True adds nothing.
            If (CBool(DR("SE_EnableDirectUpgrade").ToString) = False) Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Configuration"
                NDR("V_Description") = String.Format("Enable Direct Upgrade is set to false in  {0} {1}. You will not be able to upgrade using Direct Upgrade if required.", DR("SE_Suite"), DR("SE_Env"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If
        Next
    End Sub

    Private Sub subValidatePackageFinaliseSchemaUpdate()
        Dim DR As DataRow
        Dim NDR As DataRow

        For Each DR In dsSuiteEnvs.Tables(0).Rows
            ' The same rule as the direct upgrade check, applied to the package finalise flag on
            ' each suite environment.
            If (CBool(DR("SE_EnablePackageFinalise").ToString) = False) Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Configuration"
                NDR("V_Description") = String.Format("Enable Package Finalise Schema Update is set to false in  {0} {1}. With this is set to False you will need to use Direct Upgrade to update the database schema.", DR("SE_Suite"), DR("SE_Env"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If
        Next
    End Sub

    Private Sub subValidateSchemaVersionCheckMode()

        Dim DR As DataRow
        Dim NDR As DataRow

        For Each DR In dsConfigs.Tables(0).Rows

            ' Any mode other than FULL, in any case, is reported, and the current value is
            ' included in the message.
            If (DR("SEC_SchemaVersionCheckMode").ToString.ToUpper <> "FULL") Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Configuration"
                NDR("V_Description") = String.Format("Schema Version check Mode is set to {0} in the {1} configuration of {2} {3}. This should be set to Full.", DR("SEC_SchemaVersionCheckMode"), DR("SEC_ConfigName"), DR("SEC_Suite"), DR("SEC_Env"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If

        Next
    End Sub

    Private Sub subValidateDBUtilitiesAutoLogon()
        Dim DR As DataRow
        Dim NDR As DataRow

        For Each DR In dsConfigs.Tables(0).Rows
            ' This check is restricted to PROD configurations, and it flags the setting when it is
            ' True, the opposite polarity of the other boolean checks.
            If (DR("SEC_Env").ToString.ToUpper = "PROD") Then
                If (CBool(DR("SEC_AllowDBUtilitiesAutoLogon").ToString) = True) Then
                    NDR = dsValidate.Tables(0).NewRow
                    NDR("V_Code") = "Configuration"
                    NDR("V_Description") = String.Format("Allow DB Utilities Auto Logon is set to True in the {0} configuration of {1} {2}. This allows users to be given iSQL access (Only Prod is checked for this setting)", DR("SEC_ConfigName"), DR("SEC_Suite"), DR("SEC_Env"))
                    dsValidate.Tables(0).Rows.Add(NDR)
                End If
            End If
        Next
    End Sub

    Private Sub subValidateSmartClientURI()
        Dim DR As DataRow
        Dim NDR As DataRow

        For Each DR In dsSuiteEnvs.Tables(0).Rows
            ' Only an empty value is reported; a database null also becomes an empty string
            ' through ToString, while whitespace-only text is not flagged.
            If (DR("SE_SmartClientURI").ToString = "") Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Configuration"
                NDR("V_Description") = String.Format("Smart Client URI is not set in  {0} {1}.", DR("SE_Suite"), DR("SE_Env"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If
        Next
    End Sub

    Private Sub subValidateServerRoles()
        Dim DR As DataRow
        Dim DR2 As DataRow
        Dim NDR As DataRow
        Dim Counter As Integer

        For Each DR In dsServers.Tables(0).Rows
            ' Role rows are counted per server by matching IDs; four or more roles trigger the
            ' finding, and exactly three do not.
            Counter = 0
            For Each DR2 In dsRoles.Tables(0).Rows
                If (CInt(DR("S_ID").ToString) = CInt(DR2("SR_S_ID").ToString)) Then
                    Counter = Counter + 1
                End If
            Next
            If (Counter > 3) Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Server Roles"
                NDR("V_Description") = String.Format("The Server {0} has more than 3 Roles configured on it. This could impact performance.", DR("S_Name"))
                dsValidate.Tables(0).Rows.Add(NDR)
            End If
        Next
    End Sub

    Private Sub subValidateServerCPU()
        Dim DR As DataRow
        Dim DR2 As DataRow
        Dim NDR As DataRow
        Dim MinCores As Integer
        Dim ServerID As String
        Dim RoleServerID As String
        Dim ServerCPUs As String


        For Each DR In dsServers.Tables(0).Rows
            ' The requirement starts at 1 core and is raised to the highest figure among the
            ' server's roles, never summed; for example, a non-ECM DP plus NTier gives 4, and
            ' adding an ECM DP raises it to 6.
            MinCores = 1
            For Each DR2 In dsRoles.Tables(0).Rows
                ServerID = DR("S_ID").ToString()
                RoleServerID = DR2("SR_S_ID").ToString()

                ' Blank IDs are replaced with 0 before CInt so the conversion does not fail; as a
                ' result, a blank server ID matches any blank role ID.
                If (ServerID.Trim() = "") Then ServerID = "0"
                If (RoleServerID.Trim() = "") Then RoleServerID = "0"

                If (CInt(ServerID) = CInt(RoleServerID)) Then

                    ' Role names are matched case-sensitively, while the ECM suite test ignores
                    ' case; any other role name falls to the CiA figures.
                    Select Case DR2("SR_Role").ToString
                        Case "DP", "Ci2DP"
                            If DR2("SR_Suite").ToString.ToUpper = "ECM" Then
                                If (MinCores < gDPCPU_ECM) Then
                                    MinCores = gDPCPU_ECM
                                End If
                            Else
                                If (MinCores < gDPCPU) Then
                                    MinCores = gDPCPU
                                End If
                            End If
                        Case "NTier"
                            If (MinCores < gNTierCPU) Then
                                MinCores = gNTierCPU
                            End If
                        Case Else
                            If (MinCores < gCiACPU) Then
                                MinCores = gCiACPU
                            End If
                    End Select

                End If

            Next

            ServerCPUs = DR("S_CPUCount").ToString()
            ' A blank CPU count becomes 0, and 0 is treated as unknown, so such servers are never
            ' reported; this also keeps the message's own CInt from seeing a blank value.
            If ServerCPUs.Trim() = "" Then ServerCPUs = "0"

            If (CInt(ServerCPUs) < MinCores And CInt(ServerCPUs) > 0) Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Server Resources"
                NDR("V_Description") = String.Format("The Server {0} has only {1} CPU Cores. The minimum requirement for the Roles on this server is {2} CPU Cores.", DR("S_Name"), CInt(DR("S_CPUCount").ToString), MinCores)
                dsValidate.Tables(0).Rows.Add(NDR)
            End If
        Next
    End Sub

    Private Sub subValidateServerRAM()
        Dim DR As DataRow
        Dim DR2 As DataRow
        Dim NDR As DataRow
        Dim MinRAM As Integer

        For Each DR In dsServers.Tables(0).Rows
            ' The baseline is 4 GB, raised to the largest role requirement on the server; for
            ' example, an ECM DP (12) plus NTier (16) gives 16.
            MinRAM = 4

            For Each DR2 In dsRoles.Tables(0).Rows
                If (CInt(DR("S_ID").ToString) = CInt(DR2("SR_S_ID").ToString)) Then
                    Select Case DR2("SR_Role").ToString
                        Case "DP", "Ci2DP"
                            If DR2("SR_Suite").ToString.ToUpper = "ECM" Then
                                If (MinRAM < gDPRAM_ECM) Then
                                    MinRAM = gDPRAM_ECM
                                End If
                            Else
                                If (MinRAM < gDPRAM) Then
                                    MinRAM = gDPRAM
                                End If
                            End If
                        Case "NTier"
                            If (MinRAM < gNTierRAM) Then
                                MinRAM = gNTierRAM
                            End If
                        Case Else
                            If (MinRAM < gCiARAM) Then
                                MinRAM = gCiARAM
                            End If
                    End Select

                End If
            Next
            ' A RAM value of 0 is treated as unknown and skipped; for example, 8 GB on a server
            ' with an NTier role (16) is reported.
            If (CInt(DR("S_RAM").ToString) < MinRAM And CInt(DR("S_RAM").ToString) > 0) Then
                NDR = dsValidate.Tables(0).NewRow
                NDR("V_Code") = "Server Resources"
                NDR("V_Description") = String.Format("The Server {0} has only {1}GB RAM. The minimum requirement for the Roles on this server is {2}GB RAM.", DR("S_Name"), CInt(DR("S_RAM").ToString), MinRAM)
                dsValidate.Tables(0).Rows.Add(NDR)
            End If

        Next
    End Sub


End Module
