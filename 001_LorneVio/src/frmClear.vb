''' <summary>
''' A dialog that collects criteria for clearing stock records and turns them into a SQL WHERE
''' fragment. The caller must set Mode before showing the form, because Load uses it to open the
''' database, set the caption and set up the reference combo. OK builds the fragment from the combo
''' and any checked date pickers, validates it, then stores it in the public WHERE_CLAUSE field and
''' returns DialogResult.OK. Closing the form calls CloseDB.
''' </summary>
Public Class frmClear
    Public Mode As ClearModes
    Public WHERE_CLAUSE As String = ""

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' This local shadows the field, which is written only after every check passes, so a
        ' rejected attempt leaves the field as it was.
        Dim WHERE_CLAUSE As String = ""
        Dim OPR As String = ""
        With Me.cbRef
            Select Case Mode
                Case Is <> ClearModes.Transactions
                    If .Text.Length > 0 Then
                        ' An asterisk switches to Like, and a later step turns every asterisk into
                        ' %, so "AB*" becomes RefNo Like 'AB%'. Doubling quotes keeps the text
                        ' inside the literal.
                        OPR = IIf(.Text.Contains("*") = False, "=", "Like")

                        If WHERE_CLAUSE <> "" Then WHERE_CLAUSE &= " AND "

                        WHERE_CLAUSE &= "RefNo " & OPR & " '" & .Text.Replace("'", "''") & "'"
                    End If

                Case ClearModes.Transactions
                    ' Indexes 0, 1 and 2 follow the item order added in Load and map to TRXType 1,
                    ' 2, or both.
                    Select Case .SelectedIndex
                        Case 0
                            If WHERE_CLAUSE <> "" Then WHERE_CLAUSE &= " AND "
                            WHERE_CLAUSE &= "TRXType = 1"

                        Case 1
                            If WHERE_CLAUSE <> "" Then WHERE_CLAUSE &= " AND "
                            WHERE_CLAUSE &= "TRXType = 2"

                        Case 2
                            If WHERE_CLAUSE <> "" Then WHERE_CLAUSE &= " AND "
                            WHERE_CLAUSE &= "(TRXType = 1 OR TRXType = 2)"
                    End Select
            End Select

        End With

        With Me.dtpStart
            If .Checked Then
                If WHERE_CLAUSE <> "" Then WHERE_CLAUSE &= " AND "
                ' Only the date part is kept and padded to the start of the day, so the chosen
                ' start day is included in full.
                WHERE_CLAUSE &= "DTS >= '" & Format(DateValue(.Value), "yyyy-MM-dd ") & " 00:00:00 AM'"
            End If
        End With

        With Me.dtpEnd
            If .Checked Then
                If WHERE_CLAUSE <> "" Then WHERE_CLAUSE &= " AND "
                ' Padded to the last second of the day, so the whole end day is included.
                WHERE_CLAUSE &= "DTS <= '" & Format(DateValue(.Value), "yyyy-MM-dd ") & " 11:59:59 PM'"
            End If
        End With

        'check for error!
        If (Me.dtpStart.Checked And Me.dtpEnd.Checked) Then
            ' Whole-day difference: the same day gives 0 and passes, and only an earlier end date
            ' is rejected.
            If DateDiff(DateInterval.Day, dtpStart.Value, dtpEnd.Value) < 0 Then
                MsgBox("End date cannot be before start date!", MsgBoxStyle.Exclamation, "Date selection error")
                Exit Sub
            End If
        End If


        ' With no reference text, no type clause and no checked date, nothing has been added.
        If WHERE_CLAUSE.Length = 0 Then
            MsgBox("You have not specified any criteria!", MsgBoxStyle.Exclamation, "Criteria error")
            Me.cbRef.Focus()
            Exit Sub
        End If

        ' Applies to the whole clause; the date literals contain no asterisks, so only reference
        ' wildcards change.
        WHERE_CLAUSE = WHERE_CLAUSE.Replace("*", "%")

        Me.WHERE_CLAUSE = WHERE_CLAUSE

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
    End Sub

    Private Sub frmClear_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        Call CloseDB()
    End Sub

    Private Sub frmClear_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' Because of Resume Next, a failure inside the setup below is skipped silently.
        If OpenDB() = False Then Me.Close()

        'config form for chosen OP
        Dim SQL As String = ""
        Select Case Mode
            Case ClearModes.Exceptions
                Me.Text = "Clear stock movement exceptions..."
                SQL = "Exception = 1 AND (TRXType = 1 OR TRXType = 2)"
                ' The filter limits the combo to exception rows of stock in or out movements.
                Call LoadCombo(Me.cbRef, SQL)

            Case ClearModes.StockTake
                Me.Text = "Clear stock take data..."
                SQL = "TRXType = 3"
                Me.cbRef.Enabled = False
                Me.lblRef.Enabled = False

            Case ClearModes.Transactions
                Me.Text = "Clear stock movement data..."
                Me.lblRef.Text = "Type"
                With Me.cbRef
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Items.Clear()
                    .Items.Add("Stock IN ONLY")
                    .Items.Add("Stock OUT ONLY")
                    .Items.Add("Stock IN + OUT")

                    ' Defaults to both types, giving (TRXType = 1 OR TRXType = 2).
                    .SelectedIndex = 2
                End With

            Case Else
                'ERROR - INVALID MODE!
                Me.Text = "Unknown clear mode!"
                ' With every input disabled, pressing OK normally ends at the criteria error.
                Me.cbRef.Enabled = False
                Me.dtpStart.Enabled = False
                Me.dtpEnd.Enabled = False
        End Select

    End Sub

    Public Enum ClearModes
        Exceptions = 1
        Transactions = 2
        StockTake = 3
    End Enum

End Class
