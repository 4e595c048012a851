' Shows a server grid bound to dsServers' first table and opens modal dialogs for the focused row,
' passing its S_Name through the shared gSelectedServer.
Imports DevExpress.XtraGrid.Views.Grid

Public Class frmServers
    Private Sub butInstances_Click(sender As Object, e As EventArgs) Handles butInstances.Click
        ' gSelectedServer is set before the dialog is created, and Convert.ToString turns a null
        ' or DBNull cell into an empty string.
        gSelectedServer = Convert.ToString(gvServers.GetRowCellValue(gvServers.FocusedRowHandle, "S_Name"))
        Dim frm As New ServerProperties
        frm.ShowDialog()
    End Sub

    Private Sub butRoles_Click(sender As Object, e As EventArgs) Handles butRoles.Click
        gSelectedServer = Convert.ToString(gvServers.GetRowCellValue(gvServers.FocusedRowHandle, "S_Name"))
        Dim frm As New frmRoles
        frm.ShowDialog()
    End Sub

    Private Sub frmServers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' dsServers must already hold a table when the form loads.
        gcServers.DataSource = dsServers.Tables(0)
    End Sub
End Class
