' On load, binds gcValidate to the first table of DataSets.dsValidate.
Imports DevExpress.XtraGrid.Columns

Public Class Validate
    Private Sub Validate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        gcValidate.DataSource = DataSets.dsValidate.Tables(0)
    End Sub
End Class
