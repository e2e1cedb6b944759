' Shows a preview of a delimited text file for import and lets the user choose the separator and
' whether the first line holds field names. On load the whole file is read into the shared
' ImportDetails buffer, and each change of option parses that buffer again into a DataTable. The
' table is both bound to the grid and stored in ImportDetails.rs. The buttons only set
' DialogResult, with Back returning Retry, so the caller reads the chosen table from
' ImportDetails.rs after the dialog closes.
Imports System.IO
Imports System.Text

Public Class frmDelimiter


    Private Sub frmDelimiter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Common.ImportDetails.filebuf = My.Computer.FileSystem.ReadAllText(Common.ImportDetails.Filename, Encoding.Default)
        ' Removing CR leaves LF as the only line break, so the Split on Chr(10) in UpdatePreview
        ' gives clean lines for CRLF files too.
        Common.ImportDetails.filebuf = Common.ImportDetails.filebuf.Replace(Chr(13), "")

        Common.ImportDetails.rs = UpdatePreview()

        ' The wait cursor is cleared only after the first preview has been built.
        Common.Hourglass(False)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        On Error Resume Next
        Me.DialogResult = Windows.Forms.DialogResult.Retry
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        On Error Resume Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub tbOther_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbOther.GotFocus
        On Error Resume Next
        ' Typing in the Other box selects the fifth option, so the custom text becomes the
        ' delimiter.
        rb5.Checked = True
    End Sub

    Private Sub rb5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb5.Click
        On Error Resume Next
        tbOther.SelectAll()
        tbOther.Focus()
    End Sub

    ''' <summary>
    ''' Every delimiter option, the Other text and the header checkbox share this handler, so each
    ''' change rebuilds the table from the buffered text with the current settings.
    ''' </summary>
    Private Sub RedrawPreview(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb2.Click, rb3.Click, rb4.Click, rb5.Click, rb1.Click, tbOther.TextChanged, cbFirstRowContainsFieldNames.Click
        Common.ImportDetails.rs = Nothing
        Common.ImportDetails.rs = UpdatePreview()
    End Sub

    Private Function UpdatePreview() As DataTable
        ' An empty file returns Nothing without touching the grid or the label.
        If Common.ImportDetails.filebuf.Length <= 0 Then
            Return Nothing

        End If

        Dim delim As String = ""
        If rb1.Checked Then
            delim = vbTab
        ElseIf rb2.Checked Then
            delim = ";"
        ElseIf rb3.Checked Then
            delim = ","
        ElseIf rb4.Checked Then
            delim = Space(1)
        ElseIf rb5.Checked Then
            If tbOther.Text.Length > 0 Then
                delim = tbOther.Text
            Else
                delim = Nothing
            End If
        End If
        ' The double quote is passed to TextImport.Split as the quote character, and fields are
        ' still checked below for surrounding quotes.
        Dim qtext As String = """"

        Try
            Dim dt As New DataTable("TextImport")

            Dim firstrow() As String = Common.ImportDetails.filebuf.Split(Chr(10))
            Dim arr() As String
            Dim row As DataRow

            ' Blank lines are skipped, including the empty piece after a trailing LF, but r still
            ' counts them.
            For r = 0 To firstrow.Length - 1
                If Not firstrow(r).Length = 0 Then
                    arr = TextImport.Split(firstrow(r).Replace(Chr(13), ""), delim, qtext, True)

                    If r = 0 Then
                        If Not cbFirstRowContainsFieldNames.Checked Then
                            ' Without a header line, the column count comes from the first line,
                            ' so "a,b,c" gives columns F1, F2 and F3.
                            For c = 1 To arr.Length
                                dt.Columns.Add("F" & c.ToString, Type.GetType("System.String"))
                            Next
                        Else
                            For c = 0 To arr.Length - 1
                                ' A quoted name loses its quotes as a quoted field does below.
                                ' Duplicate header names make Columns.Add throw a
                                ' DuplicateNameException, which lands in the Catch below.
                                Dim name As String = arr(c).ToString
                                If Strings.Left(name, 1) = """" And Strings.Right(name, 1) = """" Then
                                    name = Mid(name, 2, name.Length - 2)
                                End If
                                dt.Columns.Add(name.Replace("""""", """"), Type.GetType("System.String"))
                            Next
                            ' The header line supplies only names and is not added as a data row.
                            Continue For
                        End If
                    End If
                    row = dt.NewRow
                    ' The loop runs over the table's columns, so with three columns the line "x,y"
                    ' leaves the third cell DBNull, and fields beyond the last column are dropped.
                    For c = 0 To row.ItemArray.Length - 1
                        If c < arr.Length Then
                            Dim txt As String = arr(c).ToString
                            ' For example, "say ""hi""" loses its outer quotes, then the doubled
                            ' quotes collapse, giving say "hi", which is then trimmed.
                            If Strings.Left(txt, 1) = """" And Strings.Right(txt, 1) = """" Then
                                txt = Mid(txt, 2, txt.Length - 2)
                            End If
                            txt = txt.Replace("""""", """")
                            row(c) = txt.Trim
                        End If
                    Next

                    dt.Rows.Add(row)
                End If
            Next

            With DataGridView1
                .RowHeadersVisible = False
                ' Selection colours match the normal colours, so selected cells look unselected in
                ' this read-only preview.
                .DefaultCellStyle.SelectionBackColor = .DefaultCellStyle.BackColor
                .DefaultCellStyle.SelectionForeColor = .DefaultCellStyle.ForeColor

                .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .ReadOnly = True

                .DataSource = dt
                .AutoResizeColumns()
                .Refresh()

            End With

            lblSample.Text = "Sample data for file " & Path.GetFileName(Common.ImportDetails.Filename)

            Return dt

        Catch ex As Exception
            ' Any parse or column error is shown to the user, and execution falls through to
            ' return Nothing.
            MsgBox("Error parsing import text file!" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Import error")
        End Try

        Return Nothing

    End Function

End Class
