Imports System.IO

''' <summary>
''' Licence Management: shows the licence in force and installs a licence file the user chooses.
''' A file that does not read as a valid licence is not kept.
''' </summary>
Public Class frmLicence

    ''' <summary>
    ''' ShowState runs again after every install attempt, so the label always reflects the licence
    ''' that ReadLicence last loaded.
    ''' </summary>
    Private Sub frmLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowState()
    End Sub

    ''' <summary>
    ''' Builds the licence summary from LicenceInfo. In DEMO mode only the demo message is shown.
    ''' Otherwise each set bit in Modules adds a module name from the list below.
    ''' </summary>
    Private Sub ShowState()
        With LicenceInfo
            If .Demo Then
                lblState.Text = "No valid licence is installed." & vbNewLine & vbNewLine & "The program runs in DEMO mode."
                Exit Sub
            End If
            Dim names() As String = {"Database Engine", "CipherLab CPT-8001", "Opticon OPN-2001", "Barcode label printing", "View only", "Manual stock take"}
            Dim granted As New List(Of String)
            For i As Integer = 0 To names.Length - 1
                ' Bit i grants names(i). For example, Modules = 5 (binary 101) lists "Database
                ' Engine, Opticon OPN-2001".
                If (.Modules And (1 << i)) <> 0 Then granted.Add(names(i))
            Next
            ' Expired is compared as text, so any value other than "0" adds " - EXPIRED". With no
            ' module bits set, the list reads "none".
            lblState.Text = "Licensed to: " & .Licensee & vbNewLine & "Expires: " & Format(.ExpiryDate, "dd MMMM yyyy") & _
                IIf(.Expired <> "0", " - EXPIRED", "") & vbNewLine & vbNewLine & "Modules: " & IIf(granted.Count = 0, "none", String.Join(", ", granted.ToArray))
        End With
    End Sub

    ''' <summary>
    ''' Copies the current licence to target.old before overwriting it. If the new file fails
    ''' ReadLicence, the old one can then be put back. With no earlier licence, the rejected file is
    ''' deleted instead.
    ''' </summary>
    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        With OpenFileDialog1
            .Title = "Select the licence file"
            .Filter = "Licence Files (*.lic)|*.lic"
            .FileName = ""
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            Try
                CreateFileWorkspace()
                Dim target As String = LicenceFile()
                Dim previous As String = target & ".old"
                ' The True argument overwrites any .old copy already there.
                If File.Exists(target) Then File.Copy(target, previous, True)
                File.Copy(.FileName, target, True)
                If ReadLicence() Then
                    MsgBox("Licence installed.", MsgBoxStyle.Information, "Licence Management")
                Else
                    If File.Exists(previous) Then File.Copy(previous, target, True) Else File.Delete(target)
                    ' Reads again after the rollback so LicenceInfo matches the restored file, or
                    ' the lack of one.
                    ReadLicence()
                    MsgBox("The selected file is not a valid licence.", MsgBoxStyle.Exclamation, "Licence Management")
                End If
                ' The .old copy is removed on both the accepted and the rejected path.
                If File.Exists(previous) Then File.Delete(previous)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Licence Management")
            End Try
        End With
        ShowState()
    End Sub

End Class
