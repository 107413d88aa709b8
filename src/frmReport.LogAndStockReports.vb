' Copies rows chosen by user ID and date range from source tables into report tables, then writes
' the row count and date range to the tbOFFICE row whose f_id is 100. Each method resets the
' shared v11DataSet, rewrites the shared SelectCommand and fills one table. It then copies that
' table's columns into local arrays and sends one INSERT per row through the shared InsertCommand,
' opening and closing v11Connection around each statement. FETCH_LOG, FETCH_STOCK_RE_ORDER and
' FETCH_STOCK_PURCHASES each handle one fixed table pair. Display_Rpt uses the tables named in
' my_table and my_rpt_table, may add a tbLOG entry, and then points the report viewer at a report
' file named after the chosen financial report.
Imports System.Data.OleDb
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies tbLOG rows in the date range into rptLOG. Unlike the stock and purchase methods, this
    ''' one catches any failure: it closes the connection and shows the message, so rows already
    ''' inserted into rptLOG stay and the tbOFFICE update is skipped.
    ''' </summary>
    Private Sub FETCH_LOG()

        Try
            ' Reset drops the tables from the last fill, so Tables(0) below is this query's result
            ' rather than an earlier one.
            v11DataSet.Reset()

            ' Every method here shares the select command, and clearing it keeps an earlier
            ' method's parameter from binding to this query's placeholder.
            v11DataAdapter.SelectCommand.Parameters.Clear()
            ' Both date bounds are inclusive and go into the SQL text as # delimited Access date
            ' literals, while the user pattern is the only bound parameter.
            v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbLOG WHERE fuserid LIKE ? and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY flogid ASC"
            ' Only the chosen user ID matches, so "ann" does not match "joann". An empty combo text
            ' matches every user.
            v11DataAdapter.SelectCommand.Parameters.AddWithValue("@fuserid", UserPattern())


            ' Fill opens the connection itself when it is closed and closes it again afterwards.
            v11DataAdapter.Fill(v11DataSet)
            Dim dt As DataTable = v11DataSet.Tables(0)
            ' With zero matching rows the arrays below get an upper bound of -1 and so are empty,
            ' both loops do nothing, and tbOFFICE still gets zero and the chosen dates.
            Dim i_norecords As Integer = dt.Rows.Count


            Dim flogid((i_norecords - 1)) As Integer
            Dim fuserid((i_norecords - 1)) As String
            Dim factivity((i_norecords - 1)) As String
            Dim famtinvolved((i_norecords - 1)) As Double
            Dim fdate((i_norecords - 1)) As Date
            Dim fdiscount((i_norecords - 1)) As Double
            Dim ftax((i_norecords - 1)) As Double
            Dim fnettotal((i_norecords - 1)) As Double
            Dim ftime((i_norecords - 1)) As Date


            For i_counter = 0 To i_norecords - 1
                ' Columns are read by position, so the copy depends on tbLOG's column order: id,
                ' user, activity, amount, date, discount, tax, net total, time. A DBNull in any
                ' numeric or date column makes its Convert call throw.
                flogid(i_counter) = Convert.ToInt32(dt.Rows(i_counter)(0))
                fuserid(i_counter) = Convert.ToString(dt.Rows(i_counter)(1))
                factivity(i_counter) = Convert.ToString(dt.Rows(i_counter)(2))
                famtinvolved(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(3))
                fdate(i_counter) = Convert.ToDateTime(dt.Rows(i_counter)(4))
                fdiscount(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(5))
                ftax(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(6))
                fnettotal(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(7))
                ftime(i_counter) = Convert.ToDateTime(dt.Rows(i_counter)(8))
            Next

            For i_counter = 0 To i_norecords - 1
                v11DataAdapter.InsertCommand.Parameters.Clear()
                ' Numbers and dates go in as quoted text built with CStr, so their stored form
                ' follows the current culture's format; only the user ID and activity go in as
                ' parameters.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptLOG(flogid,fuserid,factivity,famtinvolved,fdate,fdiscount,ftax,fnettotal,ftime)VALUES('" & CStr(flogid(i_counter)) & "' , ?, ?, '" & CStr(famtinvolved(i_counter)) & "', '" & CStr(fdate(i_counter)) & "', '" & CStr(fdiscount(i_counter)) & "', '" & CStr(ftax(i_counter)) & "', '" & CStr(fnettotal(i_counter)) & "', '" & CStr(ftime(i_counter)) & "')"
                ' OleDb binds ? placeholders by position, not by name, so fuserid must be added
                ' before factivity to match the column list.
                v11DataAdapter.InsertCommand.Parameters.AddWithValue("@fuserid", fuserid(i_counter))
                v11DataAdapter.InsertCommand.Parameters.AddWithValue("@factivity", factivity(i_counter))

                ' ExecuteNonQuery needs an open connection, and closing it straight after leaves
                ' it closed for the next insert or Fill.
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
            Next


            ' f_norecords gets the number of rows copied, and the same row also stores the chosen
            ' from and to dates.
            v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & CStr(i_norecords) & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"

            v11Connection.Open()
            v11DataAdapter.UpdateCommand.ExecuteNonQuery()
            v11Connection.Close()

        Catch ex As Exception
            ' The state check avoids closing a connection that failed before it was opened.
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()
            MsgBox(ex.Message(), MsgBoxStyle.Critical, "Error - Log")
        End Try
    End Sub


    ''' <summary>
    ''' Copies into rptStockType only the tbStock rows that are at or below their re-order level,
    ''' sorted by freorderlevel. This method has no error handling, so any exception passes to the
    ''' caller.
    ''' </summary>
    Private Sub FETCH_STOCK_RE_ORDER()
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbStock WHERE fuserid LIKE ? and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY freorderlevel ASC"
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("@fuserid", UserPattern())


        v11DataAdapter.Fill(v11DataSet)
        Dim dt As DataTable = v11DataSet.Tables(0)
        Dim i_norecords As Integer = dt.Rows.Count
        Dim i_counter As Integer
        ' i_counterback counts the kept rows and is the next free slot in the second set of
        ' arrays, so it never runs ahead of i_counter.
        Dim i_counterback As Integer = 0

        Dim fstockid((i_norecords - 1)) As String
        Dim ftotalstock((i_norecords - 1)) As Integer
        Dim fstocksold((i_norecords - 1)) As Integer
        Dim fstockremaining((i_norecords - 1)) As Integer
        Dim fstockamt((i_norecords - 1)) As Double
        Dim freorderlevel((i_norecords - 1)) As Integer
        Dim fdate((i_norecords - 1)) As Date
        Dim fuserid((i_norecords - 1)) As String
        Dim fst((i_norecords - 1)) As String

        ' These arrays are sized for every fetched row, but only slots 0 to i_counterback - 1 get
        ' filled.
        Dim stockid((i_norecords - 1)) As String
        Dim totalstock((i_norecords - 1)) As Integer
        Dim stocksold((i_norecords - 1)) As Integer
        Dim stockremaining((i_norecords - 1)) As Integer
        Dim stockamt((i_norecords - 1)) As Double
        Dim reorderlevel((i_norecords - 1)) As Integer
        Dim stockdate((i_norecords - 1)) As Date
        Dim userid((i_norecords - 1)) As String
        Dim stocktype((i_norecords - 1)) As String

        For i_counter = 0 To i_norecords - 1

            fstockid(i_counter) = Convert.ToString(dt.Rows(i_counter)(0))
            ' Convert.ToInt64 results are stored in Integer arrays, so a value outside Integer's
            ' range throws an overflow here.
            ftotalstock(i_counter) = Convert.ToInt64(dt.Rows(i_counter)(1))
            fstocksold(i_counter) = Convert.ToInt64(dt.Rows(i_counter)(2))
            fstockremaining(i_counter) = Convert.ToInt64(dt.Rows(i_counter)(3))
            fstockamt(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(4))
            freorderlevel(i_counter) = Convert.ToInt64(dt.Rows(i_counter)(5))
            fdate(i_counter) = Convert.ToDateTime(dt.Rows(i_counter)(6))
            fuserid(i_counter) = Convert.ToString(dt.Rows(i_counter)(7))
            fst(i_counter) = Convert.ToString(dt.Rows(i_counter)(8))

            ' A row is kept when remaining stock is at or below its re-order level: remaining 10
            ' with level 10 is kept, while remaining 11 with level 10 is skipped.
            If fstockremaining(i_counter) <= freorderlevel(i_counter) Then

                ' Kept rows are packed with no gaps: if only rows 0 and 2 qualify, they land in
                ' slots 0 and 1.
                stockid(i_counterback) = Convert.ToString(dt.Rows(i_counter)(0))
                totalstock(i_counterback) = Convert.ToInt64(dt.Rows(i_counter)(1))
                stocksold(i_counterback) = Convert.ToInt64(dt.Rows(i_counter)(2))
                stockremaining(i_counterback) = Convert.ToInt64(dt.Rows(i_counter)(3))
                stockamt(i_counterback) = Convert.ToDouble(dt.Rows(i_counter)(4))
                reorderlevel(i_counterback) = Convert.ToInt64(dt.Rows(i_counter)(5))
                stockdate(i_counterback) = Convert.ToDateTime(dt.Rows(i_counter)(6))
                userid(i_counterback) = Convert.ToString(dt.Rows(i_counter)(7))
                stocktype(i_counterback) = Convert.ToString(dt.Rows(i_counter)(8))
                i_counterback += 1
            End If

        Next

        Dim i_index As Integer
        ' Only the packed slots are inserted, so the loop stops at i_counterback - 1 and does not
        ' run at all when no row qualifies.
        For i_index = 0 To i_counterback - 1
            v11DataAdapter.InsertCommand.Parameters.Clear()
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptStockType(fstockid,ftotalstock,fstocksold,fstockremaining,fstockamt,freorderlevel,fdate,fuserid,fst)VALUES(? , '" & CStr(totalstock(i_index)) & "', '" & CStr(stocksold(i_index)) & "', '" & CStr(stockremaining(i_index)) & "', '" & CStr(stockamt(i_index)) & "', '" & CStr(reorderlevel(i_index)) & "', '" & CStr(stockdate(i_index)) & "', ?, ?)"
            ' These adds follow the order of the three ? placeholders: stock id first, then user
            ' id, then stock type.
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@fstockid", stockid(i_index))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@fuserid", userid(i_index))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@fst", stocktype(i_index))

            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next

        ' f_norecords gets i_counterback, the count of rows written to the re-order table.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & CStr(i_counterback) & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"

        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()


    End Sub

    ''' <summary>
    ''' Copies tbPurchases rows in the date range into rptPurchases, filtering and ordering on
    ''' fpDate rather than fdate, and sends the count of copied rows to tbOFFICE.
    ''' </summary>
    Private Sub FETCH_STOCK_PURCHASES()
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPurchases WHERE fuserid LIKE ? and fpDate >= #" & AccessDate(dateFrom.Value) & "# and fpDate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fpDate ASC"
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("@fuserid", UserPattern())


        v11DataAdapter.Fill(v11DataSet)
        Dim dt As DataTable = v11DataSet.Tables(0)
        Dim i_norecords As Integer = dt.Rows.Count

        Dim fpID((i_norecords - 1)) As Integer
        Dim fstockid((i_norecords - 1)) As String
        Dim fpDate((i_norecords - 1)) As Date
        Dim fpQty((i_norecords - 1)) As Integer
        Dim fpAmount((i_norecords - 1)) As Double
        Dim fpCarriageInward((i_norecords - 1)) As Double
        Dim fpTotalAmount((i_norecords - 1)) As Double
        Dim fuserid((i_norecords - 1)) As String

        For i_counter = 0 To i_norecords - 1

            fpID(i_counter) = Convert.ToInt64(dt.Rows(i_counter)(0))
            fstockid(i_counter) = Convert.ToString(dt.Rows(i_counter)(1))
            fpDate(i_counter) = Convert.ToDateTime(dt.Rows(i_counter)(2))
            fpQty(i_counter) = Convert.ToInt64(dt.Rows(i_counter)(3))
            fpAmount(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(4))
            fpCarriageInward(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(5))
            fpTotalAmount(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(6))
            fuserid(i_counter) = Convert.ToString(dt.Rows(i_counter)(7))
        Next

        For i_counter = 0 To i_norecords - 1
            v11DataAdapter.InsertCommand.Parameters.Clear()
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptPurchases(fpID,fstockid,fpDate,fpQty,fpAmount,fpCarriageInward,fpTotalAmount,fuserid)VALUES('" & CStr(fpID(i_counter)) & "' , ?, '" & CStr(fpDate(i_counter)) & "', '" & CStr(fpQty(i_counter)) & "', '" & CStr(fpAmount(i_counter)) & "', '" & CStr(fpCarriageInward(i_counter)) & "', '" & CStr(fpTotalAmount(i_counter)) & "', ?)"
            ' The first ? is fstockid and the last is fuserid, so these two adds must stay in this
            ' order.
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@fstockid", fstockid(i_counter))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@fuserid", fuserid(i_counter))

            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next

        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & CStr(i_norecords) & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"

        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()


    End Sub
    ''' <summary>
    ''' Works on whichever tables my_table and my_rpt_table name. Both must have the f_ID, f_DESC,
    ''' f_DATE, f_AMOUNT, f_USERID and f_NAME columns used below, and the source table must have
    ''' them in that order.
    ''' </summary>
    Private Sub Display_Rpt()

        v11DataSet.Reset()

        v11DataAdapter.SelectCommand.Parameters.Clear()
        ' The table name is joined into the SQL text because OleDb parameters can only stand for
        ' values, not table names.
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM " & my_table & " WHERE f_USERID LIKE ? and F_DATE >= #" & AccessDate(dateFrom.Value) & "# and F_DATE <= #" & AccessDate(dateTo.Value) & "# ORDER BY F_DATE ASC"
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("@f_USERID", UserPattern())


        v11DataAdapter.Fill(v11DataSet)
        Dim dt As DataTable = v11DataSet.Tables(0)
        Dim i_norecords As Integer = dt.Rows.Count


        Dim f_ID((i_norecords - 1)) As Integer
        Dim f_DESC((i_norecords - 1)) As String
        Dim f_DATE((i_norecords - 1)) As Date
        Dim f_AMOUNT((i_norecords - 1)) As Double
        Dim f_USERID((i_norecords - 1)) As String
        Dim f_NAME((i_norecords - 1)) As String

        For i_counter = 0 To i_norecords - 1
            ' f_ID is read as a string and stored in an Integer array, so a non-numeric id throws
            ' on the implicit conversion.
            f_ID(i_counter) = Convert.ToString(dt.Rows(i_counter)(0))
            f_DESC(i_counter) = Convert.ToString(dt.Rows(i_counter)(1))
            f_DATE(i_counter) = Convert.ToDateTime(dt.Rows(i_counter)(2))
            f_AMOUNT(i_counter) = Convert.ToDouble(dt.Rows(i_counter)(3))
            f_USERID(i_counter) = Convert.ToString(dt.Rows(i_counter)(4))
            f_NAME(i_counter) = Convert.ToString(dt.Rows(i_counter)(5))
        Next

        For i_counter = 0 To i_norecords - 1
            v11DataAdapter.InsertCommand.Parameters.Clear()
            ' The three placeholders are bound in order: description, user id, name.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO " & my_rpt_table & "(f_ID,f_DESC,f_DATE,f_AMOUNT,f_USERID,f_NAME)VALUES('" & CStr(f_ID(i_counter)) & "' , ?, '" & CStr(f_DATE(i_counter)) & "', '" & CStr(f_AMOUNT(i_counter)) & "', ?, ?)"
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@f_DESC", f_DESC(i_counter))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@f_USERID", f_USERID(i_counter))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@f_NAME", f_NAME(i_counter))

            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next

        ' As in the other methods, f_norecords gets the number of rows copied, along with the
        ' chosen date range.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & CStr(i_norecords) & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"

        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()


        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_norecords='" & CStr(i_norecords) & "', frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"

        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()



        ' A log entry is added only when floggingstatus is exactly the string Yes.
        If floggingstatus = "Yes" Then
            Dim l_activity As String
            ' The activity is the selected report name followed by " Report ran", so choosing
            ' Income gives "Income Report ran".
            l_activity = cmbFinancials.Text & " Report ran"
            Dim l_amtinvolved As Double = 0


            ' The connection string is replaced with appServer before this insert and stays that
            ' way for later uses of v11Connection. It can only be changed while the connection is
            ' closed, which holds after the updates above.
            v11Connection.ConnectionString = appServer
            v11DataAdapter.InsertCommand.Parameters.Clear()
            ' The log row stores zero for discount, tax, amount and net total, the current time in
            ' ftime and the date in fdate.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity,fdiscount,ftax, famtinvolved,fnettotal,ftime, fdate)VALUES(? , ? , '0' , '0' , '0' , '" & CStr(l_amtinvolved) & "' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
            ' A Nothing fappuserid is sent as an empty string, so the parameter always has a
            ' value.
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@fuserid", If(fappuserid, ""))
            v11DataAdapter.InsertCommand.Parameters.AddWithValue("@factivity", l_activity)
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()

        End If


        ' The report file is chosen from the combo text, so each financial report name needs a
        ' matching .rpt file. The viewer is refreshed after its source changes and is shown at 90
        ' percent zoom.
        CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\_" & cmbFinancials.Text & ".rpt"
        CryRptView.Refresh()
        CryRptView.Zoom(90)
    End Sub

End Class
