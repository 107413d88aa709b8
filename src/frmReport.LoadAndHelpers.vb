Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ' The type ids that the by-type reports filter on (cmdPrint_Click).
    Private misctypeid, expensetypeid, myshoptypeid As Integer

    Private Sub frmReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdRefreshParameters_Click(sender, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The user ids, with no separator: the text is the user filter and empty means all users.
    ''' </summary>
    Private Sub GET_USER()
        cmbUserID.Items.Clear()
        ADD_LIST_ROWS(cmbUserID, "SELECT fuserid FROM tbUSER")
    End Sub

    ''' <summary>
    ''' The LIKE pattern of the report queries' user filter: the chosen user id alone, or "%"
    ''' (every user) when the box is empty.
    ''' </summary>
    Private Function UserPattern() As String
        Return If(cmbUserID.Text = "", "%", cmbUserID.Text)
    End Function

    ''' <summary>
    ''' A picker's date and time as text for an Access #date# literal, in a form that Access reads
    ''' the same way whatever the regional settings.
    ''' </summary>
    Private Function AccessDate(ByVal d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The receipt statuses (tbReceiptStatus), after an empty entry that means every status.
    ''' </summary>
    Private Sub GetReceiptStatus()
        cmbTransactionStatus.Items.Clear()
        cmbTransactionStatus.Items.Add("")
        ADD_LIST_ROWS(cmbTransactionStatus, "SELECT fstatus FROM tbReceiptStatus ORDER BY fstatus")
    End Sub

    Private Sub GET_MISCELLANEOUS_TYPE()
        ' "All" first, as in the expense list; the first type is at index 2.
        cmbMiscellaneousType.Items.Clear()
        cmbMiscellaneousType.Items.Add("All")
        cmbMiscellaneousType.Items.Add("--------------------------------------------")
        ADD_LIST_ROWS(cmbMiscellaneousType, "SELECT fmisc FROM tbMISCELLANEOUSTYPE")
        cmbMiscellaneousType.Items.Add("--------------------------------------------")
        cmbMiscellaneousType.Items.Add("< Select Miscellaneous Type >")
    End Sub

    Private Sub GET_MYSHOP_TYPE()
        cmbProducts.Items.Clear()
        cmbProducts.Items.Add("All")
        cmbProducts.Items.Add("--------------------------------------------")
        ADD_LIST_ROWS(cmbProducts, "SELECT ftypename FROM tbMyShopType")
        cmbProducts.Items.Add("--------------------------------------------")
        cmbProducts.Items.Add("< Select Product >")
    End Sub

    ''' <summary>
    ''' Adds the first column of the query's rows to the list.
    ''' </summary>
    Private Sub ADD_LIST_ROWS(ByVal list As ComboBox, ByVal sql As String)
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = sql
        v11DataAdapter.Fill(v11DataSet)
        For Each row As DataRow In v11DataSet.Tables(0).Rows
            list.Items.Add(Convert.ToString(row.Item(0)))
        Next
    End Sub

    Private Sub FETCH_STOCK()
        COPY_REPORT_ROWS("SELECT fstockid,ftotalstock,fstocksold,fstockremaining,fstockamt,freorderlevel,fdate,fuserid,fst FROM tbStock WHERE fuserid LIKE ? and fdate >= ? and fdate <= ? ORDER BY fst ASC, fdate", _
                         "INSERT INTO rptStock(fstockid,ftotalstock,fstocksold,fstockremaining,fstockamt,freorderlevel,fdate,fuserid,fst)VALUES(?, ?, ?, ?, ?, ?, ?, ?, ?)")
    End Sub

    Private Sub FETCH_STOCKTYPE()
        COPY_REPORT_ROWS("SELECT fst,fstnote,fnoofst,fstdate,fstuid FROM tbStockType WHERE fstuid LIKE ? and fstdate >= ? and fstdate <= ? ORDER BY fst ASC", _
                         "INSERT INTO rptStock_Type(fst,fstnote,fnoofst,fstdate,fstuid)VALUES(?, ?, ?, ?, ?)")
    End Sub

    ''' <summary>
    ''' Copies the user's rows in the date range, column for column, into a report table, then
    ''' stores the row count and range in tbOFFICE, as the FETCH_ routines do.
    ''' </summary>
    Private Sub COPY_REPORT_ROWS(ByVal selectSql As String, ByVal insertSql As String)
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand
            .CommandText = selectSql
            .Parameters.Clear()
            .Parameters.AddWithValue("?", UserPattern())
            .Parameters.AddWithValue("?", dateFrom.Value)
            .Parameters.AddWithValue("?", dateTo.Value)
            v11DataAdapter.Fill(v11DataSet)
            .Parameters.Clear()
        End With
        Dim fdt As DataTable = v11DataSet.Tables(0)

        For Each row As DataRow In fdt.Rows
            INSERT_ROW(insertSql, row)
        Next

        With v11DataAdapter.UpdateCommand
            .CommandText = "UPDATE tbOFFICE SET f_norecords=?, frpt_fromdate=?, frpt_todate=? WHERE f_id= 100"
            .Parameters.Clear()
            .Parameters.AddWithValue("?", fdt.Rows.Count)
            .Parameters.AddWithValue("?", dateFrom.Value)
            .Parameters.AddWithValue("?", dateTo.Value)
            v11Connection.Open()
            .ExecuteNonQuery()
            v11Connection.Close()
            .Parameters.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Runs the insert with the row's values as its ? parameters, in column order.
    ''' </summary>
    Private Sub INSERT_ROW(ByVal insertSql As String, ByVal row As DataRow)
        With v11DataAdapter.InsertCommand
            .CommandText = insertSql
            .Parameters.Clear()
            For Each value As Object In row.ItemArray
                .Parameters.AddWithValue("?", value)
            Next
            v11Connection.Open()
            .ExecuteNonQuery()
            v11Connection.Close()
            .Parameters.Clear()
        End With
    End Sub

    ''' <summary>
    ''' The month's short name ("Dec") for the date text that sets the pickers' range.
    ''' </summary>
    Private Function GetMonth(ByVal month As Integer) As String
        Return MonthName(month, True)
    End Function

    ''' <summary>
    ''' When the cyber option is On, copies into tbCYBER each session that the cyber cafe program
    ''' recorded (read through the ccp objects from the _ccpcon setting) and tbCYBER does not hold
    ''' yet. A failure is shown and the screen goes on.
    ''' </summary>
    Private Sub SyncCyberSales()
        If cyberOption <> "On" Then Exit Sub
        Try
            ccpConnection.ConnectionString = My.Settings._ccpcon
            ccpDataSet.Reset()
            ccpDataAdapter.SelectCommand.CommandText = "SELECT SessionID, Minutes, StartTime, Operator, Discount, Tax, Amount, Station FROM Sessions ORDER BY StartTime"
            ccpDataAdapter.Fill(ccpDataSet)

            For Each session As DataRow In ccpDataSet.Tables(0).Rows
                v11DataSet.Reset()
                With v11DataAdapter.SelectCommand
                    .CommandText = "SELECT fid FROM tbCYBER WHERE fid = ?"
                    .Parameters.Clear()
                    .Parameters.AddWithValue("?", session.Item(0))
                    v11DataAdapter.Fill(v11DataSet)
                    .Parameters.Clear()
                End With
                If v11DataSet.Tables(0).Rows.Count = 0 Then
                    INSERT_ROW("INSERT INTO tbCYBER(fid,ftimecode,fdate,fuserid,fdiscount,ftax,fnettotal,fnote)VALUES(?, ?, ?, ?, ?, ?, ?, ?)", session)
                End If
            Next
        Catch ex As Exception
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error - Cyber")
        End Try
    End Sub

End Class
