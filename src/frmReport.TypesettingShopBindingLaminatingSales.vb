' Four routines copy one sales source each (typesetting, shop receipts, binding, laminating) for
' the chosen user and date range into a report table, adding a running total of net amounts. Each
' one resets the shared v11DataSet and fills it through the SelectCommand of the shared
' v11DataAdapter. It then buffers the rows into parallel arrays while summing, and inserts one
' report row per record through the adapter's InsertCommand. Last, it writes the row count and
' date bounds to the tbOFFICE row with f_id 100 through UpdateCommand. Because the adapter,
' dataset and connection are shared and their command text is overwritten, the routines must run
' one at a time.
Imports System.Data.OleDb
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    'sales (typesetting,binding,laminate,digital printing)

    Private Sub FETCH_TS_SALES()
        'delete all from data
        v11DataSet.Reset()

        ' The SelectCommand's text and parameters are replaced on every call, so nothing from
        ' another routine's query carries over.
        With v11DataAdapter.SelectCommand

            ' OleDb binds each ? by position, not by name, so parameters must be added in
            ' placeholder order: user pattern, start date, end date. Both date bounds are
            ' inclusive.
            .CommandText = "SELECT * FROM tbTYPESETTING WHERE fuserid LIKE ? and fdate >= ? and fdate <= ? ORDER BY fdate,ftime ASC"
            .Parameters.Clear()
            ' "ANA" matches "ANA" only, not "XANA" or "ANAX". An empty combo gives "%", which
            ' matches every user except rows whose fuserid is null.
            .Parameters.AddWithValue("?", UserPattern())
            ' The dates get an explicit OleDbType.Date instead of a type inferred from the value,
            ' so fdate is compared as a date.
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value

            ' Reset above dropped every table, so the table Fill creates here is Tables(0), which
            ' the next lines read.
            v11DataAdapter.Fill(v11DataSet)
            .Parameters.Clear()
        End With
        Dim fdt As DataTable = v11DataSet.Tables(0)
        Dim fcount As Integer = fdt.Rows.Count
        ' With no matching rows, fcount is 0 and New String(-1) {} is an empty array. Both loops
        ' then skip, and only the tbOFFICE update runs, recording 0.
        Dim fid() As String = New String(fcount - 1) {}
        Dim famt() As Double = New Double(fcount - 1) {}
        Dim fnoofpages() As Int16 = New Int16(fcount - 1) {}
        Dim ftypesettingtypeid() As Int16 = New Int16(fcount - 1) {}
        Dim fnote() As String = New String(fcount - 1) {}
        Dim fdate() As Date = New Date(fcount - 1) {}
        Dim fuserid() As String = New String(fcount - 1) {}
        Dim f_net() As Double = New Double(fcount - 1) {}
        Dim ftypename() As String = New String(fcount - 1) {}
        Dim fdiscount() As Double = New Double(fcount - 1) {}
        Dim ftax() As Double = New Double(fcount - 1) {}
        Dim fnettotal() As Double = New Double(fcount - 1) {}
        Dim fcumnet As Double
        Dim ftime() As Date = New Date(fcount - 1) {}

        For i As Integer = 0 To fcount - 1
            fid(i) = Convert.ToString(fdt.Rows(i).Item(0))
            famt(i) = Convert.ToDouble(fdt.Rows(i).Item(1))
            fnoofpages(i) = Convert.ToInt16(fdt.Rows(i).Item(2))
            ftypesettingtypeid(i) = Convert.ToInt16(fdt.Rows(i).Item(3))
            fnote(i) = Convert.ToString(fdt.Rows(i).Item(4))
            fdate(i) = Convert.ToDateTime(fdt.Rows(i).Item(5))
            fuserid(i) = Convert.ToString(fdt.Rows(i).Item(6))
            fdiscount(i) = Convert.ToDouble(fdt.Rows(i).Item(7))
            ftax(i) = Convert.ToDouble(fdt.Rows(i).Item(8))
            fnettotal(i) = Convert.ToDouble(fdt.Rows(i).Item(9))
            ftime(i) = Convert.ToDateTime(fdt.Rows(i).Item(13))


            ' Rows arrive sorted by fdate then ftime, so f_net is the cumulative net up to and
            ' including each sale. For example, nettotals 120, 80 and 50 give f_net 120, 200 and
            ' 250.
            fcumnet = fcumnet + fnettotal(i)
            f_net(i) = fcumnet
            ftypename(i) = Convert.ToString(fdt.Rows(i).Item(10))
        Next
        'insert record(netterm) to new table
        For z As Integer = 0 To fcount - 1
            With v11DataAdapter.InsertCommand
                ' The amount read from column 1 goes into the ftypesetting column. The parameters
                ' below are added in exactly this column order.
                .CommandText = "INSERT INTO rptTypesetting(fid,ftypesetting,fnoofpages,ftypesettingtypeid,fnote,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,ftypename,f_net)VALUES(?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                .Parameters.Clear()
                .Parameters.AddWithValue("?", fid(z))
                .Parameters.AddWithValue("?", famt(z))
                .Parameters.AddWithValue("?", fnoofpages(z))
                .Parameters.AddWithValue("?", ftypesettingtypeid(z))
                .Parameters.AddWithValue("?", fnote(z))
                ' Both the date and the time are bound as Date, keeping whatever date and time
                ' parts the source column held.
                .Parameters.Add("?", OleDbType.Date).Value = fdate(z)
                .Parameters.Add("?", OleDbType.Date).Value = ftime(z)
                .Parameters.AddWithValue("?", fuserid(z))
                .Parameters.AddWithValue("?", fdiscount(z))
                .Parameters.AddWithValue("?", ftax(z))
                .Parameters.AddWithValue("?", fnettotal(z))
                .Parameters.AddWithValue("?", ftypename(z))
                .Parameters.AddWithValue("?", f_net(z))

                ' ExecuteNonQuery needs its connection open, whereas Fill opens and closes a
                ' closed connection itself. Open throws if v11Connection is already open, so it
                ' must be closed whenever an insert starts.
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                .Parameters.Clear()
            End With
        Next

        With v11DataAdapter.UpdateCommand
            ' Stores the number of rows copied and the range used on the single tbOFFICE row with
            ' f_id 100. Each routine overwrites the same row, so it reflects only the last run.
            .CommandText = "UPDATE tbOFFICE SET f_norecords=?, frpt_fromdate=?, frpt_todate=? WHERE f_id= 100"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", fcount)
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value
            v11Connection.Open()
            v11DataAdapter.UpdateCommand.ExecuteNonQuery()
            v11Connection.Close()
            .Parameters.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Unlike the other three, this selects named columns from tbReceipt, so ordinals 0 to 9 follow
    ''' the SELECT list rather than the table layout. It also filters by transaction status and
    ''' customer.
    ''' </summary>
    Private Sub FETCH_MYSHOP_SALES()
        'delete all from data
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT freceiptno,famt,fdiscount,ftax,fnettotal,fcustomer,fstatus,fdate,ftime,fuserid FROM tbReceipt WHERE fuserid LIKE ? and fstatus LIKE ? and fcustomer LIKE ? and fdate >= ? and fdate <= ? ORDER BY fdate, ftime ASC"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            ' Only a leading wildcard is added, so the pattern matches any value ending in the
            ' trimmed text. "PAID" matches both "PAID" and "UNPAID", while an empty box gives "%".
            ' The customer filter on the next line works the same way.
            .Parameters.AddWithValue("?", "%" & Trim(cmbTransactionStatus.Text))
            .Parameters.AddWithValue("?", "%" & Trim(cmbCustomerID.Text))
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value
            v11DataAdapter.Fill(v11DataSet)
            .Parameters.Clear()
        End With
        ' The steps below mirror FETCH_TS_SALES: ordinal reads into arrays, a running sum, then
        ' one insert per row.
        Dim fdt As DataTable = v11DataSet.Tables(0)
        Dim fcount As Integer = fdt.Rows.Count
        Dim freceiptno() As String = New String(fcount - 1) {}
        Dim famt() As Double = New Double(fcount - 1) {}
        Dim fdisc() As Double = New Double(fcount - 1) {}
        Dim ftax() As Double = New Double(fcount - 1) {}
        Dim fnettotal() As Double = New Double(fcount - 1) {}
        Dim fcustomer() As String = New String(fcount - 1) {}
        Dim fstatus() As String = New String(fcount - 1) {}
        Dim fdate() As Date = New Date(fcount - 1) {}
        Dim ftime() As Date = New Date(fcount - 1) {}
        Dim fusername() As String = New String(fcount - 1) {}
        Dim fcumnet() As Double = New Double(fcount - 1) {}

        ' Here fcumnetnet holds the running sum and fcumnet is the per-row array, the reverse of
        ' the naming in the other routines. It starts at 0 on every call.
        Dim fcumnetnet As Double = 0
        For i As Integer = 0 To fcount - 1
            freceiptno(i) = Convert.ToString(fdt.Rows(i).Item(0))
            famt(i) = Convert.ToDouble(fdt.Rows(i).Item(1))
            fdisc(i) = Convert.ToDouble(fdt.Rows(i).Item(2))
            ftax(i) = Convert.ToDouble(fdt.Rows(i).Item(3))
            ' The net total is converted to text and then parsed by CDbl, which uses the current
            ' culture. A DBNull becomes "", which CDbl cannot convert, so the call throws.
            fnettotal(i) = CDbl(Convert.ToString(fdt.Rows(i).Item(4)))
            fcustomer(i) = Convert.ToString(fdt.Rows(i).Item(5))
            fstatus(i) = Convert.ToString(fdt.Rows(i).Item(6))
            fdate(i) = Convert.ToDateTime(fdt.Rows(i).Item(7))
            ftime(i) = Convert.ToDateTime(fdt.Rows(i).Item(8))
            fusername(i) = Convert.ToString(fdt.Rows(i).Item(9))

            fcumnetnet = fcumnetnet + fnettotal(i)
            fcumnet(i) = fcumnetnet
        Next

        'insert record(netterm) to new table 
        For z As Integer = 0 To fcount - 1
            With v11DataAdapter.InsertCommand
                ' fCumNet receives the running total; its eleven placeholders match the eleven
                ' parameters added below, in the same order.
                .CommandText = "INSERT INTO rptReceipt(freceiptno,famt,fdiscount,ftax,fnettotal,fcustomer,fstatus,fdate,ftime,fuserid,fCumNet)VALUES(?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                .Parameters.Clear()
                .Parameters.AddWithValue("?", freceiptno(z))
                .Parameters.AddWithValue("?", famt(z))
                .Parameters.AddWithValue("?", fdisc(z))
                .Parameters.AddWithValue("?", ftax(z))
                .Parameters.AddWithValue("?", fnettotal(z))
                .Parameters.AddWithValue("?", fcustomer(z))
                .Parameters.AddWithValue("?", fstatus(z))
                .Parameters.Add("?", OleDbType.Date).Value = fdate(z)
                .Parameters.Add("?", OleDbType.Date).Value = ftime(z)
                .Parameters.AddWithValue("?", fusername(z))
                .Parameters.AddWithValue("?", fcumnet(z))

                ' Same open-execute-close pairing as the typesetting inserts, one round trip per
                ' receipt.
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                .Parameters.Clear()
            End With
        Next

        With v11DataAdapter.UpdateCommand
            ' Stores the receipt count and date range on the same tbOFFICE row; the status and
            ' customer filters are not recorded there.
            .CommandText = "UPDATE tbOFFICE SET f_norecords=?, frpt_fromdate=?, frpt_todate=? WHERE f_id= 100"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", fcount)
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value
            v11Connection.Open()
            v11DataAdapter.UpdateCommand.ExecuteNonQuery()
            v11Connection.Close()
            .Parameters.Clear()
        End With
    End Sub
    ''' <summary>
    ''' Follows the FETCH_TS_SALES steps against tbBINDING, writing to rptbinding.
    ''' </summary>
    Private Sub FETCH_BINDING_SALES()
        'delete all from data
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand

            ' Placeholder order is user pattern, start date, end date, and the parameters below
            ' must be added in that order.
            .CommandText = "SELECT * FROM tbBINDING WHERE fuserid LIKE ? and fdate >= ? and fdate <= ? ORDER BY fdate,ftime ASC"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value

            v11DataAdapter.Fill(v11DataSet)
            .Parameters.Clear()
        End With
        ' An empty result gives zero-length arrays, so only the tbOFFICE update runs, with count
        ' 0.
        Dim fdt As DataTable = v11DataSet.Tables(0)
        Dim fcount As Integer = fdt.Rows.Count
        Dim fid() As String = New String(fcount - 1) {}
        Dim famt() As Double = New Double(fcount - 1) {}
        Dim fnoofpages() As Int16 = New Int16(fcount - 1) {}
        Dim fbindingtypeid() As Int16 = New Int16(fcount - 1) {}
        Dim fnote() As String = New String(fcount - 1) {}
        Dim fdate() As Date = New Date(fcount - 1) {}
        Dim fuserid() As String = New String(fcount - 1) {}
        Dim f_net() As Double = New Double(fcount - 1) {}
        Dim fdiscount() As Double = New Double(fcount - 1) {}
        Dim ftax() As Double = New Double(fcount - 1) {}
        Dim fnettotal() As Double = New Double(fcount - 1) {}
        Dim ftypename() As String = New String(fcount - 1) {}
        Dim fcumnet As Double
        Dim ftime() As Date = New Date(fcount - 1) {}

        ' Ordinals assume tbBINDING has the same column layout as tbTYPESETTING: time at 13 and
        ' type name at 10. A DBNull in a numeric or date column makes its Convert call throw.
        For i As Integer = 0 To fcount - 1
            fid(i) = Convert.ToString(fdt.Rows(i).Item(0))
            famt(i) = Convert.ToDouble(fdt.Rows(i).Item(1))
            fnoofpages(i) = Convert.ToInt16(fdt.Rows(i).Item(2))
            fbindingtypeid(i) = Convert.ToInt16(fdt.Rows(i).Item(3))
            fnote(i) = Convert.ToString(fdt.Rows(i).Item(4))
            fdate(i) = Convert.ToDateTime(fdt.Rows(i).Item(5))
            fuserid(i) = Convert.ToString(fdt.Rows(i).Item(6))
            fdiscount(i) = Convert.ToDouble(fdt.Rows(i).Item(7))
            ftax(i) = Convert.ToDouble(fdt.Rows(i).Item(8))
            fnettotal(i) = Convert.ToDouble(fdt.Rows(i).Item(9))
            ftime(i) = Convert.ToDateTime(fdt.Rows(i).Item(13))


            ' fcumnet is a local that starts at 0, so totals never carry over between runs. With
            ' nettotals 30 and 45, f_net becomes 30, then 75.
            fcumnet = fcumnet + fnettotal(i)
            f_net(i) = fcumnet
            ftypename(i) = Convert.ToString(fdt.Rows(i).Item(10))
        Next
        'insert record(netterm) to new table
        For z As Integer = 0 To fcount - 1
            With v11DataAdapter.InsertCommand
                ' The amount from column 1 goes into fbinding, and the type id into
                ' fbindingtypeid.
                .CommandText = "INSERT INTO rptbinding(fid,fbinding,fnoofpages,fbindingtypeid,fnote,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,ftypename,f_net)VALUES(?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                .Parameters.Clear()
                .Parameters.AddWithValue("?", fid(z))
                .Parameters.AddWithValue("?", famt(z))
                .Parameters.AddWithValue("?", fnoofpages(z))
                .Parameters.AddWithValue("?", fbindingtypeid(z))
                .Parameters.AddWithValue("?", fnote(z))
                .Parameters.Add("?", OleDbType.Date).Value = fdate(z)
                .Parameters.Add("?", OleDbType.Date).Value = ftime(z)
                .Parameters.AddWithValue("?", fuserid(z))
                .Parameters.AddWithValue("?", fdiscount(z))
                .Parameters.AddWithValue("?", ftax(z))
                .Parameters.AddWithValue("?", fnettotal(z))
                .Parameters.AddWithValue("?", ftypename(z))
                .Parameters.AddWithValue("?", f_net(z))

                ' The connection must be closed on entry to each insert, or Open throws.
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                .Parameters.Clear()
            End With
        Next

        ' Overwrites the shared tbOFFICE row with the binding count and range.
        With v11DataAdapter.UpdateCommand
            .CommandText = "UPDATE tbOFFICE SET f_norecords=?, frpt_fromdate=?, frpt_todate=? WHERE f_id= 100"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", fcount)
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value
            v11Connection.Open()
            v11DataAdapter.UpdateCommand.ExecuteNonQuery()
            v11Connection.Close()
            .Parameters.Clear()
        End With
    End Sub


    ''' <summary>
    ''' Follows the same steps against tbLAMINATE, writing to rptLaminate.
    ''' </summary>
    Private Sub FETCH_LAM_SALES()
        'delete all from data
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand

            ' OleDb binds these placeholders by position, so the user pattern must be added before
            ' the two date bounds.
            .CommandText = "SELECT * FROM tbLAMINATE WHERE fuserid LIKE ? and fdate >= ? and fdate <= ? ORDER BY fdate, ftime ASC"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value

            v11DataAdapter.Fill(v11DataSet)
            .Parameters.Clear()
        End With
        ' When no rows match, the arrays are empty and no report rows are inserted.
        Dim fdt As DataTable = v11DataSet.Tables(0)
        Dim fcount As Integer = fdt.Rows.Count
        Dim fid() As String = New String(fcount - 1) {}
        Dim famt() As Double = New Double(fcount - 1) {}
        Dim fnoofpages() As Int16 = New Int16(fcount - 1) {}
        Dim flaminatetypeid() As Int16 = New Int16(fcount - 1) {}
        Dim fnote() As String = New String(fcount - 1) {}
        Dim fdate() As Date = New Date(fcount - 1) {}
        Dim fuserid() As String = New String(fcount - 1) {}
        Dim f_net() As Double = New Double(fcount - 1) {}
        Dim ftypename() As String = New String(fcount - 1) {}
        Dim fdiscount() As Double = New Double(fcount - 1) {}
        Dim ftax() As Double = New Double(fcount - 1) {}
        Dim fnettotal() As Double = New Double(fcount - 1) {}
        Dim fcumnet As Double
        Dim ftime() As Date = New Date(fcount - 1) {}

        ' Reads by ordinal from SELECT *, so tbLAMINATE must keep the time at column 13 and the
        ' type name at column 10. A type id above 32767 overflows Int16.
        For i As Integer = 0 To fcount - 1
            fid(i) = Convert.ToString(fdt.Rows(i).Item(0))
            famt(i) = Convert.ToDouble(fdt.Rows(i).Item(1))
            fnoofpages(i) = Convert.ToInt16(fdt.Rows(i).Item(2))
            flaminatetypeid(i) = Convert.ToInt16(fdt.Rows(i).Item(3))
            fnote(i) = Convert.ToString(fdt.Rows(i).Item(4))
            fdate(i) = Convert.ToDateTime(fdt.Rows(i).Item(5))
            fuserid(i) = Convert.ToString(fdt.Rows(i).Item(6))
            fdiscount(i) = Convert.ToDouble(fdt.Rows(i).Item(7))
            ftax(i) = Convert.ToDouble(fdt.Rows(i).Item(8))
            fnettotal(i) = Convert.ToDouble(fdt.Rows(i).Item(9))
            ftime(i) = Convert.ToDateTime(fdt.Rows(i).Item(13))


            ' Running sum in fdate, ftime order. For example, nettotals 10, 20 and 5 give f_net
            ' 10, 30 and 35.
            fcumnet = fcumnet + fnettotal(i)
            f_net(i) = fcumnet
            ftypename(i) = Convert.ToString(fdt.Rows(i).Item(10))
        Next
        'insert record(netterm) to new table
        For z As Integer = 0 To fcount - 1
            With v11DataAdapter.InsertCommand
                ' The amount from column 1 goes into flaminate. The thirteen parameters below
                ' follow this column list.
                .CommandText = "INSERT INTO rptLaminate(fid,flaminate,fnoofpages,flaminatetypeid,fnote,fdate,ftime,fuserid,fdiscount,ftax,fnettotal,ftypename,f_net)VALUES(?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                .Parameters.Clear()
                .Parameters.AddWithValue("?", fid(z))
                .Parameters.AddWithValue("?", famt(z))
                .Parameters.AddWithValue("?", fnoofpages(z))
                .Parameters.AddWithValue("?", flaminatetypeid(z))
                .Parameters.AddWithValue("?", fnote(z))
                .Parameters.Add("?", OleDbType.Date).Value = fdate(z)
                .Parameters.Add("?", OleDbType.Date).Value = ftime(z)
                .Parameters.AddWithValue("?", fuserid(z))
                .Parameters.AddWithValue("?", fdiscount(z))
                .Parameters.AddWithValue("?", ftax(z))
                .Parameters.AddWithValue("?", fnettotal(z))
                .Parameters.AddWithValue("?", ftypename(z))
                .Parameters.AddWithValue("?", f_net(z))


                ' Each laminate row is written in its own open-execute-close round trip on the
                ' shared connection.
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                .Parameters.Clear()
            End With
        Next

        ' Records the laminate row count and date range on the tbOFFICE row with f_id 100,
        ' replacing any earlier run's values.
        With v11DataAdapter.UpdateCommand
            .CommandText = "UPDATE tbOFFICE SET f_norecords=?, frpt_fromdate=?, frpt_todate=? WHERE f_id= 100"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", fcount)
            .Parameters.Add("?", OleDbType.Date).Value = dateFrom.Value
            .Parameters.Add("?", OleDbType.Date).Value = dateTo.Value
            v11Connection.Open()
            v11DataAdapter.UpdateCommand.ExecuteNonQuery()
            v11Connection.Close()
            .Parameters.Clear()
        End With
    End Sub
End Class
