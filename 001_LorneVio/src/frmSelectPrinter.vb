Imports System.Drawing.Printing

''' <summary>
''' Picks one of the installed printers, starting at the one used last. OK returns it in
''' PrinterName.
''' </summary>
Public Class frmSelectPrinter

    Public PrinterName As String = ""

    Private Sub frmSelectPrinter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbPrinters.Items.Clear()
        For Each p As String In PrinterSettings.InstalledPrinters
            lbPrinters.Items.Add(p)
        Next
        ' FindStringExact gives -1 when the last used printer is no longer installed. Math.Max
        ' turns that into 0, the first printer. With no printers, nothing is selected and OK
        ' warns.
        If lbPrinters.Items.Count > 0 Then lbPrinters.SelectedIndex = Math.Max(0, lbPrinters.FindStringExact(config.BLP_LastPrinterUsed))
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, lbPrinters.DoubleClick
        If lbPrinters.SelectedIndex < 0 Then
            MsgBox("No printer selected!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        PrinterName = lbPrinters.SelectedItem.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
