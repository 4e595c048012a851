' Lists each distinct DP server entry of the shared dsDPQueues table for the current suite,
' environment and database. The button opens the queues form as a modal dialog for the focused
' row. The chosen name passes through gSelectedDPServer, which is cleared on load and set just
' before that form opens.
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository

Public Class frmDPServers

    Private Sub frmDPServers_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = String.Format("DP Servers - {0} {1}", gSelectedSuiteName, gSelectedEnvName)

        subLoadGrid()

    End Sub

    Private Sub subLoadGrid()

        gSelectedDPServer = ""

        ' Load servers
        gcDPServer.DataSource = dsDPQueues.Tables(0).DefaultView.ToTable(True, {"DP_Env", "DP_Suite", "DP_Server", "DP_Service_Account", "DP_Name", "DP_Database"})
        ' The distinct copy keeps DP_Suite, DP_Env and DP_Database, so this filter still applies,
        ' and a server with many queue rows appears once.
        gvDPServer.ActiveFilterString = String.Format("[DP_Suite] = '{0}' AND [DP_Env] = '{1}' and [DP_Database] = '{2}'",
                                                      gSelectedSuiteName, gSelectedEnvName, gTBDBDatabase)

    End Sub

    Private Sub butDPQueues_Click(sender As Object, e As EventArgs) Handles butDPQueues.Click

        ' Takes DP_Name rather than DP_Server, since frmDPQueues filters its DP_Name column on
        ' this value.
        gSelectedDPServer = CStr(gvDPServer.GetRowCellValue(gvDPServer.FocusedRowHandle, "DP_Name"))

        Dim tfrm = New frmDPQueues
        tfrm.ShowDialog()

    End Sub

End Class
