''' <summary>
''' Lets the user tick environments in a grid bound to the shared dsSelectedEnvironments table; OK
''' closes only if some row is selected.
''' </summary>
Public Class frmSelectEnvironments
    Private Sub butOK_Click(sender As System.Object, e As System.EventArgs) Handles butOK.Click
        Dim dr As DataRow
        Dim enabledEnv As Boolean = False

        For Each dr In dsSelectedEnvironments.Tables(0).Rows
            If CBool(dr("SE_Selected").ToString) Then enabledEnv = True
        Next

        ' Otherwise the form stays open so the user can pick one.
        If enabledEnv = False Then
            MsgBox("No Environment selected.")
        Else
            Me.Close()
        End If
    End Sub

    Private Sub frmSelectEnvironments_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        gcSelectEnv.DataSource = dsSelectedEnvironments.Tables(0)
    End Sub

End Class
