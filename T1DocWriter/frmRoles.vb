''' <summary>
''' On load, binds the grid to all roles and filters it to the server whose name matches
''' gSelectedServer, ignoring case.
''' </summary>
Public Class frmRoles
    Private Sub subLoadRoles()
        Dim dr As DataRow
        Dim ServerID As Integer

        'Loading the data....
        Me.Text = "Roles - " & gSelectedServer

        For Each dr In dsServers.Tables(0).Rows
            If dr("S_Name").ToString.ToUpper = gSelectedServer.ToUpper Then
                ' With duplicate names the last match wins; with no match, ServerID stays 0 in the
                ' filter.
                ServerID = CInt(dr("S_ID").ToString)
            End If
        Next

        gcRoles.DataSource = dsRoles.Tables(0)
        gvRoles.ActiveFilterString = "[SR_S_ID] = " & ServerID
    End Sub

    Private Sub frmRoles_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        subLoadRoles()
    End Sub
End Class
