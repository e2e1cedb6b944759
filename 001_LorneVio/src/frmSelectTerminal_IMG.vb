''' <summary>
''' Offers the two terminal types as clickable pictures instead of a list. Hovering swaps a picture
''' to its highlighted image, and clicking opens the matching data-transfer form modally and then
''' closes this form. Unlike the list selector, no choice is written to the config.
''' </summary>
Public Class frmSelectTerminal_IMG

    Private Sub pctCPT8001_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pctCPT8001.MouseEnter
        ' Every enter and leave handler sets both images, so only the picture under the mouse is
        ' shown highlighted.
        pctCPT8001.Image = My.Resources._8000_selected
        pctOPN2001.Image = My.Resources.OPN
    End Sub

    Private Sub pctCPT8001_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pctCPT8001.MouseLeave
        pctCPT8001.Image = My.Resources._8000_without_cradle
        pctOPN2001.Image = My.Resources.OPN
    End Sub

    Private Sub pctOPN2001_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pctOPN2001.MouseEnter
        pctCPT8001.Image = My.Resources._8000_without_cradle
        pctOPN2001.Image = My.Resources.OPN_Selected
    End Sub

    Private Sub pctOPN2001_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pctOPN2001.MouseLeave
        pctCPT8001.Image = My.Resources._8000_without_cradle
        pctOPN2001.Image = My.Resources.OPN
    End Sub

    Private Sub pctCPT8001_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pctCPT8001.Click
        ' The hourglass is turned on before the modal dialog and is not turned off here.
        Common.Hourglass(True)
        frmDataTransfer_CPT.ShowDialog()
        frmDataTransfer_CPT.Close()
        Me.Close()
    End Sub

    Private Sub pctOPN2001_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pctOPN2001.Click
        Common.Hourglass(True)
        frmDataTransfer_OPN.ShowDialog()
        frmDataTransfer_OPN.Close()
        Me.Close()
    End Sub
End Class
