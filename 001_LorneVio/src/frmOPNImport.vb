Imports System.IO

''' <summary>
''' Imports a stock movement data file from config.OPN_SM_Path (chosen with Folder...): the scans
''' are stored as movements under the operator, reference and direction asked for in frmAutoEntry.
''' </summary>
Public Class frmOPNImport

    ''' <summary>
    ''' Also rerun by btnFolder_Click after the folder changes. An empty path lists the working
    ''' folder ".". Errors are skipped, so a missing folder just leaves the list empty.
    ''' </summary>
    Private Sub frmOPNImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        lbFiles.Items.Clear()
        For Each f As String In Directory.GetFiles(IIf(config.OPN_SM_Path = "", ".", config.OPN_SM_Path), "*.txt")
            lbFiles.Items.Add(Path.GetFileName(f))
        Next
        lblStatus.Text = lbFiles.Items.Count.ToString & " files in " & config.OPN_SM_Path
    End Sub

    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        With FolderBrowserDialog1
            .Description = "Please select the stock movement data file folder..."
            .SelectedPath = config.OPN_SM_Path.Trim()
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                config.OPN_SM_Path = .SelectedPath
                WriteINIfile()
                ' Refreshes the file list from the newly chosen folder.
                frmOPNImport_Load(sender, e)
            End If
        End With
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click, lbFiles.DoubleClick
        If lbFiles.SelectedIndex < 0 Then
            MsgBox("No file selected!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        ' With an empty OPN_SM_Path, Path.Combine gives just the file name. That resolves against
        ' the working folder, the same place the listing used. A negative result is treated as
        ' failure and leaves the status line unchanged.
        Dim stored As Integer = StoreMovementDataFile(Path.Combine(config.OPN_SM_Path, lbFiles.SelectedItem.ToString))
        If stored >= 0 Then lblStatus.Text = stored.ToString & " movements stored from " & lbFiles.SelectedItem.ToString
    End Sub

End Class
