''' <summary>
''' Checks the report screen's filters by running each report through frmReports and inspecting the
''' rows the viewer receives. RunReport shows the form, selects the report index and applies the
''' caller's filter action, then presses Run Report. A handler on the viewer form takes the grid's
''' DataTable and the criteria text before closing it, and any message fails the run. Products seeds
''' three products in two groups with set quantities, each test adds its movements, and Codes turns
''' the returned rows into a comma-joined list of product codes.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Runs the chosen report through frmReports' own Run Report path and returns the rows and the
    ''' criteria line the viewer shows.
    ''' </summary>
    Friend Shared Function RunReport(ByVal reportType As Integer, ByVal filter As Action(Of frmReports), ByRef criteria As String) As DataTable
        Dim shown As DataTable = Nothing
        Dim text As String = ""
        Using d As New Dialogs
            d.On(Of frmCrystal)(Sub(f)
                                    Dim grid As DataGridView = f.CrystalReportViewer1.Controls.OfType(Of DataGridView).Single
                                    shown = CType(grid.DataSource, DataTable)
                                    text = f.CrystalReportViewer1.Controls.Find("txtReportCriteria", True).Single.Text
                                    f.Close()
                                End Sub)
            Dim r As New frmReports
            r.Show()
            r.cbReportType.SelectedIndex = reportType
            ' The filter runs after the report type is set, so a filter may switch the type
            ' itself, and whatever earlier types left on the form is what reaches the run.
            filter(r)
            r.btnRunReport.PerformClick()
            r.Close()
            Assert.Empty(d.Messages)
        End Using
        criteria = text
        Return shown
    End Function

    Friend Shared Function Codes(ByVal t As DataTable) As String
        ' The codes keep the table's row order, so "A,C" requires A to come before C.
        Return String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(r) r("ProductCode").ToString).ToArray)
    End Function

    Private Shared Sub Products()
        TestDb.Fresh()
        LicenceInfo = New LicenceStructure With {.Modules = 32, .Expired = "0"}
        ' The quantities are A 5, B 0 and C 20, with A and C in G1; the report tests derive their
        ' expected figures from these.
        For Each p In {New With {.Code = "A", .Group = "G1", .Qty = 5}, New With {.Code = "B", .Group = "G2", .Qty = 0}, New With {.Code = "C", .Group = "G1", .Qty = 20}}
            Assert.True(CreateNewProduct(New ProductStructure With {.ProductCode = p.Code, .Description = "Item " & p.Code, .ProductGroup = p.Group, .Quantity = p.Qty.ToString, .ImageFilename = ""}))
        Next
    End Sub

    <Fact>
    Public Sub CurrentStockLevelsOfOneGroup()
        Products()
        Dim criteria As String = ""
        ' Group G1 keeps A and C, and the criteria line quotes the group.
        Dim t As DataTable = RunReport(0, Sub(r) r.cbGroup.Text = "G1", criteria)
        Assert.Equal("A,C", Codes(t))
        Assert.Equal("Product Group = 'G1'", criteria)
    End Sub

    <Fact>
    Public Sub StockMovementsInADateRange()
        Products()
        StoreMovement(TRXTypes.StockMovementIN, "OP", "R1", "A", "", 2, New Date(2026, 3, 1, 9, 0, 0))
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "R1", "C", "", 3, New Date(2026, 3, 2, 23, 30, 0))
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "R1", "C", "", 4, New Date(2026, 3, 3, 0, 0, 1))
        Dim criteria As String = ""
        ' The range covers two whole days. The movement at 23:30 on the end day is included, and
        ' the one a second after the following midnight is not, leaving quantities 2 and 3.
        Dim t As DataTable = RunReport(3, Sub(r)
                                              r.dtpStart.Checked = True
                                              r.dtpStart.Value = New Date(2026, 3, 1)
                                              r.dtpEnd.Checked = True
                                              r.dtpEnd.Value = New Date(2026, 3, 2)
                                          End Sub, criteria)
        Assert.Equal("A,C", Codes(t))
        Assert.Equal({2D, 3D}, t.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("ADJQuantity"))).ToArray)
        Assert.Contains("01", criteria)
    End Sub

    <Fact>
    Public Sub StockTakeVariancesShowOnlyDifferingProducts()
        Products()
        StoreMovement(TRXTypes.StockTake, "", "", "A", "", 5, Now)
        StoreMovement(TRXTypes.StockTake, "", "", "C", "", 18, Now)
        Dim criteria As String = ""
        ' A's count of 5 matches its stock and drops out, while C's count of 18 against 20 shows a
        ' difference of -2.
        Dim t As DataTable = RunReport(13, Sub(r) Return, criteria)
        Assert.Equal("C", Codes(t))
        Assert.Equal(-2D, CDec(t.Rows(0)("Difference")))
    End Sub

    <Fact>
    Public Sub ItemsOnSiteShowOnlyWhatIsStillOut()
        Products()
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "SITE1", "A", "", 3, Now)
        StoreMovement(TRXTypes.StockMovementIN, "OP", "SITE1", "A", "", 3, Now)
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "SITE1", "C", "", 5, Now)
        StoreMovement(TRXTypes.StockMovementIN, "OP", "SITE1", "C", "", 2, Now)
        Dim criteria As String = ""
        ' On SITE1, A went out 3 and came back 3, so none is out; C went out 5 and came back 2,
        ' leaving 3.
        Dim t As DataTable = RunReport(8, Sub(r) Return, criteria)
        Assert.Equal("C", Codes(t))
        Assert.Equal(3D, CDec(t.Rows(0)("Difference")))

        ' A movement type chosen for another report does not reach an items-on-site variant.
        t = RunReport(10, Sub(r)
                              r.cbReportType.SelectedIndex = 3
                              r.cbType.SelectedIndex = 1
                              r.cbReportType.SelectedIndex = 10
                          End Sub, criteria)
        ' The result must equal the plain run above: C alone, with 3 still out.
        Assert.Equal("C", Codes(t))
        Assert.Equal(3D, CDec(t.Rows(0)("Difference")))
    End Sub

    <Fact>
    Public Sub ItemsOnSiteOfOneProductListEachReference()
        Products()
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "JOB1", "A", "", 3, Now)
        StoreMovement(TRXTypes.StockMovementIN, "OP", "JOB1", "A", "", 1, Now)
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "JOB2", "A", "", 2, Now)
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "JOB1", "C", "", 5, Now)
        Dim criteria As String = ""
        ' For A, JOB1 nets 3 out less 1 back and JOB2 has 2 out, so A appears once per reference.
        Dim t As DataTable = RunReport(8, Sub(r) r.txtProductCode.Text = "A", criteria)
        Assert.Equal("A,A", Codes(t))
        Assert.Equal({"JOB1", "JOB2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("RefNo").ToString).OrderBy(Function(x) x).ToArray)
    End Sub

    <Fact>
    Public Sub NonConsumableItemsOnSiteKeepToTheReferenceFilterForUnknownCodes()
        Products()
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "JOB3", "A", "", 3, Now)
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "JOB1", "UNKNOWN", "", 1, Now)
        Dim criteria As String = ""
        ' As a user gets there: the filters stay as Items On-Site set them.
        Dim t As DataTable = RunReport(10, Sub(r)
                                               r.cbReportType.SelectedIndex = 8
                                               r.cbRef.Text = "JOB3"
                                               r.cbReportType.SelectedIndex = 10
                                           End Sub, criteria)
        Assert.Equal("A", Codes(t))
    End Sub

End Class
