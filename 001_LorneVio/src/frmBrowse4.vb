Imports System.Data.Sql
Imports System.Data.SqlClient

''' <summary>
''' Lists the SQL Servers on the network (OpMode Servers) or the databases of SQLServerName
''' (OpMode Databases, signing in with the user and password typed in frmOptions, which opens
''' this form, so they work before Ok). OK returns the chosen name in Selected.
''' </summary>
Public Class frmBrowse4

    Public Enum BrowseMode
        Servers
        Databases
    End Enum

    Public OpMode As BrowseMode
    Public SQLServerName As String = ""
    Public Selected As String = ""

    Private Sub frmBrowse4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Hourglass(True)
        lbItems.Items.Clear()
        Try
            If OpMode = BrowseMode.Servers Then
                Me.Text = "Browse for Servers"
                For Each r As DataRow In SqlDataSourceEnumerator.Instance.GetDataSources().Rows
                    lbItems.Items.Add(r("ServerName").ToString & IIf(r("InstanceName").ToString.Length > 0, "\" & r("InstanceName").ToString, ""))
                Next
            Else
                Me.Text = "Browse for Databases on " & SQLServerName
                Using cn As New SqlConnection("Data Source=" & SQLServerName & ";Initial Catalog=master;User ID=" & frmOptions.tbSQLUsername.Text.Trim & _
                        ";Password=" & frmOptions.tbSQLPassword.Text.Trim & ";Connect Timeout=" & config.DBE_Connection_Timeout.ToString & ";Encrypt=false")
                    cn.Open()
                    Using r As SqlDataReader = New SqlCommand("SELECT name FROM sys.databases ORDER BY name", cn).ExecuteReader()
                        While r.Read()
                            lbItems.Items.Add(r.GetString(0))
                        End While
                    End Using
                End Using
            End If
            lblStatus.Text = lbItems.Items.Count.ToString & " found"
        Catch ex As Exception
            lblStatus.Text = ex.Message
        End Try
        Hourglass(False)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, lbItems.DoubleClick
        If lbItems.SelectedIndex < 0 Then Exit Sub
        Selected = lbItems.SelectedItem.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
