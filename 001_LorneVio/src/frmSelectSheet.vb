''' <summary>
''' Lets the user pick one worksheet from a list and previews its first rows before confirming the
''' choice. Assigning sheets fills the combo box and selects the first name, which raises the
''' selection handler. That handler queries the chosen sheet through the shared connection
''' LorneVio.ExcelImport.XLScn and shows the rows in a read-only grid. The handler enables OK only
''' when the preview holds data. The three buttons close the dialog with OK, Cancel or Retry, and
''' the caller acts on that result.
''' </summary>
Public Class frmSelectSheet

    ''' <summary>
    ''' Backing array for sheets; it starts as an empty array, so the getter returns no Nothing
    ''' before the setter has run.
    ''' </summary>
    Private l_sheets() As String = {}

    Property sheets() As String()
        Get
            Return l_sheets
        End Get
        Set(ByVal v As String())
            With Me.cbSheets
                Dim I As Integer

                .Items.Clear()

                For I = 0 To v.Length - 1
                    .Items.Add(v(I).ToString)
                Next

                ' Selecting the first entry raises SelectedIndexChanged, which loads that sheet's
                ' preview at once, before l_sheets is assigned below.
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
            l_sheets = v
        End Set
    End Property


#Region "Combobox/Buttons"

    ''' <summary>
    ''' Back closes the dialog with Retry, a result distinct from the Cancel button's.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        On Error Resume Next

        Me.DialogResult = System.Windows.Forms.DialogResult.Retry

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next


        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        On Error Resume Next


        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub


    Private Sub cbSheets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSheets.SelectedIndexChanged

        Dim d_Adapt As OleDb.OleDbDataAdapter = Nothing
        Dim DS As DataSet = Nothing
        Dim DT As DataTable = Nothing
        Dim NoData As Boolean = False

        Try

            ' Only the first 100 rows are read, as a preview. The brackets let sheet names with
            ' spaces or symbols form a valid table reference.
            d_Adapt = New OleDb.OleDbDataAdapter("SELECT TOP 100 * FROM [" + Me.cbSheets.SelectedItem + "]", LorneVio.ExcelImport.XLScn)
            DS = New System.Data.DataSet

            d_Adapt.Fill(DS)

            DT = DS.Tables(0)

            ' A sheet counts as empty when it has no rows, or exactly one row whose first column
            ' is named F1 in any letter case.
            If DT.Rows.Count = 0 Then NoData = True
            If DT.Rows.Count = 1 Then
                If DT.Columns(0).ColumnName.ToUpper = "F1" Then
                    NoData = True
                End If
            End If

            With Me.DataGridView1
                .RowHeadersVisible = False
                ' Matching the selection colours to the normal colours hides the selection
                ' highlight in the read-only preview.
                .DefaultCellStyle.SelectionBackColor = .DefaultCellStyle.BackColor
                .DefaultCellStyle.SelectionForeColor = .DefaultCellStyle.ForeColor
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .ReadOnly = True

                .DataSource = IIf(NoData, Nothing, DT)
                .AutoResizeColumns()
                .Refresh()
            End With

            Me.lblNoData.Visible = NoData

            Me.lblSample.Text = "Sample data for worksheet " + Me.cbSheets.SelectedItem

            Me.btnOK.Enabled = IIf(NoData, False, True)

        Catch ex As Exception
            ' If Fill fails, the grid is emptied and Next is disabled, so a sheet that could not be
            ' read cannot be chosen.
            Me.DataGridView1.DataSource = Nothing
            Me.btnOK.Enabled = False
            MsgBox("Cannot select data from import file!" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, " Import error")
        End Try

        ' Disposal runs after both the success path and the failure path.
        If DT IsNot Nothing Then DT.Dispose()
        If DS IsNot Nothing Then DS.Dispose()
        If d_Adapt IsNot Nothing Then d_Adapt.Dispose()

    End Sub

    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        On Error Resume Next

        ' Clicking the preview hands focus back to the sheet list.
        Me.cbSheets.Focus()

    End Sub

#End Region

    Private Sub frmSelectSheet_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next

        ' Centres the no-data label on the grid. For example, a grid with Left 10 and Width 400
        ' and a label with Width 100 gives Left 10 + 200 - 50 = 160.
        With Me.lblNoData
            .Left = Me.DataGridView1.Left + (Me.DataGridView1.Width / 2) - (.Width / 2)
            .Top = Me.DataGridView1.Top + (Me.DataGridView1.Height / 2) - (.Height / 2)
        End With
    End Sub
End Class
