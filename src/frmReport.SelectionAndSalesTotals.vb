' Handles the report form's selection controls and computes the money totals for the chosen date
' range. Each combo box change sets the caption, checks the matching radio button and, when
' frmLoad is False, re-runs cmdPrint_Click, while cmdGo switches the viewer between a wide and a
' narrow layout. Each get function runs one or more queries through the shared v11DataAdapter and
' v11DataSet, filtered by UserPattern() and the dateFrom/dateTo pickers, and adds up one numeric
' column row by row. getSalesTax and getSalesDiscount return a local total that starts at zero,
' while the others add into form fields (fmyshop, fopenStock, fpurchases, fci, fcloseStock,
' fservicediscount) that they never reset, so the caller must zero those before a rerun. Every
' query resets and reuses the same dataset and command, so these functions must run one after
' another, never overlapping.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each selection handler below follows the same steps: caption, radio button, then a report
    ''' refresh. While frmLoad is True, changing the selection only updates the caption and the
    ''' radio button and prints nothing.
    ''' </summary>
    Private Sub cmbSelectReport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectReport.SelectedIndexChanged
        Me.txtReportTextSelected.Text = "General Report: " & cmbSelectReport.Text
        Me.radioSelectReport.Checked = True
        If frmLoad = False Then
            ' The combo box's own sender and event args are passed on, so cmdPrint_Click receives
            ' the combo box, not a button, as its sender.
            cmdPrint_Click(sender, e)
        End If
    End Sub
    Private Sub cmbMiscellaneousType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMiscellaneousType.SelectedIndexChanged
        Me.txtReportTextSelected.Text = "Miscellaneous: " & cmbMiscellaneousType.Text
        Me.radioMiscellaneous.Checked = True
        If frmLoad = False Then
            cmdPrint_Click(sender, e)
        End If
    End Sub
    Private Sub cmbExpenseType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExpenseType.SelectedIndexChanged
        Me.txtReportTextSelected.Text = "Expense: " & cmbExpenseType.Text
        Me.radioExpense.Checked = True
        If frmLoad = False Then
            cmdPrint_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is wired to cmbProducts and selects radioMyShop with a
    ''' "Product:" caption.
    ''' </summary>
    Private Sub cmbMyShopType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProducts.SelectedIndexChanged
        Me.txtReportTextSelected.Text = "Product: " & cmbProducts.Text
        Me.radioMyShop.Checked = True
        If frmLoad = False Then
            cmdPrint_Click(sender, e)
        End If
    End Sub


    Private Sub cmbStockType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStockType.SelectedIndexChanged
        Me.txtReportTextSelected.Text = "Stock Type: " & cmbStockType.Text
        Me.radioStockType.Checked = True
        If frmLoad = False Then
            cmdPrint_Click(sender, e)
        End If
    End Sub

    Private Sub cmbFinancials_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFinancials.SelectedIndexChanged
        Me.txtReportTextSelected.Text = "Financials: " & cmbFinancials.Text
        Me.rdFinancials.Checked = True
        If frmLoad = False Then
            cmdPrint_Click(sender, e)
        End If
    End Sub

    Private Sub cmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGo.Click
        ' cmdGo.Text holds the toggle state. "." takes the wide branch, which sets the text to "",
        ' so the next click takes the Else branch, which restores ".".
        If cmdGo.Text = "." Then
            pixRpt.Image = My.Resources.report_7b
            ' The wide layout grows the viewer from 760 to 965 (+205), the caption box from 395 to
            ' 601 (+206) and moves the button from x 741 to 947 (+206), so the button keeps its
            ' place beside the viewer's right edge.
            Me.CryRptView.Width = 965
            Me.txtReportTextSelected.Width = 601

            cmdGo.Location = New Point(947, 60)
            cmdGo.Image = My.Resources.rptCome
            ' The zoom follows the width: 110 percent in the wide layout and 90 percent in the
            ' narrow one.
            Me.CryRptView.Zoom(110)
            cmdGo.Text = ""
        Else
            pixRpt.Image = My.Resources.report_7a
            Me.CryRptView.Width = 760
            Me.txtReportTextSelected.Width = 395

            cmdGo.Location = New Point(741, 60)
            cmdGo.Image = My.Resources.rptGo
            Me.CryRptView.Zoom(90)
            cmdGo.Text = "."
        End If
    End Sub
#Region "Get Expenses Function"

    ''' <summary>
    ''' Sums ftax from both tbReceipt and tbReceiptDetails under the same user, status and date
    ''' filters. For example, receipt taxes of 12.5 and 7.5 plus a detail tax of 3 return 23. The
    ''' total is local, so each call starts from zero.
    ''' </summary>
    Private Function getSalesTax() As Double
        Dim total As Double
        Dim i, a, b, j As Integer
        Dim dt As DataTable
        Dim arr As DataTable
        ' Reset empties the shared dataset first. Otherwise Fill would add rows to the table left
        ' by the previous query, and Tables(0) would mix the two results.
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            ' OleDb binds ? by position, so this one value fills the LIKE pattern: the chosen user
            ' id, or every user when none is chosen.
            .Parameters.AddWithValue("?", UserPattern())
            ' Only the user pattern is a parameter. Both dates are written into the SQL as
            ' #-delimited literals, and both bounds are inclusive. Rows whose status is Deleted or
            ' Invoice are left out.
            .CommandText = "SELECT ftax FROM tbReceipt WHERE fuserid LIKE ?" & _
            " and fstatus NOT IN ('Deleted','Invoice') and fdate >= #" & AccessDate(Me.dateFrom.Value) & _
            "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            ' Clearing after Fill leaves the shared command with no parameters for whichever
            ' method uses it next.
            .Parameters.Clear()
            arr = v11DataSet.Tables(0) 'the first table
        End With
        b = arr.Rows.Count
        total = 0
        For i = 0 To b - 1
            total = total + Convert.ToDouble(arr.Rows(i).Item(0))

        Next i
        ' arr has been fully summed before this Reset clears the dataset for the details query.
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT ftax FROM tbReceiptDetails WHERE fuserid LIKE ?" & _
            " and fstatus NOT IN ('Deleted','Invoice') and fdate >= #" & AccessDate(Me.dateFrom.Value) & _
            "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            dt = v11DataSet.Tables(0) 'the first table

        End With
        a = dt.Rows.Count

        For j = 0 To a - 1
            ' Adds onto the receipt total from the first loop rather than starting a new one.
            total = total + Convert.ToDouble(dt.Rows(j).Item(0))

        Next j
        Return total
    End Function

    ''' <summary>
    ''' Same two-table shape as getSalesTax, summing fdiscount instead of ftax. A local total that
    ''' starts at 0 is returned.
    ''' </summary>
    Private Function getSalesDiscount() As Double
        Dim total As Double
        Dim i, a, b, j As Integer
        Dim dt As DataTable
        Dim arr As DataTable
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbReceipt WHERE fuserid LIKE ?" & _
            " and fstatus NOT IN ('Deleted','Invoice') and fdate >= #" & AccessDate(Me.dateFrom.Value) & _
            "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            arr = v11DataSet.Tables(0) 'the first table
        End With
        b = arr.Rows.Count
        total = 0
        For i = 0 To b - 1
            total = total + Convert.ToDouble(arr.Rows(i).Item(0))

        Next i
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbReceiptDetails WHERE fuserid LIKE ?" & _
            " and fstatus NOT IN ('Deleted','Invoice') and fdate >= #" & AccessDate(Me.dateFrom.Value) & _
            "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            dt = v11DataSet.Tables(0) 'the first table

        End With
        a = dt.Rows.Count

        For j = 0 To a - 1
            total = total + Convert.ToDouble(dt.Rows(j).Item(0))

        Next j
        Return total
    End Function

    ''' <summary>
    ''' Reads fnettotal from tbReceipt only, with the same status and inclusive date filters as the
    ''' tax and discount queries, and adds each row into the form field fmyshop.
    ''' </summary>
    Private Function getSales() As Double
        Dim i, a As Integer
        Dim dt As DataTable
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fnettotal FROM tbReceipt WHERE fuserid LIKE ?" & _
            " and fstatus NOT IN ('Deleted','Invoice') and fdate >= #" & AccessDate(Me.dateFrom.Value) & _
            "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            dt = v11DataSet.Tables(0) 'the first table
        End With
        a = dt.Rows.Count

        For i = 0 To a - 1
            ' fmyshop is not zeroed here. Starting from 0 with rows 100 and 250 returns 350, but a
            ' second call without a reset returns 700.
            fmyshop = fmyshop + Convert.ToDouble(dt.Rows(i).Item(0))
        Next i
        Return fmyshop
    End Function

    ''' <summary>
    ''' Opening stock is every opening-stock entry dated on or before dateFrom and every purchase before it.
    ''' Nothing after dateFrom counts. The result accumulates into fopenStock.
    ''' </summary>
    Private Function getOpeningstock() As Double
        ' Adds into fopenStock without zeroing it. Its date boundaries pair with getPurchases:
        ' opening-stock entries use <= dateFrom here and > dateFrom there, and purchases use <
        ' dateFrom here and >= dateFrom there, so no row is counted in both.
        Dim i, a, b, j As Integer
        Dim arr As DataTable
        Dim dt As DataTable
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            ' dateTo plays no part in opening stock. Only rows up to dateFrom are selected,
            ' whatever the report's end date.
            .CommandText = "SELECT f_AMOUNT FROM tbOpeningStock WHERE f_USERID LIKE ?" & _
            " and f_DATE <= #" & AccessDate(Me.dateFrom.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            dt = v11DataSet.Tables(0) 'the first table
        End With
        a = dt.Rows.Count

        For i = 0 To a - 1
            fopenStock = fopenStock + Convert.ToDouble(dt.Rows(i).Item(0))
        Next i
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fpAmount FROM tbPurchases WHERE fuserid LIKE ?" & _
            " and fpDate < #" & AccessDate(Me.dateFrom.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            arr = v11DataSet.Tables(0) 'the first table
        End With
        b = arr.Rows.Count
        For j = 0 To b - 1
            fopenStock = fopenStock + Convert.ToDouble(arr.Rows(j).Item(0))
        Next j
        Return fopenStock
    End Function

    ''' <summary>
    ''' Adds opening-stock entries dated after dateFrom, with no upper date limit, plus tbPurchases
    ''' amounts inside the inclusive range into fpurchases, which is not zeroed here.
    ''' </summary>
    Private Function getPurchases() As Double
        Dim i, a, b, j As Integer
        Dim dt As DataTable
        Dim purch As DataTable
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            ' The boundary is strict, so an entry dated exactly on dateFrom counts as opening
            ' stock in getOpeningstock and not as a purchase here.
            .CommandText = "SELECT f_AMOUNT FROM tbOpeningStock WHERE f_USERID LIKE ?" & _
            " and f_DATE > #" & AccessDate(Me.dateFrom.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            dt = v11DataSet.Tables(0) 'the first table
        End With
        a = dt.Rows.Count

        For i = 0 To a - 1
            fpurchases = fpurchases + Convert.ToDouble(dt.Rows(i).Item(0))
        Next i
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fpAmount FROM tbPurchases WHERE fuserid LIKE ?" & _
            " and fpDate >= #" & AccessDate(Me.dateFrom.Value) & "# and fpDate <= #" & AccessDate(Me.dateTo.Value) & _
            "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            purch = v11DataSet.Tables(0) 'the first table
        End With
        b = purch.Rows.Count
        For j = 0 To b - 1
            fpurchases = fpurchases + Convert.ToDouble(purch.Rows(j).Item(0))
        Next j
        Return fpurchases
    End Function

    ''' <summary>
    ''' Carriage inwards comes from two sources in the inclusive range: separate tbCarriageInward
    ''' entries and the fpCarriageInward column of purchases. For example, an entry of 20 and a
    ''' purchase carrying 15 return 35, added onto fci, which is not zeroed here.
    ''' </summary>
    Private Function getCarriageinwards() As Double
        Dim i, a, b, j As Integer
        Dim dt As DataTable
        Dim CoIn As DataTable
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT f_AMOUNT FROM tbCarriageInward WHERE f_USERID LIKE ?" & _
            " and f_DATE >= #" & AccessDate(Me.dateFrom.Value) & "# and f_DATE <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            dt = v11DataSet.Tables(0) 'the first table
        End With
        a = dt.Rows.Count
        For i = 0 To a - 1
            fci = fci + Convert.ToDouble(dt.Rows(i).Item(0))
        Next i
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fpCarriageInward FROM tbPurchases WHERE fuserid LIKE ?" & _
            " and fpDate >= #" & AccessDate(Me.dateFrom.Value) & "# and fpDate <= #" & AccessDate(Me.dateTo.Value) & _
            "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            CoIn = v11DataSet.Tables(0) 'the first table
        End With
        b = CoIn.Rows.Count
        For j = 0 To b - 1
            fci = fci + Convert.ToDouble(CoIn.Rows(j).Item(0))
        Next j
        Return fci
    End Function

    ''' <summary>
    ''' Closing stock = purchases before dateFrom + opening-stock entries after dateFrom + purchases
    ''' in the range − net sales in the range. For example, 500 + 100 + 300 − 450 gives 450. The
    ''' result accumulates into fcloseStock.
    ''' </summary>
    Private Function getClosingstock() As Double
        ' The Integer locals only count and index rows. The sums are Doubles added into
        ' fcloseStock, which this function does not zero.
        Dim i, a, b, j, op, Natot, sales, k As Integer
        Dim arr As DataTable
        Dim dt As DataTable
        Dim purch As DataTable
        Dim NaT As DataTable
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fpAmount FROM tbPurchases WHERE fuserid LIKE ?" & _
            " and fpDate < #" & AccessDate(Me.dateFrom.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            arr = v11DataSet.Tables(0) 'the first table
        End With
        b = arr.Rows.Count
        For op = 0 To b - 1
            fcloseStock = fcloseStock + Convert.ToDouble(arr.Rows(op).Item(0))
        Next op
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            ' This query and the next select the same rows as getPurchases, and the final query
            ' selects the same rows as getSales. The result is pre-range purchases plus those
            ' purchases minus those sales. Opening-stock entries dated on or before dateFrom are
            ' not part of it.
            .CommandText = "SELECT f_AMOUNT FROM tbOpeningStock WHERE f_USERID LIKE ?" & _
            " and f_DATE > #" & AccessDate(Me.dateFrom.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            dt = v11DataSet.Tables(0) 'the first table
        End With
        a = dt.Rows.Count
        For i = 0 To a - 1
            fcloseStock = fcloseStock + Convert.ToDouble(dt.Rows(i).Item(0))
        Next i
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fpAmount FROM tbPurchases WHERE fuserid LIKE ?" & _
            " and fpDate >= #" & AccessDate(Me.dateFrom.Value) & "# and fpDate <= #" & AccessDate(Me.dateTo.Value) & _
            "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            purch = v11DataSet.Tables(0) 'the first table
        End With
        a = purch.Rows.Count
        For k = 0 To a - 1
            fcloseStock = fcloseStock + Convert.ToDouble(purch.Rows(k).Item(0))
        Next k
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            ' Lowercase "not in" matches the status filter used by getSales, so the same receipts
            ' are subtracted here that getSales adds.
            .CommandText = "SELECT fnettotal FROM tbReceipt WHERE fuserid LIKE ?" & _
            " and fstatus not in ('Deleted','Invoice') and fdate >= #" & AccessDate(Me.dateFrom.Value) & _
            "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"  'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            NaT = v11DataSet.Tables(0) 'the first table
        End With
        a = NaT.Rows.Count
        For Natot = 0 To a - 1
            ' Sales are subtracted, so the result can go negative. For example, 200 of stock
            ' against 450 of sales leaves -250.
            fcloseStock = fcloseStock - Convert.ToDouble(NaT.Rows(Natot).Item(0))
        Next Natot
        Return fcloseStock
    End Function

    ''' <summary>
    ''' Sums fdiscount from eight service tables under the same user pattern and inclusive date
    ''' range, with no status filter, into fservicediscount, which is not zeroed here. Adding a
    ''' service means another block with the same Reset, parameter, Fill and Clear steps and its own
    ''' loop index.
    ''' </summary>
    Private Function getServicesDiscount() As Double
        Dim i, j, k, l, m, n, o, p, q, r, s, t, u, v, w, x As Integer
        Dim cyb As DataTable
        Dim bw As DataTable
        Dim cc As DataTable
        Dim sc As DataTable
        Dim ts As DataTable
        Dim bd As DataTable
        Dim ld As DataTable
        Dim pd As DataTable
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            ' Unlike the receipt queries, these service tables are filtered only by user and date,
            ' so every row in range counts whatever its status column holds.
            .CommandText = "SELECT fdiscount FROM tbCYBER WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            cyb = v11DataSet.Tables(0) 'the first table
        End With
        i = cyb.Rows.Count
        For q = 0 To i - 1
            fservicediscount = fservicediscount + Convert.ToDouble(cyb.Rows(q).Item(0))
        Next q
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbPRINTBW WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            bw = v11DataSet.Tables(0) 'the first table
        End With
        j = bw.Rows.Count
        For r = 0 To j - 1
            fservicediscount = fservicediscount + Convert.ToDouble(bw.Rows(r).Item(0))
        Next r
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbPRINTC WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            cc = v11DataSet.Tables(0) 'the first table
        End With
        k = cc.Rows.Count
        For s = 0 To k - 1
            fservicediscount = fservicediscount + Convert.ToDouble(cc.Rows(s).Item(0))
        Next s
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbSCAN WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            sc = v11DataSet.Tables(0) 'the first table
        End With
        l = sc.Rows.Count
        For t = 0 To l - 1
            fservicediscount = fservicediscount + Convert.ToDouble(sc.Rows(t).Item(0))
        Next t
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbTYPESETTING WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            ts = v11DataSet.Tables(0) 'the first table
        End With
        m = ts.Rows.Count
        For u = 0 To m - 1
            fservicediscount = fservicediscount + Convert.ToDouble(ts.Rows(u).Item(0))
        Next u
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbBINDING WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            bd = v11DataSet.Tables(0) 'the first table
        End With
        n = bd.Rows.Count
        For v = 0 To n - 1
            fservicediscount = fservicediscount + Convert.ToDouble(bd.Rows(v).Item(0))
        Next v
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbLAMINATE WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            ld = v11DataSet.Tables(0) 'the first table
        End With
        o = ld.Rows.Count
        For w = 0 To o - 1
            fservicediscount = fservicediscount + Convert.ToDouble(ld.Rows(w).Item(0))
        Next w
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand()
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .CommandText = "SELECT fdiscount FROM tbPHOTOCOPY WHERE fuserid LIKE ?" & _
            " and fdate >= #" & AccessDate(Me.dateFrom.Value) & "# and fdate <= #" & AccessDate(Me.dateTo.Value) & "#"   'query the database
            v11DataAdapter.Fill(v11DataSet)           'fill the databaSet
            .Parameters.Clear()
            pd = v11DataSet.Tables(0) 'the first table
        End With
        p = pd.Rows.Count
        For x = 0 To p - 1
            fservicediscount = fservicediscount + Convert.ToDouble(pd.Rows(x).Item(0))
        Next x
        ' The value is the running field after all eight tables. With an empty range every loop is
        ' skipped and the field's prior value comes back unchanged.
        Return fservicediscount
    End Function
#End Region

End Class
