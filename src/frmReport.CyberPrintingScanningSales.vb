' Builds the data behind this form's sales and expense reports from an Access-style database
' through the shared v11DataAdapter, v11DataSet and v11Connection. Two loaders fill the
' expense-type and stock-type combo boxes, framed by an "All" entry, separators and a prompt. Each
' of the four fetch methods runs the same pipeline on its own table: select rows for the chosen
' user and date range, copy them into arrays with a running net total, insert every row into a
' matching rpt table, then record the row count and range in tbOFFICE. DISPLAY_REPORT opens a .rpt
' file named by the selected report. Every method resets the shared dataset and rewrites the
' adapter's command text, so only one of them can be in progress at a time.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills cmbExpenseType from tbEXPENSETYPE, placing the database values between two separator
    ''' lines, with "All" first and the prompt last.
    ''' </summary>
    Private Sub GET_EXPENSE_TYPE()
        Dim recordCountIndex As Integer, totalRecords As Integer
        Dim tempDataTable As DataTable

        ' Reset drops every table left by the previous query, so Tables(0) below is this query's
        ' result; otherwise Fill could merge into an older table with a different shape.
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT fexpense FROM tbEXPENSETYPE"
        v11DataAdapter.Fill(v11DataSet)

        ' Define data table
        tempDataTable = v11DataSet.Tables(0)
        totalRecords = tempDataTable.Rows.Count

        ' Clearing first keeps repeated calls from stacking duplicate entries.
        cmbExpenseType.Items.Clear()
        cmbExpenseType.Items.Add("All")
        cmbExpenseType.Items.Add("--------------------------------------------")

        ' With three expense types, the list becomes All (0), separator (1), the types (2 to 4),
        ' separator (5) and prompt (6). With no rows, the loop runs zero times and only the four
        ' fixed entries remain.
        For recordCountIndex = 0 To totalRecords - 1
            cmbExpenseType.Items.Add(Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(0)))
        Next

        cmbExpenseType.Items.Add("--------------------------------------------")
        cmbExpenseType.Items.Add("< Select Expense Type >")
    End Sub

    ''' <summary>
    ''' Fills cmbStockType from tbStockType in the same framed layout as GET_EXPENSE_TYPE. Here the
    ''' combo is cleared before the result table is read, which changes nothing because the Fill has
    ''' already finished.
    ''' </summary>
    Private Sub GET_STOCK_TYPE()
        Dim recordCountIndex As Integer, totalRecords As Integer
        Dim tempDataTable As DataTable

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT fst FROM tbStockType"
        v11DataAdapter.Fill(v11DataSet)

        cmbStockType.Items.Clear()
        cmbStockType.Items.Add("All")
        cmbStockType.Items.Add("---------------------------------------------")

        ' Define data table
        tempDataTable = v11DataSet.Tables(0)
        totalRecords = tempDataTable.Rows.Count

        For recordCountIndex = 0 To totalRecords - 1
            cmbStockType.Items.Add(Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(0)))
        Next

        cmbStockType.Items.Add("--------------------------------------------")
        cmbStockType.Items.Add("< Select Stock >")
    End Sub

    ''' <summary>
    ''' Enabling only unlocks the user combo. Disabling also reloads its item list and blanks its
    ''' text, so no user stays selected once the limit is switched off.
    ''' </summary>
    Private Sub chkLimiteByUser_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLimiteByUser.CheckStateChanged
        If chkLimiteByUser.Checked = True Then
            cmbUserID.Enabled = True
        Else
            ' The items are cleared before GET_USER runs, so the reload does not append to the old
            ' list.
            cmbUserID.Items.Clear()
            Call GET_USER()
            cmbUserID.Text = ""
            cmbUserID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Loads a report file whose name is exactly the selected report text plus ".rpt" in a fixed
    ''' folder. A report-list entry that does not match a file name will not open.
    ''' </summary>
    Private Sub DISPLAY_REPORT()
        CryRptView.ReportSource = "C:\Pridatro\v7\Report\_rpt\" & cmbSelectReport.Text & ".rpt"
        CryRptView.Refresh()
        ' Zoom is applied after Refresh, setting the view to 90 percent.
        CryRptView.Zoom(90)
    End Sub

    ''' <summary>
    ''' Copies tbCYBER rows for the chosen user and date range into rptCyberSale, adding each row's
    ''' running net total. It then stores the row count and range in tbOFFICE.
    ''' </summary>
    Private Sub FETCH_CYBER_SALES()
        Dim recordCountIndex As Integer, totalRecords As Integer
        Dim tempDataTable As DataTable
        ' Reset guarantees that Tables(0) after the Fill is this query's result.
        v11DataSet.Reset()
        ' Only the chosen user id matches; empty text becomes LIKE '%' and matches every user.
        ' Both date bounds are inclusive and include the pickers' time of day.
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbCYBER WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate ASC"
        v11DataAdapter.Fill(v11DataSet)

        tempDataTable = v11DataSet.Tables(0)
        totalRecords = tempDataTable.Rows.Count
        ' Every array is sized from the row count. With zero rows, the bound is -1, which gives
        ' empty arrays, so both loops are skipped and only the tbOFFICE update runs, writing 0.
        Dim f_id(totalRecords - 1) As String
        Dim fTimeCode(totalRecords - 1) As Double
        Dim fDate(totalRecords - 1) As Date
        Dim fUserID(totalRecords - 1) As String
        Dim fdiscount(totalRecords - 1) As Double
        Dim ftax(totalRecords - 1) As Double
        Dim fNetTotal(totalRecords - 1) As Double
        ' fTotal is local and starts at 0, so each call begins a fresh running total.
        Dim fTotal As Double
        Dim f_net(totalRecords - 1) As Double
        Dim fNote(totalRecords - 1) As String

        For recordCountIndex = 0 To totalRecords - 1
            f_id(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(0))
            fTimeCode(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(1))
            fDate(recordCountIndex) = Convert.ToDateTime(tempDataTable.Rows(recordCountIndex).Item(2))
            fUserID(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(3))
            fdiscount(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(4))
            ftax(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(5))
            fNetTotal(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(6))
            fNote(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(7))
            ' f_net holds the cumulative sum in query order. Net totals of 10, 25 and 5 give f_net
            ' values of 10, 35 and 40, so the last row carries the grand total.
            fTotal += fNetTotal(recordCountIndex)
            f_net(recordCountIndex) = fTotal
        Next
        ' The second pass inserts one row per source record, opening and closing the connection
        ' around each ExecuteNonQuery, because a command run directly needs an open connection.
        For recordCountIndex = 0 To totalRecords - 1
            ' Every value goes in as quoted text. Numbers and dates are turned into strings in the
            ' current culture's format, and only the string fields have single quotes doubled, so
            ' the VALUES list must keep the same order as the column list.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptCyberSale(fid,ftimecode,fdate,fuserid,fdiscount,ftax,fnettotal,fnote,f_net)VALUES('" _
                                           & Replace(f_id(recordCountIndex), "'", "''") & "' , '" _
                                           & fTimeCode(recordCountIndex) & "', '" _
                                           & fDate(recordCountIndex) & "', '" _
                                           & Replace(fUserID(recordCountIndex), "'", "''") & "', '" _
                                           & fdiscount(recordCountIndex) & "', '" _
                                           & ftax(recordCountIndex) & "', '" _
                                           & fNetTotal(recordCountIndex) & "', '" _
                                           & Replace(fNote(recordCountIndex), "'", "''") & "', '" _
                                           & f_net(recordCountIndex) & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next

        ' The row with f_id 100 is overwritten on each fetch, so it reflects only the most recent
        ' run: its row count plus the picker values with their time of day.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET " _
                                                    & "f_norecords='" & totalRecords & "', " _
                                                    & "frpt_fromdate='" & dateFrom.Value & "', " _
                                                    & "frpt_todate='" & dateTo.Value & "'" _
                                                    & " WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub

    ''' <summary>
    ''' Copies tbPRINTBW rows into rptPrintBW with the same filter, running total and tbOFFICE
    ''' update as FETCH_CYBER_SALES, but with the print-table column layout.
    ''' </summary>
    Private Sub FETCH_BW_PRINTING_SALES()
        Dim recordCountIndex As Integer, totalRecords As Integer
        Dim tempDataTable As DataTable
        v11DataSet.Reset()
        ' Sorting by date and then time fixes the order in which f_net accumulates, so rows on the
        ' same day are totalled in time order.
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPRINTBW WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate, ftime ASC"
        v11DataAdapter.Fill(v11DataSet)

        tempDataTable = v11DataSet.Tables(0)
        totalRecords = tempDataTable.Rows.Count

        Dim f_id(totalRecords - 1) As String
        Dim numOfPrintBW(totalRecords - 1) As Double
        ' Page counts and type ids are held as Int16. A value outside -32768 to 32767 makes
        ' Convert.ToInt16 throw OverflowException and stops the whole fetch before any insert.
        Dim noOfPages(totalRecords - 1) As Int16
        Dim ftypeid(totalRecords - 1) As Int16
        Dim fnote(totalRecords - 1) As String
        Dim fdate(totalRecords - 1) As Date
        Dim ftypename(totalRecords - 1) As String
        Dim fdiscount(totalRecords - 1) As Double
        Dim ftax(totalRecords - 1) As Double
        Dim fnettotal(totalRecords - 1) As Double
        Dim fTotal As Double
        Dim f_net(totalRecords - 1) As Double
        Dim fuserid(totalRecords - 1) As String
        Dim ftime(totalRecords - 1) As DateTime

        For recordCountIndex = 0 To totalRecords - 1
            f_id(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(0))
            numOfPrintBW(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(1))
            noOfPages(recordCountIndex) = Convert.ToInt16(tempDataTable.Rows(recordCountIndex).Item(2))
            ftypeid(recordCountIndex) = Convert.ToInt16(tempDataTable.Rows(recordCountIndex).Item(3))
            fnote(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(4))
            fdate(recordCountIndex) = Convert.ToDateTime(tempDataTable.Rows(recordCountIndex).Item(5))
            ftypename(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(6))
            fdiscount(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(7))
            ftax(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(8))
            fnettotal(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(9))
            fuserid(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(10))
            ' The time is read from position 13, and positions 11 and 12 are not used. Adding or
            ' moving columns in tbPRINTBW shifts these indexes.
            ftime(recordCountIndex) = Convert.ToDateTime(tempDataTable.Rows(recordCountIndex).Item(13))
            fTotal += fnettotal(recordCountIndex)
            f_net(recordCountIndex) = fTotal
        Next
        For recordCountIndex = 0 To totalRecords - 1
            ' The count goes into fprintbw and the type id into fprinttypeid. Each value's
            ' position must match its column name in the list.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptPrintBW(fid,fprintbw,fnoofpages,fprinttypeid,fnote,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,ftypename,f_net)VALUES('" _
                                           & Replace(f_id(recordCountIndex), "'", "''") & "' , '" _
                                           & numOfPrintBW(recordCountIndex) & "', '" _
                                           & noOfPages(recordCountIndex) & "', '" _
                                           & ftypeid(recordCountIndex) & "', '" _
                                           & Replace(fnote(recordCountIndex), "'", "''") & "', '" _
                                           & fdate(recordCountIndex) & "', '" _
                                           & ftime(recordCountIndex) & "', '" _
                                           & Replace(fuserid(recordCountIndex), "'", "''") & "', '" _
                                           & fdiscount(recordCountIndex) & "', '" _
                                           & ftax(recordCountIndex) & "', '" _
                                           & fnettotal(recordCountIndex) & "', '" _
                                           & Replace(ftypename(recordCountIndex), "'", "''") & "', '" _
                                           & f_net(recordCountIndex) & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next
        ' As in the other fetches, this update writes the row count and the date range, even when
        ' no rows were copied.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET " _
                                                    & "f_norecords='" & totalRecords & "', " _
                                                    & "frpt_fromdate='" & dateFrom.Value & "', " _
                                                    & "frpt_todate='" & dateTo.Value & "'" _
                                                    & " WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub

    ''' <summary>
    ''' Mirrors FETCH_BW_PRINTING_SALES against tbPRINTC and rptPrintC with identical column
    ''' positions, so a layout change to one print table usually needs the same edit here.
    ''' </summary>
    Private Sub FETCH_C_PRINTING_SALES()
        Dim recordCountIndex As Integer, totalRecords As Integer
        Dim tempDataTable As DataTable
        v11DataSet.Reset()
        ' The source table here is tbPRINTC, which is filtered by user pattern and inclusive date
        ' bounds and sorted by date and time so the running total follows that order.
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPRINTC WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate, ftime ASC"
        v11DataAdapter.Fill(v11DataSet)

        tempDataTable = v11DataSet.Tables(0)
        totalRecords = tempDataTable.Rows.Count

        Dim f_id(totalRecords - 1) As String
        Dim numOfPrintC(totalRecords - 1) As Double
        Dim noOfPages(totalRecords - 1) As Int16
        Dim ftypeid(totalRecords - 1) As Int16
        Dim fnote(totalRecords - 1) As String
        Dim fdate(totalRecords - 1) As Date
        Dim ftypename(totalRecords - 1) As String
        Dim fdiscount(totalRecords - 1) As Double
        Dim ftax(totalRecords - 1) As Double
        Dim fnettotal(totalRecords - 1) As Double
        Dim fTotal As Double
        Dim f_net(totalRecords - 1) As Double
        Dim fuserid(totalRecords - 1) As String
        Dim ftime(totalRecords - 1) As DateTime

        For recordCountIndex = 0 To totalRecords - 1
            f_id(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(0))
            numOfPrintC(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(1))
            noOfPages(recordCountIndex) = Convert.ToInt16(tempDataTable.Rows(recordCountIndex).Item(2))
            ftypeid(recordCountIndex) = Convert.ToInt16(tempDataTable.Rows(recordCountIndex).Item(3))
            fnote(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(4))
            fdate(recordCountIndex) = Convert.ToDateTime(tempDataTable.Rows(recordCountIndex).Item(5))
            ftypename(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(6))
            fdiscount(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(7))
            ftax(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(8))
            fnettotal(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(9))
            fuserid(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(10))
            ' The time again comes from position 13, which assumes tbPRINTC has the same column
            ' order as tbPRINTBW.
            ftime(recordCountIndex) = Convert.ToDateTime(tempDataTable.Rows(recordCountIndex).Item(13))
            fTotal += fnettotal(recordCountIndex)
            f_net(recordCountIndex) = fTotal
        Next
        For recordCountIndex = 0 To totalRecords - 1
            ' The count goes into fprintc, and the rest of the column list matches the
            ' black-and-white insert.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptPrintC(fid,fprintc,fnoofpages,fprinttypeid,fnote,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,ftypename,f_net)VALUES('" _
                                           & Replace(f_id(recordCountIndex), "'", "''") & "' , '" _
                                           & numOfPrintC(recordCountIndex) & "', '" _
                                           & noOfPages(recordCountIndex) & "', '" _
                                           & ftypeid(recordCountIndex) & "', '" _
                                           & Replace(fnote(recordCountIndex), "'", "''") & "', '" _
                                           & fdate(recordCountIndex) & "', '" _
                                           & ftime(recordCountIndex) & "', '" _
                                           & Replace(fuserid(recordCountIndex), "'", "''") & "', '" _
                                           & fdiscount(recordCountIndex) & "', '" _
                                           & ftax(recordCountIndex) & "', '" _
                                           & fnettotal(recordCountIndex) & "', '" _
                                           & Replace(ftypename(recordCountIndex), "'", "''") & "', '" _
                                           & f_net(recordCountIndex) & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next
        ' The update overwrites the same tbOFFICE row used by every other fetch, so whichever
        ' fetch runs last sets the stored count and range.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET " _
                                                    & "f_norecords='" & totalRecords & "', " _
                                                    & "frpt_fromdate='" & dateFrom.Value & "', " _
                                                    & "frpt_todate='" & dateTo.Value & "'" _
                                                    & " WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub

    ''' <summary>
    ''' Copies tbSCAN rows into rptScan using the same pipeline and column positions as the print
    ''' fetches, with the type id written to fscantypeid.
    ''' </summary>
    Private Sub FETCH_SCANNING_SALES()
        Dim recordCountIndex As Integer, totalRecords As Integer
        Dim tempDataTable As DataTable
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbSCAN WHERE fuserid LIKE '" & Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# ORDER BY fdate, ftime ASC"
        v11DataAdapter.Fill(v11DataSet)

        tempDataTable = v11DataSet.Tables(0)
        totalRecords = tempDataTable.Rows.Count

        Dim f_id(totalRecords - 1) As String
        Dim numOfScan(totalRecords - 1) As Double
        Dim noOfPages(totalRecords - 1) As Int16
        Dim ftypeid(totalRecords - 1) As Int16
        Dim fnote(totalRecords - 1) As String
        Dim fdate(totalRecords - 1) As Date
        Dim ftypename(totalRecords - 1) As String
        Dim fdiscount(totalRecords - 1) As Double
        Dim ftax(totalRecords - 1) As Double
        Dim fnettotal(totalRecords - 1) As Double
        Dim fTotal As Double
        Dim f_net(totalRecords - 1) As Double
        Dim fuserid(totalRecords - 1) As String
        Dim ftime(totalRecords - 1) As DateTime

        For recordCountIndex = 0 To totalRecords - 1
            f_id(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(0))
            numOfScan(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(1))
            noOfPages(recordCountIndex) = Convert.ToInt16(tempDataTable.Rows(recordCountIndex).Item(2))
            ftypeid(recordCountIndex) = Convert.ToInt16(tempDataTable.Rows(recordCountIndex).Item(3))
            fnote(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(4))
            fdate(recordCountIndex) = Convert.ToDateTime(tempDataTable.Rows(recordCountIndex).Item(5))
            ftypename(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(6))
            fdiscount(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(7))
            ftax(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(8))
            fnettotal(recordCountIndex) = Convert.ToDouble(tempDataTable.Rows(recordCountIndex).Item(9))
            ' The running total is updated before the user id and time are read. This does not
            ' change f_net, because f_net is assigned only after all of them.
            fTotal += fnettotal(recordCountIndex)
            fuserid(recordCountIndex) = Convert.ToString(tempDataTable.Rows(recordCountIndex).Item(10))
            ftime(recordCountIndex) = Convert.ToDateTime(tempDataTable.Rows(recordCountIndex).Item(13))
            f_net(recordCountIndex) = fTotal
        Next
        For recordCountIndex = 0 To totalRecords - 1
            ' The scan count goes into fscan and the type id into fscantypeid, while the other
            ' columns line up with the print inserts.
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO rptScan(fid,fscan,fnoofpages,fscantypeid,fnote,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,ftypename,f_net)VALUES('" _
                                           & Replace(f_id(recordCountIndex), "'", "''") & "' , '" _
                                           & numOfScan(recordCountIndex) & "', '" _
                                           & noOfPages(recordCountIndex) & "', '" _
                                           & ftypeid(recordCountIndex) & "', '" _
                                           & Replace(fnote(recordCountIndex), "'", "''") & "', '" _
                                           & fdate(recordCountIndex) & "', '" _
                                           & ftime(recordCountIndex) & "', '" _
                                           & Replace(fuserid(recordCountIndex), "'", "''") & "', '" _
                                           & fdiscount(recordCountIndex) & "', '" _
                                           & ftax(recordCountIndex) & "', '" _
                                           & fnettotal(recordCountIndex) & "', '" _
                                           & Replace(ftypename(recordCountIndex), "'", "''") & "', '" _
                                           & f_net(recordCountIndex) & "')"
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        Next
        ' The count and the picker values, with their time of day, replace the earlier contents of
        ' tbOFFICE row 100.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET " _
                                                    & "f_norecords='" & totalRecords & "', " _
                                                    & "frpt_fromdate='" & dateFrom.Value & "', " _
                                                    & "frpt_todate='" & dateTo.Value & "'" _
                                                    & " WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
    End Sub

End Class
