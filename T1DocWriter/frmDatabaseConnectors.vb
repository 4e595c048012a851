''' <summary>
''' Shows the database connectors of the selected configuration in a grid and loads TB and archive
''' connection details into shared globals. The load handler scans rows matched by suite,
''' environment and config name to decide whether the archiving button shows. It then calls
''' subConfigProperties, which binds the grid, sets TB details before A1 details because the A1 step
''' compares against TB, and builds gDatabaseExceptions. The unique checkbox switches the grid
''' between all rows of the config and only the systems listed in gDatabaseExceptions. The remaining
''' buttons open other dialogs modally.
''' </summary>
Public Class frmDatabaseConnectors
    ''' <summary>
    ''' Starts False on each new form and is set and read only in the load handler.
    ''' </summary>
    Dim lArchiveFound As Boolean = False 'in this form we do not know if there is a archive connector or not

    Private Sub subConfigProperties()

        ' The load handler overwrites this title once this method returns.
        Me.Text = String.Format("Database Connectors - {0} {1}", gSelectedSuiteName, gSelectedEnvName)
        gcConnectors.DataSource = dsDatabases.Tables(0)
        gvConnectors.ActiveFilterString = "[DB_CONF_ID] = " & gSelectedConfig

        For Each xRow As DataRow In dsDatabases.Tables(0).Rows
            ' CInt runs before the config check, so every row's DB_CONF_ID must be numeric text,
            ' not only the selected config's rows.
            If CInt(xRow("DB_CONF_ID").ToString) = gSelectedConfig Then
                If xRow("DB_SystemID").ToString = "TB" Then
                    gTBInstance = xRow("DB_Instance").ToString
                    gTBDBLogin = xRow("DB_Login").ToString
                    gTBDBPassword = xRow("DB_Password").ToString
                    gTBDBDatabase = xRow("DB_Name").ToString
                    ' Resets the exception list to TB alone, and the third loop appends to it; if
                    ' no TB row matches, the list and TB globals keep their earlier values.
                    gDatabaseExceptions = "'TB'"
                    gInstanceOrAliasName = gTBInstance
                    Call subSetDBDetails()
                    ' Only the first TB row of the config is used.
                    Exit For
                End If
            End If
        Next

        For Each xRow As DataRow In dsDatabases.Tables(0).Rows
            If CInt(xRow("DB_CONF_ID").ToString) = gSelectedConfig Then
                ' The comparison below uses the TB globals set by the first loop, or by the load
                ' handler if no TB row matched.
                If xRow("DB_SystemID").ToString = "A1" Then
                    ' An A1 row on the same database, instance and login as TB is skipped, as in the
                    ' load handler, so archive details are set whenever the archive button shows.
                    If xRow("DB_Name").ToString <> gTBDBDatabase Or xRow("DB_Instance").ToString <> gTBInstance Or xRow("DB_Login").ToString <> gTBDBLogin Then
                        gA1Instance = xRow("DB_Instance").ToString
                        gA1DBLogin = xRow("DB_Login").ToString
                        gA1DBPassword = xRow("DB_Password").ToString
                        gA1DBDatabase = xRow("DB_Name").ToString
                        gInstanceOrAliasName = gA1Instance
                        Call subSetArcDetails()
                        Exit For
                    End If
                End If
            End If
        Next

        For Each xRow As DataRow In dsDatabases.Tables(0).Rows
            If CInt(xRow("DB_CONF_ID").ToString) = gSelectedConfig Then
                ' Unlike the A1 check above, instance and login are compared case-insensitively,
                ' and the database name is ignored. The TB row never passes, so it is not added
                ' twice. Example: TB on SQL1/sa and A1 on SQL2/sa give 'TB','A1'.
                If xRow("DB_Instance").ToString.ToLower <> gTBInstance.ToLower Or xRow("DB_Login").ToString.ToLower <> gTBDBLogin.ToLower Then
                    ' Each ID is quoted so the list fits the IN clause built in subApplyFilter.
                    gDatabaseExceptions = String.Format("{0},'{1}'", gDatabaseExceptions, xRow("DB_SystemID"))
                End If
            End If
        Next

    End Sub

    Private Sub butInstances_Click(sender As Object, e As EventArgs) Handles butInstances.Click

        Dim fm As New InstanceProperties
        fm.ShowDialog()

    End Sub

    Private Sub butDataConnectors_Click(sender As Object, e As EventArgs) Handles butDataConnectors.Click

        Dim fm As New DatabaseProperties
        fm.ShowDialog()

    End Sub

    Private Sub frmDatabaseConnectors_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'On form load, find out if the config only uses one database instance or not based on if an archive connector exists. 
        'Please note yhat the TB connector is being ignored and only the A1 connector is checked.
        Dim lArchiveInstance As String = ""
        For Each xRow As DataRow In dsDatabases.Tables(0).Rows
            If xRow("DB_Suite").ToString.ToUpper = gSelectedSuiteName.ToUpper Then
                If xRow("DB_Env").ToString.ToUpper = gSelectedEnvName.ToUpper Then
                    ' The loop does not exit, so when several A1 or TB rows match, the last one
                    ' sets the values.
                    If xRow("DB_ConfigName").ToString.ToUpper = gSelectedConfigName.ToUpper Then
                        If xRow("DB_SystemID").ToString.ToUpper = "A1" Then
                            gA1DBDatabase = xRow("DB_Name").ToString
                            gA1DBLogin = xRow("DB_Login").ToString
                            lArchiveInstance = xRow("DB_Instance").ToString
                            lArchiveFound = True
                        End If
                        If xRow("DB_SystemID").ToString.ToUpper = "TB" Then
                            gTBDBDatabase = xRow("DB_Name").ToString
                            gTBDBLogin = xRow("DB_Login").ToString
                            gTBInstance = xRow("DB_Instance").ToString
                        End If
                    End If
                End If
            End If
        Next
        ' Instance, database and login must all match exactly, case included, to hide the archive
        ' button.
        If lArchiveFound = True Then 'if TB and A1 are same DB and same Login on same instance ignore archive connector
            If lArchiveInstance = gTBInstance Then
                If gA1DBDatabase = gTBDBDatabase Then
                    If gA1DBLogin = gTBDBLogin Then
                        lArchiveFound = False
                    End If
                End If
            End If
        End If

        If lArchiveFound = True Then butArchiving.Visible = True
        ' Runs after the scan above and reassigns the TB globals from rows chosen by DB_CONF_ID
        ' instead.
        Call subConfigProperties()

        ' RowCount reflects the config filter set in subConfigProperties. With one connector the
        ' unique filter has nothing to narrow, so the checkbox is disabled.
        If gvConnectors.RowCount = 1 Then
            checkUnique.Enabled = False
        Else
            checkUnique.Enabled = True
        End If

        Me.Text = "Database Connectors - " & gSelectedConfigName

    End Sub

    Private Sub subRemoveFilter()

        ' Uses the same config-only filter that subConfigProperties sets on load.
        Dim xFilter As String = "[DB_CONF_ID] = " & gSelectedConfig
        gvConnectors.ActiveFilterString = xFilter

    End Sub

    Private Sub subApplyFilter()

        ' Example: config 5 with exceptions 'TB','A1' gives [DB_CONF_ID] = 5 AND [DB_SystemID] IN
        ' ('TB','A1'), which shows TB plus connectors on another instance or login.
        Dim xFilter As String = String.Format("[DB_CONF_ID] = {0} AND [DB_SystemID] IN ({1})", gSelectedConfig, gDatabaseExceptions)
        gvConnectors.ActiveFilterString = xFilter

    End Sub

    Private Sub checkUnique_CheckedChanged(sender As Object, e As EventArgs) Handles checkUnique.CheckedChanged

        If checkUnique.Checked = True Then
            Call subApplyFilter()
        Else
            Call subRemoveFilter()
        End If

    End Sub

    Private Sub butArchiving_Click(sender As Object, e As EventArgs) Handles butArchiving.Click
        Dim fm As New ArcDatabaseProperties
        fm.ShowDialog()
    End Sub

    Private Sub butPrinters_Click(sender As Object, e As EventArgs) Handles butPrinters.Click

        Dim fm As New Printers
        fm.ShowDialog()

    End Sub

    Private Sub butDPQueues_Click(sender As Object, e As EventArgs) Handles butDPQueues.Click

        Dim fm As New frmDPServers
        fm.ShowDialog()

    End Sub

    Private Sub butServerFolders_Click(sender As Object, e As EventArgs) Handles butServerFolders.Click

        Dim fm As New frmServerFolders
        fm.ShowDialog()

    End Sub

End Class
