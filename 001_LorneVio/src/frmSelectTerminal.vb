''' <summary>
''' Lets the user pick one of two terminal types from a combo box, shows a picture of the chosen
''' device, and opens the matching data-transfer dialog. On load the list is filled and the
''' last-used entry is reselected, which in turn fires the selection handler that swaps and centers
''' the picture. OK saves the choice to the INI config first, then shows the transfer form modally
''' and closes itself afterwards.
''' </summary>
Public Class frmSelectTerminal

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            ' Index 0 and 1 match the order in which the load handler adds the items, so
            ' reordering that list changes which transfer form opens.
            Select Case cbTerminalType.SelectedIndex
                Case 0
                    Common.Hourglass(True)
                    ' The selection is saved before the dialog opens, so it is kept even if the
                    ' transfer itself fails.
                    Common.config.DT_LastTerminalUsed = cbTerminalType.SelectedItem
                    Common.WriteINIfile()
                    frmDataTransfer_OPN.ShowDialog()
                    frmDataTransfer_OPN.Close()
                    Me.Close()
                Case 1
                    Common.Hourglass(True)
                    Common.config.DT_LastTerminalUsed = cbTerminalType.SelectedItem
                    Common.WriteINIfile()
                    frmDataTransfer_CPT.ShowDialog()
                    frmDataTransfer_CPT.Close()
                    Me.Close()
            End Select
        Catch ex As Exception
            ' The hourglass is turned off only on this error path.
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Transfer Data")
        End Try

    End Sub

    Private Sub frmSelectTerminal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            With cbTerminalType
                .Items.Clear()
                .Items.Add("Opticon OPN-2001")
                .Items.Add("CipherLab CPT 8001")
                Dim index As Integer

                Try
                    ' FindStringExact returns -1 when the saved name is not in the list, for
                    ' example an empty setting, so the first item is chosen; changing
                    ' SelectedIndex also raises the image handler.
                    index = .FindStringExact(Common.config.DT_LastTerminalUsed)
                    .SelectedIndex = IIf(index < 0, 0, index)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cbTerminalType_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbTerminalType.SelectedValueChanged
        Try
            Select Case cbTerminalType.SelectedIndex
                Case 0
                    ' Layout is suspended so the image, size and position change together.
                    Me.SuspendLayout()
                    With pctTerminal
                        .Image = My.Resources.OPN
                        .Width = 146
                        .Height = 145
                        ' Centers horizontally in the group box; a 300-wide box gives 150 - 73 =
                        ' 77.
                        .Left = gbMain.Width / 2 - .Width / 2
                        ' Vertical centering is shifted down by the combo box's Top offset.
                        .Top = gbMain.Height / 2 - .Height / 2 + cbTerminalType.Top
                        .Invalidate()
                    End With
                    Me.ResumeLayout()
                Case 1
                    Me.SuspendLayout()

                    With pctTerminal
                        .Image = My.Resources._8000_without_cradle
                        .Width = 146
                        .Height = 222
                        .Left = gbMain.Width / 2 - .Width / 2
                        .Top = gbMain.Height / 2 - .Height / 2 + cbTerminalType.Top
                        .Invalidate()
                    End With

                    Me.ResumeLayout()
                ' An index of -1, meaning nothing is selected, just clears the picture.
                Case Else
                    pctTerminal.Image = Nothing
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error loading image")
        End Try
    End Sub

    Private Sub frmSelectTerminal_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        cbTerminalType.Focus()
    End Sub
End Class
