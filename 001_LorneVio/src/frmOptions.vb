' Shows the options dialog, which loads the shared config values into its controls, lets the user
' edit database connection, text field, prompt and image settings, and writes them back to the INI
' file on OK. On load, controls are filled from config and the server type decides which of two
' overlapping connection panels is visible. OK validates, copies every control back into config,
' calls Common.WriteINIfile and, for the Database Engine type, runs UpdateDBStructure. The Shrink,
' Repair and Create buttons act at once on a chosen .sdf file, apart from OK. Server and database
' names are picked through modal frmBrowse4 dialogs.
Imports Microsoft.Win32
Imports System.Reflection.Assembly
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms.Panel
Imports LorneVio.Common

Public Class frmOptions

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is copied into config until OK, so closing here discards every edit made in the
        ' dialog.
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub btnShrink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShrink.Click
        On Error Resume Next

        ' Choosing No stops before any file dialog opens, so nothing is touched.
        If MsgBox("Please ensure you have taken a backup of the database prior to doing a shrink!" + vbNewLine + vbNewLine + "Would you like to continue with the database shrink process?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Shrink Database") = MsgBoxResult.No Then
            Exit Sub
        End If

        With OpenFileDialog1
            .Title = "Select the database you wish to shrink"
            ' The picker starts at the configured database's folder and file, but any .sdf file
            ' may be chosen, not only the active one.
            .InitialDirectory = Path.GetDirectoryName(config.SQLCE_DBPath.Trim())
            .FileName = Path.GetFileName(config.SQLCE_DBPath.Trim())
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1


            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The success message appears only when ShrinkDB_SQLCE returns True; this handler
                ' shows nothing on False.
                If ShrinkDB_SQLCE(.FileName) Then
                    MsgBox("Database shrink successful.", MsgBoxStyle.Information, "Shrink database result")
                End If
            End If

        End With

    End Sub

    Private Sub btnRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepair.Click
        On Error Resume Next

        If MsgBox("Please ensure you have taken a backup of the database prior to doing a repair and update!" + vbNewLine + vbNewLine + "Would you like to continue with the database repair and update process?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Repair Database") = MsgBoxResult.No Then
            Exit Sub
        End If

        With OpenFileDialog1
            .Title = "Select the database you wish to repair and update"
            .InitialDirectory = Path.GetDirectoryName(config.SQLCE_DBPath.Trim())
            .FileName = Path.GetFileName(config.SQLCE_DBPath.Trim())
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If RepairDB_SQLCE(.FileName) Then
                    'run update script
                    MsgBox("Database repair successful.", MsgBoxStyle.Information, "Repair database result")

                    ' The structure update runs only after the repair returned True, and on the
                    ' same chosen file.
                    If UpdateDBStructure_SQLCE(.FileName) Then MsgBox("Database updates successful.", MsgBoxStyle.Information, "Update database result")

                End If
            End If

        End With

    End Sub

    Private Sub btnCreateDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateDB.Click
        On Error Resume Next

        With SaveFileDialog1
            .Title = "Specify location and filename for the new database"
            .InitialDirectory = Path.GetDirectoryName(config.SQLCE_DBPath.Trim())
            .FileName = ""
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1
            ' The dialog gives no warning of its own when an existing file is chosen.
            .OverwritePrompt = False

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If CreateDB_SQLCE(.FileName) Then

                    MsgBox("Database creation successful.", MsgBoxStyle.Information, "Create database result")

                    If MsgBox("Would you like to make this database your active database?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Create database result") = MsgBoxResult.Yes Then
                        ' Unlike other settings, this path is written to the INI file straight
                        ' away, without waiting for OK.
                        config.SQLCE_DBPath = .FileName
                        txtDBPath.Text = config.SQLCE_DBPath.Trim()
                        Common.WriteINIfile()
                    End If

                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Walks the page's control tree recursively and sets each CheckBox to True and then False.
    ''' This fires CheckedChanged in both directions, so dependent captions and enabled states are
    ''' set up, and every box ends unchecked.
    ''' </summary>
    Private Sub ToggleChecked(ByVal page As Control)
        For Each ctl As Control In page.Controls
            If TypeOf ctl Is CheckBox Then
                DirectCast(ctl, CheckBox).Checked = True
                DirectCast(ctl, CheckBox).Checked = False
            ElseIf ctl.Controls.Count > 0 Then
                ToggleChecked(ctl)
            End If
        Next

    End Sub

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The original captions are kept in Tag before ToggleChecked fires the handlers. The SI/SO
        ' handlers rebuild Text from Tag, so the suffix never builds up.
        chkASKQTY_SI.Tag = chkASKQTY_SI.Text
        chkASKQTY_SO.Tag = chkASKQTY_SO.Text

        ToggleChecked(TabPage3)

        With cbServerType
            .Items.Clear()
            .Items.Add("SQL Server Compact Edition")
            ' The second item is added only when the licence mask has the bit with value 1. The
            ' item order must match ServerTypes, because SelectedIndex is cast straight to that
            ' enum.
            If (Licence.LicenceInfo.Modules And 1) = 1 Then
                .Items.Add("Database Engine")
            End If
            ' Setting the index raises cbServerType_SelectedIndexChanged, which already calls
            ' ShowDBPanel. The explicit call further down repeats that for the configured type.
            .SelectedIndex = Common.config.ServerType

        End With

        txtDBPath.Text = config.SQLCE_DBPath.Trim()
        nud_SQLCE_Connection_Timeout.Value = config.SQLCE_Connection_Timeout
        nud_SQLCE_Execution_Timeout.Value = config.SQLCE_Execution_Timeout
        nud_SQLCE_Max_DB_Size.Value = config.SQLCE_Max_DB_Size

        tbSQLServerName.Text = config.DBE_ServerName
        tbSQLUsername.Text = config.DBE_Username
        ' The password is held encrypted in config. It is decrypted for editing here and encrypted
        ' again when OK is clicked.
        tbSQLPassword.Text = decrypt(config.DBE_Password)
        tbSQLDatabaseName.Text = config.DBE_DatabaseName
        nud_DBE_Connection_Timeout.Value = config.DBE_Connection_Timeout
        nud_DBE_Execution_Timeout.Value = config.DBE_Execution_Timeout


        txtAF1.Text = config.AF1.Trim()
        txtAF2.Text = config.AF2.Trim()
        txtAF3.Text = config.AF3.Trim()
        txtAF4.Text = config.AF4.Trim()


        chkASKOPID_SI.Checked = config.ASKOPID_SI
        chkASKOPID_SO.Checked = config.ASKOPID_SO
        chkASKREF_SI.Checked = config.ASKREF_SI
        chkASKREF_SO.Checked = config.ASKREF_SO
        chkASKSNO_SI.Checked = config.ASKSNO_SI
        chkASKSNO_SO.Checked = config.ASKSNO_SO
        chkASKSNOLOOP_SI.Checked = config.ASKSNOLOOP_SI
        chkASKSNOLOOP_SO.Checked = config.ASKSNOLOOP_SO
        ' CheckedChanged fires only on a change. Because ToggleChecked left every box False,
        ' loading True for chkASKSNO_SI fires SI_CheckedChanged again, which adds the suffix and
        ' enables the loop option.
        chkASKQTY_SI.Checked = config.ASKQTY_SI
        chkASKQTY_SO.Checked = config.ASKQTY_SO

        chkShowImages.Checked = config.ShowImages
        tbImageFolder.Text = config.ImageFolder

        ShowDBPanel(config.ServerType)

        ' When the mask bit with value 16 is set, the tab at index 2 is removed and the three
        ' database maintenance buttons are hidden.
        If (Licence.LicenceInfo.Modules And 16) = 16 Then
            TabControl1.TabPages.RemoveAt(2)

            btnCreateDB.Visible = False
            btnRepair.Visible = False
            btnShrink.Visible = False
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        On Error Resume Next

        ' The image settings are checked first. Any failure returns before config is changed, so
        ' the dialog stays open and nothing is saved.
        If chkShowImages.Checked Then
            If tbImageFolder.Text.Trim() = "" Then
                MsgBox("Show Images has been enabled, but you have not specified where the images are located!", MsgBoxStyle.Exclamation, Me.Text + " Error")
                tbImageFolder.Focus()
                Exit Sub
            End If
            If Not Directory.Exists(tbImageFolder.Text.Trim()) Then
                MsgBox("The image location specified does not exist!", MsgBoxStyle.Exclamation, Me.Text + " Error")
                tbImageFolder.Focus()
                Exit Sub
            End If
        End If

        ' Only the SQL CE choice is validated, by requiring a non-empty path to an existing file.
        ' If no item is selected, neither case matches and config.ServerType keeps its old value.
        Select Case cbServerType.SelectedIndex
            Case ServerTypes.SQLCE
                'SQL Compact Edition
                With txtDBPath
                    If .Text.Length = 0 Then
                        MsgBox("Database location is missing!", MsgBoxStyle.Exclamation, Me.Text + " Error")
                        Exit Sub
                    End If

                    If Not File.Exists(.Text) Then
                        MsgBox("Database does not exist at specified location!", MsgBoxStyle.Exclamation, Me.Text + " Error")
                        Exit Sub
                    End If

                End With

                config.ServerType = ServerTypes.SQLCE

            Case ServerTypes.DBENGINE
                'Database Engine
                config.ServerType = ServerTypes.DBENGINE

        End Select

        ' The SQL CE and Database Engine settings are saved whichever type is selected, so the
        ' other type's values survive a later switch back.
        config.SQLCE_DBPath = txtDBPath.Text.Trim()
        config.SQLCE_Connection_Timeout = CInt(nud_SQLCE_Connection_Timeout.Value)
        config.SQLCE_Execution_Timeout = CInt(nud_SQLCE_Execution_Timeout.Value)
        config.SQLCE_Max_DB_Size = CInt(nud_SQLCE_Max_DB_Size.Value)

        config.DBE_ServerName = tbSQLServerName.Text.Trim()
        config.DBE_Username = tbSQLUsername.Text.Trim()
        config.DBE_Password = encrypt(tbSQLPassword.Text.Trim())
        config.DBE_DatabaseName = tbSQLDatabaseName.Text.Trim()
        config.DBE_Connection_Timeout = CInt(nud_DBE_Connection_Timeout.Value)
        config.DBE_Execution_Timeout = CInt(nud_DBE_Execution_Timeout.Value)

        config.AF1 = txtAF1.Text.Trim()
        config.AF2 = txtAF2.Text.Trim()
        config.AF3 = txtAF3.Text.Trim()
        config.AF4 = txtAF4.Text.Trim()

        config.ASKOPID_SI = chkASKOPID_SI.Checked
        config.ASKOPID_SO = chkASKOPID_SO.Checked
        config.ASKREF_SI = chkASKREF_SI.Checked
        config.ASKREF_SO = chkASKREF_SO.Checked
        config.ASKSNO_SI = chkASKSNO_SI.Checked
        config.ASKSNO_SO = chkASKSNO_SO.Checked
        config.ASKSNOLOOP_SI = chkASKSNOLOOP_SI.Checked
        config.ASKSNOLOOP_SO = chkASKSNOLOOP_SO.Checked
        config.ASKQTY_SI = chkASKQTY_SI.Checked
        config.ASKQTY_SO = chkASKQTY_SO.Checked

        config.ShowImages = chkShowImages.Checked

        ' With images off, the stored folder is left as it was rather than overwritten.
        If config.ShowImages Then
            config.ImageFolder = tbImageFolder.Text.Trim()
        End If

        Common.WriteINIfile()

        ' The structure update runs only after the INI file is written, and only for the Database
        ' Engine type.
        If config.ServerType = ServerTypes.DBENGINE Then
            UpdateDBStructure()
        End If

        Me.Close()

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        On Error Resume Next

        With OpenFileDialog1
            .Title = "Select the database"
            .InitialDirectory = Path.GetDirectoryName(config.SQLCE_DBPath.Trim())
            .FileName = Path.GetFileName(config.SQLCE_DBPath.Trim())
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1
            ' These checks stay set on the shared OpenFileDialog1, so they still apply when Shrink
            ' or Repair reuse it later.
            .CheckFileExists = True
            .CheckPathExists = True

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Only the text box changes here; config takes the path when OK is clicked.
                txtDBPath.Text = .FileName
            End If

        End With

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Sets focus to the first editable control of the first two tabs; other tabs keep the
        ' default focus.
        Select Case TabControl1.SelectedIndex
            Case 0
                cbServerType.Focus()

            Case 1
                txtAF1.SelectAll()
                txtAF1.Focus()

        End Select
    End Sub

    Private Sub cbServerType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbServerType.SelectedIndexChanged
        ' The combo index is cast directly to ServerTypes, so the item order must follow the enum
        ' values.
        ShowDBPanel(CType(cbServerType.SelectedIndex, ServerTypes))
    End Sub

    Private Sub ShowDBPanel(ByVal ServerType As ServerTypes)
        On Error Resume Next

        Select Case ServerType
            Case ServerTypes.SQLCE
                With pnlSQLCE
                    ' Both panels are placed at the same position, 6,73, and overlay each other,
                    ' so exactly one is shown for a known type.
                    .Left = 6
                    .Top = 73
                    .Visible = True
                End With
                pnlSQL.Visible = False

            Case ServerTypes.DBENGINE
                With pnlSQL
                    .Left = 6
                    .Top = 73
                    .Visible = True
                End With
                pnlSQLCE.Visible = False

            ' An unrecognised value, such as index -1, hides both panels.
            Case Else
                pnlSQL.Visible = False
                pnlSQLCE.Visible = False

        End Select
    End Sub

    Private Sub frmOptions_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Focus is set in Shown because controls can only take focus once the form is visible.
        cbServerType.Focus()
    End Sub

    Private Sub btnBrowseServers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseServers.Click

        Dim frmBrowse As New frmBrowse4
        Dim exitCode As DialogResult

        frmBrowse.OpMode = frmBrowse4.BrowseMode.Servers
        exitCode = frmBrowse.ShowDialog()

        If exitCode = Windows.Forms.DialogResult.OK Then
            ' Selected is read before the browse form is disposed.
            tbSQLServerName.Text = frmBrowse.Selected
        End If

        frmBrowse.Close()
        frmBrowse.Dispose()
        frmBrowse = Nothing

    End Sub

    Private Sub btnBrowseDatabases_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDatabases.Click

        ' The database list needs a server to query, so browsing is refused until a server name is
        ' entered.
        If tbSQLServerName.Text.Length = 0 Then
            MsgBox("You must specify a server name first!", MsgBoxStyle.Exclamation, "Browse for Databases")
            Exit Sub
        End If

        Dim frmBrowse As New frmBrowse4
        Dim exitCode As DialogResult

        frmBrowse.OpMode = frmBrowse4.BrowseMode.Databases
        frmBrowse.SQLServerName = tbSQLServerName.Text
        exitCode = frmBrowse.ShowDialog()

        If exitCode = Windows.Forms.DialogResult.OK Then
            tbSQLDatabaseName.Text = frmBrowse.Selected
        End If

        frmBrowse.Close()
        frmBrowse.Dispose()
        frmBrowse = Nothing

    End Sub

    Private Sub SI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkASKSNO_SI.CheckedChanged
        If chkASKSNO_SI.Checked = False Then
            ' With serial numbers off, the quantity caption goes back to the stored original and
            ' the loop option is disabled. For example, "Ask Qty" becomes "Ask Qty when Serial No.
            ' is blank" when the box is ticked.
            chkASKQTY_SI.Text = chkASKQTY_SI.Tag
            chkASKSNOLOOP_SI.Enabled = False
        Else
            chkASKQTY_SI.Text = chkASKQTY_SI.Tag + " when Serial No. is blank"
            chkASKSNOLOOP_SI.Enabled = True
        End If
    End Sub

    Private Sub SO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkASKSNO_SO.CheckedChanged
        If chkASKSNO_SO.Checked = False Then
            chkASKQTY_SO.Text = chkASKQTY_SO.Tag
            chkASKSNOLOOP_SO.Enabled = False
        Else
            chkASKQTY_SO.Text = chkASKQTY_SO.Tag + " when Serial No. is blank"
            chkASKSNOLOOP_SO.Enabled = True
        End If
    End Sub

    Private Sub btnBrowseImageFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseImageFolder.Click
        With FolderBrowserDialog1
            .Description = "Please select Image Folder..."
            .RootFolder = Environment.SpecialFolder.Desktop
            ' The folder browser opens at the saved folder, not at the unsaved text box value.
            .SelectedPath = config.ImageFolder.Trim()

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                tbImageFolder.Text = .SelectedPath
            End If

        End With

    End Sub

    Private Sub chkShowImages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowImages.CheckedChanged
        ' The image folder controls can be edited only while Show Images is ticked.
        pnlImages.Enabled = chkShowImages.Checked
    End Sub

    Private Sub nud_SQLCE_Connection_Timeout_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nud_SQLCE_Connection_Timeout.ValueChanged

    End Sub
End Class
