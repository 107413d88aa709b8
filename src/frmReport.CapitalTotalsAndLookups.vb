' Sums the amount column of the capital, cash and loan tables for the chosen user pattern and date
' range, and combines other totals into a net profit or loss. It also fills the filter boxes from
' a shared pick-list dialog and resets the report's filters. The three sum functions share one
' adapter, dataset and parameter collection. Each clears these before its own query, so calls
' cannot interleave. Each adds onto its own form-level total field rather than a local.
Imports System.Data.OleDb

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private Function getTotalcapital() As Double
        ' Reset drops the previous query's tables, so Tables(0) below is always this query's
        ' result.
        v11DataSet.Reset()
        Dim sql As String
        sql = "SELECT f_AMOUNT FROM tbCapital WHERE f_USERID LIKE ? and f_DATE >= ? and f_DATE <= ?"
        v11DataAdapter.SelectCommand.CommandText = sql
        v11DataAdapter.SelectCommand.Parameters.Clear()
        ' OLE DB binds ? markers by position, not by name, so the three parameters must be added
        ' in the order the markers appear. "7" matches only user "7", not "17"; an empty box
        ' matches every user.
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("@userid", UserPattern())
        v11DataAdapter.SelectCommand.Parameters.Add("@from", OleDbType.Date).Value = dateFrom.Value
        v11DataAdapter.SelectCommand.Parameters.Add("@to", OleDbType.Date).Value = dateTo.Value
        v11DataAdapter.Fill(v11DataSet)
        ' Clearing after Fill leaves the shared command with no parameters for the next query that
        ' reuses it.
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Dim dataTable As DataTable = v11DataSet.Tables(0)
        Dim numRecords As Integer = dataTable.Rows.Count

        For ctr As Integer = 0 To numRecords - 1
            ' ftotalcapital is never zeroed here, so a second call without a reset adds the same
            ' rows again.
            ftotalcapital = ftotalcapital + Convert.ToDouble(dataTable.Rows(ctr)(0))
        Next
        Return ftotalcapital
    End Function

    Private Function getNetprofitloss() As Double
        ' initializeParameters runs before any of the getters. For example, with sales 1000,
        ' opening stock 200, purchases 500, carriage 50, closing stock 300, services 100,
        ' miscellaneous 20, expenses 150 and other expenses 30, the result is 490.
        initializeParameters()
        getNetprofitloss = getSales() - getOpeningstock() - getPurchases() - getCarriageinwards() + getClosingstock() + getServices() + getMiscellaneous() - getExpenses() - getOtherexpenses()
    End Function

    Private Function getCash() As Double
        v11DataSet.Reset()
        Dim sql As String
        sql = "SELECT f_AMOUNT FROM tbCash WHERE f_USERID LIKE ? and f_DATE >= ? and f_DATE <= ?"
        v11DataAdapter.SelectCommand.CommandText = sql
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("@userid", UserPattern())
        v11DataAdapter.SelectCommand.Parameters.Add("@from", OleDbType.Date).Value = dateFrom.Value
        v11DataAdapter.SelectCommand.Parameters.Add("@to", OleDbType.Date).Value = dateTo.Value
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Dim dataTable As DataTable = v11DataSet.Tables(0)
        Dim numRecords As Integer = dataTable.Rows.Count

        For ctr As Integer = 0 To numRecords - 1
            ' This accumulates into fcash the same way getTotalcapital accumulates into its own
            ' field.
            fcash = fcash + Convert.ToDouble(dataTable.Rows(ctr)(0))
        Next

        Return fcash
    End Function

    Private Function getLoans() As Double
        v11DataSet.Reset()
        Dim sql As String
        sql = "SELECT f_AMOUNT FROM tbLoan WHERE f_USERID LIKE ? and f_DATE >= ? and f_DATE <= ?"
        v11DataAdapter.SelectCommand.CommandText = sql
        v11DataAdapter.SelectCommand.Parameters.Clear()
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("@userid", UserPattern())
        v11DataAdapter.SelectCommand.Parameters.Add("@from", OleDbType.Date).Value = dateFrom.Value
        v11DataAdapter.SelectCommand.Parameters.Add("@to", OleDbType.Date).Value = dateTo.Value
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Dim dataTable As DataTable = v11DataSet.Tables(0)
        Dim numRecords As Integer = dataTable.Rows.Count

        For ctr As Integer = 0 To numRecords - 1
            ' This accumulates into floan without zeroing it first.
            floan = floan + Convert.ToDouble(dataTable.Rows(ctr)(0))
        Next

        Return floan
    End Function

    Private Sub CryRptView_Load(sender As Object, e As System.EventArgs) Handles CryRptView.Load

    End Sub

    Private Sub cmdLovM_Click(sender As Object, e As System.EventArgs) Handles cmdLovM.Click
        ' myTable is set before the dialog opens so the shared s_lov form knows which table to
        ' list.
        myTable = "tbMiscellaneousType"
        Dim f As New s_lov
        f.ShowDialog()
        ' ShowDialog blocks, so pdtName is read only after the picker closes. The combo gets
        ' whatever pdtName holds at that moment.
        cmbMiscellaneousType.Text = pdtName
    End Sub

    Private Sub cmdLovE_Click(sender As Object, e As System.EventArgs) Handles cmdLovE.Click
        myTable = "tbExpenseType"
        Dim f As New s_lov
        f.ShowDialog()
        cmbExpenseType.Text = pdtName
    End Sub

    Private Sub cmdLovP_Click(sender As Object, e As System.EventArgs) Handles cmdLovP.Click
        myTable = "tbMyShopType"
        Dim f As New s_lov
        f.ShowDialog()
        cmbProducts.Text = pdtName
    End Sub

    Private Sub cmdLovS_Click(sender As Object, e As System.EventArgs) Handles cmdLovS.Click
        myTable = "tbStockType"
        Dim f As New s_lov
        f.ShowDialog()
        cmbStockType.Text = pdtName
    End Sub

    Private Sub cmdRefreshParameters_Click(sender As Object, e As System.EventArgs) Handles cmdRefreshParameters.Click
        ' The connection string is assigned before any of the loading calls below run.
        v11Connection.ConnectionString = appServer
        Me.Text = "[" & Pridatro_POS_Client & "]"

        GET_USER()
        GetReceiptStatus()
        GET_MISCELLANEOUS_TYPE()
        GET_EXPENSE_TYPE()
        GET_MYSHOP_TYPE()
        GET_STOCK_TYPE()

        ' dateFrom and dateTo span today from midnight to 23:59:59. With the inclusive >= and <=
        ' tests in the queries, the range covers the whole day. CDate parses the text using the
        ' current culture.
        dateFrom.Value = CDate(Now.Day & "-" & GetMonth(Now.Month) & "-" & Now.Year & " 12:00:00 AM")
        dateTo.Value = CDate(Now.Day & "-" & GetMonth(Now.Month) & "-" & Now.Year & " 11:59:59 PM")
        ' frmLoad is cleared before SyncCyberSales runs.
        frmLoad = False
        SyncCyberSales()
    End Sub

    Private Sub cmdLovCT_Click(sender As Object, e As System.EventArgs) Handles cmdLovCT.Click
        ' This handler uses the same pick-list pattern as the others, with tbCustomer as the
        ' table.
        myTable = "tbCustomer"
        Dim f As New s_lov
        f.ShowDialog()
        cmbCustomerID.Text = pdtName
    End Sub

    Private Sub pixRpt_Click(sender As Object, e As System.EventArgs) Handles pixRpt.Click

    End Sub
End Class
