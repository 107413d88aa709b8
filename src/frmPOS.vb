Imports System.Data.OleDb
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtReceipt As System.Windows.Forms.TextBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents v11DataSet As System.Data.DataSet
    Friend WithEvents v11Connection As System.Data.OleDb.OleDbConnection
    Friend WithEvents v11DataAdapter As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents txtNetTotal As System.Windows.Forms.TextBox
    Friend WithEvents cmenuTax As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmenuDiscount As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents chkInvoice As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents txtTax_ As System.Windows.Forms.TextBox
    Friend WithEvents txtDiscount_ As System.Windows.Forms.TextBox
    Friend WithEvents txtBarcode As System.Windows.Forms.TextBox
    Friend WithEvents boxItem As System.Windows.Forms.ListBox
    Friend WithEvents boxPrice As System.Windows.Forms.ListBox
    Friend WithEvents boxQty As System.Windows.Forms.ListBox
    Friend WithEvents boxAmount As System.Windows.Forms.ListBox
    Friend WithEvents cmbReceiptStatus As System.Windows.Forms.ComboBox
    Friend WithEvents boxDiscount As System.Windows.Forms.ListBox
    Friend WithEvents boxTax As System.Windows.Forms.ListBox
    Friend WithEvents txtAmountTendered As System.Windows.Forms.TextBox
    Friend WithEvents txtChangeAmount As System.Windows.Forms.TextBox
    Friend WithEvents boxItemID As System.Windows.Forms.ListBox
    Friend WithEvents txtDisTaxable As System.Windows.Forms.TextBox

    '/////////////////
    Private amtSubTotal As Double
    ''' <summary>
    ''' Running sum of line amounts that carry no item discount or tax. It is shown in
    ''' txtDisTaxable.
    ''' </summary>
    Private discount_tax_able_SubTotal As Double
    Private item_disc_tax_total As Double
    '/////////////////////////////////////////
    'Displaying transaction in list boxes will start at index 0
    '//////////////////////////////////////////////////////////
    Private item_index As Integer
    Private price_index As Integer
    Private quantity_index As Integer
    Private amount_index As Integer
    Private discount_index As Integer
    Private tax_index As Integer
    Private itemid_index As Integer
    '///////////////////////////////////
    Private item_discount As Boolean
    Private item_tax As Boolean
    Private enable_item_remove As Boolean
    Private after_search As Boolean
    Private customerStatus As Boolean
    '////////////////////////////////////////////////////
    Private selected_item_amount As Double
    Private selected_item_discount As Double
    Private selected_item_tax As Double
    ''' <summary>
    ''' When True, the loaded transaction may be saved as an invoice, and choosing Receipt sends it
    ''' through cmdAdd_Click.
    ''' </summary>
    Private invoiceSpy As Boolean


    ''' <summary>
    ''' Removes the selected line from the current sale. A loaded, searched transaction cannot be
    ''' edited this way. With no line selected, the remove dialog opens instead.
    ''' </summary>
    Private Sub cmdRemoveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If after_search = True Then
            MsgBox("Click on Start new sale button to continue.", MsgBoxStyle.Critical, "Not allowed")
        Else
            If enable_item_remove = False Then
                Dim objframeRemoveItem As New frmRemoveItem
                objframeRemoveItem.ShowDialog()

            Else
                Try
                    ' Worked example: shown subtotal 100, line amount 20, discount 2, tax 1 gives
                    ' 100 - 20 - 2 + 1 = 79.
                    Dim StoreSubTotal As Double = Val(txtSubTotal.Text) - selected_item_amount - selected_item_discount + selected_item_tax
                    amtSubTotal = amtSubTotal - selected_item_amount - selected_item_discount + selected_item_tax
                    Dim sum_disk_tax As Double = selected_item_discount + selected_item_tax
                    ' A line with neither discount nor tax counts toward the discountable/taxable
                    ' subtotal, so only such lines are taken out of it. Other lines adjust
                    ' item_disc_tax_total instead.
                    If sum_disk_tax = 0 Then
                        'that means, here are no item individually discounted
                        discount_tax_able_SubTotal = discount_tax_able_SubTotal - selected_item_amount

                    Else
                        item_disc_tax_total = item_disc_tax_total + selected_item_discount - selected_item_tax
                    End If
                    txtDisTaxable.Text = FormatNumber(discount_tax_able_SubTotal, 2)

                    ' The seven list boxes are parallel columns of one sale, so each RemoveAt must
                    ' hit the same row. Each index variable is set by its own column's click
                    ' handler, and they must all agree or the columns shift out of line.
                    boxAmount.Items.RemoveAt(amount_index)
                    boxPrice.Items.RemoveAt(price_index)
                    boxQty.Items.RemoveAt(quantity_index)
                    boxItem.Items.RemoveAt(item_index)
                    boxDiscount.Items.RemoveAt(discount_index)
                    boxTax.Items.RemoveAt(tax_index)
                    boxItemID.Items.RemoveAt(itemid_index)

                    ClearMainDiscountTax()

                    txtSubTotal.Text = FormatNumber(StoreSubTotal, 2)
                    ' The net total is set equal to the new subtotal, so no sale-wide discount or
                    ' tax survives a removal. ClearMainDiscountTax runs before this.
                    txtNetTotal.Text = FormatNumber(StoreSubTotal, 2)
                    ' Reset so that another removal needs a fresh row selection.
                    enable_item_remove = False
                    txtBarcode.Focus()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clicking any column selects the same row in all the others. A click here records only
    ''' discount_index and leaves removal disabled.
    ''' </summary>
    Private Sub boxDiscount_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        enable_item_remove = False
        discount_index = boxDiscount.SelectedIndex
        boxPrice.SelectedIndex = discount_index
        boxQty.SelectedIndex = discount_index
        boxItem.SelectedIndex = discount_index
        boxAmount.SelectedIndex = discount_index
        boxTax.SelectedIndex = discount_index
        boxItemID.SelectedIndex = discount_index
    End Sub

    Private Sub boxDiscount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same row sync as the discount column; only tax_index is recorded.
    ''' </summary>
    Private Sub boxTax_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        enable_item_remove = False
        tax_index = boxTax.SelectedIndex
        boxPrice.SelectedIndex = tax_index
        boxQty.SelectedIndex = tax_index
        boxItem.SelectedIndex = tax_index
        boxDiscount.SelectedIndex = tax_index
        boxAmount.SelectedIndex = tax_index
        boxItemID.SelectedIndex = tax_index
    End Sub

    Private Sub boxTax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbDiscount__Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        item_discount = False
        cmenuDiscount.Show()
        cmenuDiscount.Location = New Point(MousePosition)
    End Sub

    Private Sub cmbTax__Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        item_tax = False
        cmenuTax.Show()
        cmenuTax.Location = New Point(MousePosition)
    End Sub

    Private Sub cmdFindBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetBarcodeProduct()
    End Sub


    ''' <summary>
    ''' A quantity change is a removal of the selected line followed by a fresh post. It only works
    ''' while a line is selected for removal.
    ''' </summary>
    Private Sub cmdQtyChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If enable_item_remove = True Then
                cmdRemoveItem_Click(sender, e)
                cmdPost_Click(sender, e)
            Else
                MsgBox("Please click the name of the item on the list to change quantity.", MsgBoxStyle.Information, "Not allowed")
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Val reads only the leading number, so empty or non-numeric text counts as 0. Example:
    ''' tendered 50, net 42.5 gives change 7.50. An amount short of the net total shows a message
    ''' instead of a number.
    ''' </summary>
    Private Sub txtAmountTendered_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Val(txtAmountTendered.Text) < Val(txtNetTotal.Text) Then
            txtChangeAmount.Text = "Please, no credit"
        Else
            txtChangeAmount.Text = FormatNumber(Val(txtAmountTendered.Text) - Val(txtNetTotal.Text), 2)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes change when the net total moves. A zero net total or a short tender leaves the
    ''' change box as it was. The result here is not formatted to two decimals.
    ''' </summary>
    Private Sub txtNetTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Val(txtNetTotal.Text) = 0 Then

        Else
            If Val(txtAmountTendered.Text) < Val(txtNetTotal.Text) Then

            Else
                txtChangeAmount.Text = Val(txtAmountTendered.Text) - Val(txtNetTotal.Text)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Same row sync; only itemid_index is recorded.
    ''' </summary>
    Private Sub boxItemID_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        enable_item_remove = False
        itemid_index = boxItemID.SelectedIndex
        boxItem.SelectedIndex = itemid_index
        boxQty.SelectedIndex = itemid_index
        boxAmount.SelectedIndex = itemid_index
        boxDiscount.SelectedIndex = itemid_index
        boxTax.SelectedIndex = itemid_index
        boxPrice.SelectedIndex = itemid_index
    End Sub

    Private Sub boxItemID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' This handler and the combo handler set each other's control. A CheckBox raises
    ''' CheckedChanged only when its value actually changes, which stops the back-and-forth.
    ''' </summary>
    Private Sub chkInvoice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkInvoice.Checked = True Then
            cmbReceiptStatus.Text = "Invoice"
        Else
            cmbReceiptStatus.Text = "Receipt"
        End If
    End Sub

    ''' <summary>
    ''' Any status other than "Invoice", including "Deleted", unchecks the invoice box.
    ''' </summary>
    Private Sub cmbReceiptStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmbReceiptStatus.Text = "Invoice" Then
            chkInvoice.Checked = True
        Else
            chkInvoice.Checked = False
        End If
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmbReceiptStatus.Text = "Deleted" Then
            MsgBox("This transaction is deleted. Update is not allowed.", MsgBoxStyle.Critical, "Not allowed")
            Exit Sub
        End If
        ' Set before the remaining checks, so even a rejected update blocks item removal until a
        ' new sale is started.
        after_search = True
        If isLocked(cmbType.Text) = True Then
            MsgBox("Selected Product is locked. Please see the administrator for any help.", MsgBoxStyle.Exclamation, "Locked Product!")
            Exit Sub
        End If
        If txtCustomerName.Text = "" Then
            MsgBox("Specify customer name.", MsgBoxStyle.Exclamation, "Customer")
            Exit Sub
        End If
        If cmbReceiptStatus.Text = "<status>" Then
            MsgBox("Select status of the transaction.", MsgBoxStyle.Information, "Status")
            Exit Sub
        End If
        Try
            If f_myshop = "Yes" Then

            Else
                MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing my shop sales")
                Exit Sub
            End If
            If txtReceipt.Text = "" Then
                MsgBox("Please select transaction to be updated.", MsgBoxStyle.Exclamation, "Update")
            Else
                ' Reset drops earlier tables and schema, so Tables(0) is the result of this query
                ' alone.
                v11DataSet.Reset()
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbReceipt WHERE freceiptno= ?"
                v11DataAdapter.SelectCommand.Parameters.Clear()
                v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(txtReceipt.Text))
                v11DataAdapter.Fill(v11DataSet)
                v11DataAdapter.SelectCommand.Parameters.Clear()
                Dim v11DataTable As DataTable
                v11DataTable = v11DataSet.Tables(0)
                If v11DataTable.Rows.Count = 0 Then
                    MsgBox("Transaction record does not exist.", MsgBoxStyle.Critical, "Update")
                Else
                    If cmbReceiptStatus.Text = "Deleted" Then
                        MsgBox("Please use the delete button to delete the transaction.", MsgBoxStyle.Exclamation, "Delete transaction")
                    Else
                        ' An existing invoice may stay an invoice, but a receipt may never be
                        ' turned into one.
                        If cmbReceiptStatus.Text = "Invoice" Then
                            If invoiceSpy = True Then

                            Else
                                MsgBox("You cannot change a transation into an invoice.", MsgBoxStyle.Exclamation, "Not allowed")
                                Exit Sub
                            End If

                        ElseIf cmbReceiptStatus.Text = "Receipt" Then
                            ' Turning an invoice into a receipt goes through cmdAdd_Click instead
                            ' of this update.
                            If invoiceSpy = True Then
                                cmdAdd_Click(sender, e)
                                Exit Sub
                            End If
                        End If
                        ' OleDb parameters are positional, so the AddWithValue calls below must
                        ' follow the order of the ? marks. Both fdate and ftime receive the full
                        ' CStr(Now).
                        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbReceipt SET fcustomer=?,fnote=?, fdate=?, ftime=?, fstatus=?, fuserid=? WHERE freceiptno= ?"
                        With v11DataAdapter.UpdateCommand.Parameters
                            .Clear()
                            .AddWithValue("?", Me.txtCustomerName.Text)
                            .AddWithValue("?", Me.txtNote.Text)
                            .AddWithValue("?", CStr(Now))
                            .AddWithValue("?", CStr(Now))
                            .AddWithValue("?", cmbReceiptStatus.Text)
                            .AddWithValue("?", fappuserid & "")
                            .AddWithValue("?", Me.txtReceipt.Text)
                        End With
                        v11Connection.Open()
                        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                        v11Connection.Close()
                        v11DataAdapter.UpdateCommand.Parameters.Clear()
                        MsgBox("Transaction updated successfully.", MsgBoxStyle.Information, "Update")
                        'LOG PROGRAMME
                        If floggingstatus = "Yes" Then
                            Dim activity1 As String = "Txn updated, ID: " & txtReceipt.Text
                            ' CDbl throws on empty or non-numeric text, unlike Val. The update
                            ' above has already been written by then.
                            Dim amtInvolved As Double = CDbl(txtNetTotal.Text)
                            'add 2 log
                            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,fdate)" & _
                            "VALUES(? , ? , ? , '0' , '0' , ? , ? , ?)"
                            With v11DataAdapter.InsertCommand.Parameters
                                .Clear()
                                .AddWithValue("?", fappuserid & "")
                                .AddWithValue("?", activity1)
                                .AddWithValue("?", CStr(amtInvolved))
                                .AddWithValue("?", CStr(amtInvolved))
                                .AddWithValue("?", CStr(Now))
                                .AddWithValue("?", CStr(Now))
                            End With
                            v11Connection.Open()
                            v11DataAdapter.InsertCommand.ExecuteNonQuery()
                            v11Connection.Close()
                            v11DataAdapter.InsertCommand.Parameters.Clear()
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Either the office privilege or the log privilege is enough. Statuses are reloaded after the
    ''' dialog closes.
    ''' </summary>
    Private Sub cmdStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If f_offx = "Yes" Then
        Else
            If f_log = "Yes" Then
            Else
                MsgBox("You are not privileged to do this task. Contact the administrator for any assistance." & vbCrLf & "You must have privileges to manage logs and office before you can do this task.", MsgBoxStyle.Exclamation, "Manage transaction status")
                Exit Sub
            End If
        End If
        Dim objReceiptStatus As New frmReceiptStatus()
        objReceiptStatus.ShowDialog()
        GetReceiptStatus()
    End Sub

    ''' <summary>
    ''' Marks every saved line of the receipt as deleted, with one round trip per line matched by
    ''' item id and receipt number. It then returns the stock for each line.
    ''' </summary>
    Private Sub UpdateStock_AfterTransactionDelete()
        Try
            Dim i As Integer 'look for number of boxitem
            i = boxItemID.Items.Count
            'update receipt details table
            For j As Integer = 0 To i - 1
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbReceiptDetails SET fstatus='Deleted',fdate=?, " +
                 "ftime=?, fuserid=? " +
                "WHERE ftypeid= ? AND freceiptno = ?"
                With v11DataAdapter.UpdateCommand.Parameters
                    .Clear()
                    .AddWithValue("?", CStr(Now()))
                    .AddWithValue("?", Now().ToShortTimeString())
                    .AddWithValue("?", fappuserid & "")
                    ' Val turns the listed id into a number. Non-numeric text becomes 0.
                    .AddWithValue("?", Val(boxItemID.Items.Item(j)))
                    .AddWithValue("?", Trim(txtReceipt.Text))
                End With
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()
                v11DataAdapter.UpdateCommand.Parameters.Clear()
            Next
            'Update stock table
            ' for stock, loop i times
            If cmbReceiptStatus.Text = "Invoice" Then

            Else
                For k As Integer = 0 To i - 1
                    cmbReceiptStatus.Text = "Deleted"
                    ' Stock is looked up by item name from boxItem, while the details update above
                    ' matched on boxItemID. Entry k of both boxes must be the same sale line.
                    Get_Stock_Details(boxItem.Items.Item(k))
                    UpdateStockItemQuantityDeletion(k)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub


    ''' <summary>
    ''' A soft delete: the receipt row and its lines are kept with status 'Deleted'. Stock and the
    ''' customer amount are adjusted afterwards.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If f_myshop = "Yes" Then
            Else
                MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Delete transaction")
                Exit Sub
            End If
            v11DataSet.Reset()
            v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbReceipt WHERE freceiptno = ?"
            v11DataAdapter.SelectCommand.Parameters.Clear()
            v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(txtReceipt.Text))
            v11DataAdapter.Fill(v11DataSet)
            v11DataAdapter.SelectCommand.Parameters.Clear()
            Dim v11DataTable As DataTable
            v11DataTable = v11DataSet.Tables(0)
            If v11DataTable.Rows.Count = 0 Then
                MsgBox("This transaction number does not exist.", MsgBoxStyle.Exclamation, "Transaction")
            Else
                ' cmdQuery_Click runs before the status check and the stock restore, both of which
                ' read cmbReceiptStatus and the list boxes.
                cmdQuery_Click(sender, e)
                If cmbReceiptStatus.Text = "Deleted" Then
                    MsgBox("This transaction has already been deleted.", MsgBoxStyle.Critical, "Not allowed")
                Else
                    If MsgBox("Do you really want to delete this " & cmbReceiptStatus.Text & " transaction?", MsgBoxStyle.YesNo, "Delete " & cmbReceiptStatus.Text) = MsgBoxResult.Yes Then
                        ' The confirmation above already used the previous status text. From here
                        ' on the screen shows "Deleted".
                        cmbReceiptStatus.Text = "Deleted"
                        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbReceipt SET fstatus='Deleted',fdate=?, ftime=?, fuserid=? WHERE freceiptno = ?"
                        With v11DataAdapter.UpdateCommand.Parameters
                            .Clear()
                            .AddWithValue("?", CStr(Now()))
                            .AddWithValue("?", Now().ToShortTimeString())
                            .AddWithValue("?", fappuserid & "")
                            .AddWithValue("?", Trim(txtReceipt.Text))
                        End With
                        v11Connection.Open()
                        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                        v11Connection.Close()
                        v11DataAdapter.UpdateCommand.Parameters.Clear()
                        ' The header is marked deleted before the lines. The stock routine catches
                        ' its own errors, so the success message, customer update and log below
                        ' still run if it fails.
                        UpdateStock_AfterTransactionDelete()
                        MsgBox("Transaction has been deleted successfully.", MsgBoxStyle.Information, "Transaction deleted")
                        ColorRed()
                        customerStatus = False
                        UpdateCustomerAmount(customerStatus)

                        'LOG PROGRAMME FOR DELETION
                        If floggingstatus = "Yes" Then
                            Dim activity1 As String = "Transaction deleted: " & txtReceipt.Text
                            ' This log takes the subtotal as the amount involved and records
                            ' discount, tax and net separately. Time and date are stored as
                            ' separate short values here, unlike the update log.
                            Dim amtInvolved As Double = CDbl(txtSubTotal.Text)
                            'add 2 log
                            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,fdate)" & _
                            "VALUES(? , ? , ? , ? , ? , ? , ? , ?)"
                            With v11DataAdapter.InsertCommand.Parameters
                                .Clear()
                                .AddWithValue("?", fappuserid & "")
                                .AddWithValue("?", activity1)
                                .AddWithValue("?", CStr(amtInvolved))
                                .AddWithValue("?", CStr(Val(txtDiscount_.Text)))
                                .AddWithValue("?", CStr(Val(txtTax_.Text)))
                                .AddWithValue("?", CStr(Val(txtNetTotal.Text)))
                                .AddWithValue("?", Now.ToShortTimeString)
                                .AddWithValue("?", CStr(Now.Date))
                            End With
                            v11Connection.Open()
                            v11DataAdapter.InsertCommand.ExecuteNonQuery()
                            v11Connection.Close()
                            v11DataAdapter.InsertCommand.Parameters.Clear()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub


    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtBarcode.Clear()
        txtBarcode.Focus()
    End Sub

    Private Sub cmdClearRV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtReceipt.Clear()
        txtReceipt.Focus()
    End Sub

    Private Sub txtReceipt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdManageCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If f_myshop = "Yes" Then
        Else
            MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Manage customers")
            Exit Sub
        End If
        Dim frmCust As New frmCustomer
        frmCust.ShowDialog()
    End Sub

    ''' <summary>
    ''' The lookup form shares state through globals: myTable is set before it opens, and the chosen
    ''' name is read from pdtName after it closes.
    ''' </summary>
    Private Sub cmdCustomerID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        myTable = "tbCustomer"
        Dim objLOV As New s_lov
        objLOV.ShowDialog()
        txtCustomerName.Text = pdtName
    End Sub


End Class
