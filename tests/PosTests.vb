''' <summary>
''' The point-of-sale screen (frmPOS): a sale built in the cart, and the transactions saved, found,
''' updated, deleted and previewed, each through the screen's own buttons, lists and menus.
''' </summary>
Public Class PosTests
    Inherits SessionTest

    ''' <summary>A fresh data file with four products (one locked), their stock, discounts, taxes and a customer; the screen open on it.</summary>
    Private Function OpenPos(Optional ByVal user As String = "admin") As frmPOS
        NewSession()
        ' Stapler, the OLD discount and the OLDTAX tax are locked, so tests can see them refused
        ' or left out of menus; each stock row starts with nothing sold.
        Exec("INSERT INTO tbMyShopType (ftypeid, ftypename, fstockid, flocked, fcostperitem, fbarcodeno) VALUES " &
             "(1, 'Pen', 'PEN', 'No', 2.5, '111'), (2, 'Exercise Book', 'BOOK', 'No', 10, '222'), (3, 'Stapler', 'STAPLER', 'Yes', 35, '333'), (4, 'Ream Paper', 'PAPER', 'No', 400, '444')")
        Exec("INSERT INTO tbStock (fstockid, ftotalstock, fstocksold, fstockremaining, fst) VALUES " &
             "('PEN', 100, 0, 100, 'STATIONERY'), ('BOOK', 50, 0, 50, 'STATIONERY'), ('STAPLER', 10, 0, 10, 'TOOLS'), ('PAPER', 20, 0, 20, 'STATIONERY')")
        Exec("INSERT INTO tbDiscount (fdname, fdtype, fdpercent, fdcash, flocked) VALUES ('TENPERCENT', 'Percent', 10, 0, 'No'), ('FIVECASH', 'Cash', 0, 5, 'No'), ('OLD', 'Cash', 0, 1, 'Yes')")
        Exec("INSERT INTO tbTax (ftaxname, ftaxrate, flocked) VALUES ('VAT', 15, 'No'), ('OLDTAX', 3, 'Yes')")
        Exec("INSERT INTO tbCustomer (fID, fName, famount) VALUES ('C1', 'Ama Mensah', 0)")
        If user <> "admin" Then
            ' A non-admin user gets f_myshop 'No' before its session starts; the clerk case in the
            ' update test relies on this to be refused.
            Exec("INSERT INTO tbUSER (fuserid, f_myshop) VALUES (?, 'No')", user)
            StartSession(user)
        End If
        Return Open(New frmPOS)
    End Function

    Private Sub Post(ByVal f As frmPOS, ByVal product As String, ByVal qty As String)
        f.cmbType.Text = product
        f.txtNoOfItem.Text = qty
        f.cmdPost.PerformClick()
    End Sub

    Private Sub Choose(ByVal menu As ContextMenuStrip, ByVal name As String)
        ' First throws InvalidOperationException when no item has exactly this text, so a misspelt
        ' or hidden menu entry fails the test.
        menu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = name).PerformClick()
    End Sub

    ''' <summary>A user's click on a row of one of the cart's columns.</summary>
    Private Sub ClickRow(ByVal box As ListBox, ByVal row As Integer)
        box.SelectedIndex = row
        ' Setting SelectedIndex raises no MouseClick, so the protected Control.OnMouseClick is
        ' invoked by reflection to run the form's click handler as for a left click.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    Private Function Column(ByVal box As ListBox) As String
        ' Joining with | lets one string assert both the order and the formatting of a cart
        ' column, e.g. "7.50|800.00".
        Return String.Join("|", box.Items.Cast(Of Object)().Select(Function(o) CStr(o)))
    End Function

    Private Function Stock(ByVal id As String) As String
        ' Gives sold/remaining, e.g. "4/96" after four of the 100 pens are sold.
        Dim r As DataRow = TestSupport.Rows("SELECT fstocksold, fstockremaining FROM tbStock WHERE fstockid = ?", id)(0)
        Return r.Item(0) & "/" & r.Item(1)
    End Function

    <Fact>
    Public Sub OpensOnANewSaleAndCloses()
        Dim f As frmPOS = OpenPos()
        ' Receipt numbers start at 1 on an empty file.
        Assert.Equal("1", f.txtReceipt.Text)
        Exec("INSERT INTO tbReceipt (freceiptno, fstatus) VALUES ('7', 'Receipt')")
        Post(f, "Pen", "2")
        f.txtCustomerName.Text = "C1"
        f.chkInvoice.Checked = True
        f.cmdNew.PerformClick()
        ' The next number follows the saved receipt 7 rather than a count of rows, which would
        ' give 2; starting a new sale also empties the cart and restores the defaults checked
        ' below.
        Assert.Equal("8", f.txtReceipt.Text)
        Assert.Equal(0, f.boxItem.Items.Count + f.boxAmount.Items.Count + f.boxItemID.Items.Count)
        Assert.Equal("", f.txtSubTotal.Text & f.txtNetTotal.Text & f.txtDisTaxable.Text)
        Assert.Equal("Cherished Customer|Normal sales|Receipt|False", f.txtCustomerName.Text & "|" & f.txtNote.Text & "|" & f.cmbReceiptStatus.Text & "|" & f.chkInvoice.Checked)
        Assert.Equal("admin|Cedi", f.txtUI.Text & "|" & f.txtCurrency1.Text)
        ' The discount menu holds its header entry and the unlocked discounts only; OLD is left
        ' out.
        Assert.Equal("Apply discount|FIVECASH|TENPERCENT", String.Join("|", f.cmenuDiscount.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text)))
        Assert.Equal("<status>|Deleted|Invoice|Receipt|Updated", String.Join("|", f.cmbReceiptStatus.Items.Cast(Of String)()))
        f.cmdClose.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub ChoosesAProductFromTheListTheLookupOrItsBarcode()
        Dim f As frmPOS = OpenPos()
        Exec("UPDATE tbStock SET fstocksold = 30, fstockremaining = 70 WHERE fstockid = 'PEN'")
        f.cmbType.Text = "Pen"
        ' The stock UPDATE ran after the screen opened, yet the bar shows 70 remaining, so stock
        ' is read when the product is chosen.
        Assert.Equal("1|2.50|70", f.cmbTypeID.Text & "|" & f.txtCostPerItem.Text & "|" & f.pblevel.Value)
        Assert.Contains("70", f.lblStockRemaining.Text)

        ' The handler runs on the lookup dialog that the next button opens, searching for ream and
        ' selecting it.
        OnDialog(Sub(d)
                     Dim lov As s_lov = CType(d, s_lov)
                     lov.txtSearch.Text = "ream"
                     lov.cmdFind.PerformClick()
                     lov.cmdSelect.PerformClick()
                 End Sub)
        f.cmdproductLOV.PerformClick()
        Assert.Equal("Ream Paper|4|400.00", f.cmbType.Text & "|" & f.cmbTypeID.Text & "|" & f.txtCostPerItem.Text)

        f.txtBarcode.Text = "222"
        f.cmdFindBarcode.PerformClick()
        Assert.Equal("Exercise Book|10.00", f.cmbType.Text & "|" & f.txtCostPerItem.Text)
        f.txtBarcode.Text = "999"
        f.cmdFindBarcode.PerformClick()
        Assert.Equal("This barcode does not exist.", LastMessage())
        ' An unknown barcode leaves the product chosen before it unchanged.
        Assert.Equal("Exercise Book", f.cmbType.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub AddsLinesAndRefusesALockedProductOrNoQuantity()
        Dim f As frmPOS = OpenPos()
        Post(f, "Pen", "3")
        Post(f, "Ream Paper", "2")
        ' The locked Stapler and the zero quantity are both refused without adding a line, leaving
        ' only Pen and Ream Paper.
        Post(f, "Stapler", "1")
        Assert.Equal("Selected Product is locked. Please see the administrator for any help.", LastMessage())
        Post(f, "Exercise Book", "0")
        Assert.Equal("Please enter the number of items.", LastMessage())
        Assert.Equal("1|4", Column(f.boxItemID))
        Assert.Equal("Pen|Ream Paper", Column(f.boxItem))
        Assert.Equal("3|2", Column(f.boxQty))
        ' 3 × 2.50 = 7.50 and 2 × 400 = 800.00; with no discount or tax, the subtotal,
        ' txtDisTaxable and the net total all come to 807.50.
        Assert.Equal("7.50|800.00", Column(f.boxAmount))
        Assert.Equal("807.50|807.50|807.50", f.txtSubTotal.Text & "|" & f.txtDisTaxable.Text.Replace(",", "") & "|" & f.txtNetTotal.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub AppliesItemAndSaleDiscountsAndTaxes()
        Dim f As frmPOS = OpenPos()
        Post(f, "Pen", "4")
        f.cmbType.Text = "Ream Paper"
        f.txtNoOfItem.Text = "3"
        f.cmdDiscount.PerformClick()
        Choose(f.cmenuDiscount, "TENPERCENT")
        f.cmdTax.PerformClick()
        Choose(f.cmenuTax, "VAT")
        ' Item-level figures come from the gross 3 × 400 = 1200: 10% gives 120.00 and 15% VAT
        ' gives 180.00, the tax not being taken on the discounted 1080.
        Assert.Equal("TENPERCENT 120.00 VAT 180.00", f.txtdname.Text & " " & f.txtDiscount.Text & " " & f.txttname.Text & " " & f.txtTax.Text)
        f.cmdPost.PerformClick()
        Assert.Equal("0.00|120.00", Column(f.boxDiscount))
        Assert.Equal("0.00|180.00", Column(f.boxTax))
        ' The Ream Paper line amounts to 1200 − 120 + 180 = 1260.
        Assert.Equal("10.00|1260.00", Column(f.boxAmount))
        ' The item discount boxes are emptied after posting, so the next line does not inherit the
        ' discount.
        Assert.Equal("", f.txtdname.Text & f.txtDiscount.Text)
        ' The subtotal adds gross amounts (10 + 1200), txtDisTaxable holds only the line with no
        ' item discount or tax (10), and the net total adds the line amounts (10 + 1260).
        Assert.Equal("1210.00|10.00|1270.00", f.txtSubTotal.Text & "|" & f.txtDisTaxable.Text & "|" & f.txtNetTotal.Text)

        f.cmbDiscount_.PerformClick()
        Choose(f.cmenuDiscount, "FIVECASH")
        f.cmbTax_.PerformClick()
        Choose(f.cmenuTax, "VAT")
        ' Sale-level discount and tax work on txtDisTaxable (10.00): FIVECASH takes 5.00 and VAT
        ' at 15% adds 1.50, so the net total becomes 1270 − 5 + 1.50 = 1266.50.
        Assert.Equal("FIVECASH 5.00 VAT 1.50", f.txtdname_.Text & " " & f.txtDiscount_.Text & " " & f.txttname_.Text & " " & f.txtTax_.Text)
        Assert.Equal("1266.50", f.txtNetTotal.Text)
        f.cmbDiscount_.PerformClick()
        Choose(f.cmenuDiscount, "TENPERCENT")
        ' A second sale discount replaces the first rather than adding to it: 10% of 10 is 1.00,
        ' and 1270 − 1 + 1.50 = 1270.50.
        Assert.Equal("1.00|1270.50", f.txtDiscount_.Text & "|" & f.txtNetTotal.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub RemovesALineAndChangesAQuantity()
        Dim f As frmPOS = OpenPos()
        Post(f, "Pen", "4")
        Post(f, "Exercise Book", "2")
        f.cmbType.Text = "Ream Paper"
        f.txtNoOfItem.Text = "3"
        f.cmdDiscount.PerformClick()
        Choose(f.cmenuDiscount, "TENPERCENT")
        f.cmdPost.PerformClick()
        Dim shown As String = ""
        OnDialog(Sub(d)
                     shown = d.GetType().Name
                     d.Close()
                 End Sub)
        f.cmdRemoveItem.PerformClick()
        ' With no row clicked, Remove only opens the help dialog and the cart keeps its three
        ' lines.
        Assert.Equal("frmRemoveItem", shown)
        Assert.Equal(3, f.boxItem.Items.Count)

        ' Taking out a plain line keeps the other line's item discount in the net total.
        ClickRow(f.boxItem, 1)
        f.cmdRemoveItem.PerformClick()
        Assert.Equal("Pen|Ream Paper", Column(f.boxItem))
        Assert.Equal("1|4", Column(f.boxItemID))
        ' Removing Exercise Book (2 × 10 = 20) takes 20 from the subtotal 1230, from the 30 in
        ' txtDisTaxable and from the net total 1110.
        Assert.Equal("1210.00|10.00|1090.00", f.txtSubTotal.Text & "|" & f.txtDisTaxable.Text & "|" & f.txtNetTotal.Text)

        ClickRow(f.boxItem, 0)
        f.txtNoOfItem.Text = "6"
        f.cmdQtyChange.PerformClick()
        ' Changing the quantity adds the line again at the end, so Pen now follows Ream Paper; its
        ' amount 6 × 2.50 = 15 replaces the 10 in every total.
        Assert.Equal("Ream Paper|Pen", Column(f.boxItem))
        Assert.Equal("3|6", Column(f.boxQty))
        Assert.Equal("1215.00|15.00|1095.00", f.txtSubTotal.Text & "|" & f.txtDisTaxable.Text & "|" & f.txtNetTotal.Text)

        ' Posting a discounted line and removing it restores every total.
        ClickRow(f.boxItem, 0)
        f.cmdRemoveItem.PerformClick()
        ' Removing Ream Paper takes away its gross 1200 and its net 1080, leaving 15 in all three
        ' boxes.
        Assert.Equal("15.00|15.00|15.00", f.txtSubTotal.Text & "|" & f.txtDisTaxable.Text & "|" & f.txtNetTotal.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub TenderedAmountGivesTheChange()
        Dim f As frmPOS = OpenPos()
        Post(f, "Ream Paper", "3")
        f.txtAmountTendered.Text = "1000"
        ' The change is worked out as the tendered text changes: 1000 is short of the 1200 due and
        ' is refused as credit, while 1250 leaves 50.00.
        Assert.Equal("Please, no credit", f.txtChangeAmount.Text)
        f.txtAmountTendered.Text = "1250"
        Assert.Equal("50.00", f.txtChangeAmount.Text)
        f.Close()
    End Sub

    ''' <summary>A saved sale: Pen x4 and Ream Paper x3 with 10% off and VAT, for C1, as a receipt or an invoice.</summary>
    Private Function SaveSale(ByVal f As frmPOS, ByVal invoice As Boolean) As String
        Post(f, "Pen", "4")
        f.cmbType.Text = "Ream Paper"
        f.txtNoOfItem.Text = "3"
        f.cmdDiscount.PerformClick()
        Choose(f.cmenuDiscount, "TENPERCENT")
        f.cmdTax.PerformClick()
        Choose(f.cmenuTax, "VAT")
        f.cmdPost.PerformClick()
        f.txtCustomerName.Text = "C1"
        f.chkInvoice.Checked = invoice
        Dim number As String = f.txtReceipt.Text
        f.cmdAdd.PerformClick()
        Return number
    End Function

    <Fact>
    Public Sub SavesAReceiptAndAnInvoice()
        Dim f As frmPOS = OpenPos()
        Dim number As String = SaveSale(f, False)
        Assert.Equal("Transaction saved successfully.", LastMessage())
        Dim r As DataRow = TestSupport.Rows("SELECT * FROM tbReceipt WHERE freceiptno = ?", number)(0)
        ' The receipt row carries no sale-level discount or tax, only the gross 1210 and the net
        ' 1270 of its lines.
        Assert.Equal("1210|0|0|1270|C1|Receipt|Normal sales|admin", String.Join("|", {r("famt"), r("fdiscount"), r("ftax"), r("fnettotal"), r("fcustomer"), r("fstatus"), r("fnote"), r("fuserid")}))
        Dim lines = TestSupport.Rows("SELECT ftypeid, ftypename, famt, fdiscount, ftax, fnettotal, fstatus, fID, fqty, fprice FROM tbReceiptDetails WHERE freceiptno = ?", number)
        Assert.Equal("1|Pen|10|0|0|10|Receipt|C1|4|2.5", String.Join("|", lines(0).ItemArray))
        Assert.Equal("4|Ream Paper|1200|120|180|1260|Receipt|C1|3|400", String.Join("|", lines(1).ItemArray))
        ' Saving a receipt takes stock: 4 pens (100 → 96) and 3 reams (20 → 17).
        Assert.Equal("4/96 3/17", Stock("PEN") & " " & Stock("PAPER"))
        ' The customer's amount grows by the net total, 1270.
        Assert.Equal(1270.0, CDbl(TestSupport.Rows("SELECT famount FROM tbCustomer")(0)(0)))
        Assert.Equal("Receipt created: " & number, TestSupport.Rows("SELECT factivity FROM tbLOG")(0)(0))
        f.cmdAdd.PerformClick()
        Assert.Equal("This transaction number already exists.", LastMessage())

        f.cmdNew.PerformClick()
        Dim invoiceNo As String = SaveSale(f, True)
        Assert.Equal("Invoice", TestSupport.Rows("SELECT fstatus FROM tbReceipt WHERE freceiptno = ?", invoiceNo)(0)(0))
        ' Saving an invoice leaves the stock as it was.
        Assert.Equal("4/96 3/17", Stock("PEN") & " " & Stock("PAPER"))
        f.cmdNew.PerformClick()
        f.cmdAdd.PerformClick()
        Assert.Equal("There is no item in the cart.", LastMessage())
        f.Close()
    End Sub

    <Fact>
    Public Sub FindsASavedReceipt()
        Dim f As frmPOS = OpenPos()
        Dim number As String = SaveSale(f, False)
        f.cmdNew.PerformClick()
        f.txtReceipt.Text = number
        f.cmdQuery.PerformClick()
        Assert.Equal("C1|Receipt", f.txtCustomerName.Text & "|" & f.cmbReceiptStatus.Text)
        Assert.Equal("Pen|Ream Paper", Column(f.boxItem))
        Assert.Equal("2.50|400.00", Column(f.boxPrice))
        Assert.Equal("4|3", Column(f.boxQty))
        Assert.Equal("10.00|1260.00", Column(f.boxAmount))
        Assert.Equal("1210.00|10.00|1270.00", f.txtSubTotal.Text & "|" & f.txtDisTaxable.Text & "|" & f.txtNetTotal.Text)
        Post(f, "Pen", "1")
        ' A queried transaction cannot take new lines; adding one asks for a new sale.
        Assert.Equal("Click on Start new sale button to continue.", LastMessage())
        f.txtReceipt.Text = "77"
        f.cmdQuery.PerformClick()
        Assert.Equal("This transaction number does not exist.", LastMessage())
        f.Close()
    End Sub

    <Fact>
    Public Sub UpdatesAReceiptAndTurnsAnInvoiceIntoOne()
        Dim f As frmPOS = OpenPos()
        Dim number As String = SaveSale(f, False)
        ' txtReceipt still holds the saved number, so Query reloads that receipt.
        f.cmdQuery.PerformClick()
        f.txtNote.Text = "Paid by cheque"
        f.cmbReceiptStatus.Text = "Updated"
        f.cmdUpdate.PerformClick()
        Assert.Equal("Transaction updated successfully.", LastMessage())
        Assert.Equal("Paid by cheque|Updated", String.Join("|", TestSupport.Rows("SELECT fnote, fstatus FROM tbReceipt WHERE freceiptno = ?", number)(0).ItemArray))
        f.chkInvoice.Checked = True
        f.cmdUpdate.PerformClick()
        ' A receipt may not become an invoice, though an invoice may become a receipt, as below.
        Assert.Equal("You cannot change a transation into an invoice.", LastMessage())

        f.cmdNew.PerformClick()
        Dim invoiceNo As String = SaveSale(f, True)
        f.cmdNew.PerformClick()
        f.txtReceipt.Text = invoiceNo
        f.cmdQuery.PerformClick()
        f.chkInvoice.Checked = False
        f.cmdUpdate.PerformClick()
        Assert.Equal("Receipt", TestSupport.Rows("SELECT fstatus FROM tbReceipt WHERE freceiptno = ?", invoiceNo)(0)(0))
        Assert.Equal(2, TestSupport.Rows("SELECT * FROM tbReceiptDetails WHERE freceiptno = ? AND fstatus = 'Receipt'", invoiceNo).Count)
        ' Turning the invoice into a receipt takes its stock at that point: pens 4 + 4 = 8 sold of
        ' 100, reams 3 + 3 = 6 of 20.
        Assert.Equal("8/92 6/14", Stock("PEN") & " " & Stock("PAPER"))
        ' The customer's balance ends at 2540, two sales of 1270.
        Assert.Equal(2540.0, CDbl(TestSupport.Rows("SELECT famount FROM tbCustomer")(0)(0)))
        f.Close()

        ' OpenPos starts a new data file with the clerk, whose f_myshop is No.
        f = OpenPos("clerk")
        f.cmdUpdate.PerformClick()
        Assert.Equal("You are not privileged to do this task. Contact the administrator for any assistance.", LastMessage())
        f.Close()
    End Sub

    <Fact>
    Public Sub DeletesAReceiptOnceAndAnInvoiceWithoutStock()
        Dim f As frmPOS = OpenPos()
        Dim number As String = SaveSale(f, False)
        ' By its use here, Answer supplies Yes to the confirmation that the next delete asks for.
        Answer("Yes")
        f.cmdDelete.PerformClick()
        Assert.Equal("Transaction has been deleted successfully.", LastMessage())
        Assert.Equal("Deleted|Deleted|Deleted", String.Join("|", TestSupport.Rows("SELECT fstatus FROM tbReceipt WHERE freceiptno = ? UNION ALL SELECT fstatus FROM tbReceiptDetails WHERE freceiptno = ?", number, number).Cast(Of DataRow)().Select(Function(r) r(0))))
        ' Deleting a receipt marks the header and both lines Deleted, returns all stock and takes
        ' the 1270 back off the customer, leaving 0.
        Assert.Equal("0/100 0/20", Stock("PEN") & " " & Stock("PAPER"))
        Assert.Equal(0.0, CDbl(TestSupport.Rows("SELECT famount FROM tbCustomer")(0)(0)))
        Assert.Equal(Drawing.Color.Red, f.boxAmount.ForeColor)
        f.cmdDelete.PerformClick()
        ' A second delete is refused, and so is any update of a deleted transaction.
        Assert.Equal("This transaction has already been deleted.", LastMessage())
        f.cmdUpdate.PerformClick()
        Assert.Equal("This transaction is deleted. Update is not allowed.", LastMessage())

        f.cmdNew.PerformClick()
        ' A new sale sets the amount column back from red to olive.
        Assert.Equal(Drawing.Color.Olive, f.boxAmount.ForeColor)
        Dim invoiceNo As String = SaveSale(f, True)
        f.cmbReceiptStatus.Text = "Updated" ' still an invoice that took no stock
        f.cmdUpdate.PerformClick()
        Answer("Yes")
        f.cmdDelete.PerformClick()
        Assert.Equal("Deleted|Deleted", TestSupport.Rows("SELECT fstatus FROM tbReceipt WHERE freceiptno = ?", invoiceNo)(0)(0) & "|" & f.cmbReceiptStatus.Text)
        ' The invoice never took stock, so its delete returns none, and the counts stay 0/100 and
        ' 0/20.
        Assert.Equal("0/100 0/20", Stock("PEN") & " " & Stock("PAPER"))
        f.cmdUpdate.PerformClick()
        Assert.Equal("This transaction is deleted. Update is not allowed.", LastMessage())
        f.cmdAdd.PerformClick()
        Assert.Equal("This transaction number already exists.", LastMessage())
        ' A deleted number cannot be saved again, and its row stays Deleted.
        Assert.Equal("Deleted", TestSupport.Rows("SELECT fstatus FROM tbReceipt WHERE freceiptno = ?", invoiceNo)(0)(0))
        f.Close()
    End Sub

    <Fact>
    Public Sub PreviewsAndOpensTheCustomerAndStatusDialogs()
        Dim f As frmPOS = OpenPos()
        f.cmdPrint.PerformClick()
        Assert.True(f.CryRptView.Visible)
        Assert.IsType(Of Transaction)(f.CryRptView.ReportSource)
        ' The report is filtered to the receipt on screen, number 1.
        Assert.Contains("'1'", f.CryRptView.SelectionFormula)
        f.cmdPrint.PerformClick()
        ' A second Print hides the viewer again.
        Assert.False(f.CryRptView.Visible)

        OnDialog(Sub(d)
                     Dim lov As s_lov = CType(d, s_lov)
                     lov.txtSearch.Text = "ama"
                     lov.cmdFind.PerformClick()
                     lov.cmdSelect.PerformClick()
                 End Sub)
        f.cmdCustomerID.PerformClick()
        ' The customer lookup puts the chosen customer's ID, not its name, into txtCustomerName.
        Assert.Equal("C1", f.txtCustomerName.Text)

        Dim shown As New List(Of String)
        For i As Integer = 1 To 2
            ' Two handlers are queued for the next two dialogs, in order; each records the
            ' dialog's type and closes it.
            OnDialog(Sub(d)
                         shown.Add(d.GetType().Name)
                         d.Close()
                     End Sub)
        Next
        f.cmdManageCustomer.PerformClick()
        Exec("INSERT INTO tbReceiptStatus (fstatus) VALUES ('Credit')")
        f.cmdStatus.PerformClick()
        Assert.Equal("frmCustomer|frmReceiptStatus", String.Join("|", shown))
        Assert.Contains("Credit", f.cmbReceiptStatus.Items.Cast(Of String)())
        ' After the status dialog the list includes Credit, inserted just before it opened, and
        ' Receipt stays selected.
        Assert.Equal("Receipt", f.cmbReceiptStatus.Text)
        f.Close()
    End Sub

End Class
