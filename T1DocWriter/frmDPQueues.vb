' Shows the rows of the shared dsDPQueues table that match the current suite, environment and
' database and the DP name chosen before this form opens, and names them in the caption.
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository

Public Class frmDPQueues

    Private Sub frmDPQueues_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = String.Format("DP Queues - {0} {1} ({2})", gSelectedSuiteName, gSelectedEnvName, gSelectedDPServer)

        subLoadGrid()

    End Sub

    Private Sub subLoadGrid()

        gcDPQueues.DataSource = dsDPQueues.Tables(0)
        ' The grid binds the whole shared table, and only this filter narrows it to the four
        ' selected values.
        gvDPQueues.ActiveFilterString = String.Format("[DP_Suite] = '{0}' AND [DP_Env] = '{1}' AND [DP_Database] = '{2}' AND [DP_Name] = '{3}'", gSelectedSuiteName, gSelectedEnvName, gTBDBDatabase, gSelectedDPServer)

    End Sub

End Class
