' Copies photocopy, miscellaneous and expense rows for a date range into matching report tables,
' then totals each customer's receipts and lists one customer's receipt lines. Every method
' follows the same path: reset the shared v11DataSet, point v11DataAdapter's select command at a
' query, Fill, copy the columns into parallel arrays, then issue one INSERT per row through the
' adapter's InsertCommand on v11Connection. The three sales methods also overwrite the tbOFFICE
' row with f_id 100 with the row count and date range, so whichever of them ran last decides what
' that row holds.
Imports System.Data.OleDb

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads photocopy sales for the date range, ordered by date and time, and adds a running net
    ''' total to each row before copying it into rptPhotoCopy.
    ''' </summary>
    Private Sub FETCH_PC_SALES()
        ' Reset clears earlier tables so the Fill below puts this query's result at Tables(0).
        v11DataSet.Reset()
        Dim cmd As OleDbCommand = v11DataAdapter.SelectCommand

        '----- obtain sales -------
        cmd.CommandText = "SELECT * FROM tbPHOTOCOPY WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate, ftime ASC"
        ' Fill opens and closes v11Connection itself, so no explicit Open is needed here.
        v11DataAdapter.Fill(v11DataSet)
        Dim SalesTbl As DataTable = v11DataSet.Tables(0)
        ' With zero rows every array below is declared with upper bound -1, which gives an empty
        ' array, so both loops are skipped and only the tbOFFICE update runs, storing 0.
        Dim notfrows As Integer = SalesTbl.Rows.Count
        Dim photocopyid(notfrows - 1) As String
        Dim photocopy(notfrows - 1) As Double
        Dim noofpages(notfrows - 1) As Short
        Dim fphotocopytypeid(notfrows - 1) As Short
        Dim fnote(notfrows - 1) As String
        Dim fdate(notfrows - 1) As DateTime
        Dim fuserid(notfrows - 1) As String
        Dim gtotal As Double
        Dim fnetpc(notfrows - 1) As Double
        Dim ftypename(notfrows - 1) As String
        Dim fdiscount_1(notfrows - 1) As Double
        Dim ftax_1(notfrows - 1) As Double
        Dim fnettotal_1(notfrows - 1) As Double
        Dim ftime(notfrows - 1) As DateTime
        Dim i, j As Integer
        ' Columns are read by position, so the order of columns in tbPHOTOCOPY must match these
        ' indexes; 11 and 12 are never read and the time comes from 13.
        For i = 0 To notfrows - 1
            photocopyid(i) = Convert.ToString(SalesTbl.Rows(i).Item(0))
            photocopy(i) = Convert.ToDouble(SalesTbl.Rows(i).Item(1))
            noofpages(i) = Convert.ToInt16 _
                            (SalesTbl.Rows(i).Item(2))
            fphotocopytypeid(i) = Convert.ToInt16 _
                           (SalesTbl.Rows(i).Item(3))
            fnote(i) = Convert.ToString(SalesTbl.Rows(i).Item(4))
            fdate(i) = Convert.ToDateTime _
                            (SalesTbl.Rows(i).Item(5))
            fuserid(i) = Convert.ToString(SalesTbl.Rows(i).Item(6))
            fdiscount_1(i) = Convert.ToDouble _
                            (SalesTbl.Rows(i).Item(7))
            ftax_1(i) = Convert.ToDouble _
                      (SalesTbl.Rows(i).Item(8))
            fnettotal_1(i) = Convert.ToDouble _
                      (SalesTbl.Rows(i).Item(9))
            ftime(i) = Convert.ToDateTime _
                      (SalesTbl.Rows(i).Item(13))
            ' gtotal accumulates in query order, so it is a cumulative net total: net totals 10
            ' and 5.5 give f_net values 10 and 15.5.
            gtotal = gtotal + fnettotal_1(i)
            fnetpc(i) = gtotal
            ftypename(i) = Convert.ToString(SalesTbl.Rows(i).Item(10))
        Next

        '---- insert fetched rows -------
        For j = 0 To notfrows - 1
            ' Each text value has single quotes doubled so an apostrophe stays inside its SQL
            ' literal; numbers and dates go in through their default string form.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptPhotoCopy(fid,fphotocopy,fnoofpages,fphotocopytypeid,fnote,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,ftypename,f_net)VALUES('" & Replace(photocopyid(j), "'", "''") & "' , '" & photocopy(j) & "', '" & noofpages(j) & "', '" & fphotocopytypeid(j) & "', '" & Replace(fnote(j), "'", "''") & "', '" & fdate(j) & "', '" & ftime(j) & "', '" & Replace(fuserid(j), "'", "''") & "', '" & fdiscount_1(j) & "', '" & ftax_1(j) & "', '" & fnettotal_1(j) & "', '" & Replace(ftypename(j), "'", "''") & "', '" & fnetpc(j) & "')"
            ' ExecuteNonQuery needs an open connection, so the connection is opened and closed
            ' around each insert.
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next
        ' Stores the number of copied rows and the chosen date range in the fixed tbOFFICE row
        ' with f_id 100.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & notfrows & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub
    ''' <summary>
    ''' Same process as the photocopy method for tbMISCELLANEOUS, writing into rptMisc with the
    ''' running total in f_net_misc.
    ''' </summary>
    Private Sub FETCH_MISC_SALES()
        v11DataSet.Reset()
        Dim cmd As OleDbCommand = v11DataAdapter.SelectCommand

        '----- obtain sales -------
        cmd.CommandText = "SELECT * FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate, ftime ASC"
        v11DataAdapter.Fill(v11DataSet)
        Dim SalesTbl As DataTable = v11DataSet.Tables(0)
        Dim notfrows As Integer = SalesTbl.Rows.Count
        Dim fmiscid(notfrows - 1) As String
        Dim fmisc(notfrows - 1) As Double
        Dim fmiscitemid(notfrows - 1) As Short
        Dim fmiscitemno(notfrows - 1) As Short
        Dim fdate(notfrows - 1) As DateTime
        Dim fuserid(notfrows - 1) As String
        Dim gtotal As Double
        Dim fnetmisc(notfrows - 1) As Double
        Dim fdiscount_1(notfrows - 1) As Double
        Dim ftax_1(notfrows - 1) As Double
        Dim fnettotal_1(notfrows - 1) As Double
        Dim ftypename(notfrows - 1) As String
        Dim ftime(notfrows - 1) As DateTime
        Dim i, j As Integer
        ' Column positions differ from the photocopy table: the date is at 3 and the user at 4,
        ' while the time is again at 13 and the type name at 10.
        For i = 0 To notfrows - 1
            fmiscid(i) = Convert.ToString(SalesTbl.Rows(i).Item(0))
            fmisc(i) = Convert.ToDouble(SalesTbl.Rows(i).Item(1))
            fmiscitemid(i) = Convert.ToInt16 _
                            (SalesTbl.Rows(i).Item(2))
            fdate(i) = Convert.ToDateTime _
                            (SalesTbl.Rows(i).Item(3))
            fuserid(i) = Convert.ToString(SalesTbl.Rows(i).Item(4))
            fmiscitemno(i) = Convert.ToInt16 _
                              (SalesTbl.Rows(i).Item(5))
            fdiscount_1(i) = Convert.ToDouble _
                            (SalesTbl.Rows(i).Item(6))
            ftax_1(i) = Convert.ToDouble _
                      (SalesTbl.Rows(i).Item(7))
            fnettotal_1(i) = Convert.ToDouble _
                      (SalesTbl.Rows(i).Item(8))
            ftime(i) = Convert.ToDateTime _
                             (SalesTbl.Rows(i).Item(13))
            ' The running total again sums net totals in date and time order, so f_net_misc for
            ' the last row equals the total for the period.
            gtotal = gtotal + fnettotal_1(i)
            fnetmisc(i) = gtotal
            ftypename(i) = Convert.ToString(SalesTbl.Rows(i).Item(10))
        Next

        '---- insert fetched rows -------
        For j = 0 To notfrows - 1
            ' The item number is inserted after the net total, matching the column list rather
            ' than the order in which the values were read.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptMisc(fmiscid,fmisc,fmiscitemid,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,fmiscitemno,ftypename,f_net_misc)VALUES('" & Replace(fmiscid(j), "'", "''") & "' , '" & fmisc(j) & "', '" & fmiscitemid(j) & "', '" & fdate(j) & "', '" & ftime(j) & "', '" & Replace(fuserid(j), "'", "''") & "', '" & fdiscount_1(j) & "', '" & ftax_1(j) & "', '" & fnettotal_1(j) & "', '" & fmiscitemno(j) & "', '" & Replace(ftypename(j), "'", "''") & "', '" & fnetmisc(j) & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next
        ' Overwrites the same tbOFFICE row the photocopy method uses, with this table's row count.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & notfrows & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub
    ''' <summary>
    ''' Same process for tbEXPENSE into rptExpense, but expense rows have no discount, tax or
    ''' net-total columns.
    ''' </summary>
    Private Sub FETCH_EXPENSE_SALES()
        v11DataSet.Reset()
        Dim cmd As OleDbCommand = v11DataAdapter.SelectCommand

        '----- obtain sales -------
        cmd.CommandText = "SELECT * FROM tbEXPENSE WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate, ftime ASC"
        v11DataAdapter.Fill(v11DataSet)
        Dim SalesTbl As DataTable = v11DataSet.Tables(0)
        Dim notfrows As Integer = SalesTbl.Rows.Count
        Dim fexpenseid(notfrows - 1) As String
        Dim fexpense(notfrows - 1) As Double
        Dim fexpensetypeid(notfrows - 1) As Short
        Dim fexpenseitemno(notfrows - 1) As Short
        Dim fdate(notfrows - 1) As DateTime
        Dim fuserid(notfrows - 1) As String
        Dim ftypename(notfrows - 1) As String
        Dim gtotal As Double
        Dim fnetexp(notfrows - 1) As Double
        Dim ftime(notfrows - 1) As DateTime
        Dim i, j As Integer
        ' The type name is at column 7 and the time at column 8 in this table.
        For i = 0 To notfrows - 1
            fexpenseid(i) = Convert.ToString(SalesTbl.Rows(i).Item(0))
            fexpense(i) = Convert.ToDouble(SalesTbl.Rows(i).Item(1))
            fexpensetypeid(i) = Convert.ToInt16 _
                            (SalesTbl.Rows(i).Item(2))
            fdate(i) = Convert.ToDateTime _
                            (SalesTbl.Rows(i).Item(3))
            fuserid(i) = Convert.ToString(SalesTbl.Rows(i).Item(4))
            ftypename(i) = Convert.ToString(SalesTbl.Rows(i).Item(7))
            fexpenseitemno(i) = Convert.ToInt16 _
                              (SalesTbl.Rows(i).Item(5))
            ftime(i) = Convert.ToDateTime _
                             (SalesTbl.Rows(i).Item(8))
            ' Here the running total adds the raw expense amount: expenses of 20 and 30 give f_net
            ' values 20 and 50.
            gtotal = gtotal + fexpense(i)
            fnetexp(i) = gtotal
        Next

        '---- insert fetched rows -------
        For j = 0 To notfrows - 1
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptExpense(fexpenseid,fexpense,fexpensetypeid,fdate,ftime,fuserid,fexpenseitemno,ftypename,f_net)VALUES('" & Replace(fexpenseid(j), "'", "''") & "' , '" & fexpense(j) & "', '" & fexpensetypeid(j) & "', '" & fdate(j) & "', '" & ftime(j) & "', '" & Replace(fuserid(j), "'", "''") & "', '" & fexpenseitemno(j) & "', '" & Replace(ftypename(j), "'", "''") & "', '" & fnetexp(j) & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next
        ' Overwrites the shared tbOFFICE row with the expense row count.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & notfrows & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub
    ''' <summary>
    ''' Writes one rptCustAmount row per customer in tbCustomer, holding that customer's receipt
    ''' total for the date range.
    ''' </summary>
    Private Sub FETCH_CUSTOMERS()
        v11DataSet.Reset()

        '----- obtain customers -------
        v11DataAdapter.SelectCommand.CommandText = "SELECT fID FROM tbCustomer"
        v11DataAdapter.Fill(v11DataSet)
        Dim CustTbl As DataTable = v11DataSet.Tables(0)
        Dim i As Integer
        ' Customer IDs are copied out first because the dataset is reset on each pass of the next
        ' loop, which discards this table.
        Dim notfrows As Integer = CustTbl.Rows.Count
        Dim fcustid(notfrows - 1) As String
        Dim fnettotal_1(notfrows - 1) As Double

        For i = 0 To notfrows - 1
            fcustid(i) = Convert.ToString(CustTbl.Rows(i).Item(0))
        Next
        '--- obtain net totals
        Dim j, no_of_rows As Integer
        Dim SalesTbl As DataTable
        ' Runs one query and one insert per customer, so the work grows with the number of
        ' customers.
        For j = 0 To notfrows - 1
            ' Reset for each customer keeps that customer's receipts at Tables(0).
            v11DataSet.Reset()
            Dim cmd As OleDbCommand = v11DataAdapter.SelectCommand

            '----- obtain sales -------
            cmd.CommandText = "SELECT fnettotal FROM tbReceiptDetails WHERE fID = '" & Replace(fcustid(j), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# and fstatus NOT IN ('Deleted','Invoice')"
            v11DataAdapter.Fill(v11DataSet)
            SalesTbl = v11DataSet.Tables(0)
            no_of_rows = SalesTbl.Rows.Count
            Dim k As Integer
            ' Adds up each receipt's net total for this customer; a customer with no receipts in
            ' range keeps the default 0.
            For k = 0 To no_of_rows - 1
                fnettotal_1(j) += Convert.ToString(SalesTbl.Rows(k).Item(0))
            Next
            ' An insert is made for every customer, including those whose total is 0.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptCustAmount(fID,fnettotal)VALUES('" & Replace(fcustid(j), "'", "''") & "' , '" & fnettotal_1(j) & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()

        Next


    End Sub
    ''' <summary>
    ''' Copies the receipt lines of the customer chosen in cmbCustomerID into rptReceiptDetails,
    ''' filtered by status and date range.
    ''' </summary>
    Private Sub FETCH_CUSTOMER_AMOUNT_DETAILS()
        v11DataSet.Reset()
        Dim cmd As OleDbCommand = v11DataAdapter.SelectCommand

        '----- obtain sales -------
        cmd.CommandText = "SELECT freceiptno,ftypename,fnettotal,fdate, fstatus FROM tbReceiptDetails WHERE fID = '" & Replace(Trim(cmbCustomerID.Text), "'", "''") & "' and fstatus LIKE '%" & Replace(Trim(cmbTransactionStatus.Text), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# order by fstatus, fdate"
        v11DataAdapter.Fill(v11DataSet)
        Dim SalesTbl As DataTable = v11DataSet.Tables(0)
        Dim notfrows As Integer = SalesTbl.Rows.Count
        Dim freceiptno(notfrows - 1) As String
        Dim ftypename(notfrows - 1) As String
        Dim fstatus(notfrows - 1) As String
        Dim fnettotal_1(notfrows - 1) As Double
        Dim fdate(notfrows - 1) As DateTime
        Dim i, j As Integer
        ' Columns are read by position in the order the SELECT lists them.
        For i = 0 To notfrows - 1
            freceiptno(i) = Convert.ToString(SalesTbl.Rows(i).Item(0))
            ftypename(i) = Convert.ToString(SalesTbl.Rows(i).Item(1))
            fnettotal_1(i) = Convert.ToDouble(SalesTbl.Rows(i).Item(2))
            fdate(i) = Convert.ToDateTime _
                            (SalesTbl.Rows(i).Item(3))
            fstatus(i) = Convert.ToString(SalesTbl.Rows(i).Item(4))
        Next

        '---- insert fetched rows -------
        For j = 0 To notfrows - 1
            ' The customer ID is taken again from the combo box for each row rather than from the
            ' query result, so it must not change while this runs.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptReceiptDetails(freceiptno,ftypename,fnettotal,fdate,fstatus,fID)VALUES('" & Replace(freceiptno(j), "'", "''") & "' , '" & Replace(ftypename(j), "'", "''") & "' , '" & fnettotal_1(j) & "' , '" & fdate(j) & "' , '" & Replace(fstatus(j), "'", "''") & "' , '" & Replace(Trim(cmbCustomerID.Text), "'", "''") & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next
    End Sub
End Class
