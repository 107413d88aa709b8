' Builds financial-statement data for Crystal Reports by writing rows into report tables in an
' Access database through OleDb. get_BS_Details runs six near-identical section queries
' (GetFixedAsset_Details through GetCapital_Details) over the chosen date range and user. It joins
' their text into one string, stores it in rptPnLDetails, and records the date range on tbOFFICE.
' PREPARE_PROFIT_AND_LOSS_ACCOUNT and PREPARE_BALANCE_SHEET_STATEMENT insert one row of totals
' each from get* functions, then optionally write a tbLOG entry. All methods share v11DataAdapter,
' v11DataSet and v11Connection, so they must run one after another, and each opens and closes the
' connection around every command.
Imports System.Data.OleDb
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces the single text block for rptPnLDetails. Each section function resets the shared
    ''' dataset, so the six calls are made strictly in sequence and their string results are kept
    ''' before the next query runs.
    ''' </summary>
    Private Sub get_BS_Details()
        Dim Temp As String = ""
        ' A section with no rows returns an empty string, but the two line breaks are still
        ' appended. With no fixed assets, for example, the block starts with two blank lines.
        Temp = GetFixedAsset_Details() & vbCrLf & vbCrLf
        Temp = Temp & GetCurrentAsset_Details() & vbCrLf & vbCrLf
        Temp = Temp & GetCash_Details() & vbCrLf & vbCrLf
        Temp = Temp & GetLoan_Details() & vbCrLf & vbCrLf
        Temp = Temp & GetOtherExpense_Details() & vbCrLf & vbCrLf
        Temp = Temp & GetCapital_Details()


        ' The whole report text goes in as one positional OleDb parameter rather than being
        ' spliced into the SQL. The single "?" here is bound by the AddWithValue on the next
        ' lines.
        v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptPnLDetails(f_reportstring) VALUES (?)"
        v11DataAdapter.InsertCommand.Parameters.Clear()
        v11DataAdapter.InsertCommand.Parameters.AddWithValue("?", Temp)
        ' The connection is opened only for the duration of this one command and closed straight
        ' after. Every other command in this file follows the same pattern.
        v11Connection.Open()
        v11DataAdapter.InsertCommand.ExecuteNonQuery()
        v11Connection.Close()
        ' Clearing afterwards leaves InsertCommand with no parameters, because later inserts in
        ' this file build their own parameter lists or use none.
        v11DataAdapter.InsertCommand.Parameters.Clear()

        'UPDATE tbOFFICE
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET " & _
                "frpt_fromdate='" & dateFrom.Value & "', " & _
                "frpt_todate='" & dateTo.Value & "' " & _
                "WHERE f_id= 100"
        ' The from and to dates are stored here as text from VB's implicit Date-to-String
        ' conversion, not through AccessDate as in the SELECTs. The WHERE clause limits the update
        ' to the tbOFFICE row with f_id 100.
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub

    ''' <summary>
    ''' Returns one section of report text. If the query finds no rows, it returns an empty string,
    ''' with no heading and no total. GetCurrentAsset_Details, GetCash_Details, GetLoan_Details,
    ''' GetOtherExpense_Details and GetCapital_Details repeat this logic and differ only in table
    ''' name and labels.
    ''' </summary>
    Private Function GetFixedAsset_Details() As String
        Dim Tbl As DataTable
        Dim Rc As Integer
        Dim Temp As String = ""

        ' Reset drops every table left by the previous Fill, so Tables(0) below holds only this
        ' query's rows instead of rows merged from an earlier section.
        v11DataSet.Reset()
        ' The date bounds are inclusive on both ends and are embedded as Access #date# literals
        ' built by AccessDate. The user filter is the only bound parameter.
        v11DataAdapter.SelectCommand.CommandText = "SELECT f_NAME,f_AMOUNT,f_DESC FROM tbFixedAsset WHERE f_USERID LIKE ?" & _
                " and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        ' LIKE matches the chosen user id only. An empty selection matches all users.
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", UserPattern())
        ' Fill opens and closes the connection itself, which is why no explicit Open/Close appears
        ' around this call.
        v11DataAdapter.Fill(v11DataSet)
        ' Removes the user parameter so the next command starts with an empty parameter list.
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Tbl = v11DataSet.Tables(0)
        Rc = Tbl.Rows.Count

        ' Columns are read by position: 0 is f_NAME, 1 is f_AMOUNT, 2 is f_DESC. Reordering the
        ' SELECT list would silently swap them.
        If Rc > 0 Then
            Dim Amt, fTotalAmt As Double
            Dim Item, desc As String
            Dim ndx As Integer

            Temp = "FIXED ASSET" & vbCrLf & _
                    "-------------------------------------------------------------------------------------" & _
                    "--------------------------------------------------------------------------------------" & _
                    "----------------------------------------------------------------------" & vbCrLf

            For ndx = 0 To Rc - 1
                Item = Convert.ToString(Tbl.Rows(ndx).Item(0))
                Amt = Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                ' fTotalAmt starts at zero on each call because it is a local variable. With
                ' amounts 1500 and 250.5, it ends at 1750.5.
                fTotalAmt = fTotalAmt + Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                desc = Convert.ToString(Tbl.Rows(ndx).Item(2))
                ' Each row becomes two lines: the item name, then the amount, ten spaces, and the
                ' description in parentheses. FormatNumber is called without a digit count, so it
                ' uses the regional default.
                Temp = Temp & Item & vbCrLf & _
                        FormatNumber(Amt) & "          " & _
                        "(Description: " & desc & _
                        ")" & vbCrLf
            Next

            ' The total line has no trailing line break. The caller supplies the blank lines
            ' between sections.
            Temp = Temp & vbCrLf & "Total Fixed Asset     " & FormatNumber(fTotalAmt)
        End If

        Return Temp
    End Function

    ''' <summary>
    ''' Same steps as GetFixedAsset_Details, applied to tbCurrentAsset with the heading CURRENT
    ''' ASSET.
    ''' </summary>
    Private Function GetCurrentAsset_Details() As String
        Dim Tbl As DataTable
        Dim Rc As Integer
        Dim Temp As String = ""

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT f_NAME,f_AMOUNT,f_DESC FROM tbCurrentAsset WHERE f_USERID LIKE ?" & _
                " and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", UserPattern())
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Tbl = v11DataSet.Tables(0)
        Rc = Tbl.Rows.Count

        If Rc > 0 Then
            Dim Amt, fTotalAmt As Double
            Dim Item, desc As String
            Dim ndx As Integer

            Temp = "CURRENT ASSET" & vbCrLf & _
                    "-------------------------------------------------------------------------------------" & _
                    "--------------------------------------------------------------------------------------" & _
                    "----------------------------------------------------------------------" & vbCrLf

            For ndx = 0 To Rc - 1
                Item = Convert.ToString(Tbl.Rows(ndx).Item(0))
                Amt = Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                fTotalAmt = fTotalAmt + Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                desc = Convert.ToString(Tbl.Rows(ndx).Item(2))
                Temp = Temp & Item & vbCrLf & _
                        FormatNumber(Amt) & "          " & _
                        "(Description: " & desc & _
                        ")" & vbCrLf
            Next

            Temp = Temp & vbCrLf & "Total Current Asset     " & FormatNumber(fTotalAmt)
        End If

        Return Temp
    End Function

    ''' <summary>
    ''' Same steps as GetFixedAsset_Details, applied to tbCash with the heading CASH.
    ''' </summary>
    Private Function GetCash_Details() As String
        Dim Tbl As DataTable
        Dim Rc As Integer
        Dim Temp As String = ""

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT f_NAME,f_AMOUNT,f_DESC FROM tbCash WHERE f_USERID LIKE ?" & _
                " and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", UserPattern())
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Tbl = v11DataSet.Tables(0)
        Rc = Tbl.Rows.Count

        If Rc > 0 Then
            Dim Amt, fTotalAmt As Double
            Dim Item, desc As String
            Dim ndx As Integer

            Temp = "CASH" & vbCrLf & _
                    "-------------------------------------------------------------------------------------" & _
                    "--------------------------------------------------------------------------------------" & _
                    "----------------------------------------------------------------------" & vbCrLf

            For ndx = 0 To Rc - 1
                Item = Convert.ToString(Tbl.Rows(ndx).Item(0))
                Amt = Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                fTotalAmt = fTotalAmt + Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                desc = Convert.ToString(Tbl.Rows(ndx).Item(2))
                Temp = Temp & Item & vbCrLf & _
                        FormatNumber(Amt) & "          " & _
                        "(Description: " & desc & _
                        ")" & vbCrLf
            Next

            Temp = Temp & vbCrLf & "Total Cash     " & FormatNumber(fTotalAmt)
        End If

        Return Temp
    End Function

    ''' <summary>
    ''' Same steps as GetFixedAsset_Details, applied to tbLoan with the heading LOAN.
    ''' </summary>
    Private Function GetLoan_Details() As String
        Dim Tbl As DataTable
        Dim Rc As Integer
        Dim Temp As String = ""

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT f_NAME,f_AMOUNT,f_DESC FROM tbLoan WHERE f_USERID LIKE ?" & _
                " and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", UserPattern())
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Tbl = v11DataSet.Tables(0)
        Rc = Tbl.Rows.Count

        If Rc > 0 Then
            Dim Amt, fTotalAmt As Double
            Dim Item, desc As String
            Dim ndx As Integer

            Temp = "LOAN" & vbCrLf & _
                    "-------------------------------------------------------------------------------------" & _
                    "--------------------------------------------------------------------------------------" & _
                    "----------------------------------------------------------------------" & vbCrLf

            For ndx = 0 To Rc - 1
                Item = Convert.ToString(Tbl.Rows(ndx).Item(0))
                Amt = Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                fTotalAmt = fTotalAmt + Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                desc = Convert.ToString(Tbl.Rows(ndx).Item(2))
                Temp = Temp & Item & vbCrLf & _
                        FormatNumber(Amt) & "          " & _
                        "(Description: " & desc & _
                        ")" & vbCrLf
            Next

            Temp = Temp & vbCrLf & "Total Loan     " & FormatNumber(fTotalAmt)
        End If

        Return Temp
    End Function

    ''' <summary>
    ''' Same steps as GetFixedAsset_Details, applied to tbOtherExpense with the heading OTHER
    ''' EXPENSES.
    ''' </summary>
    Private Function GetOtherExpense_Details() As String
        Dim Tbl As DataTable
        Dim Rc As Integer
        Dim Temp As String = ""

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT f_NAME,f_AMOUNT,f_DESC FROM tbOtherExpense WHERE f_USERID LIKE ?" & _
                " and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", UserPattern())
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Tbl = v11DataSet.Tables(0)
        Rc = Tbl.Rows.Count

        If Rc > 0 Then
            Dim Amt, fTotalAmt As Double
            Dim Item, desc As String
            Dim ndx As Integer

            Temp = "OTHER EXPENSES" & vbCrLf & _
                    "-------------------------------------------------------------------------------------" & _
                    "--------------------------------------------------------------------------------------" & _
                    "----------------------------------------------------------------------" & vbCrLf

            For ndx = 0 To Rc - 1
                Item = Convert.ToString(Tbl.Rows(ndx).Item(0))
                Amt = Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                fTotalAmt = fTotalAmt + Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                desc = Convert.ToString(Tbl.Rows(ndx).Item(2))
                Temp = Temp & Item & vbCrLf & _
                        FormatNumber(Amt) & "          " & _
                        "(Description: " & desc & _
                        ")" & vbCrLf
            Next

            Temp = Temp & vbCrLf & "Total Other Expenses     " & FormatNumber(fTotalAmt)
        End If

        Return Temp
    End Function

    ''' <summary>
    ''' Same steps as GetFixedAsset_Details, applied to tbCapital with the heading CAPITAL.
    ''' </summary>
    Private Function GetCapital_Details() As String
        Dim Tbl As DataTable
        Dim Rc As Integer
        Dim Temp As String = ""

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT f_NAME,f_AMOUNT,f_DESC FROM tbCapital WHERE f_USERID LIKE ?" & _
                " and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", UserPattern())
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Tbl = v11DataSet.Tables(0)
        Rc = Tbl.Rows.Count

        If Rc > 0 Then
            Dim Amt, fTotalAmt As Double
            Dim Item, desc As String
            Dim ndx As Integer

            Temp = "CAPITAL" & vbCrLf & _
                    "-------------------------------------------------------------------------------------" & _
                    "--------------------------------------------------------------------------------------" & _
                    "----------------------------------------------------------------------" & vbCrLf

            For ndx = 0 To Rc - 1
                Item = Convert.ToString(Tbl.Rows(ndx).Item(0))
                Amt = Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                fTotalAmt = fTotalAmt + Convert.ToDouble(Tbl.Rows(ndx).Item(1))
                desc = Convert.ToString(Tbl.Rows(ndx).Item(2))
                Temp = Temp & Item & vbCrLf & _
                        FormatNumber(Amt) & "          " & _
                        "(Description: " & desc & _
                        ")" & vbCrLf
            Next

            Temp = Temp & vbCrLf & "Total Capital     " & FormatNumber(fTotalAmt)
        End If

        Return Temp
    End Function

    ''' <summary>
    ''' Writes one row of trading and profit-and-loss figures, stamps the date range on tbOFFICE,
    ''' and then logs the run when logging is on. The insert must come before the log step, because
    ''' the log step changes the shared connection string.
    ''' </summary>
    Private Sub PREPARE_PROFIT_AND_LOSS_ACCOUNT()
        Dim fAccountActivityOne As String
        Dim fAmount As Double

        ' Every value is inserted as a quoted string. getSales() goes in as returned, while the
        ' others pass through FormatNumber with two decimals. The discount and tax columns each
        ' add three sources before formatting: discounts of 10, 5.5 and 0 give "15.50".
        v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptTradingProfitLossAccount(" & _
                "f_sales,f_discount,f_tax,f_A4sheets,f_openingstock,f_purchases,f_carriageinwards,f_closingstock," & _
                "f_services,f_miscellaneous,f_expenses,f_otherexpenses" & _
                ")" & _
                "VALUES('" & _
                getSales() & "' , '" & _
FormatNumber(getSalesDiscount() + getServicesDiscount() + getMiscellaneousDiscount, 2) & "', '" & _
FormatNumber(getSalesTax() + getServicesTax() + getMiscellaneousTax, 2) & "', '" & _
FormatNumber(getservicesA4sheets, 2) & "', '" & _
FormatNumber(getOpeningstock, 2) & "', '" & _
FormatNumber(getPurchases, 2) & "', '" & _
FormatNumber(getCarriageinwards, 2) & "', '" & _
FormatNumber(getClosingstock, 2) & "', '" & _
FormatNumber(getServices, 2) & "', '" & _
FormatNumber(getMiscellaneous, 2) & "', '" & _
FormatNumber(getExpenses, 2) & "', '" & _
FormatNumber(getOtherexpenses, 2) & "'" & _
")"
        ' The insert text has no "?" placeholders, so it relies on InsertCommand having been left
        ' with no parameters by earlier calls.
        v11Connection.Open()
        v11DataAdapter.InsertCommand.ExecuteNonQuery()
        v11Connection.Close()

        'UPDATE tbOFFICE
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET " & _
                "frpt_fromdate='" & _
                dateFrom.Value & "', " & _
                "frpt_todate='" & _
                dateTo.Value & "' " & _
                "WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()

        ' A log entry is written only when floggingstatus equals "Yes". Any other value, including
        ' an empty one, skips logging.
        If floggingstatus = "Yes" Then
            fAccountActivityOne = cmbFinancials.Text & " Report ran"
            fAmount = 0

            'INSERT TO tbLOG
            v11Connection.ConnectionString = appServer
            ' The line above points the shared connection at appServer, and it stays that way for
            ' every later command that uses v11Connection. The amount, discount, tax and net
            ' columns are fixed at zero, ftime gets the short time, and fdate gets the full
            ' current date and time.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(" & _
                    "fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime," & _
                    "  fdate" & _
                    ")" & "VALUES(" & _
                    "?" & " , " & _
                    "?" & " , '" & _
                    fAmount & "' , '" & _
                    "0" & "' , '" & _
                    "0" & "' , '" & _
                    "0" & "' , '" & _
                    Now.ToShortTimeString & "' , '" & _
                    Now & "')"
            ' OleDb binds "?" placeholders by position, so the user id must be added before the
            ' activity text. If fappuserid is Nothing, an empty string is passed instead.
            v11DataAdapter.InsertCommand.Parameters.Clear()
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("?", If(fappuserid, ""))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("?", fAccountActivityOne)
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
            v11DataAdapter.InsertCommand.Parameters.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the profit-and-loss method, but it inserts one row of balance-sheet totals
    ''' into rptBalanceSheet. Each value is formatted to two decimals and stored as a quoted string.
    ''' </summary>
    Private Sub PREPARE_BALANCE_SHEET_STATEMENT()
        Dim fAccountActivityOne As String
        Dim fAmount As Double

        ' The column order in the INSERT list must match the order of the get* values below.
        ' getClosingstock and getOtherexpenses are the same functions used for the profit-and-loss
        ' row.
        v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptBalanceSheet(f_fixedassets,f_currentassets," & _
            "f_totalcapital,f_cash,f_closingstock,f_loans,f_otherexpenses,f_netprofitloss)VALUES('" & _
FormatNumber(getFixedassets(), 2) & "' , '" & _
FormatNumber(getCurrentassets(), 2) & "', '" & _
FormatNumber(getTotalcapital(), 2) & "', '" & _
FormatNumber(getCash(), 2) & "', '" & _
FormatNumber(getClosingstock(), 2) & "', '" & _
FormatNumber(getLoans(), 2) & "', '" & _
FormatNumber(getOtherexpenses(), 2) & "', '" & _
FormatNumber(getNetprofitloss(), 2) & "'" & _
")"
        v11Connection.Open()
        v11DataAdapter.InsertCommand.ExecuteNonQuery()
        v11Connection.Close()

        'UPDATE tbOFFICE
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET " & _
                "frpt_fromdate='" & _
                dateFrom.Value & "', " & _
                "frpt_todate='" & _
                dateTo.Value & "' " & _
                "WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()

        ' The logging block is identical to the one in the profit-and-loss method, including the
        ' switch of v11Connection to appServer.
        If floggingstatus = "Yes" Then
            fAccountActivityOne = cmbFinancials.Text & " Report ran"
            fAmount = 0

            'INSERT TO tbLOG
            v11Connection.ConnectionString = appServer
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(" & _
                    "fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime," & _
                    "  fdate" & _
                    ")" & "VALUES(" & _
                    "?" & " , " & _
                    "?" & " , '" & _
                    fAmount & "' , '" & _
                    "0" & "' , '" & _
                    "0" & "' , '" & _
                    "0" & "' , '" & _
                    Now.ToShortTimeString & "' , '" & _
                    Now & "')"
            v11DataAdapter.InsertCommand.Parameters.Clear()
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("?", If(fappuserid, ""))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("?", fAccountActivityOne)
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
            v11DataAdapter.InsertCommand.Parameters.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Sets 22 form-level numeric fields back to zero. Values left over from an earlier call are
    ''' gone after this runs.
    ''' </summary>
    Private Sub initializeParameters()
        fmyshop = 0
        fdiscount = 0
        ftax = 0
        fservicediscount = 0
        fservicetax = 0
        fmiscellaneousDiscount = 0
        fmiscellaneousTax = 0
        fopenStock = 0
        fpurchases = 0
        fci = 0
        fcloseStock = 0
        fservices = 0
        fA4sheets = 0
        fmiscellaneous = 0
        fexpenses = 0
        fotherexpenses = 0
        ffixedassets = 0
        fcurrentassets = 0
        ftotalcapital = 0
        fnetprofitloss = 0
        fcash = 0
        floan = 0
    End Sub

    ''' <summary>
    ''' Empties 32 report tables one at a time, opening and closing the shared connection for each
    ''' DELETE.
    ''' </summary>
    Private Sub ClearReportTables()
        ' The array bounds 0 To 31 and the loop bounds below must change together when a table is
        ' added or removed. Otherwise an entry is skipped or the index goes out of range.
        Dim Tbl(0 To 31) As String
        Dim ndx As Integer

        Tbl(0) = "rptStock"
        Tbl(1) = "rptStock_Type"
        Tbl(2) = "rptStockType"
        Tbl(3) = "rptsummary"
        Tbl(4) = "rptTradingProfitLossAccount"
        Tbl(5) = "rptTypesetting"
        Tbl(6) = "rptBalanceSheet"
        Tbl(7) = "rptBinding"
        Tbl(8) = "rptCapital"
        Tbl(9) = "rptCarriageInward"
        Tbl(10) = "rptCash"
        Tbl(11) = "rptCurrentAsset"
        Tbl(12) = "rptCyberSale"
        Tbl(13) = "rptExpense"
        Tbl(14) = "rptFixedAsset"
        Tbl(15) = "rptLaminate"
        Tbl(16) = "rptLoan"
        Tbl(17) = "rptLOG"
        Tbl(18) = "rptMisc"
        Tbl(19) = "rptMISCEXPE"
        Tbl(20) = "rptMyShop"
        Tbl(21) = "rptOpeningStock"
        Tbl(22) = "rptOtherExpense"
        Tbl(23) = "rptPhotoCopy"
        Tbl(24) = "rptPnLDetails"
        Tbl(25) = "rptPrintBW"
        Tbl(26) = "rptPrintC"
        Tbl(27) = "rptPurchases"
        Tbl(28) = "rptScan"
        Tbl(29) = "rptCustAmount"
        Tbl(30) = "rptReceiptDetails"
        Tbl(31) = "rptReceipt"

        For ndx = 0 To 31
            ' "DELETE * FROM" is the Access/Jet form of delete. It removes every row and needs no
            ' parameters, so DeleteCommand carries none.
            v11DataAdapter.DeleteCommand.CommandText = "DELETE * FROM " & Tbl(ndx)
            v11Connection.Open()
            v11DataAdapter.DeleteCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next ndx
    End Sub
End Class
