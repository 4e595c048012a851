''' <summary>
''' Shows the printer rows from the first table of dsPrintersTB in a grid on load, filtered to the
''' selected environment, suite and database, with a title naming them.
''' </summary>
Public Class Printers
    Private Sub subPrinters()
        Me.Text = String.Format("Printers - {0} {1}", gSelectedSuiteName, gSelectedEnvName)
        gcPrinter.DataSource = dsPrintersTB.Tables(0)
        gvPrinter.ActiveFilterString = String.Format("[P_Env] = '{0}' AND [P_Suite] = '{1}' AND [P_Database] = '{2}'", gSelectedEnvName, gSelectedSuiteName, gTBDBDatabase)
    End Sub

    Private Sub Printers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subPrinters()
    End Sub
End Class
