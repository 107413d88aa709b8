' Handles the settings form's input checks, Enter-key focus chains, and batch price changes for
' shop products. The flag Go_Selected is shared across handlers: while it is False, the batch
' handlers return at once. v11DataSet, v11DataAdapter and v11Connection are also shared, and each
' query resets the dataset first. Batch flow: the user picks a type and stock, then ticks products
' in chklpdt, where selecting a product previews its new price. cmdApply checks rights and input,
' asks twice for confirmation, and has APPLY_PRICE_CHANGE update each ticked product. It then
' stores a batch row and, when logging is on, a log row.
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only in "Remove number of Stock" mode, rejects a count above the remaining stock. Val reads
    ''' the leading number of each box, so empty or non-numeric text counts as 0. Example: with 5
    ''' remaining, typing 8 shows the limit 5 and resets the box to 0. That reset fires this handler
    ''' again, and it passes because 0 is not above a non-negative remaining count.
    ''' </summary>
    Private Sub txtAddRemoveNumberOfStock_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddRemoveNumberOfStock.TextChanged
        If Val(txtremainingstock.Text) < Val(txtAddRemoveNumberOfStock.Text) AndAlso cmbOperator.Text = "Remove number of Stock" Then
            MsgBox("Number of Stock cannot exceed the number of remaining stock." _
                   & vbNewLine & vbNewLine & _
                   "The maximum number of Stock that can be removed is " & Val(txtremainingstock.Text) & ".", MsgBoxStyle.Exclamation, "Remove Number of Stock")
            txtAddRemoveNumberOfStock.Text = 0
            txtAddRemoveNumberOfStock.SelectAll()
            txtAddRemoveNumberOfStock.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Same check for the stock amount against txtstockamount. It also applies only when the
    ''' operator reads "Remove number of Stock", so in any other mode an amount above the current
    ''' stock is accepted here.
    ''' </summary>
    Private Sub txtAddRemoveStockAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddRemoveStockAmount.TextChanged
        If Val(txtstockamount.Text) < Val(txtAddRemoveStockAmount.Text) AndAlso cmbOperator.Text = "Remove number of Stock" Then
            MsgBox("Amount of Stock cannot exceed the current amount of stock." _
                   & vbNewLine & vbNewLine & _
                   "The maximum amount of Stock that can be removed is " & Val(txtstockamount.Text) & ".", MsgBoxStyle.Exclamation, "Remove Stock Amount")
            txtAddRemoveStockAmount.Text = 0
            txtAddRemoveStockAmount.SelectAll()
            txtAddRemoveStockAmount.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Focus moves to the item box on both checking and unchecking, since CheckedChanged fires for
    ''' either.
    ''' </summary>
    Private Sub chkE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkE.CheckedChanged
        txtExpenseNoItem.Focus()
    End Sub

    Private Sub chkM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkM.CheckedChanged
        txtMiscNoItem.Focus()
    End Sub

    ''' <summary>
    ''' Enables only the box that matches the discount type and clears the other, so a discount
    ''' carries either a percent or a cash value. Each Percent or Cash pick appends a placeholder to
    ''' the name: "Promo" becomes "Promo (0 Percent)" or "Promo (Cash - 0)", and picking again
    ''' appends again. Through cmbDiscountName_TextChanged the same text also lands in txtdnote.
    ''' </summary>
    Private Sub cmbdType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbdType.SelectedIndexChanged
        If cmbdType.Text = "Percent" Then
            txtdPercent.Enabled = True
            txtdCash.Enabled = False
            txtdCash.Clear()

            cmbDiscountName.Text = cmbDiscountName.Text & " (0 " & cmbdType.Text & ")"
            txtdPercent.Focus()


        ElseIf cmbdType.Text = "Cash" Then
            txtdPercent.Enabled = False
            txtdCash.Enabled = True
            txtdPercent.Clear()
            cmbDiscountName.Text = cmbDiscountName.Text & " (" & cmbdType.Text & " - 0)"
            txtdCash.Focus()
        Else
            ' Any other type text clears and disables both value boxes.
            txtdPercent.Clear()
            txtdCash.Clear()
            txtdPercent.Enabled = False
            txtdCash.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Picking a saved discount name runs the same routine as the query button, passing this combo
    ''' as sender.
    ''' </summary>
    Private Sub cmbDiscountName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDiscountName.SelectedIndexChanged

        cmdQuery_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Enter moves along the tax entry chain: name, percent, creation date, note, then the add
    ''' button. Each KeyDown handler below takes the next link.
    ''' </summary>
    Private Sub cmbTaxName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTaxName.KeyDown
        If e.KeyCode = Keys.Enter Then
            txttaxpercent.SelectAll()
            txttaxpercent.Focus()
        End If
    End Sub

    Private Sub cmbTaxName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxName.SelectedIndexChanged

        cmdQuery_Click(sender, e)
    End Sub

    Private Sub txttaxpercent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txttaxpercent.KeyDown
        If e.KeyCode = Keys.Enter Then

            datetaxcreated.Focus()

        End If
    End Sub

    Private Sub datetaxcreated_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles datetaxcreated.KeyDown
        If e.KeyCode = Keys.Enter Then
            txttaxnote.SelectAll()
            txttaxnote.Focus()
        End If

    End Sub

    Private Sub txttaxnote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txttaxnote.KeyDown
        If e.KeyCode = Keys.Enter Then


            cmdAddNew.Focus()

        End If
    End Sub

    Private Sub txtdnote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdnote.KeyDown
        If e.KeyCode = Keys.Enter Then

            cmdAddNew.Focus()

        End If
    End Sub

    Private Sub dateDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dateDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtdnote.SelectAll()
            txtdnote.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Enter chain for discounts: name, type, percent or cash value, date, note, then the add
    ''' button.
    ''' </summary>
    Private Sub cmbDiscountName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDiscountName.KeyDown
        If e.KeyCode = Keys.Enter Then

            cmbdType.Focus()

        End If

    End Sub

    Private Sub txtdPercent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdPercent.KeyDown
        If e.KeyCode = Keys.Enter Then


            dateDiscount.Focus()

        End If
    End Sub

    Private Sub txtdCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdCash.KeyDown
        If e.KeyCode = Keys.Enter Then


            dateDiscount.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Picking a status runs the query button routine. cmbst_TextChanged also copies the text into
    ''' txtstnote.
    ''' </summary>
    Private Sub cmbst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbst.SelectedIndexChanged

        cmdQuery_Click(sender, e)

    End Sub

    Private Sub txtstnote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstnote.TextChanged

    End Sub
    Private Sub cmbst_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbst.TextChanged

        txtstnote.Text = cmbst.Text
    End Sub

    Private Sub datest_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles datest.TextChanged


    End Sub

    ''' <summary>
    ''' Resets the stock entry fields for a new entry: counts and amounts blank, date set to today,
    ''' and the user box set to "Not found...". Focus then goes to the stock id so the next entry
    ''' starts there.
    ''' </summary>
    Private Sub cmdTakeNewStock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTakeNewStock.Click
        txttotalstock.Text = ""
        txtstocksold.Text = ""
        txtremainingstock.Text = ""
        txtstockamount.Text = ""
        txtreorderlevel.Text = ""
        dateStock.Text = Now.Date
        txtui.Text = "Not found..."
        cmbstockst.Text = ""
        txtAddRemoveNumberOfStock.Text = ""
        txtAddRemoveStockAmount.Text = ""

        cmbstockid.Focus()
    End Sub

    ''' <summary>
    ''' Shows the percent label for Increment and Decrement. Every other action, including Cash,
    ''' Reverse and blank, shows the cash label.
    ''' </summary>
    Private Sub cmbBatchAction_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBatchAction.SelectedIndexChanged
        If Go_Selected = False Then
            Exit Sub
        End If
        If cmbBatchAction.Text = "Increment" Then
            lblBy.Text = "[ % ]"
        ElseIf cmbBatchAction.Text = "Decrement" Then
            lblBy.Text = "[ % ]"
        Else
            lblBy.Text = "[ Cash ]"
        End If

    End Sub

    ''' <summary>
    ''' Reloads the stock for the chosen type unless Go_Selected is False, as it is during cmdApply.
    ''' </summary>
    Private Sub cmbBatchtype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBatchtype.SelectedIndexChanged
        If Go_Selected = False Then
            Exit Sub
        End If
        GET_STOCK_FROM_SELECTED_TYPE()
    End Sub

    Private Sub cmbBatchstockid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBatchstockid.SelectedIndexChanged

        If Go_Selected = False Then
            Exit Sub
        End If
        GET_SPECIFIC_MYSHOP_PRODUCTS()
    End Sub
    ''' <summary>
    ''' Fills the detail boxes for the product just selected in the checklist; this handler has no
    ''' Go_Selected guard. Reset drops the previous tables so Tables(0) holds this query's result.
    ''' Only the first matching row is read. With no match the boxes keep their earlier values, and
    ''' the second query uses whatever stock id txtBstockid already held.
    ''' </summary>
    Private Sub chklpdt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chklpdt.SelectedIndexChanged
        Dim Tbl_Obj As DataTable
        Dim M_record As Integer

        Dim Tbl_Obj2 As DataTable
        Dim M_record2 As Integer
        v11DataSet.Reset()
        ' Doubling single quotes keeps a name such as Baker's Loaf inside the SQL string literal.
        v11DataAdapter.SelectCommand.CommandText = "SELECT fstockid,fcostperitem,fpreviousprice FROM tbMyShopType WHERE ftypename = '" & Replace(chklpdt.Text, "'", "''") & "'"
        v11DataAdapter.Fill(v11DataSet)
        Tbl_Obj = v11DataSet.Tables(0)
        M_record = Tbl_Obj.Rows.Count
        If Not M_record = 0 Then
            txtBstockid.Text = Convert.ToString(Tbl_Obj.Rows(0).Item(0))
            txtcurrentprice.Text = Convert.ToDouble(Tbl_Obj.Rows(0).Item(1))
            txtpreviousprice.Text = Convert.ToDouble(Tbl_Obj.Rows(0).Item(2))
        End If

        v11DataSet.Reset()
        ' Sold, remaining and status come from tbStock for the stock id filled above.
        v11DataAdapter.SelectCommand.CommandText = "SELECT fstocksold,fstockremaining,fst FROM tbStock WHERE fstockid = '" & Replace(txtBstockid.Text, "'", "''") & "'"
        v11DataAdapter.Fill(v11DataSet)
        Tbl_Obj2 = v11DataSet.Tables(0)
        M_record2 = Tbl_Obj2.Rows.Count
        If Not M_record2 = 0 Then
            txtsold.Text = Convert.ToInt64(Tbl_Obj2.Rows(0).Item(0))
            txtremain.Text = Convert.ToInt64(Tbl_Obj2.Rows(0).Item(1))
            txtBtype.Text = Convert.ToString(Tbl_Obj2.Rows(0).Item(2))
        End If
        ' Previews the new price using the current action and figure.
        CalcNewPrice()

    End Sub
    ''' <summary>
    ''' A preview only: it writes txtnewprice and changes no data. Example with current price 200
    ''' and figure 10: Increment gives 220.00, Decrement gives 180.00, and Cash adds the figure as
    ''' money for 210.00. Reverse or a blank action leaves txtnewprice untouched.
    ''' </summary>
    Private Sub CalcNewPrice()
        If cmbBatchAction.Text = "Increment" Then
            txtnewprice.Text = FormatNumber((Val(txtcurrentprice.Text) + (Val(txtcurrentprice.Text) * Val(txtBatchPercent.Text) / 100)), 2, , , TriState.False)
        ElseIf cmbBatchAction.Text = "Decrement" Then
            txtnewprice.Text = FormatNumber((Val(txtcurrentprice.Text) - (Val(txtcurrentprice.Text) * Val(txtBatchPercent.Text) / 100)), 2, , , TriState.False)
        ElseIf cmbBatchAction.Text = "Cash" Then
            txtnewprice.Text = FormatNumber((Val(txtcurrentprice.Text) + Val(txtBatchPercent.Text)), 2, , , TriState.False)
        End If
    End Sub
    ''' <summary>
    ''' Applies the chosen action to every ticked product, then records the batch and optionally
    ''' logs it. Steps run in order: privilege and input checks, batch number, product count, two
    ''' Yes/No confirmations, price updates, batch insert, log insert. The batch and log rows are
    ''' written only if APPLY_PRICE_CHANGE returns without throwing.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim batchno As String
        Dim reverse_val As String
        Dim no_selected As Integer
        Dim logtransaction As String
        Dim amt As Double
        ' The flag is stored in the batch row as "Yes" or "No" and read back by
        ' cmbBatchNo_SelectedIndexChanged.
        If chkReverse.Checked = True Then
            reverse_val = "Yes"
        Else
            reverse_val = "No"
        End If

        ' Only users whose f_stock is "Yes" may apply changes. A blank batch type exits without a
        ' message, while a blank action or figure shows a prompt. A non-numeric figure passes this
        ' check and Val reads it as 0.
        If f_stock = "Yes" Then
            If cmbBatchtype.Text = "" Then

                Exit Sub
            ElseIf cmbBatchAction.Text = "" Then
                MsgBox("Please select type of application .", MsgBoxStyle.Exclamation, "Action")
                Exit Sub
            ElseIf txtBatchPercent.Text = "" Then
                MsgBox("Please select the applicable percentage or cash.", MsgBoxStyle.Exclamation, "Percent/Cash")
                txtBatchPercent.Focus()
                Exit Sub
            End If
        Else
            MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Applying Price Change")
            Exit Sub
        End If

        batchno = ""
        ' Handlers that test Go_Selected return at once while it is False, so the batch number and
        ' action set by code below do not reload the batch or stock lists. Finally sets it back.
        Go_Selected = False
        Try

            ' The number is a prefix plus day, month, year, minute and second, joined without
            ' padding or separators; the hour is not part of it. Example: day 5, month 11, minute
            ' 7, second 3 gives "UP511", then the four-digit year, then "73".
            If chkReverse.Checked = False Then
                If cmbBatchAction.Text = "Increment" Then
                    batchno = "UP" & Now.Day & Now.Month & Now.Year & Now.Minute & Now.Second
                ElseIf cmbBatchAction.Text = "Decrement" Then
                    batchno = "DOWN" & Now.Day & Now.Month & Now.Year & Now.Minute & Now.Second
                ElseIf cmbBatchAction.Text = "Cash" Then
                    batchno = "CASH" & Now.Day & Now.Month & Now.Year & Now.Minute & Now.Second
                End If
            Else

                ' Reverse ignores the selected action and switches it to "Reverse", which picks
                ' the restore branch in APPLY_PRICE_CHANGE and is the action stored in the batch
                ' row. The switch happens before the count check and confirmations, so the action
                ' box still reads "Reverse" if the user stops there.
                batchno = "REV" & Now.Day & Now.Month & Now.Year & Now.Minute & Now.Second
                cmbBatchAction.Text = "Reverse"
            End If

            ' Exit Sub inside the Try still runs Finally, so Go_Selected is restored on every
            ' early exit below.
            no_selected = chklpdt.CheckedItems.Count
            If no_selected = 0 Then
                MsgBox("You have not selected any product to apply change price settings.", MsgBoxStyle.Critical, "No products selected!")
                Exit Sub
            Else
                If MsgBox("You have selected " & no_selected & " product items to apply the changes specified." & vbNewLine & _
                          "The change is critical and cannot be undone unless you apply a reverse action to the items." & vbNewLine & _
                          "Do you want to continue?", MsgBoxStyle.YesNo, "Price Change") = MsgBoxResult.Yes Then
                    If MsgBox("The change is critical and cannot be undone unless you apply a reverse action to the items." & vbNewLine & _
                               "Do you want to continue?", MsgBoxStyle.YesNo, "Final warning!") = MsgBoxResult.Yes Then
                        ' The batch number joins the list only once both warnings are answered
                        ' Yes. The Catch removes it again if a later step throws.
                        cmbBatchNo.Items.Add(batchno)
                        cmbBatchNo.Text = batchno

                        APPLY_PRICE_CHANGE()

                        ' The figure is stored through Val, so it is numeric text. fbatchstocktype
                        ' and fbatchstockid take whatever the batch type and stock id boxes show.
                        v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbStockPriceChangeBatch(fbatchno,fbatchstocktype,fbatchstockid,fbatchaction,fbatchpercent,fbatchdate,freverse,fbatchuid)VALUES('" & _
                            Replace(cmbBatchNo.Text, "'", "''") & "' , '" & _
                            Replace(cmbBatchtype.Text, "'", "''") & "' , '" & Replace(cmbBatchstockid.Text, "'", "''") & "' , '" & Replace(cmbBatchAction.Text, "'", "''") & "' , '" & Val(txtBatchPercent.Text) & "' , '" & Now.Date & "' , '" & reverse_val & "' , '" & Replace(fappuserid, "'", "''") & "')"

                        v11Connection.Open()
                        v11DataAdapter.InsertCommand.ExecuteNonQuery()
                        v11Connection.Close()

                        ' The log row records the figure as the amount and fixed zeros for
                        ' discount, tax and net total.
                        If floggingstatus = "Yes" Then
                            logtransaction = "Price change application: " & cmbBatchNo.Text
                            amt = Val(txtBatchPercent.Text)
                            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & Replace(fappuserid, "'", "''") & "' , '" & Replace(logtransaction, "'", "''") & "' , '" & amt & "' , '" & "0" & "' , '" & "0" & "' , '" & "0" & "' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"


                            v11Connection.Open()
                            v11DataAdapter.InsertCommand.ExecuteNonQuery()
                            v11Connection.Close()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")

            ' After a failure in the update or the inserts, Text still holds the new number, so
            ' the entry added above is removed.
            cmbBatchNo.Items.Remove(cmbBatchNo.Text)

        Finally
            Go_Selected = True
        End Try
    End Sub
    ''' <summary>
    ''' For each ticked product name, reads its current and previous price, computes the new price,
    ''' and writes it back, moving the old current price into fpreviousprice. This keeps one level
    ''' of history. Example: cost 200 and previous 180, Increment 10 gives cost 220 and previous
    ''' 200. Reverse then gives cost 200 and previous 220, and a second Reverse swaps them back.
    ''' </summary>
    Private Sub APPLY_PRICE_CHANGE()
        Dim Tbl_Obj As DataTable
        Dim M_record As Integer

        Dim chk As String

        Dim previous_price As Double
        Dim current_price As Double
        Dim NEW_PRICE As Double

        Try

            previous_price = 0
            ' The connection is opened and closed around each update, so products updated before
            ' an exception stay updated.
            For Each chk In chklpdt.CheckedItems
                v11DataSet.Reset()
                v11DataAdapter.SelectCommand.CommandText = "SELECT fcostperitem,fpreviousprice FROM tbMyShopType WHERE ftypename = '" & Replace(chk, "'", "''") & "'"
                v11DataAdapter.Fill(v11DataSet)
                Tbl_Obj = v11DataSet.Tables(0)
                M_record = Tbl_Obj.Rows.Count
                ' With no row, current and previous keep the prior product's values (0 for the
                ' first). The update's WHERE names the same missing product, so it matches no row.
                If Not M_record = 0 Then
                    current_price = Convert.ToDouble(Tbl_Obj.Rows(0).Item(0))
                    previous_price = Convert.ToDouble(Tbl_Obj.Rows(0).Item(1))

                End If

                '******************************INCREMENTING PRICE BY PERCENTAGE ********************************
                If cmbBatchAction.Text = "Increment" Then
                    ' FormatNumber rounds to 2 places. With grouping off it returns text like
                    ' "1234.50" with no separators, which converts back into the Double NEW_PRICE.
                    NEW_PRICE = FormatNumber((current_price + (current_price * Val(txtBatchPercent.Text) / 100)), 2, , , TriState.False)

                    '*******************************DECREMENTING PRICE BY PERCENTAGE *********************************
                ElseIf cmbBatchAction.Text = "Decrement" Then
                    NEW_PRICE = FormatNumber((current_price - (current_price * Val(txtBatchPercent.Text) / 100)), 2, , , TriState.False)
                ElseIf cmbBatchAction.Text = "Cash" Then
                    NEW_PRICE = FormatNumber((current_price + Val(txtBatchPercent.Text)), 2, , , TriState.False)

                ElseIf cmbBatchAction.Text = "Reverse" Then
                    ' Reverse restores the stored previous price rather than computing one.
                    NEW_PRICE = previous_price
                End If


                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbMyShopType SET fcostperitem='" & NEW_PRICE & "', fpreviousprice='" & current_price & "' WHERE ftypename= '" & Replace(chk, "'", "''") & "'"
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()
            Next

            MsgBox("Changes applied to selected product items successfully.", MsgBoxStyle.Information, "Price Change")
        Catch ex As Exception
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()
            ' The caller shows the error and records no batch for a change that stopped partway.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Loads a saved batch into the batch controls when a batch number is picked. It is skipped
    ''' while Go_Selected is False, as when cmdApply sets the number itself. Columns are read by
    ''' position from SELECT *, so this mapping depends on the table's column order. With no record,
    ''' the controls are blanked and the reverse box is cleared. Any exception is swallowed, leaving
    ''' whatever controls were already set.
    ''' </summary>
    Private Sub cmbBatchNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBatchNo.SelectedIndexChanged

        If Go_Selected = False Then
            Exit Sub
        End If
        Try
            Dim Tbl_Obj As DataTable
            Dim M_record As Integer
            v11DataSet.Reset()
            v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbStockPriceChangeBatch WHERE fbatchno = '" & Replace(cmbBatchNo.Text, "'", "''") & "'"
            v11DataAdapter.Fill(v11DataSet)
            Tbl_Obj = v11DataSet.Tables(0)
            M_record = Tbl_Obj.Rows.Count
            Dim reverse_value As String
            Dim stock_id As String = ""

            If M_record > 0 Then

                reverse_value = Convert.ToString(Tbl_Obj.Rows(0).Item(7))
                cmbBatchAction.Text = Convert.ToString(Tbl_Obj.Rows(0).Item(3))
                txtBatchPercent.Text = Convert.ToDouble(Tbl_Obj.Rows(0).Item(4))
                dateBatchNo.Text = Convert.ToDateTime(Tbl_Obj.Rows(0).Item(5))
                txtBatchUI.Text = Convert.ToString(Tbl_Obj.Rows(0).Item(6))
                ' The stock id is held here and applied last, after the batch type, so any
                ' reaction to the type change runs before the stock id is set.
                stock_id = Convert.ToString(Tbl_Obj.Rows(0).Item(2))
                cmbBatchtype.Text = Convert.ToString(Tbl_Obj.Rows(0).Item(1))
            Else
                cmbBatchtype.Text = ""
                cmbBatchstockid.Text = ""
                cmbBatchAction.Text = ""
                txtBatchPercent.Text = ""
                dateBatchNo.Text = Now.Date
                txtBatchUI.Text = ""
                chkReverse.Checked = False
                reverse_value = "No"


            End If
            If reverse_value = "Yes" Then

                chkReverse.Checked = True
            Else
                chkReverse.Checked = False
            End If
            cmbBatchstockid.Text = stock_id

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the type as typed into its note box, so the note defaults to the name. The expense,
    ''' stock type, discount and tax handlers below follow the same rule.
    ''' </summary>
    Private Sub txtMiscellaneousType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiscellaneousType.TextChanged
        txtMiscellaneousNote.Text = txtMiscellaneousType.Text
    End Sub

    Private Sub txtExpenseType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExpenseType.TextChanged
        txtExpenseNote.Text = txtExpenseType.Text
    End Sub

    Private Sub txtMStype_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMStype.TextChanged
        txtMSdesc.Text = txtMStype.Text
    End Sub

    Private Sub cmbDiscountName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDiscountName.TextChanged
        txtdnote.Text = cmbDiscountName.Text
    End Sub

    Private Sub cmbTaxName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxName.TextChanged
        txttaxnote.Text = cmbTaxName.Text
    End Sub
End Class
