Public Class frmCustomer

    Private Sub frmCustomer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        v11Connection.ConnectionString = appServer
        GetCustomers()
    End Sub

    ''' <summary>
    ''' Lists the registered customers with the amount that the POS keeps for each
    ''' (UpdateCustomerAmount).
    ''' </summary>
    Private Sub GetCustomers()
        Try
            v11DataSet.Reset()
            v11DataAdapter.SelectCommand.Parameters.Clear()
            v11DataAdapter.SelectCommand.CommandText = "SELECT fName as [Customer Name], fID as [ID], famount as [Amount] FROM tbCustomer order by fName"
            v11DataAdapter.Fill(v11DataSet)
            ' With no new row allowed, Mono's grid does not try to edit a row of an empty list.
            v11DataSet.Tables(0).DefaultView.AllowNew = False
            dgviewer.DataSource = v11DataSet.Tables(0)
        Catch myex As Exception
            MsgBox(myex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The clicked customer's ID and name go into the boxes, ready for renaming.
    ''' </summary>
    Private Sub dgviewer_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgviewer.CurrentCellChanged
        Dim i As Integer = dgviewer.CurrentRowIndex
        If i < 0 Then Exit Sub
        txtCustomerName.Text = dgviewer.Item(i, 0) & ""
        txtCustomerID.Text = dgviewer.Item(i, 1) & ""
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Trim(txtCustomerID.Text) = "" Or Trim(txtCustomerName.Text) = "" Then
            MsgBox("Specify customer ID and name.", MsgBoxStyle.Exclamation, "Customer")
            Exit Sub
        End If
        Try
            v11DataSet.Reset()
            v11DataAdapter.SelectCommand.CommandText = "SELECT fID FROM tbCustomer WHERE fID = ?"
            v11DataAdapter.SelectCommand.Parameters.Clear()
            v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(txtCustomerID.Text))
            v11DataAdapter.Fill(v11DataSet)
            v11DataAdapter.SelectCommand.Parameters.Clear()
            If v11DataSet.Tables(0).Rows.Count > 0 Then
                MsgBox("This customer ID already exists.", MsgBoxStyle.Exclamation, "Customer")
                ' The Reset above emptied the listed table, so the list is read again.
                GetCustomers()
                Exit Sub
            End If
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbCustomer(fID, fName) VALUES(?, ?)"
            With v11DataAdapter.InsertCommand.Parameters
                .Clear()
                .AddWithValue("?", Trim(txtCustomerID.Text))
                .AddWithValue("?", Trim(txtCustomerName.Text))
            End With
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
            v11DataAdapter.InsertCommand.Parameters.Clear()
            MsgBox("Customer added successfully.", MsgBoxStyle.Information, "Customer")
            GetCustomers()
        Catch ex As Exception
            v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Renames the customer whose ID is in the ID box.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        If Trim(txtCustomerName.Text) = "" Then
            MsgBox("Specify customer name.", MsgBoxStyle.Exclamation, "Customer")
            Exit Sub
        End If
        Try
            v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbCustomer SET fName = ? WHERE fID = ?"
            With v11DataAdapter.UpdateCommand.Parameters
                .Clear()
                .AddWithValue("?", Trim(txtCustomerName.Text))
                .AddWithValue("?", Trim(txtCustomerID.Text))
            End With
            v11Connection.Open()
            Dim n As Integer = v11DataAdapter.UpdateCommand.ExecuteNonQuery()
            v11Connection.Close()
            v11DataAdapter.UpdateCommand.Parameters.Clear()
            If n = 0 Then
                MsgBox("Customer record does not exist.", MsgBoxStyle.Critical, "Update")
            Else
                MsgBox("Customer updated successfully.", MsgBoxStyle.Information, "Update")
                GetCustomers()
            End If
        Catch ex As Exception
            v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Under Mono each message box stays owned by this dialog and is never disposed; when it is
    ''' finalized after this dialog's fonts, it lays this dialog out again and the program crashes.
    ''' </summary>
    Private Sub frmCustomer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        For Each f As Form In Me.OwnedForms
            f.Dispose()
        Next
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
