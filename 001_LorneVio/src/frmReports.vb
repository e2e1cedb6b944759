' Lets the user pick one of a fixed list of stock reports, narrow it with optional filter
' controls, and shows the result in a Crystal Reports viewer on a separate dialog form. Choosing a
' report in cbReportType enables only the filters that apply to it. Running it builds a SQL query,
' then CreateSELECTstring adds a WHERE clause and a readable criteria line from the enabled,
' non-empty controls. The query fills a DataSet through either SQL Server Compact or SqlClient,
' depending on config.ServerType. The filled table is bound to a report class whose title, printed
' date, criteria and producer text objects are set before the dialog opens. The combo's item order
' must line up with the ReportTypes enum, because the selected index is compared directly with its
' values.
Option Strict Off
Option Explicit On

''' <summary>
''' Every method except cbReportType_SelectedIndexChanged starts with On Error Resume Next, so a
''' statement that raises an error is skipped and execution carries on with the next one instead of
''' leaving the method.
''' </summary>
Public Class frmReports

    'report names
    Private Enum ReportTypes As Integer
        ''' <summary>
        ''' Values count up from 0 in declaration order, and both btnRunReport_Click and
        ''' cbReportType_SelectedIndexChanged compare them with cbReportType.SelectedIndex. The
        ''' order here must therefore match the order in which frmReports_Load adds the combo items,
        ''' so that position 0 is current levels and position 14 is stock take exceptions.
        ''' </summary>
        STOCK_CURRENT_LEVELS
        STOCK_BELOW_REORDER
        STOCK_OUT_OF_STOCK
        ''' <summary>
        ''' STOCK_MOVEMENTS, STOCK_MOVEMENTS_BY_PRODUCT and STOCK_MOVEMENTS_SUMMARY run identical
        ''' SQL with identical filters and differ only in the report class that lays out the rows.
        ''' </summary>
        STOCK_MOVEMENTS
        STOCK_MOVEMENTS_BY_PRODUCT
        STOCK_MOVEMENTS_SUMMARY
        STOCK_MOVEMENT_EXCEPTIONS
        STOCK_TRANSACTIONS_BY_PRODUCT
        ''' <summary>
        ''' The three items-on-site values share a single branch in each Select Case; only the
        ''' consumable condition preset before CreateSELECTstring differs between them.
        ''' </summary>
        ITEMS_ON_SITE
        ITEMS_ON_SITE_CONSUMABLE_ONLY
        ITEMS_ON_SITE_NON_CONSUMABLE_ONLY
        ''' <summary>
        ''' These four values, 11 to 14, can only be selected when the licence check in
        ''' frmReports_Load added the matching combo items; without it the combo ends at index 10.
        ''' </summary>
        STOCK_TAKE_ENTIRE
        STOCK_TAKE_COUNTED
        STOCK_TAKE_VARIANCES
        STOCK_TAKE_EXCEPTIONS
    End Enum

    ''' <summary>
    ''' Calls CloseDB and resets the cursor whenever the form closes, including the Me.Close issued
    ''' from frmReports_Load after a failed OpenDB. Errors from either call are skipped, so neither
    ''' one stops the close.
    ''' </summary>
    Private Sub frmReports_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        CloseDB()
        Hourglass(False)
    End Sub

    Private Sub frmReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Sets up the form once when it loads: it opens the database, blanks the filter controls,
        ' relabels the additional-field captions, fills the report list and filter combos, then
        ' restores the cursor. Me.Close does not leave this handler, so the remaining setup lines
        ' still run after a failed OpenDB.
        On Error Resume Next
        'Open DB
        If Not OpenDB() Then Me.Close()

        'set up form
        CleanStart()

        'see if we need to change additional field descriptions
        If Not config.AF1.Trim = "" Then lblAF1.Text = Mid(config.AF1.Trim, 1, 20)
        ' As with AF1 just above, each caption is replaced only when its configured name is
        ' non-blank after trimming, and Mid keeps at most the first 20 characters. For example, a
        ' 26-character name shows characters 1 to 20, while a blank setting keeps the designer
        ' caption. CreateSELECTstring later reuses these captions in the criteria line.
        If Not config.AF2.Trim = "" Then lblAF2.Text = Mid(config.AF2.Trim, 1, 20)
        If Not config.AF3.Trim = "" Then lblAF3.Text = Mid(config.AF3.Trim, 1, 20)
        If Not config.AF4.Trim = "" Then lblAF4.Text = Mid(config.AF4.Trim, 1, 20)

        'populate report types combo
        With cbReportType
            ' Clearing first makes positions start at 0. Each item added below sits at the
            ' ReportTypes value it stands for, so inserting, removing or reordering an entry needs
            ' the same change to the enum.
            .Items.Clear()
            .Items.Add("Current stock levels and value")
            .Items.Add("Products below re-order level")
            .Items.Add("Products out of stock")
            .Items.Add("Stock movements [chronological]")
            .Items.Add("Stock movements [by product]")
            .Items.Add("Stock movements summary [by supplier code]")
            .Items.Add("Stock movement exceptions")
            .Items.Add("Stock transactions [by product]")
            .Items.Add("Items On-Site")
            .Items.Add("Items On-Site [consumable only]")
            .Items.Add("Items On-Site [non-consumable only]")

            ' The stock-take entries are added only when the bit with value 32 is set in
            ' Licence.LicenceInfo.Modules. They are appended last, so indexes 0 to 10 mean the
            ' same report whether or not they are present.
            If (Licence.LicenceInfo.Modules And 32) = 32 Then
                .Items.Add("Stock take results [entire database]")
                .Items.Add("Stock take results [counted products only]")
                .Items.Add("Stock take variances")
                .Items.Add("Stock take exceptions")
            End If

            'set selection
            .SelectedIndex = 0
        End With


        'populate mvmt type
        With cbType
            ' Position matters here: CreateSELECTstring turns index 0 (IN) into TRXType = 1 and
            ' index 1 (OUT) into TRXType = 2, so swapping these items would swap the filters.
            .Items.Clear()
            .Items.Add("IN")
            .Items.Add("OUT")
        End With

        'load stock groups
        LoadCombo(cbGroup, "")

        'load stock zones
        LoadCombo(cbZone, "")

        'load supplier codes
        LoadCombo(cbSupplier, "")

        'load additional fields
        LoadCombo(cbAF1, "")
        ' Each filter combo, including the other additional-field combos around this line, is
        ' filled through LoadCombo with an empty second argument. CreateSELECTstring reads only
        ' their Text, so whatever this fills only matters as a choice the user can pick.
        LoadCombo(cbAF2, "")
        LoadCombo(cbAF3, "")
        LoadCombo(cbAF4, "")

        'load ref no
        LoadCombo(cbRef, "")

        'load opids
        LoadCombo(cbOPID, "")

        'load serial nos
        LoadCombo(cbSerialNo, "")


        'set cursor
        Hourglass(False)

    End Sub

    ''' <summary>
    ''' Resets the direct children of the gb1 group box to an empty state. gb1.Controls holds only
    ''' direct children, so controls inside a nested container there are not reached. TypeName
    ''' returns the runtime class name, so a control whose class has some other name falls through
    ''' unchanged. Called from frmReports_Load and from the clear-selection button.
    ''' </summary>
    Private Sub CleanStart()
        On Error Resume Next
        Dim ctl As Object

        'go thru each control on gb1 and set up default values
        For Each ctl In gb1.Controls
            ' ctl is declared as Object, so the property assignments below are late-bound and
            ' resolved at run time, which Option Strict Off permits.
            Select Case TypeName(ctl)
                Case "TextBox"
                    ctl.Text = ""
                Case "ComboBox"
                    ctl.Text = ""
                    ' Clearing Text and then setting SelectedIndex to -1 leaves no item chosen.
                    ' CreateSELECTstring skips a combo whose Text is empty, so a reset combo adds
                    ' no condition.
                    ctl.SelectedIndex = -1
                Case "DateTimePicker"
                    ' The Value is set to now, but with Checked False CreateSELECTstring ignores
                    ' the picker, so a freshly reset form has no date limit.
                    ctl.Value = Now()
                    ctl.Checked = False
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns the gb1 filters to blank so the next run is unfiltered. The enabled state that
    ''' cbReportType_SelectedIndexChanged chose for the current report is left as it is.
    ''' </summary>
    Private Sub btnClearSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearSelection.Click
        On Error Resume Next
        CleanStart()
    End Sub

    ''' <summary>
    ''' Builds, fills and shows the report chosen in cbReportType. sql collects the WHERE clause and
    ''' hr the readable criteria, both extended by CreateSELECTstring. Each branch then fills a
    ''' named table, stops with a message when it is empty, binds the data to its report class and
    ''' sets the text objects. Both the empty and the normal path reach TheEnd, where the dialog
    ''' form created at the start is closed and disposed.
    ''' </summary>
    Private Sub btnRunReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRunReport.Click

        On Error Resume Next

        Dim cr As frmCrystal, sql, selection As String


        Hourglass(True)
        ' The viewer form is created before the Select so the TheEnd cleanup can close and dispose
        ' it on every path, including the early jump taken when no records are found.
        cr = New frmCrystal

        'clear criteria
        sql = ""
        ' hr starts empty; CreateSELECTstring joins each criterion onto it with a comma, and the
        ' finished text becomes the report's criteria line.
        Dim hr As String = ""
        ' selection stays empty, which leaves the viewer's SelectionFormula blank, in every branch
        ' except STOCK_TAKE_VARIANCES, which sets a variance formula before binding.
        selection = ""

        'what report?
        Select Case cbReportType.SelectedIndex
            ' Lists products in product code order, either all of them or only those matching the
            ' enabled filters. sql is still empty here, so CreateSELECTstring builds the condition
            ' list and also adds the leading WHERE; with no filters set, the query has no WHERE at
            ' all.
            Case ReportTypes.STOCK_CURRENT_LEVELS
                ' Each branch declares its own DataSet, SQL string, adapter and report variables
                ' inside its Case, so the same names can be reused across branches without
                ' clashing.
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone FROM Products p "
                ' The p. prefix is applied to the product code condition only; the other filter
                ' columns are written bare. For example, product code AB* with no other filter
                ' gives WHERE p.ProductCode Like 'AB%'.
                CreateSELECTstring(sql, hr, "p.")
                If sql.Length > 0 Then strSQL &= sql
                strSQL &= " ORDER BY p.ProductCode ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        ' Only the adapter for the configured server type runs. Both fill a table
                        ' named Products, the name the report's database table and the empty check
                        ' below expect.
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "Products")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "Products")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("Products").Rows.Count <= 0 Then
                    ' The message box title is the chosen report's combo text. GoTo TheEnd skips
                    ' ShowDialog but still reaches the Close and Dispose of the unused viewer
                    ' form.
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockLevelsCER

                'apply data to report
                With CR1
                    ' SetDataSource binds the DataSet to the report's Products table, so the
                    ' column names selected above have to match the fields that table defines in
                    ' the report class.
                    .Database.Tables("Products").SetDataSource(dsReport)
                    ' TryCast gives Nothing unless the layout holds a text object named txtTitle.
                    ' Each report class used in this method is therefore expected to contain
                    ' txtTitle, txtPrintedDate, txtReportCriteria and txtProducedBy.
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    ' The printed title is the combo item text, so renaming a combo entry also
                    ' renames the report heading and the dialog caption.
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    ' The format gives the full weekday name, a two-digit day, the full month name
                    ' and a four-digit year, written in the culture the application runs under.
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    ' hr is empty when no filter contributed, which leaves the criteria line on
                    ' the report blank.
                    txtReportCriteria.Text = hr


                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    ' The product and company names come from the assembly information exposed
                    ' through My.Application.Info.
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    ' The viewer shows only the rows pushed in above; its refresh, close and
                    ' group-tree buttons are hidden and drill-down is switched off. The same
                    ' settings are repeated in every branch.
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)

            ' Same products query as current levels, with the condition p.Quantity <
            ' p.MinStockLevel preset. A product with Quantity 3 and MinStockLevel 5 is listed; one
            ' with 5 and 5 is not.
            Case ReportTypes.STOCK_BELOW_REORDER
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone FROM Products p "
                sql = "WHERE p.Quantity < p.MinStockLevel "
                ' Because sql already starts with WHERE, CreateSELECTstring appends any filters
                ' after AND and leaves the prefix alone. A group filter of Tools gives WHERE
                ' p.Quantity < p.MinStockLevel  AND ProductGroup = 'Tools'.
                CreateSELECTstring(sql, hr, "p.")
                If sql.Length > 0 Then strSQL &= sql
                ' The trailing space in the preset condition and the leading space here keep the
                ' clauses separated when the strings are joined.
                strSQL &= " ORDER BY p.ProductCode ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "Products")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "Products")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("Products").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockReOrderCER

                'apply data to report
                With CR1
                    ' Bound the same way as the current-levels report, but to StockReOrderCER,
                    ' whose data table is also named Products.
                    .Database.Tables("Products").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' Uses the products query with Quantity <= 0, so zero and negative quantities both
            ' count as out of stock; a product standing at -2 is listed alongside one at 0.
            Case ReportTypes.STOCK_OUT_OF_STOCK
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone FROM Products p "
                sql = "WHERE p.Quantity <= 0 "
                ' As with the re-order report, the preset WHERE makes CreateSELECTstring continue
                ' with AND rather than add its own WHERE.
                CreateSELECTstring(sql, hr, "p.")

                If sql.Length > 0 Then strSQL &= sql
                strSQL &= " ORDER BY p.ProductCode ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "Products")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "Products")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("Products").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockOutOfStockCER

                'apply data to report
                With CR1
                    .Database.Tables("Products").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' Joins each product to its transactions. The inner join drops transactions whose
            ' product code has no Products row. The preset condition keeps only rows with
            ' Exception = 0 and TRXType 1 or 2, the two values cbType maps to IN and OUT.
            Case ReportTypes.STOCK_MOVEMENTS
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,t.TRXType,t.OPID,t.RefNo,t.Quantity as ADJQuantity,t.DTS,t.Exception,t.SerialNo FROM Products p INNER JOIN Transactions t ON t.ProductCode = p.ProductCode "
                sql = "WHERE t.Exception = 0 AND (t.TRXType = 1 OR t.TRXType = 2)"
                ' The p. prefix makes the product code filter test the Products side of the join;
                ' the date, reference, operator, serial and type filters enabled for this report
                ' are written without a prefix.
                CreateSELECTstring(sql, hr, "p.")
                If sql.Length > 0 Then strSQL &= sql
                ' Ordering by t.DTS lists the movements chronologically, oldest first.
                strSQL &= " ORDER BY t.DTS ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        ' The movement queries fill a table named StockData, the table the
                        ' movement report classes bind to and the empty check reads.
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("StockData").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockMovementsCER

                'apply data to report
                With CR1
                    .Database.Tables("StockData").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' Runs exactly the same SQL, filters and ordering as STOCK_MOVEMENTS. Only the report
            ' class, StockMovementsByProdCER, differs, so any arrangement by product comes from
            ' that report's layout.
            Case ReportTypes.STOCK_MOVEMENTS_BY_PRODUCT
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,t.TRXType,t.OPID,t.RefNo,t.Quantity as ADJQuantity,t.DTS,t.Exception,t.SerialNo FROM Products p INNER JOIN Transactions t ON t.ProductCode = p.ProductCode "
                sql = "WHERE t.Exception = 0 AND (t.TRXType = 1 OR t.TRXType = 2)"
                CreateSELECTstring(sql, hr, "p.")
                If sql.Length > 0 Then strSQL &= sql
                strSQL &= " ORDER BY t.DTS ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("StockData").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockMovementsByProdCER

                'apply data to report
                With CR1
                    .Database.Tables("StockData").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' Same join as the movement reports, but the preset condition also admits TRXType 4
            ' and 5 besides 1 and 2. cbType is disabled for this report, so no IN or OUT
            ' restriction can narrow it.
            Case ReportTypes.STOCK_TRANSACTIONS_BY_PRODUCT
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,t.TRXType,t.OPID,t.RefNo,t.Quantity as ADJQuantity,t.DTS,t.Exception,t.SerialNo FROM Products p INNER JOIN Transactions t ON t.ProductCode = p.ProductCode "
                sql = "WHERE t.Exception = 0 AND (t.TRXType = 1 OR t.TRXType = 2 OR t.trxtype = 4 or t.trxtype = 5)"
                CreateSELECTstring(sql, hr, "p.")
                If sql.Length > 0 Then strSQL &= sql
                ' Rows are in time order here too; any grouping by product comes from the
                ' StockTransactionsByProdCER layout.
                strSQL &= " ORDER BY t.DTS ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("StockData").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockTransactionsByProdCER

                'apply data to report
                With CR1
                    .Database.Tables("StockData").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' Same SQL and filters as STOCK_MOVEMENTS. StockMovementsSummaryCER receives every
            ' matching movement row, so any totals by supplier code are worked out in that
            ' report's layout rather than in the query.
            Case ReportTypes.STOCK_MOVEMENTS_SUMMARY
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,t.TRXType,t.OPID,t.RefNo,t.Quantity as ADJQuantity,t.DTS,t.Exception,t.SerialNo FROM Products p INNER JOIN Transactions t ON t.ProductCode = p.ProductCode "
                sql = "WHERE t.Exception = 0 AND (t.TRXType = 1 OR t.TRXType = 2)"
                CreateSELECTstring(sql, hr, "p.")
                If sql.Length > 0 Then strSQL &= sql
                strSQL &= " ORDER BY t.DTS ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("StockData").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockMovementsSummaryCER

                'apply data to report
                With CR1
                    .Database.Tables("StockData").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName


                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' Starts from Transactions and left-joins Products, so transactions with Exception = 1
            ' are listed even when their product code has no Products row; for those, every p.
            ' column is null. The product code is therefore taken from t.ProductCode, and the t.
            ' prefix is passed so the code filter tests the transaction side.
            Case ReportTypes.STOCK_MOVEMENT_EXCEPTIONS
                Dim dsReport As New DataSet
                'buld sql statement
                Dim strSQL As String = "SELECT t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,t.TRXType,t.OPID,t.RefNo,t.Quantity as ADJQuantity,t.DTS,t.Exception,t.SerialNo FROM Transactions t LEFT OUTER JOIN Products p ON p.ProductCode = t.ProductCode "
                sql = "WHERE t.Exception = 1 AND (t.TRXType = 1 OR t.TRXType = 2)"
                ' For this report cbReportType_SelectedIndexChanged turns off the group, zone,
                ' supplier and additional-field combos. Conditions can then come only from the
                ' product code box, reference, operator, serial number, dates and movement type.
                CreateSELECTstring(sql, hr, "t.")
                If sql.Length > 0 Then strSQL &= sql
                strSQL &= " ORDER BY t.DTS ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "StockData")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("StockData").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockExceptionsCER

                'apply data to report
                With CR1
                    .Database.Tables("StockData").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' Sums the Exception = 0 transactions of TRXType 3 per product and compares each total
            ' with the product's stored quantity. Grouping on every selected product column gives
            ' one row per product code, and MAX(t.DTS) keeps the latest of that product's entries.
            Case ReportTypes.STOCK_TAKE_COUNTED
                Dim dsReport As New DataSet
                Dim strSQL As String = ""
                'buld sql statement
                strSQL = "SELECT t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,SUM(t.Quantity) AS ST_Quantity, MAX(t.DTS) AS DTS, (SUM(t.Quantity) - p.Quantity) as Difference FROM Transactions t LEFT JOIN Products p ON p.ProductCode = t.ProductCode "
                ' Combined with the left join, p.Quantity IS NOT NULL drops rows whose product
                ' quantity is null, which includes entries for codes with no Products row.
                ' STOCK_TAKE_EXCEPTIONS keeps exactly those rows instead.
                sql = "WHERE t.Exception = 0 AND t.TRXType = 3 and p.Quantity IS NOT NULL"
                ' The t. prefix makes the product code filter test t.ProductCode, the column the
                ' query groups and orders by.
                CreateSELECTstring(sql, hr, "t.")
                If sql.Length > 0 Then strSQL &= sql
                ' GROUP BY must list every non-aggregated column of the SELECT, so adding a
                ' product column to the query means adding it here too.
                strSQL &= " GROUP BY t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone"
                strSQL &= " ORDER BY t.ProductCode ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        ' Stocktake is the table name shared by all four stock-take reports and
                        ' the one used in the {Stocktake.Difference} selection formula.
                        DA.Fill(dsReport, "Stocktake")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "Stocktake")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("Stocktake").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockTakeCER

                'apply data to report
                With CR1
                    .Database.Tables("Stocktake").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    ' selection is still empty for this report, so the viewer adds no record
                    ' filter on top of the SQL result.
                    .SelectionFormula = selection
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)

            ' Runs the same query as STOCK_TAKE_COUNTED; the variance filtering is done in Crystal
            ' with the selection formula set below. A row with ST_Quantity 10 and Quantity 12
            ' (Difference -2) is shown, while one with 12 and 12 is hidden. The empty check counts
            ' the SQL rows before that formula applies.
            Case ReportTypes.STOCK_TAKE_VARIANCES
                Dim dsReport As New DataSet
                Dim strSQL As String = ""
                'buld sql statement
                strSQL = "SELECT t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,SUM(t.Quantity) AS ST_Quantity, MAX(t.DTS) AS DTS, (SUM(t.Quantity) - p.Quantity) as Difference FROM Transactions t LEFT JOIN Products p ON p.ProductCode = t.ProductCode "
                sql = "WHERE t.Exception = 0 AND t.TRXType = 3 and p.Quantity IS NOT NULL"
                CreateSELECTstring(sql, hr, "t.")
                If sql.Length > 0 Then strSQL &= sql
                strSQL &= " GROUP BY t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone"
                strSQL &= " ORDER BY t.ProductCode ASC"


                'final selection to display only variances
                selection = "{Stocktake.Difference} <> 0"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "Stocktake")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "Stocktake")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("Stocktake").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockTakeCER

                'apply data to report
                With CR1
                    .Database.Tables("Stocktake").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    ' Setting the formula on the viewer filters the records shown after the data
                    ' has been bound, which is where the variance-only view comes from.
                    .SelectionFormula = selection
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)

            ' Lists every product, counted or not, by merging two queries in memory: the first
            ' returns products, the second returns per-product totals of TRXType 3 transactions.
            ' The merged rows go into a hand-built table named Stocktake whose columns mirror the
            ' other stock-take queries, so the same StockTakeCER layout can show them.
            Case ReportTypes.STOCK_TAKE_ENTIRE
                Dim stSQL As String = ""
                Dim dtStocktake As New DataTable("Stocktake")

                'build table to hold the results
                With dtStocktake
                    ' Column names and types must match the Stocktake table defined in
                    ' StockTakeCER. Prices, levels and quantities are held as Double and DTS as
                    ' DateTime.
                    .Columns.Add("ProductCode", System.Type.GetType("System.String"))
                    .Columns.Add("ProductCode2", System.Type.GetType("System.String"))
                    .Columns.Add("LongDescription", System.Type.GetType("System.String"))
                    .Columns.Add("ShortDescription", System.Type.GetType("System.String"))
                    .Columns.Add("BuyPrice", System.Type.GetType("System.Double"))
                    .Columns.Add("SellPrice", System.Type.GetType("System.Double"))
                    .Columns.Add("MinStockLevel", System.Type.GetType("System.Double"))
                    .Columns.Add("SupplierCode", System.Type.GetType("System.String"))
                    .Columns.Add("ProductGroup", System.Type.GetType("System.String"))
                    .Columns.Add("AF1", System.Type.GetType("System.String"))
                    .Columns.Add("AF2", System.Type.GetType("System.String"))
                    .Columns.Add("AF3", System.Type.GetType("System.String"))
                    .Columns.Add("AF4", System.Type.GetType("System.String"))
                    .Columns.Add("Quantity", System.Type.GetType("System.Double"))
                    .Columns.Add("Zone", System.Type.GetType("System.String"))
                    .Columns.Add("ST_Quantity", System.Type.GetType("System.Double"))
                    .Columns.Add("DTS", System.Type.GetType("System.DateTime"))
                    .Columns.Add("Difference", System.Type.GetType("System.Double"))
                End With

                'buld sql statement
                stSQL = "SELECT p.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel, p.SupplierCode, p.ProductGroup, p.AF1, p.AF2, p.AF3, p.AF4, p.Quantity, p.Zone FROM Products AS p "
                ' sql is still empty here, so CreateSELECTstring supplies the WHERE itself; only
                ' the product-side filters are enabled for this report.
                CreateSELECTstring(sql, hr, "p.")
                If sql.Length > 0 Then stSQL &= sql
                stSQL &= "ORDER BY p.ProductCode ASC"

                'get products and merge in the stock take totals
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim dsReport As New DataSet
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(stSQL, cn_SQLCE)
                        ' The mapping renames the adapter's default result table, Table, to
                        ' Report, which is the table the loop below reads.
                        DA.TableMappings.Add("Table", "Report")
                        DA.Fill(dsReport)
                        DA.Dispose()
                        ' The summary groups every TRXType 3 transaction by product code. It has
                        ' no Exception condition, so its totals take in all such rows, unlike the
                        ' grouped query of the counted report.
                        stSQL = "SELECT t.ProductCode,SUM(t.Quantity) AS ST_Quantity, MAX(t.DTS) AS DTS FROM Transactions t WHERE t.trxtype = 3 GROUP BY t.ProductCode"
                        Dim cmd As New SqlServerCe.SqlCeCommand(stSQL, cn_SQLCE)
                        Dim DASummary As New SqlServerCe.SqlCeDataAdapter
                        Dim dsSummary As New DataSet
                        Dim dtSummary As DataTable
                        DASummary.SelectCommand = cmd
                        DASummary.Fill(dsSummary, "summary")
                        dtSummary = dsSummary.Tables("summary")
                        ' A DataView over the summary lets each product find its total through a
                        ' RowFilter expression instead of running another query per product.
                        Dim dvSummary As New DataView(dtSummary)
                        For Each reportRow As DataRow In dsReport.Tables("Report").Rows
                            Dim newRow As DataRow = dtStocktake.NewRow
                            newRow("ProductCode") = reportRow("ProductCode")
                            newRow("ProductCode2") = reportRow("ProductCode2")
                            newRow("LongDescription") = reportRow("LongDescription")
                            newRow("ShortDescription") = reportRow("ShortDescription")
                            newRow("BuyPrice") = reportRow("BuyPrice")
                            newRow("SellPrice") = reportRow("SellPrice")
                            newRow("MinStockLevel") = reportRow("MinStockLevel")
                            newRow("SupplierCode") = reportRow("SupplierCode")
                            newRow("ProductGroup") = reportRow("ProductGroup")
                            newRow("AF1") = reportRow("AF1")
                            newRow("AF2") = reportRow("AF2")
                            newRow("AF3") = reportRow("AF3")
                            newRow("AF4") = reportRow("AF4")
                            newRow("Quantity") = reportRow("Quantity")
                            newRow("Zone") = reportRow("Zone")
                            ' The filter is a DataView expression, not SQL; single quotes in the
                            ' code are doubled to keep the literal intact, so a code O'B becomes
                            ' ProductCode = 'O''B'.
                            dvSummary.RowFilter = "ProductCode = '" & reportRow("ProductCode").ToString.Replace("'", "''") & "'"
                            ' A product with no TRXType 3 transactions gets no match, so its
                            ' ST_Quantity, DTS and Difference stay DBNull but the row is still
                            ' added.
                            If dvSummary.Count > 0 Then
                                newRow("ST_Quantity") = dvSummary(0)("ST_Quantity")
                                newRow("DTS") = dvSummary(0)("DTS")
                                ' Difference is the summed total minus the stored quantity, worked
                                ' out late-bound on Object values: a total of 10 against a stored
                                ' 12 gives -2.
                                newRow("Difference") = dvSummary(0)("ST_Quantity") - reportRow("Quantity")
                            End If
                            dtStocktake.Rows.Add(newRow)
                        Next
                    ' The same two-query merge as the SQL Server Compact branch, using SqlClient
                    ' objects on cn_SQL, so any change to the merge has to be made in both
                    ' branches.
                    Case ServerTypes.DBENGINE
                        Dim dsReport As New DataSet
                        Dim DA As New SqlClient.SqlDataAdapter(stSQL, cn_SQL)
                        DA.TableMappings.Add("Table", "Report")
                        DA.Fill(dsReport)
                        DA.Dispose()
                        stSQL = "SELECT t.ProductCode,SUM(t.Quantity) AS ST_Quantity, MAX(t.DTS) AS DTS FROM Transactions t WHERE t.trxtype = 3 GROUP BY t.ProductCode"
                        Dim cmd As New SqlClient.SqlCommand(stSQL, cn_SQL)
                        Dim DASummary As New SqlClient.SqlDataAdapter
                        Dim dsSummary As New DataSet
                        Dim dtSummary As DataTable
                        DASummary.SelectCommand = cmd
                        DASummary.Fill(dsSummary, "summary")
                        dtSummary = dsSummary.Tables("summary")
                        Dim dvSummary As New DataView(dtSummary)
                        For Each reportRow As DataRow In dsReport.Tables("Report").Rows
                            Dim newRow As DataRow = dtStocktake.NewRow
                            newRow("ProductCode") = reportRow("ProductCode")
                            newRow("ProductCode2") = reportRow("ProductCode2")
                            newRow("LongDescription") = reportRow("LongDescription")
                            newRow("ShortDescription") = reportRow("ShortDescription")
                            newRow("BuyPrice") = reportRow("BuyPrice")
                            newRow("SellPrice") = reportRow("SellPrice")
                            newRow("MinStockLevel") = reportRow("MinStockLevel")
                            newRow("SupplierCode") = reportRow("SupplierCode")
                            newRow("ProductGroup") = reportRow("ProductGroup")
                            newRow("AF1") = reportRow("AF1")
                            newRow("AF2") = reportRow("AF2")
                            newRow("AF3") = reportRow("AF3")
                            newRow("AF4") = reportRow("AF4")
                            newRow("Quantity") = reportRow("Quantity")
                            newRow("Zone") = reportRow("Zone")
                            dvSummary.RowFilter = "ProductCode = '" & reportRow("ProductCode").ToString.Replace("'", "''") & "'"
                            If dvSummary.Count > 0 Then
                                newRow("ST_Quantity") = dvSummary(0)("ST_Quantity")
                                newRow("DTS") = dvSummary(0)("DTS")
                                newRow("Difference") = dvSummary(0)("ST_Quantity") - reportRow("Quantity")
                            End If
                            dtStocktake.Rows.Add(newRow)
                        Next
                End Select

                'check if any data was returned
                If dtStocktake.Rows.Count <= 0 Then
                    ' Every product row returned by the first query is added whether it was
                    ' counted or not, so this table is empty only when no product matched the
                    ' filters.
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockTakeCER

                'apply data to report
                With CR1
                    ' SetDataSource receives the DataTable itself rather than a DataSet; its name,
                    ' Stocktake, matches the report's table.
                    .Database.Tables("Stocktake").SetDataSource(dtStocktake)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr


                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .SelectionFormula = selection
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)

            ' Lists Exception = 0 transactions of TRXType 3 whose product quantity is null. It
            ' uses the grouped query of STOCK_TAKE_COUNTED but with p.Quantity IS NULL. Codes with
            ' no Products row land here with every p. column null, and Difference is null because
            ' it is computed from the null p.Quantity.
            Case ReportTypes.STOCK_TAKE_EXCEPTIONS
                Dim dsReport As New DataSet
                Dim strSQL As String = ""
                'buld sql statement
                strSQL = "SELECT t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,SUM(t.Quantity) AS ST_Quantity, MAX(t.DTS) AS DTS, (SUM(t.Quantity) - p.Quantity) as Difference FROM Transactions t LEFT JOIN Products p ON p.ProductCode = t.ProductCode "
                sql = "WHERE t.Exception = 0 AND t.TRXType = 3 and p.Quantity IS NULL"
                ' cbReportType_SelectedIndexChanged disables every filter combo, date picker and
                ' type box for this report, so only the product code box, if enabled, can add a
                ' condition, tested against t.ProductCode.
                CreateSELECTstring(sql, hr, "t.")
                If sql.Length > 0 Then strSQL &= sql
                strSQL &= " GROUP BY t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription,p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone"
                strSQL &= " ORDER BY t.ProductCode ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(strSQL, cn_SQLCE)
                        DA.Fill(dsReport, "Stocktake")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(strSQL, cn_SQL)
                        DA.Fill(dsReport, "Stocktake")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("Stocktake").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim CR1 As New StockTakeExceptionsCER

                'apply data to report
                With CR1
                    .Database.Tables("Stocktake").SetDataSource(dsReport)
                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    .ReportSource = CR1
                    .SelectionFormula = selection
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
            ' For each product and reference number, totals OUT movement quantities and IN
            ' quantities and reports OUT minus IN as Difference. OUT 10 and IN 7 give 3 and the
            ' row is shown; OUT 5 and IN 5 give 0 and the record selection formula below removes
            ' it.
            Case ReportTypes.ITEMS_ON_SITE, ReportTypes.ITEMS_ON_SITE_CONSUMABLE_ONLY, ReportTypes.ITEMS_ON_SITE_NON_CONSUMABLE_ONLY
                Dim dsReport As New DataSet
                ' The transaction type numbers in the CASE expressions come from Common.TRXTypes
                ' through Val(...).ToString rather than being written as literals. A null
                ' SellPrice or Consumable is reported as 0, and the left join keeps transactions
                ' whose product is missing, with their p. columns null.
                Dim inSQL As String = ""

                'build sql statement
                inSQL = "SELECT t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription," & _
                        "p.BuyPrice,CASE WHEN p.SellPrice IS NULL THEN 0 ELSE p.SellPrice END AS SellPrice," & _
                        "p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone," & _
                        "SUM (CASE WHEN TRXType = " & Val(Common.TRXTypes.StockMovementOUT).ToString & " THEN t.Quantity ELSE 0 END) AS OUTcnt, " & _
                        "SUM (CASE WHEN TRXType = " & Val(Common.TRXTypes.StockMovementIN).ToString & " THEN t.Quantity ELSE 0 END) AS INcnt, " & _
                        "SUM (CASE WHEN TRXType = " & Val(Common.TRXTypes.StockMovementOUT).ToString & " THEN t.Quantity ELSE 0 END)  - SUM (CASE WHEN TRXType = " & Val(Common.TRXTypes.StockMovementIN).ToString & " THEN t.Quantity ELSE 0 END) AS Difference, " & _
                        "CASE WHEN p.Consumable IS NULL THEN 0 ELSE p.Consumable END AS Consumable, t.RefNo FROM Transactions t LEFT JOIN Products p ON p.ProductCode = t.ProductCode "

                ' Only the two narrowed variants preset a WHERE. For plain ITEMS_ON_SITE, sql
                ' stays empty and CreateSELECTstring adds the WHERE only if a filter is set. A
                ' Consumable of null or 0 counts as non-consumable, and any other value as
                ' consumable.
                Select Case cbReportType.SelectedIndex
                    Case ReportTypes.ITEMS_ON_SITE_CONSUMABLE_ONLY
                        sql = "WHERE p.Consumable <> 0 AND p.Consumable IS NOT NULL "
                    Case ReportTypes.ITEMS_ON_SITE_NON_CONSUMABLE_ONLY
                        sql = "WHERE (p.Consumable IS NULL OR p.Consumable = 0) "
                End Select

                'create rest of sql statement
                CreateSELECTstring(sql, hr, "t.")
                ' The filters land before GROUP BY, so they restrict individual transactions,
                ' including the date range and reference number that
                ' cbReportType_SelectedIndexChanged enables for these reports.
                If sql.Length > 0 Then inSQL &= sql

                ' RefNo is part of the grouping, so a product appears once for each reference
                ' number. Consumable is grouped on its raw column, while the SELECT reports nulls
                ' in it as 0.
                inSQL &= " GROUP BY t.ProductCode,p.ProductCode2,p.LongDescription,p.ShortDescription," & _
                       "p.BuyPrice,p.SellPrice,p.MinStockLevel,p.SupplierCode,p.ProductGroup,p.AF1,p.AF2,p.AF3,p.AF4,p.Quantity,p.Zone,p.Consumable,t.RefNo"
                inSQL &= " ORDER BY t.ProductCode ASC"

                'get records
                Select Case config.ServerType
                    Case ServerTypes.SQLCE
                        Dim DA As New SqlServerCe.SqlCeDataAdapter(inSQL, cn_SQLCE)
                        DA.Fill(dsReport, "ItemsOnSite")
                        DA.Dispose()
                    Case ServerTypes.DBENGINE
                        Dim DA As New SqlClient.SqlDataAdapter(inSQL, cn_SQL)
                        DA.Fill(dsReport, "ItemsOnSite")
                        DA.Dispose()
                End Select

                'check if any data was returned
                If dsReport.Tables("ItemsOnSite").Rows.Count <= 0 Then
                    MsgBox("No records found", vbInformation, cbReportType.Items(cbReportType.SelectedIndex))
                    GoTo TheEnd
                End If

                'initialise default report
                Dim cr1 As New ItemsOnSiteCER

                'apply data to report
                With cr1
                    ' Here the filter is set on the report's own RecordSelectionFormula, not
                    ' through the selection variable, so only rows with a nonzero Difference are
                    ' printed. The viewer below still receives selection, which is empty for this
                    ' branch.
                    .Database.Tables("ItemsOnSite").SetDataSource(dsReport)
                    'do selection formula
                    .RecordSelectionFormula = "{ItemsOnSite.Difference} <> 0"

                    Dim txtTitle As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtTitle"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTitle.Text = CType(cbReportType.Items(cbReportType.SelectedIndex), String)

                    'add printed date

                    Dim txtPrintedDate As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtPrintedDate"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")

                    'add criteria
                    Dim txtReportCriteria As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtReportCriteria"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtReportCriteria.Text = hr

                    'add produceby
                    Dim txtProducedBy As CrystalDecisions.CrystalReports.Engine.TextObject = TryCast(.ReportDefinition.ReportObjects.Item("txtProducedBy"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName

                End With

                'add to crystal reports component
                With cr.CrystalReportViewer1
                    ' cr1 refers to the variable declared above as cr1; VB names are
                    ' case-insensitive, so it is the report object, distinct from the dialog form
                    ' cr.
                    .ReportSource = cr1
                    .SelectionFormula = selection
                    .ShowRefreshButton = False
                    .ShowCloseButton = False
                    .ShowGroupTreeButton = False
                    .EnableDrillDown = False
                End With

                'set form text
                cr.Text = cbReportType.Items(cbReportType.SelectedIndex)
        End Select

        'show report
        cr.ShowDialog()

        'tidy up
TheEnd:
        'clean up
        cr.Close()
        ' Close and Dispose run on both paths: after the dialog returns, and after a GoTo TheEnd
        ' for no records, when the form was never shown.
        cr.Dispose()

        'set cursor
        Hourglass(False)

    End Sub

    ''' <summary>
    ''' Adds one condition to sql and one readable phrase to hr for each enabled control with a
    ''' non-empty value, in a fixed order: product code, group, zone, supplier, AF1 to AF4,
    ''' reference, operator, serial number, dates, movement type. Both strings are ByRef and
    ''' extended in place, so a caller may preset sql with its own WHERE. The function returns True
    ''' at its single exit, and callers ignore the value.
    ''' </summary>
    Private Function CreateSELECTstring(ByRef sql As String, ByRef hr As String, Optional ByVal ProductCode_tablename As String = "") As Boolean
        On Error Resume Next

        ' cond holds either = or Like and is recomputed for each control that contributes.
        Dim cond As String = ""

        'check product code
        With txtProductCode
            If .Enabled Then
                If Not .Text = "" Then
                    ' A value containing * switches the comparison to Like, and every * in sql
                    ' becomes the SQL % wildcard at the end of the function. AB* therefore yields
                    ' Like 'AB%' in sql but Like 'AB*' in hr.
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    ' The AND separator is added only when sql already holds text, so the first
                    ' condition is written bare and a preset WHERE clause is continued with AND.
                    If Not sql = "" Then sql = sql & " AND "
                    ' Only this condition carries the table prefix. Doubling single quotes keeps
                    ' the text inside the SQL literal, so O'B is sent as 'O''B', while hr shows it
                    ' as typed.
                    sql = sql & ProductCode_tablename & "ProductCode " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & "Product Code " & cond & " '" & .Text & "'"
                End If
            End If
        End With

        'check group ...
        With cbGroup
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    ' From here on the column names carry no prefix, so in the joined queries each
                    ' has to name a column that only one of the joined tables has.
                    sql = sql & "ProductGroup " & cond & " '" & .Text.Replace("'", "''") & "'"


                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & "Product Group " & cond & " '" & .Text & "'"
                End If
            End If
        End With

        'check Zone ...
        With cbZone
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    ' Entering just * gives Zone Like '%', which matches every zone that is not
                    ' null.
                    sql = sql & "Zone " & cond & " '" & .Text.Replace("'", "''") & "'"


                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & "Zone " & cond & " '" & .Text & "'"
                End If
            End If
        End With

        'check Supplier ...
        With cbSupplier
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    sql = sql & "SupplierCode " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & "Supplier Code " & cond & " '" & .Text & "'"
                End If
            End If
        End With

        'check AF1 ...
        With cbAF1
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    sql = sql & "AF1 " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    ' The readable phrase uses the label caption set in frmReports_Load, so a
                    ' renamed additional field shows under its configured name in the criteria
                    ' line; the same holds for AF2 to AF4 below.
                    hr = hr & lblAF1.Text & " " & cond & " '" & .Text & "'"
                End If
            End If
        End With
        'check AF2 ...
        With cbAF2
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    sql = sql & "AF2 " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & lblAF2.Text & " " & cond & " '" & .Text & "'"
                End If
            End If
        End With
        'check AF3 ...
        With cbAF3
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    sql = sql & "AF3 " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & lblAF3.Text & " " & cond & " '" & .Text & "'"
                End If
            End If
        End With
        'check AF4 ...
        With cbAF4
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    sql = sql & "AF4 " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & lblAF4.Text & " " & cond & " '" & .Text & "'"
                End If
            End If
        End With

        'check Ref No ...
        With cbRef
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    ' RefNo, OPID and SerialNo are selected from t. in the queries, and their
                    ' combos are enabled only for reports that read Transactions.
                    sql = sql & "RefNo " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & "Reference No. " & cond & " '" & .Text & "'"
                End If
            End If
        End With

        'check OPID ...
        With cbOPID
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    sql = sql & "OPID " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & "Operator ID " & cond & " '" & .Text & "'"
                End If
            End If
        End With

        'check Serial No ...
        With cbSerialNo
            If .Enabled Then
                If Not .Text = "" Then
                    cond = IIf(Not .Text.Contains("*"), "=", "Like")
                    If Not sql = "" Then sql = sql & " AND "
                    sql = sql & "SerialNo " & cond & " '" & .Text.Replace("'", "''") & "'"

                    If Not hr = "" Then hr = hr & ", "
                    hr = hr & "Serial No " & cond & " '" & .Text & "'"
                End If
            End If
        End With
        'check both date time pickers ...

        If dtpStart.Enabled And dtpEnd.Enabled Then
            ' Date filters apply only when both pickers are enabled. Each picker's check box then
            ' decides on its own whether it adds a bound, giving a closed range, an open start or
            ' an open end.
            If dtpStart.Checked And dtpEnd.Checked Then
                If Not hr = "" Then hr = hr & ", "
                ' The readable text shows day/month/year with whole-day times for display only;
                ' the SQL conditions below use a year-month-day form instead.
                hr = hr & "Datetime stamps between '" & Format(DateValue(dtpStart.Value), "dd/MM/yyyy ") & " 00:00:00' and '" & Format(DateValue(dtpEnd.Value), "dd/MM/yyyy ") & " 23:59:59'"
            ElseIf dtpStart.Checked And Not dtpEnd.Checked Then
                If Not hr = "" Then hr = hr & ", "
                hr = hr & "Datetime stamps from '" & Format(DateValue(dtpStart.Value), "dd/MM/yyyy ") & " 00:00:00'"
            ElseIf Not dtpStart.Checked And dtpEnd.Checked Then
                If Not hr = "" Then hr = hr & ", "
                hr = hr & "Datetime stamps upto '" & Format(DateValue(dtpEnd.Value), "dd/MM/yyyy ") & " 23:59:59'"
            End If
            'check start date ...
            If dtpStart.Checked Then
                If Not sql = "" Then sql = sql & " AND "
                ' DateValue drops the time part of the picker value, so the start bound is
                ' midnight of the chosen day. The format string already ends in a space, so two
                ' spaces come before the time in the literal.
                sql = sql & "DTS >= '" & Format(DateValue(dtpStart.Value), "yyyy-MM-dd ") & " 00:00:00 AM'"
            End If
            'check end date ...
            If dtpEnd.Checked Then
                If Not sql = "" Then sql = sql & " AND "
                ' The end bound is 11:59:59 PM of the chosen day, so stamps up to the last whole
                ' second of that day are included.
                sql = sql & "DTS <= '" & Format(DateValue(dtpEnd.Value), "yyyy-MM-dd ") & " 11:59:59 PM'"
            End If
        End If

        'check type ...
        With cbType
            If .Enabled Then
                If Not .Text = "" Then
                    ' The selected position, not the text, decides the TRXType: 0 (IN) gives
                    ' TRXType = 1 and 1 (OUT) gives TRXType = 2. If text is present but no item is
                    ' selected, neither case adds anything.
                    Select Case .SelectedIndex
                        Case 0
                            If Not sql = "" Then sql = sql & " AND "
                            sql = sql & "TRXType = 1"
                            If Not hr = "" Then hr = hr & ", "
                            hr = hr & "Movement Type = '" & .Text & "'"
                        Case 1
                            If Not sql = "" Then sql = sql & " AND "
                            sql = sql & "TRXType = 2"
                            If Not hr = "" Then hr = hr & ", "
                            hr = hr & "Movement Type = '" & .Text & "'"
                    End Select
                End If
            End If
        End With

        'prepend 'WHERE to sql statement
        If sql.Length > 0 Then
            ' The check ignores case, so a preset WHERE from the caller is kept rather than
            ' doubled; otherwise WHERE is put in front. With only a group filter, ProductGroup =
            ' 'Tools' becomes WHERE ProductGroup = 'Tools'.
            If Not sql.ToLower.StartsWith("where") Then
                sql = "WHERE " & sql
            End If
        End If

        'change *'s to % for wildcards
        sql = sql.Replace("*", "%")

        'all done
        Return True
    End Function

    ''' <summary>
    ''' Enables or disables each filter label and control for the chosen report. This decides which
    ''' filters count, because CreateSELECTstring reads only enabled controls. Disabling a control
    ''' does not clear its text, so a value entered earlier takes effect again when a later report
    ''' re-enables it. txtProductCode is not touched here. It also runs when frmReports_Load sets
    ''' SelectedIndex to 0.
    ''' </summary>
    Private Sub cbReportType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbReportType.SelectedIndexChanged

        'enable selections depending on report
        Select Case cbReportType.SelectedIndex
            ' These three reports query Products alone, so the transaction filters (reference,
            ' operator, serial number, dates, movement type) are switched off.
            Case ReportTypes.STOCK_CURRENT_LEVELS, ReportTypes.STOCK_BELOW_REORDER, ReportTypes.STOCK_OUT_OF_STOCK
                'enable the latter controls
                lblGroup.Enabled = True
                lblZone.Enabled = True
                lblSupplierCode.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                cbGroup.Enabled = True
                cbZone.Enabled = True
                cbSupplier.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                lblRefNo.Enabled = False
                lblOPID.Enabled = False
                lblStart.Enabled = False
                lblEnd.Enabled = False
                lblSerialNo.Enabled = False
                lblType.Enabled = False
                cbRef.Enabled = False
                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                dtpStart.Enabled = False
                dtpEnd.Enabled = False
                cbType.Enabled = False

            ' The movement reports query the product and transaction join, so every filter is
            ' switched on.
            Case ReportTypes.STOCK_MOVEMENTS, ReportTypes.STOCK_MOVEMENTS_BY_PRODUCT, ReportTypes.STOCK_MOVEMENTS_SUMMARY
                'enable the latter controls
                lblGroup.Enabled = True
                lblZone.Enabled = True
                lblSupplierCode.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                cbGroup.Enabled = True
                cbZone.Enabled = True
                cbSupplier.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                lblRefNo.Enabled = True
                lblOPID.Enabled = True
                lblStart.Enabled = True
                lblEnd.Enabled = True
                lblSerialNo.Enabled = True
                lblType.Enabled = True
                cbRef.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True
                dtpStart.Enabled = True
                dtpEnd.Enabled = True
                cbType.Enabled = True

            ' Same as the movement reports except the movement type, since this report's preset
            ' condition covers more TRX types than cbType can pick.
            Case ReportTypes.STOCK_TRANSACTIONS_BY_PRODUCT
                'enable the latter controls
                lblGroup.Enabled = True
                lblZone.Enabled = True
                lblSupplierCode.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                cbGroup.Enabled = True
                cbZone.Enabled = True
                cbSupplier.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                lblRefNo.Enabled = True
                lblOPID.Enabled = True
                lblStart.Enabled = True
                lblEnd.Enabled = True
                lblSerialNo.Enabled = True
                lblType.Enabled = False
                cbRef.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True
                dtpStart.Enabled = True
                dtpEnd.Enabled = True
                cbType.Enabled = False

            ' Exception rows may have no matching product because of the left join, so the
            ' product-side filters are switched off and only the transaction filters remain.
            Case ReportTypes.STOCK_MOVEMENT_EXCEPTIONS
                'disable the latter controls
                lblGroup.Enabled = False
                lblZone.Enabled = False
                lblSupplierCode.Enabled = False
                lblAF1.Enabled = False
                lblAF2.Enabled = False
                lblAF3.Enabled = False
                lblAF4.Enabled = False
                cbGroup.Enabled = False
                cbZone.Enabled = False
                cbSupplier.Enabled = False
                cbAF1.Enabled = False
                cbAF2.Enabled = False
                cbAF3.Enabled = False
                cbAF4.Enabled = False
                lblRefNo.Enabled = True
                lblOPID.Enabled = True
                lblStart.Enabled = True
                lblEnd.Enabled = True
                lblSerialNo.Enabled = True
                lblType.Enabled = True
                cbRef.Enabled = True
                cbOPID.Enabled = True
                cbSerialNo.Enabled = True
                dtpStart.Enabled = True
                dtpEnd.Enabled = True
                cbType.Enabled = True

            ' The stock-take reports allow only product-side filters; their dates come from
            ' MAX(t.DTS) and are never filtered.
            Case ReportTypes.STOCK_TAKE_ENTIRE, ReportTypes.STOCK_TAKE_COUNTED, ReportTypes.STOCK_TAKE_VARIANCES
                'enable the latter controls
                lblGroup.Enabled = True
                lblZone.Enabled = True
                lblSupplierCode.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                cbGroup.Enabled = True
                cbZone.Enabled = True
                cbSupplier.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                lblRefNo.Enabled = False
                lblOPID.Enabled = False
                lblStart.Enabled = False
                lblEnd.Enabled = False
                lblSerialNo.Enabled = False
                lblType.Enabled = False
                cbRef.Enabled = False
                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                dtpStart.Enabled = False
                dtpEnd.Enabled = False
                cbType.Enabled = False

            ' Rows in this report have no product quantity, so product filters are switched off,
            ' and so is every transaction filter listed here.
            Case ReportTypes.STOCK_TAKE_EXCEPTIONS
                'disable all controls
                lblGroup.Enabled = False
                lblZone.Enabled = False
                lblSupplierCode.Enabled = False
                lblAF1.Enabled = False
                lblAF2.Enabled = False
                lblAF3.Enabled = False
                lblAF4.Enabled = False
                cbGroup.Enabled = False
                cbZone.Enabled = False
                cbSupplier.Enabled = False
                cbAF1.Enabled = False
                cbAF2.Enabled = False
                cbAF3.Enabled = False
                cbAF4.Enabled = False
                lblRefNo.Enabled = False
                lblOPID.Enabled = False
                lblStart.Enabled = False
                lblEnd.Enabled = False
                lblSerialNo.Enabled = False
                lblType.Enabled = False
                cbRef.Enabled = False
                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                dtpStart.Enabled = False
                dtpEnd.Enabled = False
                cbType.Enabled = False

            ' The items-on-site reports allow product filters, reference number and the date
            ' range, but not operator or serial number. The type filter also stays off because the
            ' query itself totals both OUT and IN.
            Case ReportTypes.ITEMS_ON_SITE, ReportTypes.ITEMS_ON_SITE_CONSUMABLE_ONLY, ReportTypes.ITEMS_ON_SITE_NON_CONSUMABLE_ONLY
                'enable the latter controls
                lblGroup.Enabled = True
                lblZone.Enabled = True
                lblSupplierCode.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                cbGroup.Enabled = True
                cbZone.Enabled = True
                cbSupplier.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                lblRefNo.Enabled = True
                lblOPID.Enabled = False
                lblStart.Enabled = True
                lblEnd.Enabled = True
                lblSerialNo.Enabled = False
                lblType.Enabled = False
                cbRef.Enabled = True
                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                dtpStart.Enabled = True
                dtpEnd.Enabled = True
                cbType.Enabled = False

        End Select

    End Sub
End Class
