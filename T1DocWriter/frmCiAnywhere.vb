''' <summary>
''' Shows the environments from the first table of dsCiA in a grid. Each button copies values from
''' the focused grid row into global variables, then opens a modal dialog, so the values are set
''' before that dialog appears.
''' </summary>
Public Class frmCiAnywhere

    Private Sub butIISSettings_Click(sender As Object, e As EventArgs) Handles butIISSettings.Click
        ' If the cell holds DBNull, CStr throws.
        gSelectedCiAPath = CStr(gvCiAEnvs.GetRowCellValue(gvCiAEnvs.FocusedRowHandle, "ANY_Path"))
        gSelectedCiAEnv = CStr(gvCiAEnvs.GetRowCellValue(gvCiAEnvs.FocusedRowHandle, "ANY_Env"))

        Dim frmDB As New IISProperties
        frmDB.ShowDialog()
    End Sub

    Private Sub frmCiAnywhere_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        gcCiAEnvs.DataSource = DataSets.dsCiA.Tables(0)

    End Sub

    Private Sub butT1Connect_Click(sender As Object, e As EventArgs) Handles butT1Connect.Click
        ' Only the environment is refreshed here, so gSelectedCiAPath keeps whatever value it had
        ' before.
        gSelectedCiAEnv = CStr(gvCiAEnvs.GetRowCellValue(gvCiAEnvs.FocusedRowHandle, "ANY_Env"))
        Dim frmDB As New T1Connect
        frmDB.ShowDialog()
    End Sub
End Class
