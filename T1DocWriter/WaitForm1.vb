''' <summary>
''' Wait form shown while a configuration file and its environments load.
''' </summary>
Public Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm

    Public Sub New()
        Me.Text = "Loading the environments..."
    End Sub
End Class
