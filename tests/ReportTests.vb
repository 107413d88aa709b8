Imports Mono.Data.Sqlite

''' <summary>
''' Each test opens the report screen, picks entries in its lists, and checks the rpt table rows
''' captured by Run together with the counters left in tbOFFICE and the rows written to tbLOG.
''' </summary>
Public Class ReportTests
    Inherits SessionTest

    ' Every report here runs over March 2026; rows sit on both bounds and just outside them.
    Private Shared ReadOnly FromDate As New Date(2026, 3, 1, 0, 0, 0)
    ''' <summary>
    ''' The upper bound is the last second of the range, so rows stamped exactly on it must be
    ''' counted.
    ''' </summary>
    Private Shared ReadOnly ToDate As New Date(2026, 3, 31, 23, 59, 59)
    ''' <summary>
    ''' Stamps are one second before the lower bound, the lower bound, the upper bound and one
    ''' second after it; tests index this array 0 to 3, so only stamps 1 and 2 fall inside the
    ''' range.
    ''' </summary>
    Private Shared ReadOnly Stamps As String() = {"2026-02-28 23:59:59", "2026-03-01 00:00:00", "2026-03-31 23:59:59", "2026-04-01 00:00:00"}

    Private Function Screen() As frmReport
        ' The dates are set after the form loads, so they override the default range of today that
        ' the load fills in.
        Dim f As frmReport = Open(New frmReport)
        f.dateFrom.Value = FromDate
        f.dateTo.Value = ToDate
        Return f
    End Function

    ''' <summary>
    ''' Chooses the entry (which runs its report) and gives the report table's rows as they stood
    ''' when the viewer was refreshed: the run empties the rpt tables again at its end.
    ''' </summary>
    Private Function Run(ByVal f As frmReport, ByVal list As ComboBox, ByVal entry As String, Optional ByVal table As String = "rptsummary") As DataRowCollection
        ' Stays Nothing if the viewer never repaints with a report attached, so callers that index
        ' the result need a run that actually shows a report.
        Dim seen As DataRowCollection = Nothing
        Dim snap As InvalidateEventHandler = Sub(s, e)
                                                 ' Invalidated fires more than once per run; the
                                                 ' Nothing test keeps only the first snapshot, and
                                                 ' the ReportSource test skips repaints that come
                                                 ' before the report is attached.
                                                 If seen Is Nothing AndAlso f.CryRptView.ReportSource IsNot Nothing Then seen = Rows("SELECT * FROM " & table)
                                             End Sub
        ' The handler must be attached before the entry is chosen, because choosing it runs the
        ' report synchronously within this call.
        AddHandler f.CryRptView.Invalidated, snap
        ' A Nothing list drives the print button instead, which runs the report with the filters
        ' already set on the form.
        If list Is Nothing Then f.cmdPrint.PerformClick() Else list.Text = entry
        ' Removed again so later runs on the same form do not fire a stale handler that writes to
        ' an earlier local.
        RemoveHandler f.CryRptView.Invalidated, snap
        ' An empty last message means the run raised no message box, such as a privilege refusal
        ' or a data error.
        Assert.Equal("", LastMessage())
        Return seen
    End Function

    Private Function Shown(ByVal f As frmReport) As String
        ' Tests compare this with the report's file name, or with an empty string when no report
        ' is shown.
        Return f.CryRptView.Controls(0).Text
    End Function

    Private Function Office() As DataRow
        ' Columns come back in this order: the record count of the last run, then the stored from
        ' and to dates.
        Return Rows("SELECT f_norecords, frpt_fromdate, frpt_todate FROM tbOFFICE WHERE f_id = 100")(0)
    End Function

    <Fact>
    Public Sub LoadFillsTheListsAndTodaysRange()
        NewSession()
        Exec("INSERT INTO tbUSER (fuserid, f_report) VALUES ('kofi', 'Yes')")
        Exec("INSERT INTO tbReceiptStatus (fstatus) VALUES ('Credit')")
        Exec("INSERT INTO tbMISCELLANEOUSTYPE (fmiscitemid, fmisc) VALUES (1, 'Typing')")
        Exec("INSERT INTO tbEXPENSETYPE (fexpensetypeid, fexpense) VALUES (1, 'Fuel')")
        Exec("INSERT INTO tbMyShopType (ftypeid, ftypename) VALUES (1, 'Pen')")
        Exec("INSERT INTO tbStockType (fst) VALUES ('Stationery')")
        Dim f As frmReport = Open(New frmReport)

        Assert.Equal("[My Office]", f.Text)
        ' The users list holds the built-in admin plus each user added here; it is sorted first
        ' because its order is not checked.
        Assert.Equal({"admin", "kofi"}, f.cmbUserID.Items.Cast(Of String)().OrderBy(Function(x) x))
        ' The statuses start with a blank entry for no filter, and the one status taken from
        ' tbReceiptStatus sits in sorted order among the fixed ones.
        Assert.Equal({"", "Credit", "Deleted", "Invoice", "Receipt", "Updated"}, f.cmbTransactionStatus.Items.Cast(Of String)())
        ' Only index 0 and index 2 are checked: "All" comes first, and the single table row lands
        ' at index 2.
        Assert.Equal({"All", "Typing"}, {f.cmbMiscellaneousType.Items(0), f.cmbMiscellaneousType.Items(2)})
        Assert.Equal({"All", "Fuel"}, {f.cmbExpenseType.Items(0), f.cmbExpenseType.Items(2)})
        Assert.Equal({"All", "Pen"}, {f.cmbProducts.Items(0), f.cmbProducts.Items(2)})
        Assert.Equal("Stationery", f.cmbStockType.Items(2))
        Assert.Equal(Today, f.dateFrom.Value)
        ' 86399 seconds is one day less one second, so the default range runs from midnight to
        ' 23:59:59 today.
        Assert.Equal(Today.AddSeconds(86399), f.dateTo.Value)
        Assert.False(f.frmLoad)
        Exec("INSERT INTO tbStockType (fst) VALUES ('Drinks')")
        ' Refreshing reloads the lists from the tables, so a stock type inserted after load
        ' becomes selectable.
        f.cmdRefreshParameters.PerformClick()
        Assert.Contains("Drinks", f.cmbStockType.Items.Cast(Of String)())
        f.cmdClose.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub SalesReportsCopyTheRangeWithARunningNet()
        NewSession()
        ' One row on each side of each bound; the two inside net 10 and 5.
        Dim services = {({"tbPRINTBW", "fprintbw", "fprinttypeid", "Black and White Printing", "rptPrintBW"}),
                        ({"tbPRINTC", "fprintc", "fprinttypeid", "Color Printing", "rptPrintC"}),
                        ({"tbSCAN", "fscan", "fscantypeid", "Scanning", "rptScan"}),
                        ({"tbTYPESETTING", "ftypesetting", "ftypesettingtypeid", "Typesetting", "rptTypesetting"}),
                        ({"tbBINDING", "fbinding", "fbindingtypeid", "Binding", "rptBinding"}),
                        ({"tbLAMINATE", "flaminate", "flaminatetypeid", "Laminating", "rptLaminate"}),
                        ({"tbPHOTOCOPY", "fphotocopy", "fphotocopytypeid", "Photocopy", "rptPhotoCopy"})}
        For Each s In services
            For k As Integer = 0 To 3
                ' Nets run 99, 10, 5 and 99 by stamp index, so any 99 in a result would show a row
                ' outside the range leaking in.
                Exec("INSERT INTO " & s(0) & " (fid, " & s(1) & ", fnoofpages, " & s(2) & ", fnote, fdate, fuserid, fdiscount, ftax, fnettotal, ftypename, ftime) VALUES (?, 12, 4, 1, 'n', ?, 'admin', 1, 0.5, ?, 'A4', ?)", "X" & k, Stamps(k), {99, 10, 5, 99}(k), Stamps(k))
            Next
        Next
        For k As Integer = 0 To 3
            Dim net As Integer = {99, 10, 5, 99}(k)
            ' tbCYBER is filled by position; its seventh value is the net total, as the column
            ' names read back in the last test show.
            Exec("INSERT INTO tbCYBER VALUES (?, 30, ?, 'admin', 0, 0, ?, 'PC1')", "C" & k, Stamps(k), net)
            Exec("INSERT INTO tbMISCELLANEOUS (fmiscid, fmisc, fmiscitemid, fdate, fuserid, fmiscitemno, fdiscount, ftax, fnettotal, ftypename, ftime) VALUES (?, 7, 1, ?, 'admin', 2, 0, 0, ?, 'Typing', ?)", "M" & k, Stamps(k), net, Stamps(k))
            Exec("INSERT INTO tbEXPENSE (fexpenseid, fexpense, fexpensetypeid, fdate, fuserid, fexpenseitemno, ftypename, ftime) VALUES (?, ?, 1, ?, 'admin', 1, 'Fuel', ?)", "E" & k, net, Stamps(k), Stamps(k))
            Exec("INSERT INTO tbReceipt (freceiptno, famt, fdiscount, ftax, fnettotal, fcustomer, fstatus, fdate, ftime, fuserid, fnote) VALUES (?, 12, 1.5, 0.75, ?, 'C7', 'Receipt', ?, ?, 'admin', '')", "R" & k, net, Stamps(k), Stamps(k))
        Next
        Dim f As frmReport = Screen()

        For Each s In services
            ' The rpt table name differs per service, so it is passed in rather than read from
            ' rptsummary.
            Dim got = Run(f, f.cmbSelectReport, s(3), s(4))
            ' Two rows means both bounds are inclusive and both outside rows are dropped.
            Assert.Equal(2, got.Count)
            Assert.Equal({"admin", "A4"}, {got(1)("fuserid"), got(1)("ftypename")})
            ' The second row's own net is 5 while its running net is 10 + 5 = 15, so the running
            ' column accumulates in date order.
            Assert.Equal({5.0, 15.0}, {got(1)("fnettotal"), got(1)("f_net")})
            Assert.Equal(s(3) & ".rpt", Shown(f))
        Next
        ' Each entry lists the list text, its rpt table, the net column and the running column,
        ' since these reports name those columns differently.
        Dim runs = {({"Cyber", "rptCyberSale", "fnettotal", "f_net"}), ({"Miscellaneous", "rptMisc", "fnettotal", "f_net_misc"}),
                    ({"Expense", "rptExpense", "fexpense", "f_net"}), ({"POS Transactions", "rptReceipt", "fnettotal", "fCumNet"})}
        For Each r In runs
            Dim got = Run(f, f.cmbSelectReport, r(0), r(1))
            Assert.Equal(2, got.Count)
            Assert.Equal({"admin", 5.0, 15.0}, {got(1)("fuserid"), got(1)(r(2)), got(1)(r(3))})
            ' A receipt's discount and tax arrive as stored, fractions kept.
            If r(1) = "rptReceipt" Then Assert.Equal({1.5, 0.75}, {got(1)("fdiscount"), got(1)("ftax")})
        Next
        ' The office row keeps the count from the last run, the two receipts, along with the range
        ' exactly as it was entered.
        Assert.Equal({2L, FromDate, ToDate}, Office().ItemArray)
        ' rptReceipt is empty again once its run has finished, which is why Run must snapshot the
        ' rows during the refresh.
        Assert.Equal(0, Rows("SELECT * FROM rptReceipt").Count)
        ' 7 service runs plus 4 other runs give 11 log rows, one per report run.
        Assert.Equal(11, Rows("SELECT * FROM tbLOG WHERE factivity LIKE '% Report ran'").Count)
    End Sub

    <Fact>
    Public Sub StockCustomerSummaryAndLogReports()
        NewSession()
        ' OLD is dated after the range, so the stock report returns only PEN and INK.
        Exec("INSERT INTO tbStock (fstockid, ftotalstock, fstocksold, fstockremaining, fstockamt, freorderlevel, fdate, fuserid, fst) VALUES ('PEN', 100, 95, 5, 2, 10, '2026-03-10 00:00:00', 'admin', 'Stationery'), ('INK', 50, 10, 40, 3, 5, '2026-03-10 00:00:00', 'admin', 'Stationery'), ('OLD', 9, 9, 0, 1, 5, '2026-04-01 00:00:00', 'admin', 'Stationery')")
        Exec("INSERT INTO tbStockType (fst, fstnote, fnoofst, fstdate, fstuid) VALUES ('Stationery', 'pens and ink', 2, '2026-03-02 00:00:00', 'admin')")
        Exec("INSERT INTO tbPurchases (fstockid, fpDate, fpQty, fpAmount, fpCarriageInward, fpTotalAmount, fuserid) VALUES ('PEN', '2026-03-03 00:00:00', 10, 20, 2, 22, 'admin')")
        Exec("INSERT INTO tbCustomer (fID, fName) VALUES ('C7', 'Ama Mensah')")
        Exec("INSERT INTO tbMyShopType (ftypeid, ftypename) VALUES (1, 'Pen')")
        Exec("INSERT INTO tbReceiptDetails (freceiptno, ftypeid, ftypename, famt, fdiscount, ftax, fnettotal, fstatus, fdate, ftime, fuserid, fID) VALUES ('R1', 1, 'Pen', 12, 1, 0.5, 12, 'Receipt', '2026-03-05 00:00:00', '10:00', 'admin', 'C7'), ('R2', 1, 'Pen', 8, 0, 0, 8, 'Invoice', '2026-03-06 00:00:00', '11:00', 'admin', 'C7')")
        Exec("INSERT INTO tbCYBER VALUES ('C1', 30, '2026-03-05 00:00:00', 'admin', 0.5, 0.25, 5, 'PC1')")
        Exec("INSERT INTO tbPRINTBW (fid, fprintbw, fnoofpages, fprinttypeid, fdate, fuserid, fdiscount, ftax, fnettotal, ftime) VALUES ('B1', 1, 3, 1, '2026-03-05 00:00:00', 'admin', 0, 0, 10, '2026-03-05 00:00:00')")
        Exec("INSERT INTO tbReceipt (freceiptno, fnettotal, fstatus, fdate, fuserid) VALUES ('R1', 12, 'Receipt', '2026-03-05 00:00:00', 'admin')")
        Exec("INSERT INTO tbLOG (fuserid, factivity, famtinvolved, fdate, fdiscount, ftax, fnettotal, ftime) VALUES ('admin', 'Sale', 5, '2026-03-05 00:00:00', 0, 0, 5, '10:00')")
        Dim f As frmReport = Screen()

        Assert.Equal(2, Run(f, f.cmbSelectReport, "Stock", "rptStock").Count)
        Assert.Equal("pens and ink", Run(f, f.cmbSelectReport, "Stock Type", "rptStock_Type")(0)("fstnote"))
        Dim reorder = Run(f, f.cmbSelectReport, "Re-order Stock", "rptStockType")
        ' PEN is the only in-range row whose remaining stock (5) is below its reorder level (10);
        ' INK has 40 against 5, and OLD is out of range.
        Assert.Equal("PEN", reorder.Cast(Of DataRow).Single()("fstockid"))
        ' The viewer name for this entry has a leading underscore and so does not match the entry
        ' text.
        Assert.Equal("_Re-order Stock.rpt", Shown(f))
        ' 22 is the stored total, which is the amount 20 plus carriage 2.
        Assert.Equal(22.0, Run(f, f.cmbSelectReport, "Stock Purchases", "rptPurchases")(0)("fpTotalAmount"))
        ' Summary writes to the default rptsummary table and returns a single row.
        Dim summary = Run(f, f.cmbSelectReport, "Summary")(0)
        ' fsheets picks up the 3 pages of the black and white row, and fmyshop the 12 from the one
        ' receipt.
        Assert.Equal({5.0, 10.0, 3.0, 12.0}, {summary("fcyber"), summary("fprtbw"), summary("fsheets"), summary("fmyshop")})
        ' Pen totals 12 + 8 = 20, so this summary counts the invoice line as well, unlike the
        ' product sales report in ReportsByTypeWithAll.
        Assert.Contains("Pen = 20.00", summary("fmyshoptype").ToString())
        ' The amount comes from tbReceipt, where the customer has only the one receipt of 12.
        Assert.Equal(12.0, Run(f, f.cmbSelectReport, "Customers Amount Spent", "rptCustAmount")(0)("fnettotal"))
        f.cmbCustomerID.Text = "C7"
        ' Both detail lines of the chosen customer are returned, the invoice included.
        Assert.Equal(2, Run(f, f.cmbSelectReport, "Customer Amount Details", "rptReceiptDetails").Count)
        Assert.Equal("Sale", Run(f, f.cmbSelectReport, "Log", "rptLOG")(0)("factivity"))
        ' The log report's viewer name differs from its rpt table name.
        Assert.Equal("Log.rpt", Shown(f))
    End Sub

    <Fact>
    Public Sub DisplayOnlyReportsShowTheirNameAndAreLogged()
        NewSession()
        Dim f As frmReport = Screen()
        Dim names = {"Black and White Printing Types", "Color Printing Types", "Scanning Types", "Typesetting Types", "Binding Types",
                     "Laminating Types", "Photocopy Types", "Miscellaneous Types", "Expense Types", "Discounts", "Taxes",
                     "Price Change Details", "Users", "User Groups", "Auto Settings", "Products", "Customers Total Amount Spent"}
        For Each n In names
            ' These entries are run only for their viewer name and log row, so Run's snapshot is
            ' not used.
            Run(f, f.cmbSelectReport, n)
            Assert.Equal(n & ".rpt", Shown(f))
        Next
        Run(f, f.cmbSelectReport, "< Select Report to Run >")
        ' The placeholder entry clears the viewer and resets the prompt text.
        Assert.Equal({"", "Select Report to run..."}, {Shown(f), f.txtReportTextSelected.Text})
        ' Log rows follow the run order exactly, and the placeholder adds no row.
        Assert.Equal(names.Select(Function(n) n & " Report ran"), Rows("SELECT factivity FROM tbLOG ORDER BY flogid").Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub

    <Fact>
    Public Sub FinancialReports()
        NewSession()
        ' Sales 900, opening stock 200 before the range, purchases 500 (carriage 20) in it, 40 of them
        ' on its first day, services 50, miscellaneous 10, expenses 100, other expenses 40.
        Exec("INSERT INTO tbReceipt (freceiptno, fnettotal, fdiscount, ftax, fstatus, fdate, fuserid) VALUES ('R1', 900, 0, 0, 'Receipt', '2026-03-05 00:00:00', 'admin'), ('R2', 70, 0, 0, 'Invoice', '2026-03-05 00:00:00', 'admin')")
        ' Dated before the range, yet it still counts as opening stock, as the 200 in the trading
        ' account shows.
        Exec("INSERT INTO tbOpeningStock (f_ID, f_DESC, f_DATE, f_AMOUNT, f_USERID, f_NAME) VALUES (1, 'start', '2026-02-01 00:00:00', 200, 'admin', 'Opening')")
        ' The INK purchase sits on the lower bound and is counted: f_purchases sums the amounts
        ' 460 + 40 = 500, not the totals, while carriage is reported apart as 20.
        Exec("INSERT INTO tbPurchases (fstockid, fpDate, fpQty, fpAmount, fpCarriageInward, fpTotalAmount, fuserid) VALUES ('PEN', '2026-03-03 00:00:00', 10, 460, 20, 480, 'admin'), ('INK', '2026-03-01 00:00:00', 2, 40, 0, 40, 'admin')")
        Exec("INSERT INTO tbCYBER VALUES ('C1', 30, '2026-03-05 00:00:00', 'admin', 0, 0, 50, 'PC1')")
        Exec("INSERT INTO tbMISCELLANEOUSTYPE (fmiscitemid, fmisc) VALUES (1, 'Typing')")
        Exec("INSERT INTO tbMISCELLANEOUS (fmiscid, fmisc, fmiscitemid, fdate, fuserid, fdiscount, ftax, fnettotal, ftime) VALUES ('M1', 10, 1, '2026-03-05 00:00:00', 'admin', 0, 0, 10, '2026-03-05 00:00:00')")
        Exec("INSERT INTO tbEXPENSETYPE (fexpensetypeid, fexpense) VALUES (1, 'Fuel')")
        Exec("INSERT INTO tbEXPENSE (fexpenseid, fexpense, fexpensetypeid, fdate, fuserid, ftime) VALUES ('E1', 100, 1, '2026-03-05 00:00:00', 'admin', '2026-03-05 00:00:00')")
        Exec("INSERT INTO tbOtherExpense (f_ID, f_DESC, f_DATE, f_AMOUNT, f_USERID, f_NAME) VALUES (1, 'rent', '2026-03-05 00:00:00', 40, 'admin', 'Rent')")
        ' The second capital row is dated one second after the range ends, so it must stay out.
        Exec("INSERT INTO tbCapital (f_ID, f_DESC, f_DATE, f_AMOUNT, f_USERID, f_NAME) VALUES (1, 'owner', '2026-03-01 00:00:00', 300, 'admin', 'Owner'), (2, 'later', '2026-04-01 00:00:00', 99, 'admin', 'Owner')")
        ' This loan sits exactly on the upper bound and is counted.
        Exec("INSERT INTO tbLoan (f_ID, f_DESC, f_DATE, f_AMOUNT, f_USERID, f_NAME) VALUES (1, 'bank', '2026-03-31 23:59:59', 150, 'admin', 'Bank')")
        Dim f As frmReport = Screen()

        Dim capital = Run(f, f.cmbFinancials, "Capital", "rptCapital")
        Assert.Equal(300.0, capital.Cast(Of DataRow).Single()("f_AMOUNT"))
        Assert.Equal("_Capital.rpt", Shown(f))
        ' Loan rows are written into the same rptCapital table as capital.
        Assert.Equal(150.0, Run(f, f.cmbFinancials, "Loan", "rptCapital")(0)("f_AMOUNT"))
        Dim tpl = Run(f, f.cmbFinancials, "Trading Profit and Loss Account", "rptTradingProfitLossAccount")(0)
        ' Sales is 900 because the 70 invoice is left out of the sales figure.
        Assert.Equal({900.0, 200.0, 500.0, 20.0, -400.0, 50.0, 10.0, 100.0, 40.0},
                     {tpl("f_sales"), tpl("f_openingstock"), tpl("f_purchases"), tpl("f_carriageinwards"), tpl("f_closingstock"), tpl("f_services"), tpl("f_miscellaneous"), tpl("f_expenses"), tpl("f_otherexpenses")})
        ' The viewer name for this entry differs from both the entry text and the table name.
        Assert.Equal("_ProfitLoss.rpt", Shown(f))
        Dim bs = Run(f, f.cmbFinancials, "Balance Sheet Statement", "rptBalanceSheet")(0)
        ' 900 - 200 - 500 - 20 + (-400) + 50 + 10 - 100 - 40
        Assert.Equal({300.0, 150.0, -300.0}, {bs("f_totalcapital"), bs("f_loans"), bs("f_netprofitloss")})
        ' Entry texts begin with spaces and a corner character and must match exactly; the details
        ' arrive as one padded text in the first column.
        Assert.Contains("Total Cyber Sales     50.00", Run(f, f.cmbFinancials, "    ˪  Account Details (TPL)", "rptPnLDetails")(0)(0).ToString())
        Assert.Contains("Total Capital     300.00", Run(f, f.cmbFinancials, "    ˪  Account Details (BS)", "rptPnLDetails")(0)(0).ToString())
        ' Six entries ran here but only four log rows appear, so the two account-detail entries
        ' write no log row.
        Assert.Equal(4, Rows("SELECT * FROM tbLOG WHERE factivity LIKE '%Report ran'").Count)

        ' A user whose id ends with "admin": no user chosen takes in both, "admin" chosen only admin's rows.
        Exec("INSERT INTO tbUSER (fuserid, f_report) VALUES ('sysadmin', 'Yes')")
        Exec("INSERT INTO tbCapital (f_ID, f_DESC, f_DATE, f_AMOUNT, f_USERID, f_NAME) VALUES (3, 'other', '2026-03-02 00:00:00', 1000, 'sysadmin', 'Owner')")
        Exec("INSERT INTO tbFixedAsset (f_ID, f_DESC, f_DATE, f_AMOUNT, f_USERID, f_NAME) VALUES (1, 'desk', '2026-03-02 00:00:00', 80, 'sysadmin', 'Desk')")
        Exec("INSERT INTO tbCYBER VALUES ('C2', 30, '2026-03-05 00:00:00', 'sysadmin', 0, 2, 70, 'PC2')")
        ' With no user filter, the other user's 1000 is added: 300 + 1000 = 1300, while the 99 row
        ' stays out of range.
        Assert.Equal(1300.0, Run(f, f.cmbFinancials, "Balance Sheet Statement", "rptBalanceSheet")(0)("f_totalcapital"))
        Assert.Equal(2, Run(f, f.cmbFinancials, "Capital", "rptCapital").Count)
        f.chkLimiteByUser.CheckState = CheckState.Checked
        ' Limiting to admin must match the id exactly, leaving out the user whose id only ends
        ' with it.
        f.cmbUserID.Text = "admin"
        bs = Run(f, f.cmbFinancials, "Balance Sheet Statement", "rptBalanceSheet")(0)
        ' The other user's fixed asset and capital drop out, so fixed assets are 0 and capital is
        ' back to 300.
        Assert.Equal({0.0, 300.0, -300.0}, {bs("f_fixedassets"), bs("f_totalcapital"), bs("f_netprofitloss")})
        tpl = Run(f, f.cmbFinancials, "Trading Profit and Loss Account", "rptTradingProfitLossAccount")(0)
        ' The other user's cyber row, with its 70 and nonzero sixth value, is excluded, so tax is
        ' 0 and services stay 50.
        Assert.Equal({0.0, 50.0}, {tpl("f_tax"), tpl("f_services")})
        Assert.Contains("Total Cyber Sales     50.00", Run(f, f.cmbFinancials, "    ˪  Account Details (TPL)", "rptPnLDetails")(0)(0).ToString())
        Dim details As String = Run(f, f.cmbFinancials, "    ˪  Account Details (BS)", "rptPnLDetails")(0)(0).ToString()
        Assert.Contains("Total Capital     300.00", details)
        ' With the filter on, the details text leaves out the fixed asset section altogether.
        Assert.DoesNotContain("FIXED ASSET", details)
        Assert.Equal(300.0, Run(f, f.cmbFinancials, "Capital", "rptCapital").Cast(Of DataRow).Single()("f_AMOUNT"))
    End Sub

    <Fact>
    Public Sub ReportsByTypeWithAll()
        NewSession()
        Exec("INSERT INTO tbMISCELLANEOUSTYPE (fmiscitemid, fmisc) VALUES (1, 'Typing'), (2, 'Lamination')")
        Exec("INSERT INTO tbMISCELLANEOUS (fmiscid, fmisc, fmiscitemid, fdate, fuserid, fnettotal, fdiscount, ftax, fmiscitemno, ftime) VALUES ('M1', 4, 1, '2026-03-05 00:00:00', 'admin', 4, 0, 0, 1, '2026-03-05 00:00:00'), ('M2', 6, 2, '2026-03-06 00:00:00', 'admin', 6, 0, 0, 1, '2026-03-06 00:00:00')")
        Exec("INSERT INTO tbEXPENSETYPE (fexpensetypeid, fexpense) VALUES (1, 'Fuel'), (2, 'Water')")
        Exec("INSERT INTO tbEXPENSE (fexpenseid, fexpense, fexpensetypeid, fdate, fuserid, fexpenseitemno, ftime) VALUES ('E1', 20, 1, '2026-03-05 00:00:00', 'admin', 1, '2026-03-05 00:00:00'), ('E2', 30, 2, '2026-03-06 00:00:00', 'admin', 1, '2026-03-06 00:00:00')")
        Exec("INSERT INTO tbMyShopType (ftypeid, ftypename) VALUES (1, 'Pen'), (2, 'Ink')")
        Exec("INSERT INTO tbReceiptDetails (freceiptno, ftypeid, ftypename, famt, fdiscount, ftax, fnettotal, fstatus, fdate, ftime, fuserid, fID) VALUES ('R1', 1, 'Pen', 12, 0, 0, 12, 'Receipt', '2026-03-05 00:00:00', '10:00', 'admin', 'C7'), ('R2', 1, 'Pen', 8, 0, 0, 8, 'Invoice', '2026-03-05 00:00:00', '11:00', 'admin', 'C7'), ('R3', 2, 'Ink', 3, 0, 0, 3, 'Receipt', '2026-03-05 00:00:00', '12:00', 'admin', 'C7')")
        Exec("INSERT INTO tbStock (fstockid, ftotalstock, fstocksold, fstockremaining, fstockamt, freorderlevel, fdate, fuserid, fst) VALUES ('PEN', 100, 95, 5, 2, 10, '2026-03-10 00:00:00', 'admin', 'Stationery'), ('TEA', 9, 1, 8, 1, 2, '2026-03-10 00:00:00', 'admin', 'Drinks')")
        Exec("INSERT INTO tbStockType (fst) VALUES ('Stationery'), ('Drinks')")
        Dim f As frmReport = Screen()

        ' Choosing a type runs the report straight away and returns only that type's rows.
        Assert.Equal(4.0, Run(f, f.cmbMiscellaneousType, "Typing", "rptMISCEXPE").Cast(Of DataRow).Single()("fnettotal"))
        ' With "All", the second row's running net is 4 + 6 = 10.
        Assert.Equal(10.0, Run(f, f.cmbMiscellaneousType, "All", "rptMISCEXPE")(1)("f_net"))
        Assert.Equal("Miscellaneous Type Sales.rpt", Shown(f))
        ' In the shared rptMISCEXPE table, an expense amount is read from famt.
        Assert.Equal(30.0, Run(f, f.cmbExpenseType, "Water", "rptMISCEXPE").Cast(Of DataRow).Single()("famt"))
        ' 20 + 30 = 50 across both expense types.
        Assert.Equal(50.0, Run(f, f.cmbExpenseType, "All", "rptMISCEXPE")(1)("f_net"))
        ' With no status chosen, invoices and deleted lines stay out of the product sales.
        Assert.Equal(12.0, Run(f, f.cmbProducts, "Pen", "rptReceiptDetails").Cast(Of DataRow).Single()("fnettotal"))
        ' "All" gives the two receipt lines, R1 and R3; the invoice stays out here too.
        Assert.Equal(2, Run(f, f.cmbProducts, "All", "rptReceiptDetails").Count)
        Assert.Equal("Product Sales Details.rpt", Shown(f))
        Assert.Equal("TEA", Run(f, f.cmbStockType, "Drinks", "rptStockType").Cast(Of DataRow).Single()("fstockid"))
        Assert.Equal(2, Run(f, f.cmbStockType, "All", "rptStockType").Count)
        ' After the stock group run, the stored to date keeps only the date part, not 23:59:59.
        Assert.Equal({2L, FromDate, ToDate.Date}, Office().ItemArray)
        ' The log text is built from the report label and the chosen entry.
        Assert.Equal("Stock groups All Report ran", Rows("SELECT factivity FROM tbLOG ORDER BY flogid DESC")(0)(0))
    End Sub

    <Fact>
    Public Sub FiltersLookupsAndWideView()
        NewSession()
        Exec("INSERT INTO tbUSER (fuserid, f_report) VALUES ('kofi', 'Yes')")
        Exec("INSERT INTO tbReceipt (freceiptno, famt, fdiscount, ftax, fnettotal, fcustomer, fstatus, fdate, ftime, fuserid, fnote) VALUES ('R1', 12, 0, 0, 12, 'C7', 'Receipt', '2026-03-05 00:00:00', '10:00', 'admin', ''), ('R2', 8, 0, 0, 8, 'C8', 'Invoice', '2026-03-05 00:00:00', '11:00', 'kofi', ''), ('R3', 5, 0, 0, 5, 'C8', 'Receipt', '2026-03-05 00:00:00', '12:00', 'akofi', '')")
        Exec("INSERT INTO tbCustomer (fID, fName) VALUES ('C7', 'Ama Mensah'), ('C8', 'Kofi Boateng')")
        Exec("INSERT INTO tbMISCELLANEOUSTYPE (fmiscitemid, fmisc) VALUES (1, 'Typing')")
        Exec("INSERT INTO tbEXPENSETYPE (fexpensetypeid, fexpense) VALUES (1, 'Fuel')")
        Exec("INSERT INTO tbMyShopType (ftypeid, ftypename) VALUES (1, 'Pen')")
        Exec("INSERT INTO tbStockType (fst) VALUES ('Stationery')")
        Dim f As frmReport = Screen()

        f.chkLimiteByUser.CheckState = CheckState.Checked
        ' Checking the box enables the user list.
        Assert.True(f.cmbUserID.Enabled)
        f.cmbUserID.Text = "kofi"
        ' R3 belongs to a user whose id only ends with the chosen one, so the single result shows
        ' the match is exact.
        Assert.Equal("R2", Run(f, f.cmbSelectReport, "POS Transactions", "rptReceipt").Cast(Of DataRow).Single()("freceiptno"))
        f.chkLimiteByUser.CheckState = CheckState.Unchecked
        ' Unchecking clears and disables the user list but keeps its items.
        Assert.Equal({"", False, 2}, {f.cmbUserID.Text, f.cmbUserID.Enabled, f.cmbUserID.Items.Count})
        f.cmbTransactionStatus.Text = "Invoice"
        ' The print button reruns the receipt report with the status filter, leaving only the
        ' invoice.
        Assert.Equal("R2", Run(f, Nothing, "", "rptReceipt").Cast(Of DataRow).Single()("freceiptno"))
        f.cmbTransactionStatus.Text = ""
        f.cmbCustomerID.Text = "C7"
        ' With the status blank, the customer filter alone picks R1.
        Assert.Equal("R1", Run(f, Nothing, "", "rptReceipt").Cast(Of DataRow).Single()("freceiptno"))

        ' Each lookup button opens the list, and the row chosen there fills its box.
        Dim lookups = {({f.cmdLovM, f.cmbMiscellaneousType, "typ", "Typing"}), ({f.cmdLovE, f.cmbExpenseType, "fu", "Fuel"}),
                       ({f.cmdLovP, f.cmbProducts, "pe", "Pen"}), ({f.cmdLovS, f.cmbStockType, "sta", "Stationery"}),
                       ({f.cmdLovCT, f.cmbCustomerID, "kofi", "C8"})}
        For Each l In lookups
            ' The handler is registered before the click because the lookup dialog opens inside
            ' PerformClick.
            OnDialog(Sub(d)
                         Dim lov As s_lov = CType(d, s_lov)
                         lov.txtSearch.Text = CStr(l(2))
                         lov.cmdFind.PerformClick()
                         lov.cmdSelect.PerformClick()
                     End Sub)
            ' The customer lookup searches by name text but fills the box with the customer id.
            CType(l(0), Button).PerformClick()
            Assert.Equal(l(3), CType(l(1), ComboBox).Text)
        Next
        ' The viewer last shows the stock group report, so a lookup that fills the stock type box
        ' runs that report.
        Assert.Equal("Stock Groups.rpt", Shown(f))

        f.cmdGo.PerformClick()
        ' The first click widens the viewer to 965 and blanks the button text; the second restores
        ' 760 and ".".
        Assert.Equal({965, ""}, {f.CryRptView.Width, f.cmdGo.Text})
        f.cmdGo.PerformClick()
        Assert.Equal({760, "."}, {f.CryRptView.Width, f.cmdGo.Text})
    End Sub

    <Fact>
    Public Sub ReportsNeedTheReportPrivilege()
        NewSession()
        Exec("INSERT INTO tbUSER (fuserid, f_report) VALUES ('clerk', 'No')")
        Exec("INSERT INTO tbCYBER VALUES ('C1', 30, '2026-03-05 00:00:00', 'admin', 0, 0, 5, 'PC1')")
        ' The session opens, but the report privilege is off for this user.
        Assert.True(StartSession("clerk"))
        Dim f As frmReport = Screen()
        f.cmbSelectReport.Text = "Cyber"
        Assert.Equal("You are not privileged to do this task. Contact the administrator for any assistance.", LastMessage())
        ' After the refusal nothing is shown, no count is stored and nothing is logged.
        Assert.Equal({"", 0L, 0}, {Shown(f), Office()(0), Rows("SELECT * FROM tbLOG").Count})
    End Sub

    ''' <summary>Makes the cyber cafe program's data from its stand-in, with one more session of 7.30, and points _ccpcon at it.</summary>
    Private Sub CyberCafeData(ByVal withTable As Boolean)
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs one folder at a time from the test output folder until one holds
        ' stubs/CyberCafe.sql.
        While Not IO.File.Exists(IO.Path.Combine(dir, "stubs", "CyberCafe.sql"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd(IO.Path.DirectorySeparatorChar))
        End While
        ' Each case gets its own file, so the file without the table is never one the script has
        ' already filled.
        Dim file As String = DataFile & If(withTable, ".ccp", ".none")
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            ' Without the table, "SELECT 1" only creates an empty database file, which the screen
            ' must then fail to read.
            Using cmd As New SqliteCommand(If(withTable, IO.File.ReadAllText(IO.Path.Combine(dir, "stubs", "CyberCafe.sql")) & "INSERT INTO Sessions VALUES ('S1004', 45, '2026-12-16 08:00:00', 'admin', 0, 0, 7.30, 'PC-04');", "SELECT 1"), conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The program's connection setting is pointed at the file just written, so the next screen
        ' load reads from it.
        Welmevo.My.MySettings.Default._ccpcon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file
    End Sub

    <Fact>
    Public Sub CyberSessionsAreCopiedOnceWhenTheOptionIsOn()
        NewSession()
        CyberCafeData(True)
        cyberOption = "Off"
        Open(New frmReport).Close()
        ' With the option off, opening the screen copies nothing.
        Assert.Equal(0, Rows("SELECT * FROM tbCYBER").Count)

        cyberOption = "On"
        Open(New frmReport).Close()
        Open(New frmReport).Close()
        ' Opening twice with the option on still leaves one row per session, so the copy skips
        ' sessions it already has.
        Assert.Equal({"S1001", "S1002", "S1003", "S1004"}, Rows("SELECT fid FROM tbCYBER ORDER BY fid").Cast(Of DataRow).Select(Function(r) r(0)))
        ' Fields map across by position: time code, user, net total and the PC name as the note.
        Assert.Equal({60.0, "admin", 9.5, "PC-03"}, Rows("SELECT ftimecode, fuserid, fnettotal, fnote FROM tbCYBER WHERE fid = 'S1002'")(0).ItemArray)
        Assert.Equal(7.3, Rows("SELECT fnettotal FROM tbCYBER WHERE fid = 'S1004'")(0)(0))
        Dim f As frmReport = Open(New frmReport)
        f.dateFrom.Value = New Date(2026, 12, 14)
        f.dateTo.Value = New Date(2026, 12, 15, 23, 59, 59)
        ' The third row's running net over this two-day range is checked.
        Assert.Equal(17.25, Run(f, f.cmbSelectReport, "Cyber", "rptCyberSale")(2)("f_net"))
        ' Three rows fall in that range, and the count is stored on the office row.
        Assert.Equal(3L, Office()(0))

        ' Data that cannot be read is reported, and the screen still opens.
        CyberCafeData(False)
        f = Open(New frmReport)
        ' The read failure is reported naming the Sessions table, yet the screen still loads its
        ' user list.
        Assert.Contains("Sessions", LastMessage())
        Assert.Equal("admin", f.cmbUserID.Items(0))
        ' Reset so later tests open the screen with copying off.
        cyberOption = "Off"
    End Sub

End Class
