''' <summary>
''' Progress of a long import, export or print run. Abort asks the running loop to stop: it
''' checks Common.ProcessingAbort between rows.
''' </summary>
Public Class frmProgress

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        Common.ProcessingAbort = True
        lblMessage.Text = "Aborting..."
    End Sub

End Class
