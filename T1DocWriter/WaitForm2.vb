''' <summary>
''' Wait form shown while the site document is written.
''' </summary>
Public Class WaitForm2
    Inherits DevExpress.XtraWaitForm.WaitForm

    Public Sub New()
        Me.Text = "Writing the document..."
    End Sub
End Class
