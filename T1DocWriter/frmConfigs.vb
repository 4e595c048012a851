''' <summary>
''' Shows the configurations for the currently selected suite and environment, and opens a modal
''' dialog for the chosen configuration's data connectors or properties. On load it sets the shared
''' CPR flag from the suite and environment table, sets the form title and filters the grid. Each
''' button copies the focused row's key into globals before it opens its dialog.
''' </summary>
Public Class frmConfigs

    Private Sub subConfigProperties()

        ' The flag is reset first so that an earlier selection does not carry over. It becomes
        ' True only if a row matching both names, ignoring case, has a product set URI that is not
        ' blank.
        gIsCPR = False

        For Each dRow As DataRow In dsSuiteEnvs.Tables(0).Rows
            If dRow("SE_Env").ToString.ToUpper = gSelectedEnvName.ToUpper Then
                If dRow("SE_Suite").ToString.ToUpper = gSelectedSuiteName.ToUpper Then
                    If dRow("SE_CPRProductSetURI").ToString.Trim <> "" Then
                        'is cpr
                        gIsCPR = True
                    End If
                End If
            End If
        Next

        Me.Text = String.Format("Configurations - {0} {1}", gSelectedSuiteName, gSelectedEnvName)

        gcConfigs.DataSource = dsConfigs.Tables(0)
        ' Only configurations whose SEC_SE_ID equals the selected environment id stay visible.
        gvConfigs.ActiveFilterString = "[SEC_SE_ID] = " & gSelectedEnv
    End Sub

#Region " Manipulations "
    Private Sub butDataConnectors_Click(sender As Object, e As EventArgs) Handles butDataConnectors.Click
        ' The check requires at least one selected row, but the key below is read from the focused
        ' row.
        If gvConfigs.SelectedRowsCount = 0 Then Exit Sub

        'get the primary key

        gSelectedConfig = CInt(gvConfigs.GetRowCellValue(gvConfigs.FocusedRowHandle, "SEC_ID"))
        gSelectedConfigName = CStr(gvConfigs.GetRowCellValue(gvConfigs.FocusedRowHandle, "SEC_ConfigName"))

        Dim frmConnectors As New frmDatabaseConnectors
        frmConnectors.ShowDialog()

    End Sub 'butDataConnectors_Click
    Private Sub butProperties_Click(sender As Object, e As EventArgs) Handles butProperties.Click
        If gvConfigs.SelectedRowsCount = 0 Then Exit Sub

        'get the primary key

        gSelectedConfig = CInt(gvConfigs.GetRowCellValue(gvConfigs.FocusedRowHandle, "SEC_ID"))

        Dim frmProperties As New ConfigProperties
        frmProperties.ShowDialog()

    End Sub 'butProperties_Click
#End Region

#Region " Form Events "
    Private Sub frmConfigs_Load(sender As Object, e As EventArgs) Handles Me.Load
        subConfigProperties()

    End Sub
#End Region

End Class
