' A point-of-sale form that builds a cart of product lines, prices them with optional per-line and
' sale-wide discounts and taxes, and saves, reloads, updates, deletes and prints receipts and
' invoices kept in an OLE DB database. The cart is held in seven parallel list boxes plus three
' running sums (amtSubTotal, discount_tax_able_SubTotal, item_disc_tax_total). cmdPost_Click and
' cmdRemoveItem_Click change those sums by exactly opposite amounts, and the totals boxes are
' rebuilt from them. The form's own reads go through Get_Record, and its writes go through the
' adapter's Insert and Update commands; all of them share one connection, DataSet and adapter.
' Saving a receipt, deleting one and turning an invoice into a receipt adjust tbStock through
' Get_Stock_Details followed by UpdateStockItemQuantityDeletion, a pair that must run in that
' order for each line. The flags after_search, enable_item_remove and invoiceSpy decide which
' buttons may act on the cart at a given moment.
Imports System.Data.OleDb
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtReceipt As System.Windows.Forms.TextBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    ''' <summary>
    ''' v11DataSet, v11Connection and v11DataAdapter are shared by every read and write in this
    ''' form. Get_Record resets the DataSet on each call, and the adapter's SelectCommand,
    ''' InsertCommand and UpdateCommand get new text and parameters before each use, so one
    ''' operation must be done with them before the next starts.
    ''' </summary>
    Friend WithEvents v11DataSet As System.Data.DataSet
    Friend WithEvents v11Connection As System.Data.OleDb.OleDbConnection
    Friend WithEvents v11DataAdapter As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents txtNetTotal As System.Windows.Forms.TextBox
    Friend WithEvents cmenuTax As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmenuDiscount As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents chkInvoice As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    ''' <summary>
    ''' txtTax_ and txtDiscount_ (with the names in txttname_ and txtdname_) hold the sale-wide tax
    ''' and discount chosen through cmbTax_ and cmbDiscount_. ClearMainDiscountTax empties them
    ''' whenever a line is added or removed.
    ''' </summary>
    Friend WithEvents txtTax_ As System.Windows.Forms.TextBox
    Friend WithEvents txtDiscount_ As System.Windows.Forms.TextBox
    Friend WithEvents txtBarcode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' boxItem, boxPrice, boxQty, boxAmount, boxDiscount, boxTax and boxItemID are the cart's
    ''' columns: entry i in each belongs to the same line, so every add and remove touches all seven
    ''' at the same index.
    ''' </summary>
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
    ''' <summary>
    ''' Shows discount_tax_able_SubTotal, the base from which sale-wide percentage discounts and
    ''' taxes are worked out.
    ''' </summary>
    Friend WithEvents txtDisTaxable As System.Windows.Forms.TextBox
    Friend WithEvents cmdPost As System.Windows.Forms.Button
    Friend WithEvents cmdDiscount As System.Windows.Forms.Button
    Friend WithEvents cmdQtyChange As System.Windows.Forms.Button
    Friend WithEvents cmdTax As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdQuery As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveItem As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmbTax_ As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmbDiscount_ As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdClearRV As System.Windows.Forms.Button
    Friend WithEvents cmdCustomerID As System.Windows.Forms.Button
    Friend WithEvents cmdFindBarcode As System.Windows.Forms.Button
    Friend WithEvents cmdproductLOV As System.Windows.Forms.Button
    Friend WithEvents cmdLov As System.Windows.Forms.Button
    Friend WithEvents cmdStatus As System.Windows.Forms.Button
    Friend WithEvents cmdManageCustomer As System.Windows.Forms.Button
    Friend WithEvents txtCostPerItem As System.Windows.Forms.TextBox
    Friend WithEvents txtNoOfItem As System.Windows.Forms.TextBox
    Friend WithEvents txtUI As System.Windows.Forms.TextBox
    ''' <summary>
    ''' txtTax and txtDiscount (with txttname and txtdname) hold the item tax and discount for the
    ''' next line to be posted; cmdPost_Click reads them into that line and then clears them.
    ''' </summary>
    Friend WithEvents txtTax As System.Windows.Forms.TextBox
    Friend WithEvents txtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents txttname As System.Windows.Forms.TextBox
    Friend WithEvents txtdname As System.Windows.Forms.TextBox
    Friend WithEvents txttname_ As System.Windows.Forms.TextBox
    Friend WithEvents txtdname_ As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrency1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTypeID As System.Windows.Forms.ComboBox
    Friend WithEvents dateReceipt As System.Windows.Forms.DateTimePicker
    Friend WithEvents timeReceipt As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' lblStockRemaining and pblevel show the stock of the product last passed to
    ''' Get_Stock_Details.
    ''' </summary>
    Friend WithEvents lblStockRemaining As System.Windows.Forms.Label
    Friend WithEvents pblevel As System.Windows.Forms.ProgressBar
    Friend WithEvents picMyShop As System.Windows.Forms.PictureBox
    Friend WithEvents CryRptView As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents tooltipMain As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents v11Command As System.Data.OleDb.OleDbCommand

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The stock that Get_Stock_Details found for the last product looked up, kept for the next
    ''' stock update.
    ''' </summary>
    Private stockID As String = ""
    ''' <summary>
    ''' The tbStock figures read along with stockID. UpdateStockItemQuantityDeletion writes new
    ''' values computed from them, so they must come from a Get_Stock_Details call for the same
    ''' product made just before.
    ''' </summary>
    Private stockSold As Integer
    Private stockRemaining As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '/////////////////
    Private amtSubTotal As Double
    ''' <summary>
    ''' Sum of the amounts of lines posted with no item discount and no item tax. Sale-wide
    ''' discounts and taxes take their percentage from this, so lines that already carry their own
    ''' discount or tax stay out of that base.
    ''' </summary>
    Private discount_tax_able_SubTotal As Double
    ''' <summary>
    ''' Over the lines that do carry an item discount or tax, the sum of tax minus discount. The net
    ''' total is amtSubTotal (the sum of price times quantity) plus this; a line with discount 2 and
    ''' tax 1 adds -1.
    ''' </summary>
    Private item_disc_tax_total As Double
    '/////////////////////////////////////////
    'Displaying transaction in list boxes will start at index 0
    '//////////////////////////////////////////////////////////
    Private item_index As Integer
    ''' <summary>
    ''' Together with item_index, these name the cart row that Remove and Qty Change act on.
    ''' boxItem_MouseClick sets all seven to the clicked row; a click on another column sets only
    ''' that column's own index; cmdNew_Click resets them to 0.
    ''' </summary>
    Private price_index As Integer
    Private quantity_index As Integer
    Private amount_index As Integer
    Private discount_index As Integer
    Private tax_index As Integer
    Private itemid_index As Integer
    '///////////////////////////////////
    Private item_discount As Boolean
    ''' <summary>
    ''' Like item_discount above it, tells the menu handler where the next choice goes: True sends
    ''' it to the line being entered (txtTax), False to the whole sale (txtTax_). cmdTax_Click sets
    ''' it True, cmbTax__Click sets it False.
    ''' </summary>
    Private item_tax As Boolean
    ''' <summary>
    ''' True only between a click on an item's name and the next removal or click on another column.
    ''' While it is False, Remove opens frmRemoveItem instead and Qty Change refuses.
    ''' </summary>
    Private enable_item_remove As Boolean
    ''' <summary>
    ''' True while the cart shows a stored transaction, after cmdQuery_Click or a save by
    ''' cmdAdd_Click (cmdUpdate_Click sets it too). cmdPost_Click and cmdRemoveItem_Click refuse to
    ''' change the cart until cmdNew_Click clears it.
    ''' </summary>
    Private after_search As Boolean
    '////////////////////////////////////////////////////
    Private selected_item_amount As Double
    ''' <summary>
    ''' The clicked line's amount, discount and tax, read back from the lists by boxItem_MouseClick;
    ''' cmdRemoveItem_Click takes them out of the running sums.
    ''' </summary>
    Private selected_item_discount As Double
    Private selected_item_tax As Double
    ''' <summary>
    ''' True while the transaction on screen is a stored invoice. cmdQuery_Click sets it when the
    ''' header or any line says Invoice, and cmdAdd_Click sets it after saving one. While it is set,
    ''' Create and Update turn that invoice into a receipt under the same number instead of
    ''' inserting a new transaction.
    ''' </summary>
    Private invoiceSpy As Boolean


    ''' <summary>
    ''' Removes the line chosen by a click on its name, undoing what cmdPost_Click added to the
    ''' running sums. Example: a line with price 10, quantity 3, discount 2 and tax 1 has amount 29;
    ''' the subtotal drops by 29 + 2 - 1 = 30, and item_disc_tax_total rises by 2 - 1 = 1,
    ''' cancelling the -1 that the post added.
    ''' </summary>
    Private Sub cmdRemoveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveItem.Click
        If after_search = True Then
            MsgBox("Click on Start new sale button to continue.", MsgBoxStyle.Critical, "Not allowed")
        Else
            ' Without an armed selection the button only shows frmRemoveItem as a modal dialog and
            ' changes nothing in the cart here.
            If enable_item_remove = False Then
                Dim objframeRemoveItem As New frmRemoveItem
                objframeRemoveItem.ShowDialog()

            Else
                Try
                    ' The new subtotal is computed from the shown subtotal text, and amtSubTotal
                    ' gets the same reduction on the next line.
                    Dim StoreSubTotal As Double = Val(txtSubTotal.Text) - selected_item_amount - selected_item_discount + selected_item_tax
                    amtSubTotal = amtSubTotal - selected_item_amount - selected_item_discount + selected_item_tax
                    ' The same test that cmdPost_Click used decides which sum the line leaves, so
                    ' it leaves the one it joined. A plain line with price 5 and quantity 2 takes
                    ' 10 off the discountable subtotal.
                    If selected_item_discount + selected_item_tax = 0 Then
                        'that means, here are no item individually discounted
                        discount_tax_able_SubTotal = discount_tax_able_SubTotal - selected_item_amount

                    Else
                        item_disc_tax_total = item_disc_tax_total + selected_item_discount - selected_item_tax
                    End If
                    txtDisTaxable.Text = FormatNumber(discount_tax_able_SubTotal, 2)

                    ' Every column loses the entry at the same row, since all seven indexes came
                    ' from the same item click; removing from some columns and not others would
                    ' shift later rows out of line.
                    boxAmount.Items.RemoveAt(amount_index)
                    boxPrice.Items.RemoveAt(price_index)
                    boxQty.Items.RemoveAt(quantity_index)
                    boxItem.Items.RemoveAt(item_index)
                    boxDiscount.Items.RemoveAt(discount_index)
                    boxTax.Items.RemoveAt(tax_index)
                    boxItemID.Items.RemoveAt(itemid_index)

                    ClearMainDiscountTax()

                    txtSubTotal.Text = FormatNumber(StoreSubTotal, 2, , , TriState.False)
                    ' The net total is the new subtotal with the remaining items' discounts and
                    ' taxes, so no sale-wide discount or tax survives a removal. ClearMainDiscountTax
                    ' runs before this. No digit grouping: Val reads these totals back.
                    txtNetTotal.Text = FormatNumber(StoreSubTotal + item_disc_tax_total, 2, , , TriState.False)
                    ' Disarms removal so that a second press cannot remove the row that has moved
                    ' up into this index.
                    enable_item_remove = False
                    txtBarcode.Focus()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' A click on a column other than the item name highlights the whole row but disarms removal,
    ''' and it updates only this column's own index field.
    ''' </summary>
    Private Sub boxDiscount_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles boxDiscount.MouseClick
        enable_item_remove = False
        discount_index = boxDiscount.SelectedIndex
        boxPrice.SelectedIndex = discount_index
        boxQty.SelectedIndex = discount_index
        boxItem.SelectedIndex = discount_index
        boxAmount.SelectedIndex = discount_index
        boxTax.SelectedIndex = discount_index
        boxItemID.SelectedIndex = discount_index
    End Sub

    Private Sub boxDiscount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxDiscount.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same as the discount column: the row is highlighted in every list while Remove and Qty
    ''' Change stay disarmed.
    ''' </summary>
    Private Sub boxTax_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles boxTax.MouseClick
        enable_item_remove = False
        tax_index = boxTax.SelectedIndex
        boxPrice.SelectedIndex = tax_index
        boxQty.SelectedIndex = tax_index
        boxItem.SelectedIndex = tax_index
        boxDiscount.SelectedIndex = tax_index
        boxAmount.SelectedIndex = tax_index
        boxItemID.SelectedIndex = tax_index
    End Sub

    Private Sub boxTax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxTax.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Puts the menu at sale level before it opens, so mnuDiscount_Click applies the choice to the
    ''' discountable subtotal and the net total. The menu is shown and then moved to the pointer.
    ''' </summary>
    Private Sub cmbDiscount__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDiscount_.Click
        item_discount = False
        cmenuDiscount.Show()
        cmenuDiscount.Location = New Point(MousePosition)
    End Sub

    ''' <summary>
    ''' Sale-level counterpart of cmdTax_Click: the chosen tax goes to txtTax_ and the net total.
    ''' </summary>
    Private Sub cmbTax__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTax_.Click
        item_tax = False
        cmenuTax.Show()
        cmenuTax.Location = New Point(MousePosition)
    End Sub

    ''' <summary>
    ''' Same lookup as pressing Enter in txtBarcode.
    ''' </summary>
    Private Sub cmdFindBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFindBarcode.Click
        GetBarcodeProduct()
    End Sub


    ''' <summary>
    ''' A quantity change is a removal followed by a post. The removal takes the clicked line out,
    ''' and the post adds it back with the product that boxItem_MouseClick put into cmbType and with
    ''' whatever quantity, item discount and item tax are entered now.
    ''' </summary>
    Private Sub cmdQtyChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQtyChange.Click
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
    ''' Change is tendered minus net total, both read with Val: 50 tendered against 29 shows 21.00,
    ''' and any tender below the net total shows the refusal text instead of a negative change.
    ''' </summary>
    Private Sub txtAmountTendered_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmountTendered.TextChanged

        If Val(txtAmountTendered.Text) < Val(txtNetTotal.Text) Then
            txtChangeAmount.Text = "Please, no credit"
        Else
            txtChangeAmount.Text = FormatNumber(Val(txtAmountTendered.Text) - Val(txtNetTotal.Text), 2)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the change current when the total moves. A zero total, or a tender below the total,
    ''' leaves the change text as it is; otherwise the text is overwritten with the plain
    ''' difference, e.g. 50 - 29.5 is written as 20.5.
    ''' </summary>
    Private Sub txtNetTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNetTotal.TextChanged
        If Val(txtNetTotal.Text) = 0 Then

        Else
            If Val(txtAmountTendered.Text) < Val(txtNetTotal.Text) Then

            Else
                txtChangeAmount.Text = Val(txtAmountTendered.Text) - Val(txtNetTotal.Text)
            End If
        End If

    End Sub


    Private Sub boxItemID_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles boxItemID.MouseClick
        enable_item_remove = False
        itemid_index = boxItemID.SelectedIndex
        boxItem.SelectedIndex = itemid_index
        boxQty.SelectedIndex = itemid_index
        boxAmount.SelectedIndex = itemid_index
        boxDiscount.SelectedIndex = itemid_index
        boxTax.SelectedIndex = itemid_index
        boxPrice.SelectedIndex = itemid_index
    End Sub

    Private Sub boxItemID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxItemID.SelectedIndexChanged

    End Sub

    Private Sub chkInvoice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvoice.CheckedChanged
        ' The box and cmbReceiptStatus mirror each other. cmdAdd_Click takes the saved status from
        ' the box, so a transaction loaded as Invoice keeps the box ticked.
        If chkInvoice.Checked = True Then
            cmbReceiptStatus.Text = "Invoice"
        ElseIf cmbReceiptStatus.Text = "Invoice" Then ' unticked by hand; "Deleted" etc. stay
            cmbReceiptStatus.Text = "Receipt"
        End If
    End Sub

    ''' <summary>
    ''' Setting Checked here raises chkInvoice_CheckedChanged, which writes Invoice back only when
    ''' the box goes on. With the status already Invoice that is no change, so the two handlers do
    ''' not keep triggering each other.
    ''' </summary>
    Private Sub cmbReceiptStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReceiptStatus.SelectedIndexChanged
        If cmbReceiptStatus.Text = "Invoice" Then
            chkInvoice.Checked = True
        Else
            chkInvoice.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the header of the stored transaction numbered in txtReceipt (customer, note,
    ''' status, user and the current date and time) and leaves its lines, totals and stock alone.
    ''' Checks run in order: Deleted status, locked product, empty customer, unselected status, the
    ''' f_myshop flag, an empty number and a missing record.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        If cmbReceiptStatus.Text = "Deleted" Then
            MsgBox("This transaction is deleted. Update is not allowed.", MsgBoxStyle.Critical, "Not allowed")
            Exit Sub
        End If
        ' Marks the cart as a stored transaction even if a check below stops the update, so Post
        ' and Remove refuse until a new sale is started.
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
                ' Reset drops the previous tables, so Tables(0) below is this query's result.
                v11DataSet.Reset()
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbReceipt WHERE freceiptno= ?"
                v11DataAdapter.SelectCommand.Parameters.Clear()
                v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(txtReceipt.Text))
                v11DataAdapter.Fill(v11DataSet)
                v11DataAdapter.SelectCommand.Parameters.Clear()
                If v11DataSet.Tables(0).Rows.Count = 0 Then
                    MsgBox("Transaction record does not exist.", MsgBoxStyle.Critical, "Update")
                Else
                    If cmbReceiptStatus.Text = "Deleted" Then
                        MsgBox("Please use the delete button to delete the transaction.", MsgBoxStyle.Exclamation, "Delete transaction")
                    Else
                        ' An update may keep an invoice as an invoice but may not turn a receipt
                        ' into one. When a loaded invoice is set to Receipt, the work is handed to
                        ' cmdAdd_Click, which converts its header and lines and takes the stock.
                        If cmbReceiptStatus.Text = "Invoice" Then
                            If invoiceSpy = True Then

                            Else
                                MsgBox("You cannot change a transation into an invoice.", MsgBoxStyle.Exclamation, "Not allowed")
                                Exit Sub
                            End If

                        ElseIf cmbReceiptStatus.Text = "Receipt" Then
                            If invoiceSpy = True Then
                                cmdAdd_Click(sender, e)
                                Exit Sub
                            End If
                        End If
                        ' OLE DB binds ? markers by position, so the parameters are added in
                        ' marker order: the six SET values, then the receipt number for WHERE.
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
                        ' The connection is opened only around each command, and the Catch closes
                        ' it when a command fails midway.
                        v11Connection.Open()
                        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                        v11Connection.Close()
                        v11DataAdapter.UpdateCommand.Parameters.Clear()
                        MsgBox("Transaction updated successfully.", MsgBoxStyle.Information, "Update")
                        'LOG PROGRAMME
                        If floggingstatus = "Yes" Then
                            Dim activity As String = "Txn updated, ID: " & txtReceipt.Text
                            ' CDbl reads the shown net total; text it cannot convert raises an
                            ' error that lands in the Catch, after the update has already been
                            ' written.
                            Dim amtInvolved As Double = CDbl(txtNetTotal.Text)
                            'add 2 log
                            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,fdate)" & _
                            "VALUES(? , ? , ? , '0' , '0' , ? , ? , ?)"
                            ' The log row records the net total as both the amount involved and
                            ' the net total, with zero discount and zero tax.
                            With v11DataAdapter.InsertCommand.Parameters
                                .Clear()
                                .AddWithValue("?", fappuserid & "")
                                .AddWithValue("?", activity)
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
    ''' Opens frmReceiptStatus for a user whose f_offx or f_log flag is Yes, then reloads the status
    ''' list so that statuses added or removed there show at once.
    ''' </summary>
    Private Sub cmdStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStatus.Click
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
    ''' Marks each line of the deleted transaction Deleted in tbReceiptDetails and, for a receipt,
    ''' returns each line's quantity to stock.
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
            If invoiceSpy = True Then ' an invoice took no stock (the status box already says Deleted)

            Else
                ' Each line reloads its product's stock just before it is written back, because
                ' UpdateStockItemQuantityDeletion computes from the cached figures. With sold at
                ' its default of -1, a stock with 40 sold and 60 remaining and a line of 3 becomes
                ' 37 sold and 63 remaining.
                For k As Integer = 0 To i - 1
                    cmbReceiptStatus.Text = "Deleted"
                    Get_Stock_Details(boxItem.Items.Item(k))
                    UpdateStockItemQuantityDeletion(k)
                Next
            End If
        Catch ex As Exception
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub


    ''' <summary>
    ''' Deletes the transaction numbered in txtReceipt by marking its header and lines Deleted,
    ''' returning its stock when it is a receipt, lowering the customer's amount and logging the
    ''' deletion; no row is removed from the tables.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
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
            If v11DataSet.Tables(0).Rows.Count = 0 Then
                MsgBox("This transaction number does not exist.", MsgBoxStyle.Exclamation, "Transaction")
            Else
                ' Reloads the stored transaction onto the screen first, so the stock return, the
                ' customer update and the log use the stored lines, status, customer and net total
                ' rather than whatever was on screen.
                cmdQuery_Click(sender, e)
                If cmbReceiptStatus.Text = "Deleted" Then
                    MsgBox("This transaction has already been deleted.", MsgBoxStyle.Critical, "Not allowed")
                Else
                    If MsgBox("Do you really want to delete this " & cmbReceiptStatus.Text & " transaction?", MsgBoxStyle.YesNo, "Delete " & cmbReceiptStatus.Text) = MsgBoxResult.Yes Then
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
                        ' Runs before invoiceSpy is cleared on the next line, because it reads
                        ' invoiceSpy to decide whether any stock goes back.
                        UpdateStock_AfterTransactionDelete()
                        invoiceSpy = False ' a deleted invoice is no longer one that Create may turn into a receipt
                        MsgBox("Transaction has been deleted successfully.", MsgBoxStyle.Information, "Transaction deleted")
                        ColorRed()
                        ' Subtracts the loaded net total from the customer's famount, e.g. 29.00
                        ' is applied as -29.
                        UpdateCustomerAmount(False)

                        'LOG PROGRAMME FOR DELETION
                        If floggingstatus = "Yes" Then
                            Dim activity As String = "Transaction deleted: " & txtReceipt.Text
                            ' The log amount is the subtotal text, with discount, tax and net
                            ' total read from their boxes.
                            Dim amtInvolved As Double = CDbl(txtSubTotal.Text)
                            'add 2 log
                            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,fdate)" & _
                            "VALUES(? , ? , ? , ? , ? , ? , ? , ?)"
                            With v11DataAdapter.InsertCommand.Parameters
                                .Clear()
                                .AddWithValue("?", fappuserid & "")
                                .AddWithValue("?", activity)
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


    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtBarcode.Clear()
        txtBarcode.Focus()
    End Sub

    Private Sub cmdClearRV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearRV.Click
        txtReceipt.Clear()
        txtReceipt.Focus()
    End Sub

    Private Sub txtReceipt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReceipt.TextChanged

    End Sub

    Private Sub cmdManageCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdManageCustomer.Click
        ' Opens frmCustomer only for a user whose f_myshop flag is Yes.
        If f_myshop = "Yes" Then
        Else
            MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Manage customers")
            Exit Sub
        End If
        Dim frmCust As New frmCustomer
        frmCust.ShowDialog()
    End Sub

    Private Sub cmdCustomerID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomerID.Click
        ' myTable is set before s_lov opens, and pdtName is read after it closes; the customer box
        ' takes whatever pdtName holds at that point.
        myTable = "tbCustomer"
        Dim objLOV As New s_lov
        objLOV.ShowDialog()
        txtCustomerName.Text = pdtName
    End Sub


    ''' <summary>
    ''' Opens on the data file: the products, the discount and tax menus (their unlocked rows),
    ''' the statuses, the user and the currency; then a new sale is started.
    ''' </summary>
    Private Sub frmPOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The connection string must be in place before the first Get_Record call below.
            v11Connection.ConnectionString = appServer
            txtUI.Text = fappuserid
            ' cmbType and cmbTypeID are parallel: entry i of one is entry i of the other.
            For Each row As DataRow In Get_Record("SELECT ftypeid, ftypename FROM tbMyShopType ORDER BY ftypename").Rows
                cmbType.Items.Add(row.Item("ftypename") & "")
                cmbTypeID.Items.Add(row.Item("ftypeid") & "")
            Next
            ' The menu items are wired to their handlers here with AddressOf. Only rows whose
            ' flocked is not Yes are listed, so a locked discount or tax cannot be chosen.
            For Each row As DataRow In Get_Record("SELECT fdname FROM tbDiscount WHERE flocked <> ? ORDER BY fdname", "Yes").Rows
                cmenuDiscount.Items.Add(row.Item("fdname") & "", Nothing, AddressOf mnuDiscount_Click)
            Next
            For Each row As DataRow In Get_Record("SELECT ftaxname FROM tbTax WHERE flocked <> ? ORDER BY ftaxname", "Yes").Rows
                cmenuTax.Items.Add(row.Item("ftaxname") & "", Nothing, AddressOf mnuTax_Click)
            Next
            ' Only the row with fcurid 1 is read; if there is no such row, the currency box stays
            ' as it was.
            With Get_Record("SELECT fcurmajor FROM tbCURRENCY WHERE fcurid = 1")
                If .Rows.Count > 0 Then txtCurrency1.Text = .Rows(0).Item("fcurmajor") & ""
            End With
            ' The status list is filled before cmdNew_Click sets the status to Receipt.
            GetReceiptStatus()
            cmdNew_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new sale: an empty cart and totals, the default customer, note and status, the date
    ''' and time now, and the next free receipt number (one past the highest stored).
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Try
            ' All seven columns are cleared together so they stay aligned, and the running sums
            ' and indexes are zeroed with them so the next post starts from nothing.
            boxItemID.Items.Clear()
            boxItem.Items.Clear()
            boxPrice.Items.Clear()
            boxQty.Items.Clear()
            boxDiscount.Items.Clear()
            boxTax.Items.Clear()
            boxAmount.Items.Clear()
            amtSubTotal = 0
            discount_tax_able_SubTotal = 0
            item_disc_tax_total = 0
            item_index = 0
            price_index = 0
            quantity_index = 0
            amount_index = 0
            discount_index = 0
            tax_index = 0
            itemid_index = 0
            ' Clearing after_search and invoiceSpy reopens the cart for posting and makes the next
            ' Create insert a new transaction.
            after_search = False
            invoiceSpy = False
            enable_item_remove = False
            txtSubTotal.Clear()
            txtDisTaxable.Clear()
            txtNetTotal.Clear()
            txtAmountTendered.Text = "0.00"
            txtChangeAmount.Text = "0.00"
            txtdname.Clear()
            txtDiscount.Clear()
            txttname.Clear()
            txtTax.Clear()
            ClearMainDiscountTax()
            txtCustomerName.Text = "Cherished Customer"
            txtNote.Text = "Normal sales"
            cmbReceiptStatus.Text = "Receipt"
            dateReceipt.Value = Now
            timeReceipt.Value = Now
            txtUI.Text = fappuserid
            ' Restores the colours that ColorRed saved in each control's Tag, undoing the red of a
            ' deleted transaction.
            ColorRed(True)
            CryRptView.Visible = False
            ' The next number is one past the highest numeric freceiptno: stored numbers 7, 12 and
            ' 9 give 13, an empty table gives 1, and a number that Val cannot read counts as 0.
            Dim lastNo As Double = 0
            For Each row As DataRow In Get_Record("SELECT freceiptno FROM tbReceipt").Rows
                If Val(row.Item("freceiptno") & "") > lastNo Then lastNo = Val(row.Item("freceiptno") & "")
            Next
            txtReceipt.Text = CStr(lastNo + 1)
            txtBarcode.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The product chosen: its id, its cost per item and its stock level.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        Try
            ' cmbTypeID is kept on the same index, so its Text is the id of the chosen product,
            ' which cmdPost_Click stores with the line.
            cmbTypeID.SelectedIndex = cmbType.SelectedIndex
            txtCostPerItem.Clear()
            With Get_Record("SELECT fcostperitem FROM tbMyShopType WHERE ftypename = ?", cmbType.Text)
                If .Rows.Count > 0 Then
                    ' Written without digit grouping, because cmdPost_Click and the discount and
                    ' tax menus read it back with Val.
                    txtCostPerItem.Text = FormatNumber(Val(.Rows(0).Item("fcostperitem") & ""), 2, , , TriState.False)
                End If
            End With
            Get_Stock_Details(cmbType.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cmdproductLOV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdproductLOV.Click
        myTable = "tbMyShopType"
        Dim objLOV As New s_lov
        objLOV.ShowDialog()
        ' Setting cmbType.Text to a listed name selects that entry, which runs
        ' cmbType_SelectedIndexChanged to load its cost and stock.
        cmbType.Text = pdtName
    End Sub

    ''' <summary>
    ''' Enter in the barcode box (a scanner ends with it) finds the product; marked as the box's own
    ''' key, it does not also press the form's AcceptButton (Add to Cart).
    ''' </summary>
    Private Sub txtBarcode_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtBarcode.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            e.IsInputKey = True
            GetBarcodeProduct()
        End If
    End Sub

    ''' <summary>
    ''' Chooses the product whose barcode (tbMyShopType.fbarcodeno) is in txtBarcode.
    ''' </summary>
    Private Sub GetBarcodeProduct()
        Try
            ' The first product with this barcode is chosen. When there is none, the barcode stays
            ' selected so that the next scan replaces it.
            Dim found As DataTable = Get_Record("SELECT ftypename FROM tbMyShopType WHERE fbarcodeno = ?", Trim(txtBarcode.Text))
            If found.Rows.Count = 0 Then
                MsgBox("This barcode does not exist.", MsgBoxStyle.Exclamation, "Barcode")
                txtBarcode.SelectAll()
                txtBarcode.Focus()
            Else
                cmbType.Text = found.Rows(0).Item("ftypename") & ""
                ' Focus moves to the quantity with its text selected, ready to be typed over.
                txtNoOfItem.SelectAll()
                txtNoOfItem.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' True when the product's flocked is "Yes".
    ''' </summary>
    Private Function isLocked(ByVal product As String) As Boolean
        ' A product name that is not found counts as unlocked; flocked is compared as text, with a
        ' Null read as empty.
        With Get_Record("SELECT flocked FROM tbMyShopType WHERE ftypename = ?", product)
            If .Rows.Count = 0 Then Return False
            Return .Rows(0).Item("flocked") & "" = "Yes"
        End With
    End Function

    ''' <summary>
    ''' Adds the chosen product and quantity to the cart as one row of the seven columns, with the
    ''' item discount and tax chosen for it. Its arithmetic is the exact inverse of the removal in
    ''' cmdRemoveItem_Click: the line's amount is price x quantity - discount + tax, the subtotal
    ''' gains price x quantity, a line with neither discount nor tax adds its amount to the
    ''' discountable subtotal, and any other line adds tax - discount to item_disc_tax_total.
    ''' </summary>
    Private Sub cmdPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPost.Click
        ' A stored transaction on screen cannot gain lines. The checks then require a product, an
        ' unlocked one, and a quantity above zero, where text that Val cannot read counts as 0.
        If after_search = True Then
            MsgBox("Click on Start new sale button to continue.", MsgBoxStyle.Critical, "Not allowed")
            Exit Sub
        End If
        If cmbType.Text = "" Then
            MsgBox("Please select a product.", MsgBoxStyle.Exclamation, "Product")
            Exit Sub
        End If
        If isLocked(cmbType.Text) = True Then
            MsgBox("Selected Product is locked. Please see the administrator for any help.", MsgBoxStyle.Exclamation, "Locked Product!")
            Exit Sub
        End If
        If Val(txtNoOfItem.Text) <= 0 Then
            MsgBox("Please enter the number of items.", MsgBoxStyle.Exclamation, "Quantity")
            txtNoOfItem.Focus()
            Exit Sub
        End If
        Dim price As Double = Val(txtCostPerItem.Text)
        Dim qty As Double = Val(txtNoOfItem.Text)
        Dim discount As Double = Val(txtDiscount.Text)
        Dim tax As Double = Val(txtTax.Text)
        ' Example: price 10, quantity 3, item discount 2 and tax 1 give an amount of 29. The
        ' subtotal gains 30, the line goes into item_disc_tax_total as -1, and the net total reads
        ' 29.
        Dim amount As Double = price * qty - discount + tax
        boxItemID.Items.Add(cmbTypeID.Text)
        boxItem.Items.Add(cmbType.Text)
        boxPrice.Items.Add(FormatNumber(price, 2, , , TriState.False))
        boxQty.Items.Add(CStr(qty))
        boxDiscount.Items.Add(FormatNumber(discount, 2, , , TriState.False))
        boxTax.Items.Add(FormatNumber(tax, 2, , , TriState.False))
        boxAmount.Items.Add(FormatNumber(amount, 2, , , TriState.False))
        amtSubTotal = amtSubTotal + amount + discount - tax
        If discount + tax = 0 Then
            discount_tax_able_SubTotal = discount_tax_able_SubTotal + amount
        Else
            item_disc_tax_total = item_disc_tax_total + tax - discount
        End If
        ' As on a removal, no sale-wide discount or tax survives a new line.
        ClearMainDiscountTax()
        txtSubTotal.Text = FormatNumber(amtSubTotal, 2, , , TriState.False)
        ' txtDisTaxable is only displayed (the menus read the field, not this text), so it keeps
        ' the default grouping.
        txtDisTaxable.Text = FormatNumber(discount_tax_able_SubTotal, 2)
        txtNetTotal.Text = FormatNumber(amtSubTotal + item_disc_tax_total, 2, , , TriState.False)
        ' The item discount and tax were for this line only.
        txtdname.Clear()
        txtDiscount.Clear()
        txttname.Clear()
        txtTax.Clear()
        txtBarcode.Focus()
    End Sub

    Private Sub cmdDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiscount.Click
        ' Puts the menu at item level, so the next discount chosen goes to the line about to be
        ' posted, and its percentage is taken from price times quantity as entered now.
        item_discount = True
        cmenuDiscount.Show()
        cmenuDiscount.Location = New Point(MousePosition)
    End Sub

    Private Sub cmdTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTax.Click
        ' Item-level counterpart of cmbTax__Click: the chosen tax fills txtTax for the next line.
        item_tax = True
        cmenuTax.Show()
        cmenuTax.Location = New Point(MousePosition)
    End Sub

    ''' <summary>
    ''' A stored discount chosen from the discount menu. A Percent discount is that share of its
    ''' base, a Cash discount its amount. At item level (cmdDiscount) the base is the price times
    ''' the quantity of the next line; at sale level (cmbDiscount_) the discountable subtotal, and
    ''' the net total follows.
    ''' </summary>
    Private Sub mnuDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The menu item's text is the discount's name. It is looked up again so the current
            ' stored figures are used, and a name that is no longer found does nothing.
            Dim dname As String = CType(sender, ToolStripItem).Text
            Dim discount As DataTable = Get_Record("SELECT fdtype, fdpercent, fdcash FROM tbDiscount WHERE fdname = ?", dname)
            If discount.Rows.Count = 0 Then Exit Sub
            ' Example: at item level, with price 10 and quantity 3, a 10 Percent discount is 3.00;
            ' at sale level, with a discountable subtotal of 40, it is 4.00. A Cash discount is
            ' its stored amount whatever the base.
            Dim base As Double = discount_tax_able_SubTotal
            If item_discount = True Then base = Val(txtCostPerItem.Text) * Val(txtNoOfItem.Text)
            Dim amt As Double
            With discount.Rows(0)
                If .Item("fdtype") & "" = "Percent" Then
                    amt = base * Val(.Item("fdpercent") & "") / 100
                Else
                    amt = Val(.Item("fdcash") & "")
                End If
            End With
            If item_discount = True Then
                txtdname.Text = dname
                txtDiscount.Text = FormatNumber(amt, 2, , , TriState.False)
            Else
                txtdname_.Text = dname
                txtDiscount_.Text = FormatNumber(amt, 2, , , TriState.False)
                ' The net total is rebuilt from the running sums with both sale-wide figures, so
                ' choosing a second discount replaces the first rather than adding to it. With
                ' sums 30 and -1, discount 4 and no tax, it reads 25.00.
                txtNetTotal.Text = FormatNumber(amtSubTotal + item_disc_tax_total - Val(txtDiscount_.Text) + Val(txtTax_.Text), 2, , , TriState.False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' A stored tax chosen from the tax menu: its rate's share of the same base as a discount.
    ''' </summary>
    Private Sub mnuTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim tname As String = CType(sender, ToolStripItem).Text
            Dim tax As DataTable = Get_Record("SELECT ftaxrate FROM tbTax WHERE ftaxname = ?", tname)
            If tax.Rows.Count = 0 Then Exit Sub
            Dim base As Double = discount_tax_able_SubTotal
            If item_tax = True Then base = Val(txtCostPerItem.Text) * Val(txtNoOfItem.Text)
            ' Example: a rate of 5 on a discountable subtotal of 40 gives 2.00; here a tax is
            ' applied only as a percentage.
            Dim amt As Double = base * Val(tax.Rows(0).Item("ftaxrate") & "") / 100
            If item_tax = True Then
                txttname.Text = tname
                txtTax.Text = FormatNumber(amt, 2, , , TriState.False)
            Else
                txttname_.Text = tname
                txtTax_.Text = FormatNumber(amt, 2, , , TriState.False)
                ' Uses the same net total formula as mnuDiscount_Click, so the sale-wide discount
                ' and tax can be chosen in either order.
                txtNetTotal.Text = FormatNumber(amtSubTotal + item_disc_tax_total - Val(txtDiscount_.Text) + Val(txtTax_.Text), 2, , , TriState.False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the sale-wide discount and tax and their names. Post and Remove call it before
    ''' rebuilding the net total, because a sale-wide figure was worked out from a subtotal that has
    ''' just changed.
    ''' </summary>
    Private Sub ClearMainDiscountTax()
        txtdname_.Clear()
        txtDiscount_.Clear()
        txttname_.Clear()
        txtTax_.Clear()
    End Sub

    ''' <summary>
    ''' The rows that the query gives, its ? markers bound to the values in order.
    ''' </summary>
    Private Function Get_Record(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        ' Reset empties the shared DataSet, so the table returned by the previous call is
        ' replaced; a caller that must keep rows across another query copies them first, as
        ' cmdQuery_Click does.
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = sql
        v11DataAdapter.SelectCommand.Parameters.Clear()
        ' Each value becomes one positional parameter: OLE DB ignores the names, so the values
        ' must follow the order of the ? markers. Fill opens and closes the connection itself when
        ' it is closed.
        For Each value As Object In values
            v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", value)
        Next
        v11DataAdapter.Fill(v11DataSet)
        ' Parameters are cleared so that the next user of the SelectCommand starts with none.
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Return v11DataSet.Tables(0)
    End Function

    ''' <summary>
    ''' Clicking an item's name selects its row in every column, records that row's indexes,
    ''' amount, discount and tax for removal, and chooses the product again, so that a quantity
    ''' change reposts it.
    ''' </summary>
    Private Sub boxItem_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles boxItem.MouseClick
        ' A click below the last entry leaves SelectedIndex at -1 and changes nothing.
        If boxItem.SelectedIndex = -1 Then Exit Sub
        item_index = boxItem.SelectedIndex
        price_index = item_index
        quantity_index = item_index
        amount_index = item_index
        discount_index = item_index
        tax_index = item_index
        itemid_index = item_index
        boxPrice.SelectedIndex = item_index
        boxQty.SelectedIndex = item_index
        boxAmount.SelectedIndex = item_index
        boxDiscount.SelectedIndex = item_index
        boxTax.SelectedIndex = item_index
        boxItemID.SelectedIndex = item_index
        ' These are read back from the list text with Val, which is why the money columns are
        ' written without digit grouping.
        selected_item_amount = Val(boxAmount.Items.Item(item_index))
        selected_item_discount = Val(boxDiscount.Items.Item(item_index))
        selected_item_tax = Val(boxTax.Items.Item(item_index))
        ' Selecting the product again makes a following Qty Change repost the same product.
        cmbType.Text = boxItem.Items.Item(item_index)
        enable_item_remove = True
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when the click falls below the last entry, and assigning -1 to the other
    ''' lists clears their selection too.
    ''' </summary>
    Private Sub boxPrice_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles boxPrice.MouseClick
        enable_item_remove = False
        price_index = boxPrice.SelectedIndex
        boxItem.SelectedIndex = price_index
        boxQty.SelectedIndex = price_index
        boxAmount.SelectedIndex = price_index
        boxDiscount.SelectedIndex = price_index
        boxTax.SelectedIndex = price_index
        boxItemID.SelectedIndex = price_index
    End Sub

    ''' <summary>
    ''' Quantity column: highlights the row, records quantity_index only, and disarms removal.
    ''' </summary>
    Private Sub boxQty_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles boxQty.MouseClick
        enable_item_remove = False
        quantity_index = boxQty.SelectedIndex
        boxItem.SelectedIndex = quantity_index
        boxPrice.SelectedIndex = quantity_index
        boxAmount.SelectedIndex = quantity_index
        boxDiscount.SelectedIndex = quantity_index
        boxTax.SelectedIndex = quantity_index
        boxItemID.SelectedIndex = quantity_index
    End Sub

    ''' <summary>
    ''' Amount column: highlights the row, records amount_index only, and disarms removal.
    ''' </summary>
    Private Sub boxAmount_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles boxAmount.MouseClick
        enable_item_remove = False
        amount_index = boxAmount.SelectedIndex
        boxItem.SelectedIndex = amount_index
        boxPrice.SelectedIndex = amount_index
        boxQty.SelectedIndex = amount_index
        boxDiscount.SelectedIndex = amount_index
        boxTax.SelectedIndex = amount_index
        boxItemID.SelectedIndex = amount_index
    End Sub

    ''' <summary>
    ''' Finds the product's stock (tbMyShopType.fstockid in tbStock), keeps its id and figures in
    ''' stockID, stockSold and stockRemaining for the next stock update, and shows its level.
    ''' </summary>
    Private Sub Get_Stock_Details(ByVal product As String)
        ' The figures are reset first, so a product with no stock row shows 0 and leaves stockID
        ' empty for the next update.
        stockID = ""
        stockSold = 0
        stockRemaining = 0
        Dim stockTotal As Integer = 0
        Dim stockType As String = ""
        ' The product's stock is reached through tbMyShopType.fstockid, and only the first joined
        ' row is used.
        Dim stock As DataTable = Get_Record("SELECT tbStock.fstockid, ftotalstock, fstocksold, fstockremaining, fst FROM tbMyShopType INNER JOIN tbStock ON tbMyShopType.fstockid = tbStock.fstockid WHERE ftypename = ?", product)
        If stock.Rows.Count > 0 Then
            With stock.Rows(0)
                stockID = .Item("fstockid") & ""
                stockTotal = Val(.Item("ftotalstock") & "")
                stockSold = Val(.Item("fstocksold") & "")
                stockRemaining = Val(.Item("fstockremaining") & "")
                stockType = .Item("fst") & ""
            End With
        End If
        lblStockRemaining.Text = "Stock Remaining: " & stockRemaining & " " & stockType
        ' A ProgressBar rejects a Value outside Minimum to Maximum. So the maximum is raised to
        ' the remaining stock when that is larger (total 100 with 120 remaining gives 120), and a
        ' negative remaining shows as 0.
        pblevel.Maximum = Math.Max(stockTotal, stockRemaining)
        pblevel.Value = Math.Max(stockRemaining, 0)
    End Sub

    ''' <summary>
    ''' Puts line k's quantity back into the stock that Get_Stock_Details found: sold down,
    ''' remaining up. With sold = 1 it takes the quantity out instead, as a sale does.
    ''' </summary>
    Private Sub UpdateStockItemQuantityDeletion(ByVal k As Integer, Optional ByVal sold As Integer = -1)
        ' The line's quantity text is read with Val and rounded into an Integer.
        Dim qty As Integer = Val(boxQty.Items.Item(k))
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbStock SET fstocksold = ?, fstockremaining = ? WHERE fstockid = ?"
        With v11DataAdapter.UpdateCommand.Parameters
            .Clear()
            ' Example: with 40 sold, 60 remaining and a quantity of 3, the default sold = -1
            ' writes 37 and 63, and sold = 1 writes 43 and 57. The values written are absolute, so
            ' the cached figures must be fresh.
            .AddWithValue("?", stockSold + sold * qty)
            .AddWithValue("?", stockRemaining - sold * qty)
            .AddWithValue("?", stockID)
        End With
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        v11DataAdapter.UpdateCommand.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Fills the status list with "&lt;status&gt;" and the stored statuses, keeping the current choice.
    ''' </summary>
    Private Sub GetReceiptStatus()
        ' Clearing the items would lose the current text, so it is saved first and put back
        ' afterwards.
        Dim current As String = cmbReceiptStatus.Text
        Dim statuses As DataTable = Get_Record("SELECT fstatus FROM tbReceiptStatus ORDER BY fstatus")
        cmbReceiptStatus.Items.Clear()
        ' The first entry is the placeholder that cmdAdd_Click and cmdUpdate_Click refuse as a
        ' status.
        cmbReceiptStatus.Items.Add("<status>")
        For Each row As DataRow In statuses.Rows
            cmbReceiptStatus.Items.Add(row.Item("fstatus") & "")
        Next
        cmbReceiptStatus.Text = current
    End Sub

    ''' <summary>
    ''' Shows the loaded transaction as deleted: its lists and totals in red. With undo True
    ''' (a new sale) they get back the colours they had.
    ''' </summary>
    Private Sub ColorRed(Optional ByVal undo As Boolean = False)
        For Each c As Control In New Control() {boxItemID, boxItem, boxPrice, boxQty, boxDiscount, boxTax, boxAmount, txtSubTotal, txtDisTaxable, txtDiscount_, txtTax_, txtNetTotal}
            ' The original colour is saved only the first time, so a second red call does not
            ' store red as the colour to restore. Undo on a control never turned red sets it to
            ' the colour it already has.
            If c.Tag Is Nothing Then c.Tag = c.ForeColor
            If undo = True Then
                c.ForeColor = c.Tag
            Else
                c.ForeColor = Color.Red
            End If
        Next
    End Sub

    ''' <summary>
    ''' Raises the customer's kept amount (tbCustomer.famount) by the net total on a sale (True)
    ''' and lowers it on a delete (False). A customer that is not registered is left alone.
    ''' </summary>
    Private Sub UpdateCustomerAmount(ByVal status As Boolean)
        ' Example: a net total of 29.00 adds 29 on a sale and -29 on a delete.
        Dim amt As Double = Val(txtNetTotal.Text)
        If status = False Then amt = -amt
        ' The row is matched on fID equal to the customer name box; a name with no matching fID
        ' updates no row and raises no error.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbCustomer SET famount = famount + ? WHERE fID = ?"
        With v11DataAdapter.UpdateCommand.Parameters
            .Clear()
            .AddWithValue("?", amt)
            .AddWithValue("?", Trim(txtCustomerName.Text))
        End With
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        v11DataAdapter.UpdateCommand.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Saves the cart as a receipt, or as an invoice when chkInvoice is ticked: the header in
    ''' tbReceipt and one tbReceiptDetails row a line with its quantity and unit price. A receipt
    ''' takes its quantities out of stock. With invoiceSpy set, the loaded invoice and its lines
    ''' become a receipt under the same number instead, and take their stock then.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' Nothing is written until the cart has a line, a customer name is given and a status is
        ' chosen.
        If boxItem.Items.Count = 0 Then
            MsgBox("There is no item in the cart.", MsgBoxStyle.Exclamation, "Create receipt/invoice")
            Exit Sub
        End If
        If txtCustomerName.Text = "" Then
            MsgBox("Specify customer name.", MsgBoxStyle.Exclamation, "Customer")
            Exit Sub
        End If
        If cmbReceiptStatus.Text = "<status>" Or cmbReceiptStatus.Text = "" Then
            MsgBox("Select status of the transaction.", MsgBoxStyle.Information, "Status")
            Exit Sub
        End If
        ' The saved status comes from chkInvoice, not from cmbReceiptStatus.
        Dim status As String = "Receipt"
        If chkInvoice.Checked = True Then status = "Invoice"
        Try
            ' Converting a loaded invoice rewrites its header and every line under its number with
            ' the new status, customer, date, time and user, and leaves the amounts as stored.
            If invoiceSpy = True Then
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbReceipt SET fstatus=?, fcustomer=?, fnote=?, fdate=?, ftime=?, fuserid=? WHERE freceiptno = ?"
                With v11DataAdapter.UpdateCommand.Parameters
                    .Clear()
                    .AddWithValue("?", status)
                    .AddWithValue("?", Trim(txtCustomerName.Text))
                    .AddWithValue("?", txtNote.Text)
                    .AddWithValue("?", CStr(Now))
                    .AddWithValue("?", Now.ToShortTimeString)
                    .AddWithValue("?", fappuserid & "")
                    .AddWithValue("?", Trim(txtReceipt.Text))
                End With
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbReceiptDetails SET fstatus=?, fID=?, fdate=?, ftime=?, fuserid=? WHERE freceiptno = ?"
                With v11DataAdapter.UpdateCommand.Parameters
                    .Clear()
                    .AddWithValue("?", status)
                    .AddWithValue("?", Trim(txtCustomerName.Text))
                    .AddWithValue("?", CStr(Now))
                    .AddWithValue("?", Now.ToShortTimeString)
                    .AddWithValue("?", fappuserid & "")
                    .AddWithValue("?", Trim(txtReceipt.Text))
                End With
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()
                v11DataAdapter.UpdateCommand.Parameters.Clear()
            Else
                ' A new transaction must not reuse a stored number; cmdNew_Click proposes one past
                ' the highest.
                If Get_Record("SELECT * FROM tbReceipt WHERE freceiptno = ?", Trim(txtReceipt.Text)).Rows.Count > 0 Then
                    MsgBox("This transaction number already exists.", MsgBoxStyle.Exclamation, "Transaction")
                    Exit Sub
                End If
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbReceipt(freceiptno,famt,fdiscount,ftax,fnettotal,fcustomer,fstatus,fdate,ftime,fuserid,fnote)VALUES(?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                With v11DataAdapter.InsertCommand.Parameters
                    .Clear()
                    .AddWithValue("?", Trim(txtReceipt.Text))
                    ' famt is the sum of price times quantity. The sale-wide discount and tax are
                    ' stored beside it, along with the net total as shown.
                    .AddWithValue("?", amtSubTotal)
                    .AddWithValue("?", Val(txtDiscount_.Text))
                    .AddWithValue("?", Val(txtTax_.Text))
                    .AddWithValue("?", Val(txtNetTotal.Text))
                    .AddWithValue("?", Trim(txtCustomerName.Text))
                    .AddWithValue("?", status)
                    .AddWithValue("?", dateReceipt.Value)
                    .AddWithValue("?", timeReceipt.Value.ToShortTimeString)
                    .AddWithValue("?", fappuserid & "")
                    .AddWithValue("?", txtNote.Text)
                End With
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                ' One detail row per cart line, each INSERT opened and closed on its own. famt is
                ' price times quantity and fnettotal is the line amount, e.g. 30 and 29 for the
                ' line in the cmdPost_Click example.
                For k As Integer = 0 To boxItem.Items.Count - 1
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbReceiptDetails(freceiptno,ftypeid,ftypename,famt,fdiscount,ftax,fnettotal,fstatus,fdate,ftime,fuserid,fID,fqty,fprice)VALUES(?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                    With v11DataAdapter.InsertCommand.Parameters
                        .Clear()
                        .AddWithValue("?", Trim(txtReceipt.Text))
                        .AddWithValue("?", Val(boxItemID.Items.Item(k)))
                        .AddWithValue("?", boxItem.Items.Item(k) & "")
                        .AddWithValue("?", Val(boxPrice.Items.Item(k)) * Val(boxQty.Items.Item(k)))
                        .AddWithValue("?", Val(boxDiscount.Items.Item(k)))
                        .AddWithValue("?", Val(boxTax.Items.Item(k)))
                        .AddWithValue("?", Val(boxAmount.Items.Item(k)))
                        .AddWithValue("?", status)
                        .AddWithValue("?", dateReceipt.Value)
                        .AddWithValue("?", timeReceipt.Value.ToShortTimeString)
                        .AddWithValue("?", fappuserid & "")
                        .AddWithValue("?", Trim(txtCustomerName.Text))
                        .AddWithValue("?", Val(boxQty.Items.Item(k)))
                        .AddWithValue("?", Val(boxPrice.Items.Item(k)))
                    End With
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                Next
                v11DataAdapter.InsertCommand.Parameters.Clear()
                ' An invoice is counted for its customer when it is saved, not again when it
                ' becomes a receipt; a delete takes it off either way.
                UpdateCustomerAmount(True)
            End If
            ' Only receipts take stock, and each line's product stock is read fresh before its
            ' quantity is taken out; a saved invoice takes nothing until it becomes a receipt.
            If status = "Receipt" Then
                For k As Integer = 0 To boxItem.Items.Count - 1
                    Get_Stock_Details(boxItem.Items.Item(k))
                    UpdateStockItemQuantityDeletion(k, 1)
                Next
            End If
            MsgBox("Transaction saved successfully.", MsgBoxStyle.Information, "Create " & status)
            'LOG PROGRAMME
            If floggingstatus = "Yes" Then
                Dim activity As String = status & " created: " & txtReceipt.Text
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,fdate)" & _
                "VALUES(? , ? , ? , ? , ? , ? , ? , ?)"
                With v11DataAdapter.InsertCommand.Parameters
                    .Clear()
                    .AddWithValue("?", fappuserid & "")
                    .AddWithValue("?", activity)
                    .AddWithValue("?", CStr(amtSubTotal))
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
            ' The saved cart is now a stored transaction, as after a search.
            after_search = True
            ' Set from the saved status, so a just-saved invoice can be turned into a receipt by
            ' unticking chkInvoice and pressing Create again. A saved receipt meets the
            ' duplicate-number check instead.
            invoiceSpy = (status = "Invoice")
        Catch ex As Exception
            v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the transaction numbered in txtReceipt: its customer, note, status, date, time, user
    ''' and totals, and its lines into the seven columns with the running sums rebuilt. It cannot
    ''' be edited until a new sale is started.
    ''' </summary>
    Private Sub cmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuery.Click
        Try
            Dim receiptNo As String = Trim(txtReceipt.Text)
            ' A copy, since starting the new sale below runs queries of its own.
            Dim receipt As DataTable = Get_Record("SELECT * FROM tbReceipt WHERE freceiptno = ?", receiptNo).Copy()
            ' A missing number leaves the screen untouched.
            If receipt.Rows.Count = 0 Then
                MsgBox("This transaction number does not exist.", MsgBoxStyle.Exclamation, "Transaction")
                Exit Sub
            End If
            ' Starting a new sale clears the cart and sums and proposes the next number, so the
            ' loaded number is put back after it.
            cmdNew_Click(sender, e)
            txtReceipt.Text = receiptNo
            With receipt.Rows(0)
                txtCustomerName.Text = .Item("fcustomer") & ""
                txtNote.Text = .Item("fnote") & ""
                cmbReceiptStatus.Text = .Item("fstatus") & ""
                ' invoiceSpy starts from the header's status.
                invoiceSpy = (.Item("fstatus") & "" = "Invoice")
                dateReceipt.Value = .Item("fdate")
                ' Both pickers take fdate; the time picker shows the time part of that value.
                timeReceipt.Value = .Item("fdate")
                txtUI.Text = .Item("fuserid") & ""
                ' The totals shown come from the header as stored, not from the lines.
                txtSubTotal.Text = FormatNumber(Val(.Item("famt") & ""), 2, , , TriState.False)
                txtDiscount_.Text = FormatNumber(Val(.Item("fdiscount") & ""), 2, , , TriState.False)
                txtTax_.Text = FormatNumber(Val(.Item("ftax") & ""), 2, , , TriState.False)
                txtNetTotal.Text = FormatNumber(Val(.Item("fnettotal") & ""), 2, , , TriState.False)
            End With
            For Each row As DataRow In Get_Record("SELECT * FROM tbReceiptDetails WHERE freceiptno = ?", receiptNo).Rows
                Dim discount As Double = Val(row.Item("fdiscount") & "")
                Dim tax As Double = Val(row.Item("ftax") & "")
                Dim amount As Double = Val(row.Item("fnettotal") & "")
                If row.Item("fstatus") & "" = "Invoice" Then invoiceSpy = True ' lines keep Invoice when an update gave the invoice another status
                boxItemID.Items.Add(row.Item("ftypeid") & "")
                boxItem.Items.Add(row.Item("ftypename") & "")
                boxPrice.Items.Add(FormatNumber(Val(row.Item("fprice") & ""), 2, , , TriState.False))
                boxQty.Items.Add(row.Item("fqty") & "")
                boxDiscount.Items.Add(FormatNumber(discount, 2, , , TriState.False))
                boxTax.Items.Add(FormatNumber(tax, 2, , , TriState.False))
                boxAmount.Items.Add(FormatNumber(amount, 2, , , TriState.False))
                ' The sums are rebuilt the way cmdPost_Click builds them: famt (price times
                ' quantity) goes into the subtotal, and the line amount, or its tax minus
                ' discount, into the other two.
                amtSubTotal = amtSubTotal + Val(row.Item("famt") & "")
                If discount + tax = 0 Then
                    discount_tax_able_SubTotal = discount_tax_able_SubTotal + amount
                Else
                    item_disc_tax_total = item_disc_tax_total + tax - discount
                End If
            Next
            txtDisTaxable.Text = FormatNumber(discount_tax_able_SubTotal, 2)
            ' The loaded transaction is read-only until cmdNew_Click, and a Deleted one is shown
            ' in red.
            after_search = True
            If cmbReceiptStatus.Text = "Deleted" Then ColorRed()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the Transaction report of the loaded receipt over the cart; a second click hides it.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' While visible, the viewer covers the cart; cmdNew_Click also hides it.
        If CryRptView.Visible = True Then
            CryRptView.Visible = False
        Else
            Dim rptTransaction As New Transaction
            CryRptView.ReportSource = rptTransaction
            ' The Crystal selection formula limits the report to the receipt number in txtReceipt,
            ' compared as a quoted string.
            CryRptView.SelectionFormula = "{tbReceipt.freceiptno} = '" & Trim(txtReceipt.Text) & "'"
            CryRptView.Refresh()
            CryRptView.Visible = True
        End If
    End Sub

End Class
