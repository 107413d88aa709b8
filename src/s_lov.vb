''' <summary>
''' Lookup dialog that searches one table, chosen by the shared myTable value, and hands the picked
''' row's value back through the shared pdtName. On load, the form takes its connection string from
''' appServer and titles its label by table. Each key release in the search box reruns
''' cmdFind_Click, which rebuilds the SELECT for that table with a LIKE pattern around the typed
''' text and rebinds the grid. Select copies one cell of the current row into pdtName and closes the
''' form, while Close blanks pdtName first. myTable must be set before the form is shown, because
''' every handler branches on it.
''' </summary>
Public Class s_lov

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' An empty pdtName marks that nothing was picked. Closing through the window's own close
        ' box skips this line and leaves pdtName as it was.
        pdtName = ""
        Me.Close()
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Try
            ' If the grid has no rows, reading the cell fails, and the Catch shows the message
            ' instead of closing.
            Dim i As Integer = dgviewer.CurrentRowIndex
            ' The four type tables put Name in column 0, so they return the name. Every other
            ' table falls to the Else and returns column 1, which holds the ID in the tbCustomer
            ' and default queries.
            If myTable = "tbMiscellaneousType" Then
                pdtName = dgviewer.Item(i, 0)
            ElseIf myTable = "tbExpenseType" Then
                pdtName = dgviewer.Item(i, 0)
            ElseIf myTable = "tbMyShopType" Then
                pdtName = dgviewer.Item(i, 0)
            ElseIf myTable = "tbStockType" Then
                pdtName = dgviewer.Item(i, 0)
            Else
                pdtName = dgviewer.Item(i, 1)
            End If
            Me.Close()
        Catch myex As Exception
            MsgBox(myex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        ' Enter only moves focus to the Find button, because the search has already run on KeyUp.
        If e.KeyCode = Keys.Enter Then
            cmdFind.Focus()
        End If
    End Sub

    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Try
            ' The single positional ? placeholder is rebound on each search, and clearing first
            ' stops parameters from piling up. For example, typing "ab" binds "%ab%", which
            ' matches any value containing ab.
            v11DataAdapter.SelectCommand.Parameters.Clear()
            v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", "%" & txtSearch.Text & "%")
            If myTable = "tbMiscellaneousType" Then
                ' Fill adds rows to whatever is already in the DataSet. Clearing it first makes
                ' the grid show only this search's matches.
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT  fmisc as [Name], fmiscitemid as [ID] FROM " & myTable & " WHERE fmisc like ? order by fmisc"
                v11DataAdapter.Fill(v11DataSet, myTable)
                dgviewer.SetDataBinding(v11DataSet, myTable)
            ElseIf myTable = "tbExpenseType" Then
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT  fexpense as [Name], fexpensetypeid as [ID] FROM " & myTable & " WHERE fexpense like ? order by fexpense"
                v11DataAdapter.Fill(v11DataSet, myTable)
                dgviewer.SetDataBinding(v11DataSet, myTable)
            ElseIf myTable = "tbMyShopType" Then
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT  ftypename as [Name], ftypeid as [ID] FROM " & myTable & " WHERE ftypename like ? order by ftypename"
                v11DataAdapter.Fill(v11DataSet, myTable)
                dgviewer.SetDataBinding(v11DataSet, myTable)
            ElseIf myTable = "tbStockType" Then
                v11DataSet.Clear()
                ' Here the second column is a note rather than an ID, and Select returns column 0
                ' for this table.
                v11DataAdapter.SelectCommand.CommandText = "SELECT  fst as [Name], fstnote as [Note] FROM " & myTable & " WHERE fst like ? order by fst"
                v11DataAdapter.Fill(v11DataSet, myTable)
                dgviewer.SetDataBinding(v11DataSet, myTable)
            ElseIf myTable = "tbStock" Then
                ' The stock id is column 1, so cmdSelect_Click hands it back through its Else.
                v11DataSet.Clear()
                ' For tbStock the LIKE filters and sorts on fstockid, so the search box matches
                ' stock IDs, not stock types.
                v11DataAdapter.SelectCommand.CommandText = "SELECT  fst as [Stock Type], fstockid as [Stock ID] FROM " & myTable & " WHERE fstockid like ? order by fstockid"
                v11DataAdapter.Fill(v11DataSet, myTable)
                dgviewer.SetDataBinding(v11DataSet, myTable)
            ElseIf myTable = "tbCustomer" Then
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT  fName as [Customer Name], fID as [ID] FROM " & myTable & " WHERE fName like ? order by fName"
                v11DataAdapter.Fill(v11DataSet, myTable)
                dgviewer.SetDataBinding(v11DataSet, myTable)
            Else
                ' The default branch serves the account tables named in Load, such as
                ' tbOpeningStock and tbCash, and it expects them to have f_NAME and f_ID columns.
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT  f_NAME as [Name], f_ID as [ID] FROM " & myTable & " WHERE f_NAME like ? order by f_NAME"
                v11DataAdapter.Fill(v11DataSet, myTable)
                dgviewer.SetDataBinding(v11DataSet, myTable)
            End If

        Catch myex As Exception
            MsgBox(myex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub s_lov_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must be set before any search runs, and the first search can fire as soon as a key
        ' is released in txtSearch.
        v11Connection.ConnectionString = appServer
        ' If myTable matches none of these names, the label keeps its designer text.
        If myTable = "tbOpeningStock" Then
            lblAccountType.Text = "Opening Stock"
        ElseIf myTable = "tbFixedAsset" Then
            lblAccountType.Text = "Fixed Assest"
        ElseIf myTable = "tbOtherExpense" Then
            lblAccountType.Text = "Other Expense"
        ElseIf myTable = "tbCapital" Then
            lblAccountType.Text = "Capital"
        ElseIf myTable = "tbLoan" Then
            lblAccountType.Text = "Loan"
        ElseIf myTable = "tbCash" Then
            lblAccountType.Text = "Cash"
        ElseIf myTable = "tbMiscellaneousType" Then
            lblAccountType.Text = "Miscellaneous Types"
        ElseIf myTable = "tbExpenseType" Then
            lblAccountType.Text = "Expense Types"
        ElseIf myTable = "tbMyShopType" Then
            lblAccountType.Text = "Products"
        ElseIf myTable = "tbStockType" Then
            lblAccountType.Text = "Stock Groups"
        ElseIf myTable = "tbCustomer" Then
            lblAccountType.Text = "Registered Customers"
        ElseIf myTable = "tbStock" Then
            lblAccountType.Text = "Stock"
        End If
    End Sub

    Private Sub txtSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyUp
        ' The search reruns on every key release, including Enter and the arrow keys, so the grid
        ' follows each keystroke.
        cmdFind_Click(sender, e)
    End Sub

    Private Sub txtSearch_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSearch.MouseClick
        ' Selecting everything on click lets the next thing typed replace the old search term.
        txtSearch.SelectAll()
    End Sub

    Private Sub dgviewer_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgviewer.Navigate

    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged

    End Sub

End Class
