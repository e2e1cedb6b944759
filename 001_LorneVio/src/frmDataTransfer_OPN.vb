Imports System.IO
Imports Opticon.csp2.net

''' <summary>
''' Downloads the scans stored in an Opticon OPN-2001 on the COM port chosen in cbPort (saved as
''' config.OPN_USB_COMport, 0 = not selected), saves them as a stock movement data file in
''' config.OPN_SM_Path, clears the scanner and stores the scans as movements (not in DEMO mode;
''' the file can be imported later).
''' </summary>
Public Class frmDataTransfer_OPN

    Private Sub frmDataTransfer_OPN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbPort.Items.Add(NOTSELECTED)
        ' Index n holds "COMn", so the index is the port number.
        For n As Integer = 1 To 255
            cbPort.Items.Add("COM" & n.ToString)
        Next
        cbPort.SelectedIndex = IIf(config.OPN_USB_COMport > 0 And config.OPN_USB_COMport <= 255, config.OPN_USB_COMport, 0)
        lblmsg.Text = ""
        Hourglass(False)
    End Sub

    Private Sub cbPort_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPort.SelectedIndexChanged
        ' Filling the list in Load selects the saved port, which needs no write.
        If cbPort.SelectedIndex = config.OPN_USB_COMport Then Exit Sub
        config.OPN_USB_COMport = cbPort.SelectedIndex
        WriteINIfile()
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Try
            If config.OPN_USB_COMport = 0 Then
                MsgBox("No communications port selected!", vbExclamation + vbOKOnly, "Communications error")
                Exit Sub
            End If
            If Csp2.Init(config.OPN_USB_COMport) <> 0 Then
                MsgBox("No OPN-2001 found on COM" & config.OPN_USB_COMport.ToString & "!", MsgBoxStyle.Exclamation, "Communications error")
                Exit Sub
            End If
            Dim count As Integer = Csp2.ReadData()
            If count <= 0 Then
                lblmsg.Text = "The terminal holds no scans."
                Exit Sub
            End If
            Dim lines As New List(Of String)
            For i As Integer = 0 To count - 1
                lines.Add(Csp2.GetBarcode(i) & "," & Format(Csp2.GetTimeStamp(i), "yyyyMMddHHmmss"))
            Next
            Dim filename As String = Path.Combine(config.OPN_SM_Path, "SM" & Format(Now, "yyyyMMddHHmmss") & ".txt")
            File.WriteAllLines(filename, lines.ToArray)
            Csp2.ClearData()
            lblmsg.Text = count.ToString & " scans saved to " & filename
            If LicenceInfo.Demo Then
                MsgBox("Processing of downloaded transactions is not supported in DEMO mode!", vbCritical + vbOKOnly, Nothing)
            Else
                StoreMovementDataFile(filename)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Download error")
        End Try
    End Sub

End Class
