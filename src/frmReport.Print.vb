Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the report chosen on the form. The option checks form one If/ElseIf chain, so only the
    ''' first checked option is handled, in the order financials, select report, miscellaneous,
    ''' expense, product, stock group; with none checked, control goes straight to ClearTables. The
    ''' financial and select-report lists mostly hand off to prepare, fetch and display routines.
    ''' The other four options work inline: they read source rows into arrays, insert them one by
    ''' one into a report table, store the row count and date range in tbOFFICE, optionally log the
    ''' run, and point the viewer at a fixed report file.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' The logging blocks below switch this connection to appServer and never switch it back
        ' within the click, so it is reset from the settings here on every click. Without this, a
        ' second run would read and fill the report tables through the appServer connection.
        v11Connection.ConnectionString = My.Settings._dbcon

        ' The report tables are emptied before the permission check, so each run starts with empty
        ' tables whatever the previous click left behind.
        ClearReportTables()

        ' Everything after the table clear runs inside this Try, initializeParameters included.
        ' Any exception from a query, a conversion or the viewer therefore ends the click with a
        ' message box and does not propagate out of the event handler.
        Try

            'Setting of Parameters
            initializeParameters()

            'Beginning of Access Control
            If f_report = "Yes" Then

            Else

                ' Only the exact text "Yes" in f_report allows a report to run; any other value,
                ' empty included, lands here. This Exit Sub skips the ClearTables step, and the
                ' tables are still empty from the clear at the top.
                MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Run reports")

                Exit Sub
            End If
            'End of Access Control

            If rdFinancials.Checked = True Then
                ' Each branch matches the combo text exactly, so renaming an entry in the list
                ' needs the same change here.
                If cmbFinancials.Text = "Capital" Then
                    'get the table name to be used for billing
                    my_table = "tbCapital"
                    ' my_table and my_rpt_table are form-level fields. Display_Rpt takes no
                    ' arguments, so these fields are how the choice reaches it, and they must be
                    ' assigned before the call. Their values stay set after the click ends.
                    my_rpt_table = "rptCapital"

                    my_rpt_table = "rptCapital"

                    ' The financial branch never reaches the logging block, which sits only inside
                    ' the select-report branch, so none of these reports writes a tbLOG row.
                    Display_Rpt()
                ElseIf cmbFinancials.Text = "Trading Profit and Loss Account" Then
                    ' The prepare routine runs before ReportSource is set, so the viewer opens the
                    ' file only after the data step has finished. If the prepare step throws, the
                    ' Catch shows the message and ReportSource is not assigned in this branch.
                    PREPARE_PROFIT_AND_LOSS_ACCOUNT()
                    ' Assigning a path to ReportSource loads that .rpt file, Refresh redraws the
                    ' viewer with it, and Zoom(90) sets a 90 percent zoom. Most branches below
                    ' repeat these three steps.
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\_ProfitLoss.rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbFinancials.Text = "Balance Sheet Statement" Then
                    PREPARE_BALANCE_SHEET_STATEMENT()
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\_BalanceSheet.rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbFinancials.Text = "    ˪  Account Details (TPL)" Then
                    ' The condition above matches the combo text including its four leading spaces
                    ' and the marker character. The list entry and this string must therefore keep
                    ' the same prefix, and the BS entry below follows the same rule.
                    get_TPL_Details()
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\_Account_PnL_Details.rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbFinancials.Text = "    ˪  Account Details (BS)" Then
                    get_BS_Details()
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\_Account_BS_Details.rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbFinancials.Text = "Loan" Then
                    ' Loan, Cash, Fixed Asset, Current Asset, Other Expense, Opening Stock and
                    ' Carriage Inward all follow the Capital pattern: they set the source table
                    ' name in my_table, set my_rpt_table, and then call Display_Rpt.
                    my_table = "tbLoan"
                    my_rpt_table = "rptLoan"
                    my_rpt_table = "rptCapital"

                    Display_Rpt()
                ElseIf cmbFinancials.Text = "Cash" Then
                    my_table = "tbCash"
                    my_rpt_table = "rptCash"
                    my_rpt_table = "rptCapital"

                    Display_Rpt()
                ElseIf cmbFinancials.Text = "Fixed Asset" Then
                    my_table = "tbFixedAsset"
                    my_rpt_table = "rptFixedAsset"
                    my_rpt_table = "rptCapital"

                    Display_Rpt()
                ElseIf cmbFinancials.Text = "Current Asset" Then
                    my_table = "tbCurrentAsset"
                    my_rpt_table = "tbCurrentAsset"
                    my_rpt_table = "rptCapital"

                    Display_Rpt()
                ElseIf cmbFinancials.Text = "Other Expense" Then
                    my_table = "tbOtherExpense"
                    my_rpt_table = "rptOtherExpense"
                    my_rpt_table = "rptCapital"

                    Display_Rpt()

                ElseIf cmbFinancials.Text = "Opening Stock" Then
                    my_table = "tbOpeningStock"
                    my_rpt_table = "rptOpeningStock"
                    my_rpt_table = "rptCapital"

                    Display_Rpt()
                ElseIf cmbFinancials.Text = "Carriage Inward" Then
                    my_table = "tbCarriageInward"
                    my_rpt_table = "rptCarriageInward"
                    my_rpt_table = "rptCapital"

                    Display_Rpt()
                Else
                    ' Any financial entry not listed, an empty selection included, clears the
                    ' viewer and asks for a choice.
                    CryRptView.ReportSource = Nothing

                    ' Refresh is called after ReportSource is cleared so the viewer redraws
                    ' without a source, and the label text tells the user that nothing ran.
                    CryRptView.Refresh()
                    txtReportTextSelected.Text = "Select Report to run..."
                End If
            ElseIf radioSelectReport.Checked = True Then
                ' The entries ending in "Types", along with Users, User Groups and Auto Settings,
                ' call DISPLAY_REPORT with no fetch step. DISPLAY_REPORT takes no arguments, so
                ' what it shows depends on form state such as this combo text.
                If cmbSelectReport.Text = "Black and White Printing Types" Then

                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Color Printing Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Scanning Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Typesetting Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Binding Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Laminating Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Photocopy Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Miscellaneous Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Expense Types" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Users" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "User Groups" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Auto Settings" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Stock" Then
                    ' The fetch routine runs before DISPLAY_REPORT, so its report rows are written
                    ' before the display step starts. Every paired call below keeps this
                    ' fetch-then-display order.
                    FETCH_STOCK()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Stock Type" Then
                    FETCH_STOCKTYPE()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Products" Then
                    ' The file name is built from the combo text: "Products" loads Products.rpt
                    ' from the _rpt folder. Renaming the entry therefore means renaming the file.
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & cmbSelectReport.Text & ".rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbSelectReport.Text = "POS Transactions" Then
                    ' FETCH_MYSHOP_SALES runs before DISPLAY_REPORT, as with the other sales
                    ' entries. The product option further down writes receipt details into
                    ' rptReceiptDetails by itself.
                    FETCH_MYSHOP_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Cyber" Then
                    FETCH_CYBER_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Black and White Printing" Then
                    FETCH_BW_PRINTING_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Color Printing" Then
                    FETCH_C_PRINTING_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Scanning" Then
                    FETCH_SCANNING_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Typesetting" Then
                    FETCH_TS_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Binding" Then
                    FETCH_BINDING_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Laminating" Then
                    FETCH_LAM_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Photocopy" Then
                    ' FETCH_PC_SALES reads tbPHOTOCOPY for the user pattern and date range. It
                    ' writes each row to rptPhotoCopy with a running net total and stores the row
                    ' count in tbOFFICE row 100 before the display step.
                    FETCH_PC_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Miscellaneous" Then
                    ' FETCH_MISC_SALES does the same for tbMISCELLANEOUS into rptMisc. Unlike the
                    ' Miscellaneous option further down, it applies no type filter and writes to a
                    ' different report table.
                    FETCH_MISC_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Expense" Then
                    ' FETCH_EXPENSE_SALES fills rptExpense, and its running total sums the amount
                    ' column, since no net column is read for expenses.
                    FETCH_EXPENSE_SALES()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Discounts" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Taxes" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Price Change Details" Then
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Stock Purchases" Then
                    ' The fetch writes its rows first, and the file path is then built with the
                    ' underscore prefix.
                    FETCH_STOCK_PURCHASES()
                    ' These two entries add an underscore prefix, so "Stock Purchases" loads
                    ' _Stock Purchases.rpt.
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\_" & cmbSelectReport.Text & ".rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbSelectReport.Text = "Re-order Stock" Then
                    FETCH_STOCK_RE_ORDER()
                    ' This entry uses the same prefix rule as Stock Purchases, so "Re-order Stock"
                    ' loads "_Re-order Stock.rpt".
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\_" & cmbSelectReport.Text & ".rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbSelectReport.Text = "Summary" Then
                    ' Summary follows the fetch-then-display order and, like the other entries in
                    ' this list, is logged below when logging is on.
                    FETCH_SUMMARY()
                    DISPLAY_REPORT()
                ElseIf cmbSelectReport.Text = "Customers Total Amount Spent" Then
                    ' No fetch routine runs for this entry, and only the file is loaded.
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & cmbSelectReport.Text & ".rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbSelectReport.Text = "Customers Amount Spent" Then
                    ' FETCH_CUSTOMERS issues one SELECT and one INSERT per customer in tbCustomer,
                    ' so this entry's run time grows with the number of customers as well as with
                    ' the receipts in the range.
                    FETCH_CUSTOMERS()
                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & cmbSelectReport.Text & ".rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbSelectReport.Text = "Customer Amount Details" Then
                    ' FETCH_CUSTOMER_AMOUNT_DETAILS filters on the trimmed customer id and status
                    ' boxes. With an empty status box the pattern is just '%', so rows of any
                    ' non-null status are kept, Deleted and Invoice included. The product branch
                    ' instead excludes those two when the box is empty.
                    FETCH_CUSTOMER_AMOUNT_DETAILS()

                    CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & cmbSelectReport.Text & ".rpt"
                    CryRptView.Refresh()
                    CryRptView.Zoom(90)
                ElseIf cmbSelectReport.Text = "Log" Then
                    ' FETCH_LOG runs first. When logging is on, running this entry itself adds a
                    ' tbLOG row below, after the viewer source has been set.
                    FETCH_LOG()
                    DISPLAY_REPORT()
                Else
                    CryRptView.ReportSource = Nothing

                    CryRptView.Refresh()
                    txtReportTextSelected.Text = "Select Report to run..."
                End If
                ' A viewer source left at Nothing, as the Else above leaves it, jumps past the log
                ' write, so a selection that ran no report is not logged.
                If CryRptView.ReportSource = Nothing Then GoTo ClearTables

                ' Logging runs when floggingstatus equals "Yes". The check comes after the viewer
                ' already has its source, so a failing log insert goes to the Catch while the
                ' report stays assigned.
                If floggingstatus = "Yes" Then
                    ' For example, choosing "Photocopy" records the activity "Photocopy Report
                    ' ran". Apostrophes in the text are doubled before it is placed in the SQL
                    ' literal.
                    Dim activity As String = cmbSelectReport.Text & " Report ran"
                    ' dtotal stays 0, so famtinvolved is written as 0, and discount, tax and net
                    ' total are written as the literal '0'. Now.ToShortTimeString and Now.Date are
                    ' concatenated as text in the current culture's formats.
                    Dim dtotal As Double = 0

                    '------------------------------------------
                    v11Connection.ConnectionString = appServer
                    ' The connection was just switched to appServer and stays that way for the
                    ' rest of this click. As in the other branches, ftime gets the time and fdate
                    ' the date.
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,ftime,fdiscount,ftax,fnettotal, " & _
                                  " fdate)" & _
                                  "VALUES('" & Replace(fappuserid, "'", "''") & "' , '" & Replace(activity, "'", "''") & "' , '" & dtotal & "' , '" & Now.ToShortTimeString & _
                                  "' , '0' , '0' , '0' , '" & Now.Date & "')"
                    ' The open, execute and close go through the appServer connection string set
                    ' just above, not the _dbcon string used for the report tables.
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                    '------------------------------------------
                End If
            ElseIf radioMiscellaneous.Checked = True Then
                ' This branch first turns the type name chosen in cmbMiscellaneousType into a
                ' numeric id by looking it up in tbMISCELLANEOUSTYPE, and then filters
                ' tbMISCELLANEOUS by that id.
                Dim miscellaneous As DataTable

                ' Reset drops the tables left by earlier fills. Filling a DataSet that still holds
                ' a table of the same name adds rows to that table, and Tables(0) would then mix
                ' the results.
                v11DataSet.Reset()
                ' The type name is compared with fmisc as it appears in the combo, with
                ' apostrophes doubled. The number of rows this returns decides the path below.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMISCELLANEOUSTYPE" & " WHERE fmisc= '" & Replace(cmbMiscellaneousType.Text, "'", "''") & "'"
                v11DataAdapter.Fill(v11DataSet)
                ' After the Reset and Fill, Tables(0) is the only table, so it holds the type rows
                ' for the chosen text.
                miscellaneous = v11DataSet.Tables(0)

                ' Exactly one matching type row is needed to get an id. With zero or several rows,
                ' only "All" goes on, and it goes on without a type filter. Any other text clears
                ' the viewer and exits, which skips logging and the final ClearTables.
                If miscellaneous.Rows.Count = 1 Then
                    ' The first column of tbMISCELLANEOUSTYPE is read as the type id. When "All"
                    ' is chosen, misctypeid keeps its earlier value, but the "All" query does not
                    ' use it.
                    misctypeid = Convert.ToInt32(miscellaneous.Rows(0).Item(0))
                Else
                    ' This point is reached when the lookup found no row or more than one. "All"
                    ' is the only text that continues from here.
                    If cmbMiscellaneousType.Text = "All" Then
                        'Do Nothing
                    Else
                        ' Exit Sub here leaves the report tables as the clear at the top left
                        ' them, and nothing is logged.
                        CryRptView.ReportSource = Nothing
                        CryRptView.Refresh()
                        txtReportTextSelected.Text = "Select Report to run..."
                        Exit Sub
                    End If
                End If

                ' These arrays exist only in this branch. The expense and product branches declare
                ' their own, with different element types.
                Dim i, iRecs As Integer
                ' The arrays are declared without bounds and sized by ReDim once the row count is
                ' known.
                Dim icode() As String
                Dim iamt() As Double
                Dim fitemid() As Long
                Dim fdate() As Date
                Dim fuserid() As String
                Dim fmiscitemno() As Long
                Dim fdiscount() As Double
                Dim ftax() As Double
                Dim fnettotal() As Double
                ' runtot is a plain Double local to this branch and starts at 0 on each click, so
                ' running totals never carry over from an earlier run.
                Dim runtot, itotal() As Double
                Dim ftypename() As String
                Dim ftime() As Date

                ' A second Reset drops the type-lookup table, so that Tables(0) after the next
                ' Fill holds tbMISCELLANEOUS rows rather than the tbMISCELLANEOUSTYPE row.
                v11DataSet.Reset()

                If cmbMiscellaneousType.Text = "All" Then
                    ' The user filter matches the chosen user only. An empty user box matches
                    ' every user, and "5" matches "5" but not "15". Doubling apostrophes keeps
                    ' the text inside the Access string literal. The dates go between # delimiters
                    ' in a form that does not depend on the regional settings.
                    v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMISCELLANEOUS" & " WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' " & _
                     "and fdate >= #" & AccessDate(dateFrom.Value) & "# " & _
                     "and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate, ftime ASC"
                Else
                    ' misctypeid holds the Int32 read from the lookup above. It goes into the SQL
                    ' unquoted as a number and is compared with fmiscitemid.
                    v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMISCELLANEOUS" & " WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' " & _
                     "and fdate >= #" & AccessDate(dateFrom.Value) & "# " & _
                     "and fdate <= #" & AccessDate(dateTo.Value) & "# and fmiscitemid = " & misctypeid & " ORDER BY fdate, ftime ASC"
                End If

                ' Fill opens and closes the connection by itself, so no Open is needed around it.
                ' The connection still uses the _dbcon string here, because no logging block has
                ' run yet in this click.
                v11DataAdapter.Fill(v11DataSet)
                Dim tblMiscellaneous As DataTable = v11DataSet.Tables(0)

                ' iRecs sizes every array below and becomes the count written to tbOFFICE.
                iRecs = tblMiscellaneous.Rows.Count

                ' With no rows iRecs is 0, and ReDim to -1 yields empty arrays. Both loops are
                ' then skipped and tbOFFICE records 0.
                ReDim icode(iRecs - 1)
                ' ReDim without Preserve creates fresh arrays, so each element starts as Nothing
                ' or 0 until the read loop fills it.
                ReDim iamt(iRecs - 1)
                ReDim fitemid(iRecs - 1)
                ReDim fdate(iRecs - 1)
                ReDim fuserid(iRecs - 1)
                ReDim fmiscitemno(iRecs - 1)
                ReDim fdiscount(iRecs - 1)
                ReDim ftax(iRecs - 1)
                ReDim fnettotal(iRecs - 1)
                ReDim itotal(iRecs - 1)
                ReDim ftypename(iRecs - 1)
                ReDim ftime(iRecs - 1)
                ' All rows are read into arrays before any insert runs. A conversion error here,
                ' such as a DBNull in a numeric or date column, therefore stops the run before
                ' rptMISCEXPE receives a row. Text columns read with Convert.ToString give an
                ' empty string for DBNull.
                For i = 0 To iRecs - 1
                    ' Columns are read by position from SELECT *, so the column order of
                    ' tbMISCELLANEOUS must stay as these indexes expect, up to index 13 below.
                    icode(i) = Convert.ToString(tblMiscellaneous.Rows(i).Item(0))
                    iamt(i) = Convert.ToDouble(tblMiscellaneous.Rows(i).Item(1))
                    ' Columns 2 and 5 are read as Long here, while FETCH_MISC_SALES reads the same
                    ' columns as Short.
                    fitemid(i) = Convert.ToInt64(tblMiscellaneous.Rows(i).Item(2))
                    fdate(i) = Convert.ToDateTime(tblMiscellaneous.Rows(i).Item(3))
                    fuserid(i) = Convert.ToString(tblMiscellaneous.Rows(i).Item(4))
                    fmiscitemno(i) = Convert.ToInt64(tblMiscellaneous.Rows(i).Item(5))
                    fdiscount(i) = Convert.ToDouble(tblMiscellaneous.Rows(i).Item(6))
                    ftax(i) = Convert.ToDouble(tblMiscellaneous.Rows(i).Item(7))
                    fnettotal(i) = Convert.ToDouble(tblMiscellaneous.Rows(i).Item(8))
                    ftime(i) = Convert.ToDateTime(tblMiscellaneous.Rows(i).Item(13))

                    ' runtot carries a running sum of fnettotal in date and time order. Net totals
                    ' of 10, 5 and 7.5 give 10, 15 and 22.5.
                    runtot = runtot + fnettotal(i)
                    itotal(i) = runtot

                    ' Column 10 is read as the type name, and columns 9, 11 and 12 are not read at
                    ' all.
                    ftypename(i) = Convert.ToString(tblMiscellaneous.Rows(i).Item(10))

                Next
                ' The connection is opened and closed around each single row. A failure partway
                ' through leaves the rows already inserted in the report table until the next
                ' click clears it.
                For i = 0 To iRecs - 1
                    ' rptMISCEXPE also receives the expense branch's rows, and here the
                    ' miscellaneous item number goes into its fexpenseitemno column. Every value,
                    ' numbers and dates included, is concatenated into a quoted literal, so its
                    ' text follows the current culture's number and date formats.
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptMISCEXPE(fid,famt,fitemid,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,fexpenseitemno,ftypename,f_net)" & _
                    "VALUES('" & Replace(icode(i), "'", "''") & "' , '" & iamt(i) & "', '" & fitemid(i) & "', '" & fdate(i) & "', '" & ftime(i) & "', '" & Replace(fuserid(i), "'", "''") & "', '" & fdiscount(i) & "', '" & ftax(i) & "', '" & fnettotal(i) & "', '" & fmiscitemno(i) & "', '" & Replace(ftypename(i), "'", "''") & "', '" & itotal(i) & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                Next
                ' Row f_id 100 of tbOFFICE holds the record count and the picker texts of the date
                ' range. Each run overwrites them.
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE" & " SET f_norecords='" & iRecs & "'" & _
                ", frpt_fromdate='" & dateFrom.Text & "'" & _
                ", frpt_todate='" & dateTo.Text & "' WHERE f_id= 100"
                ' The update runs even when iRecs is 0, so tbOFFICE then records 0 for this run.
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()

                ' For example, choosing the type "All" logs "Miscellaneous type All Report ran".
                If floggingstatus = "Yes" Then
                    Dim activity As String = "Miscellaneous type " & cmbMiscellaneousType.Text & " Report ran"
                    Dim dtotal As Double = 0

                    '------------------------------------------
                    v11Connection.ConnectionString = appServer
                    ' This is the same log insert as in the select-report branch, with the column
                    ' list written on one line.
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,ftime,fdiscount,ftax,fnettotal,fdate)" & _
                                  "VALUES('" & Replace(fappuserid, "'", "''") & "' , '" & Replace(activity, "'", "''") & "' , '" & dtotal & "' , '" & Now.ToShortTimeString & _
                                  "' , '0' , '0' , '0' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                    '------------------------------------------
                End If
                ' The file name is the same for every miscellaneous type. Only the rows inserted
                ' above change with the selection.
                CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & "Miscellaneous Type Sales" & ".rpt"
                CryRptView.Refresh()
                CryRptView.Zoom(90)
            ElseIf radioExpense.Checked Then
                ' The expense branch repeats the miscellaneous pattern: it looks up tbEXPENSETYPE
                ' by fexpense and then filters tbEXPENSE by fexpensetypeid.
                Dim expense As DataTable

                v11DataSet.Reset()
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbEXPENSETYPE" & " WHERE fexpense= '" & Replace(cmbExpenseType.Text, "'", "''") & "'"
                v11DataAdapter.Fill(v11DataSet)
                expense = v11DataSet.Tables(0)

                If expense.Rows.Count = 1 Then
                    ' expensetypeid takes column 0 of the single matching type row. When no single
                    ' row matches and the text is "All", it keeps the value from an earlier run,
                    ' which the "All" query does not use.
                    expensetypeid = Convert.ToInt32(expense.Rows(0).Item(0))
                Else
                    If cmbExpenseType.Text = "All" Then
                        'Do Nothing
                    Else
                        CryRptView.ReportSource = Nothing
                        CryRptView.Refresh()
                        txtReportTextSelected.Text = "Select Report to run..."
                        ' As in the miscellaneous branch, this exit skips the log write and the
                        ' report-table clear at the end.
                        Exit Sub
                    End If
                End If

                Dim j, jRecs As Integer
                Dim jcode() As String
                Dim jamt() As Double
                Dim fexpensetypeid() As Short
                Dim fdate() As Date
                Dim fuserid() As String
                Dim fexpenseitemno() As Short
                Dim runtot As Double
                Dim itotal() As Double
                Dim ftypename() As String
                Dim ftime() As Date

                ' The second Reset drops the tbEXPENSETYPE lookup result so that Tables(0) below
                ' holds only tbEXPENSE rows.
                v11DataSet.Reset()

                If cmbExpenseType.Text = "All" Then
                    v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbEXPENSE" & " WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' " & _
                     "and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate,ftime ASC"

                Else
                    ' Unlike the user and date values, expensetypeid goes into the SQL unquoted as
                    ' a number.
                    v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbEXPENSE" & " WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' " & _
                      "and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# and fexpensetypeid = " & expensetypeid & " ORDER BY fdate,ftime ASC"
                End If

                v11DataAdapter.Fill(v11DataSet)
                Dim tblExpense As DataTable = v11DataSet.Tables(0)

                jRecs = tblExpense.Rows.Count

                ReDim jcode(jRecs - 1)
                ReDim jamt(jRecs - 1)
                ReDim fexpensetypeid(jRecs - 1)
                ReDim fdate(jRecs - 1)
                ReDim fuserid(jRecs - 1)
                ReDim fexpenseitemno(jRecs - 1)
                ReDim itotal(jRecs - 1)
                ReDim ftypename(jRecs - 1)
                ReDim ftime(jRecs - 1)
                ' tbEXPENSE is read by position: column 7 is the type name, column 8 the time, and
                ' column 6 is never read.
                For j = 0 To jRecs - 1
                    jcode(j) = Convert.ToString(tblExpense.Rows(j).Item(0))
                    jamt(j) = Convert.ToDouble(tblExpense.Rows(j).Item(1))
                    ' Convert.ToInt16 throws OverflowException for values above 32767 or below
                    ' -32768. The Catch at the end shows the message, and no report is displayed.
                    fexpensetypeid(j) = Convert.ToInt16(tblExpense.Rows(j).Item(2))
                    fdate(j) = Convert.ToDateTime(tblExpense.Rows(j).Item(3))
                    fuserid(j) = Convert.ToString(tblExpense.Rows(j).Item(4))
                    fexpenseitemno(j) = Convert.ToInt16(tblExpense.Rows(j).Item(5))
                    ftime(j) = Convert.ToDateTime(tblExpense.Rows(j).Item(8))
                    ' This running total sums famt rather than a net total. Amounts of 20 and 30
                    ' give 20 and 50.
                    runtot += jamt(j)
                    ' After the loop, the last itotal element equals the sum of every jamt in the
                    ' range. For example, amounts of 20, 30 and 5 end at 55.
                    itotal(j) = runtot
                    ftypename(j) = Convert.ToString(tblExpense.Rows(j).Item(7))
                Next
                For j = 0 To jRecs - 1
                    ' This insert lists no fdiscount, ftax or fnettotal, so for expense rows those
                    ' rptMISCEXPE columns get the table's default or Null. fitemid receives the
                    ' expense type id.
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptMISCEXPE(fid,famt,fitemid,fdate,ftime,fuserid,fexpenseitemno,ftypename,f_net)" & _
                    "VALUES('" & Replace(jcode(j), "'", "''") & "' , '" & jamt(j) & "', '" & fexpensetypeid(j) & "', '" & fdate(j) & "', '" & ftime(j) & "', '" & Replace(fuserid(j), "'", "''") & "', '" & fexpenseitemno(j) & "', '" & Replace(ftypename(j), "'", "''") & "', '" & itotal(j) & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                Next
                ' jRecs, the expense row count, is stored here and is 0 when the range holds no
                ' rows.
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE" & " SET f_norecords='" & jRecs & "'" & _
                ", frpt_fromdate='" & dateFrom.Text & "'" & _
                ", frpt_todate='" & dateTo.Text & "' WHERE f_id= 100"
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()

                If floggingstatus = "Yes" Then
                    ' For example, "Expense type All Report ran".
                    Dim activity As String = "Expense type " & cmbExpenseType.Text & " Report ran"
                    Dim dtotal As Double = 0

                    '------------------------------------------
                    v11Connection.ConnectionString = appServer
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,ftime,fdiscount,ftax,fnettotal, " & _
                                  " fdate)" & _
                                  "VALUES('" & Replace(fappuserid, "'", "''") & "' , '" & Replace(activity, "'", "''") & "' , '" & dtotal & "' , '" & Now.ToShortTimeString & _
                                  "' , '0' , '0' , '0' , '" & Now.Date & "')"

                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                    '------------------------------------------
                End If
                ' The file name is fixed for every expense type. Only the inserted rows differ
                ' between selections.
                CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & "Expense Type Sales" & ".rpt"
                CryRptView.Refresh()
                CryRptView.Zoom(90)

            ElseIf radioMyShop.Checked = True Then
                ' The product branch looks up the cmbProducts text in tbMyShopType by ftypename
                ' and then reports from tbReceiptDetails.
                Dim tblProduct As DataTable

                v11DataSet.Reset()
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMyShopType WHERE ftypename= '" & Replace(cmbProducts.Text, "'", "''") & "'"
                v11DataAdapter.Fill(v11DataSet)
                tblProduct = v11DataSet.Tables(0)

                If tblProduct.Rows.Count = 1 Then
                    ' myshoptypeid is read from column 0 of the one matching row and is used only
                    ' by the two type-filtered queries below.
                    myshoptypeid = Convert.ToInt32(tblProduct.Rows(0).Item(0))
                Else
                    If cmbProducts.Text = "All" Then
                        'Do Nothing
                    Else
                        CryRptView.ReportSource = Nothing
                        CryRptView.Refresh()
                        txtReportTextSelected.Text = "Select Report to run..."
                        Exit Sub
                    End If
                End If

                Dim i, iRecs As Integer
                ' icode is Short, so an ftypeid outside the Int16 range throws OverflowException
                ' in the read loop and the Catch shows it.
                Dim icode() As Short
                Dim iname() As String
                Dim idisc(), itax(), iamt() As Double
                Dim ntotal() As Double
                Dim ftime As String
                Dim istatus() As String
                Dim fuserid() As String

                ' The As clause after the two names applies to both of them, so idate and itime
                ' are each a Date array.
                Dim idate, itime As Date()

                v11DataSet.Reset()
                ' "All" drops the ftypeid filter; myshoptypeid is only used in the two queries
                ' after this one.
                If cmbProducts.Text = "All" Then
                    ' An empty status box excludes rows whose status is 'Deleted' or 'Invoice'.
                    ' A typed status is trimmed and matched as a
                    ' suffix behind a leading %, and no status is excluded then.
                    If cmbTransactionStatus.Text = "" Then
                        ' Four queries cover the two choices: All or one type, and an empty or
                        ' typed status box. All four select the same ten columns in the same
                        ' order.
                        v11DataAdapter.SelectCommand.CommandText = "SELECT ftypeid,ftypename,famt,fdiscount,ftax,fnettotal,fstatus,fdate,ftime,fuserid FROM tbReceiptDetails WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fstatus NOT IN ('Deleted','Invoice')" & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate,ftime ASC"
                    Else
                        ' For example, a status box holding " Paid " is trimmed to "Paid" and
                        ' becomes LIKE '%Paid', which matches both "Paid" and "Part Paid".
                        v11DataAdapter.SelectCommand.CommandText = "SELECT ftypeid,ftypename,famt,fdiscount,ftax,fnettotal,fstatus,fdate,ftime,fuserid FROM tbReceiptDetails WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fstatus LIKE '%" & Replace(Trim(cmbTransactionStatus.Text), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate,ftime ASC"
                    End If
                ElseIf cmbTransactionStatus.Text = "" Then
                    ' This applies the same empty-status rule as above, with the ftypeid filter
                    ' added.
                    v11DataAdapter.SelectCommand.CommandText = "SELECT ftypeid,ftypename,famt,fdiscount,ftax,fnettotal,fstatus,fdate,ftime,fuserid FROM tbReceiptDetails WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fstatus NOT IN ('Deleted','Invoice')" & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# and ftypeid = " & myshoptypeid & " ORDER BY fdate,ftime ASC"
                Else
                    v11DataAdapter.SelectCommand.CommandText = "SELECT ftypeid,ftypename,famt,fdiscount,ftax,fnettotal,fstatus,fdate,ftime,fuserid FROM tbReceiptDetails WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fstatus LIKE '%" & Replace(Trim(cmbTransactionStatus.Text), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# and ftypeid = " & myshoptypeid & " ORDER BY fdate,ftime ASC"
                End If

                ' The Reset above dropped the tbMyShopType lookup, so Tables(0) now holds only the
                ' receipt rows.
                v11DataAdapter.Fill(v11DataSet)
                Dim tblReceiptDetails As DataTable = v11DataSet.Tables(0)

                iRecs = tblReceiptDetails.Rows.Count

                ReDim icode(iRecs - 1)
                ReDim iname(iRecs - 1)
                ReDim iamt(iRecs - 1)
                ReDim idisc(iRecs - 1)
                ReDim itax(iRecs - 1)
                ReDim ntotal(iRecs - 1)
                ReDim istatus(iRecs - 1)
                ReDim idate(iRecs - 1)
                ReDim itime(iRecs - 1)
                ReDim fuserid(iRecs - 1)

                ' Reading finishes before any insert, so a DBNull in a numeric or date column
                ' stops the branch with nothing written to rptReceiptDetails.
                For i = 0 To iRecs - 1
                    ' Columns are read by position from the explicit SELECT list, so that list and
                    ' these indexes must change together.
                    icode(i) = Convert.ToInt16(tblReceiptDetails.Rows(i).Item(0))
                    iname(i) = Convert.ToString(tblReceiptDetails.Rows(i).Item(1))
                    iamt(i) = Convert.ToDouble(tblReceiptDetails.Rows(i).Item(2))
                    idisc(i) = Convert.ToDouble(tblReceiptDetails.Rows(i).Item(3))
                    itax(i) = Convert.ToDouble(tblReceiptDetails.Rows(i).Item(4))
                    ntotal(i) = Convert.ToDouble(tblReceiptDetails.Rows(i).Item(5))
                    istatus(i) = Convert.ToString(tblReceiptDetails.Rows(i).Item(6))
                    idate(i) = Convert.ToDateTime(tblReceiptDetails.Rows(i).Item(7))
                    itime(i) = Convert.ToDateTime(tblReceiptDetails.Rows(i).Item(8))
                    fuserid(i) = Convert.ToString(tblReceiptDetails.Rows(i).Item(9))
                Next

                For i = 0 To iRecs - 1
                    ' rptReceiptDetails also receives rows from FETCH_CUSTOMER_AMOUNT_DETAILS,
                    ' which fills freceiptno and fID instead of ftypeid, famt, fdiscount, ftax,
                    ' ftime and fuserid. Here ftypeid is written as a quoted number like the other
                    ' values.
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptReceiptDetails(ftypeid,ftypename,famt,fdiscount,ftax,fnettotal,fstatus,fdate,ftime,fuserid)VALUES('" & icode(i) & "' , '" & Replace(iname(i), "'", "''") & "', '" & iamt(i) & "', '" & idisc(i) & "', '" & itax(i) & "', '" & ntotal(i) & "', '" & Replace(istatus(i), "'", "''") & "', '" & idate(i) & "', '" & itime(i) & "', '" & Replace(fuserid(i), "'", "''") & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                Next
                ' iRecs and the two picker texts overwrite the count and range kept in tbOFFICE
                ' row 100.
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE" & " SET f_norecords='" & iRecs & "'" & _
                ", frpt_fromdate='" & dateFrom.Text & "'" & _
                ", frpt_todate='" & dateTo.Text & "' WHERE f_id= 100"
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()

                If floggingstatus = "Yes" Then
                    ' For example, choosing "All" logs "Product All Report ran".
                    Dim activity As String = "Product " & cmbProducts.Text & " Report ran"
                    Dim dtotal As Double = 0

                    '------------------------------------------
                    v11Connection.ConnectionString = appServer
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,ftime,fdiscount,ftax,fnettotal, " & _
                                  " fdate)" & _
                                  "VALUES('" & Replace(fappuserid, "'", "''") & "' , '" & Replace(activity, "'", "''") & "' , '" & dtotal & "' , '" & Now.ToShortTimeString & _
                                  "' , '0' , '0' , '0' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                    '------------------------------------------
                End If
                ' The same file is used whatever product or status is chosen. The selection acts
                ' through the rows inserted above.
                CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & "Product Sales Details.rpt"
                CryRptView.Refresh()
                CryRptView.Zoom(90)

            ElseIf radioStockType.Checked = True Then
                ' The stock-group branch does no id lookup. The chosen text is compared directly
                ' with fst, and "All" drops that filter.
                Dim stock As DataTable

                v11DataSet.Reset()
                ' Stock groups are compared by their text in fst. Ordering by fst, then fdate,
                ' keeps the rows of each group together for the report.
                If cmbStockType.Text = "All" Then
                    v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbStock" & " WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' " & _
                     "and fdate >= #" & AccessDate(dateFrom.Value) & "# " & _
                     "and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fst ASC, fdate"
                Else
                    ' The group text goes into the query untrimmed, with apostrophes doubled, and
                    ' is compared with the stored fst value.
                    v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbStock" & " WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' " & _
                     "and fdate >= #" & AccessDate(dateFrom.Value) & "# " & _
                     "and fdate <= #" & AccessDate(dateTo.Value) & "# and fst = '" & Replace(cmbStockType.Text, "'", "''") & "' ORDER BY fst ASC, fdate"
                End If

                v11DataAdapter.Fill(v11DataSet)
                Dim tblStockType As DataTable = v11DataSet.Tables(0)

                ' Stock counts and the reorder level are held as Long, and the amount as Double.
                Dim j, jRecs As Integer
                Dim fstockcode() As String
                Dim fstock(), fstocksold(), fstockremaining(), freorderlevel() As Long
                Dim famt() As Double
                Dim fdate() As Date
                Dim fuserid(), fst() As String

                ' jRecs sets the array sizes and the count stored in tbOFFICE. With 0 rows the
                ' ReDim upper bounds are -1, so both loops are skipped.
                jRecs = tblStockType.Rows.Count

                ReDim fstockcode(jRecs - 1)
                ReDim fstock(jRecs - 1)
                ReDim fstocksold(jRecs - 1)
                ReDim fstockremaining(jRecs - 1)
                ReDim famt(jRecs - 1)
                ReDim freorderlevel(jRecs - 1)
                ReDim fdate(jRecs - 1)
                ReDim fuserid(jRecs - 1)
                ReDim fst(jRecs - 1)

                ' tbStock is read by position: 0 is the code, 1 to 3 the stock counts, 4 the
                ' amount, 5 the reorder level, 6 the date, 7 the user and 8 the group text.
                For j = 0 To jRecs - 1
                    fstockcode(j) = Convert.ToString(tblStockType.Rows(j).Item(0))
                    fstock(j) = Convert.ToInt64(tblStockType.Rows(j).Item(1))
                    fstocksold(j) = Convert.ToInt64(tblStockType.Rows(j).Item(2))
                    fstockremaining(j) = Convert.ToInt64(tblStockType.Rows(j).Item(3))
                    famt(j) = Convert.ToDouble(tblStockType.Rows(j).Item(4))
                    freorderlevel(j) = Convert.ToInt64(tblStockType.Rows(j).Item(5))
                    fdate(j) = Convert.ToDateTime(tblStockType.Rows(j).Item(6))
                    fuserid(j) = Convert.ToString(tblStockType.Rows(j).Item(7))
                    fst(j) = Convert.ToString(tblStockType.Rows(j).Item(8))

                Next
                For j = 0 To jRecs - 1
                    ' Column names change on the way in: fstockcode goes to fstockid, fstock to
                    ' ftotalstock, and famt to fstockamt. Unlike the sales branches, this branch
                    ' computes no running total.
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptStockType(fstockid,ftotalstock,fstocksold,fstockremaining,fstockamt,freorderlevel,fdate,fuserid,fst)" & _
                    "VALUES('" & Replace(fstockcode(j), "'", "''") & "' , '" & fstock(j) & "', '" & fstocksold(j) & "', '" & fstockremaining(j) & "', '" & famt(j) & "', '" & freorderlevel(j) & "', '" & fdate(j) & "', '" & Replace(fuserid(j), "'", "''") & "', '" & Replace(fst(j), "'", "''") & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                Next
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE" & " SET f_norecords='" & jRecs & "'" & _
                ", frpt_fromdate='" & dateFrom.Text & "'" & _
                ", frpt_todate='" & dateTo.Text & "' WHERE f_id= 100"
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()

                If floggingstatus = "Yes" Then
                    ' For example, choosing "All" logs "Stock groups All Report ran".
                    Dim activity As String = "Stock groups " & cmbStockType.Text & " Report ran"
                    Dim dtotal As Double = 0

                    '------------------------------------------
                    v11Connection.ConnectionString = appServer
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,ftime,fdiscount,ftax,fnettotal, " & _
                                  " fdate)" & _
                                  "VALUES('" & Replace(fappuserid, "'", "''") & "' , '" & Replace(activity, "'", "''") & "' , '" & dtotal & "' , '" & Now.ToShortTimeString & _
                                  "' , '0' , '0' , '0' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                    '------------------------------------------
                End If
                ' The file name is fixed for every stock group. Only the inserted rows differ.
                CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & "Stock Groups" & ".rpt"
                CryRptView.Refresh()
                CryRptView.Zoom(90)



            End If

' This is reached at the end of every branch that does not Exit Sub, and by the GoTo when no
' report was chosen. The report tables are emptied again after the viewer source has been set.
ClearTables:
            ' This label sits after End If but inside the Try, so an exception in any branch jumps
            ' to the Catch and skips this second clear. Rows inserted before the error then stay
            ' in the report tables until the next click clears them at the top.
            ClearReportTables()
        Catch ex As Exception
            ' An exception thrown between an Open and its Close would leave the connection open,
            ' and the next Open would then throw as well. Closing it here keeps the next click
            ' usable.
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()

            ' Only ex.Message is shown, not the exception type or stack. After the box closes the
            ' handler returns, and the viewer keeps whatever source was last assigned before the
            ' error.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
End Class
