''' <summary>
''' Checks what the settings form loads on opening, how its lookup buttons fill their fields and how
''' Back behaves on the stock type page. OpenSettings seeds two stock types, two stocks, one
''' product, discount, tax and batch in a new data file, then opens the form so its lists load from
''' them. Pick queues the list dialog's answer before pressing a lookup button on that button's own
''' page.
''' </summary>
Public Class SettingsViewTests
    Inherits SessionTest

    Private Function OpenSettings() As frmSettings
        NewSession()
        ' Two of each kind where order matters, so the sorted lists can be checked; one each of
        ' the rest.
        Exec("INSERT INTO tbStockType (fst, fstnote, fnoofst) VALUES ('PENS', 'Pens', 10), ('PAPER', 'Paper', 5)")
        Exec("INSERT INTO tbStock (fstockid, ftotalstock, fstocksold, fstockremaining, fstockamt, fst) VALUES ('BIC01', 10, 2, 8, 50, 'PENS'), ('A4R', 5, 0, 5, 100, 'PAPER')")
        Exec("INSERT INTO tbMyShopType (ftypeid, ftypename, fstockid, fpreviousprice, fcostperitem) VALUES (1, 'BIC PEN BLUE', 'BIC01', 2, 3)")
        Exec("INSERT INTO tbDiscount (fdname, fdtype, fdpercent) VALUES ('STAFF', 'Percent', 10)")
        Exec("INSERT INTO tbTax (ftaxname, ftaxrate) VALUES ('VAT', 15)")
        Exec("INSERT INTO tbStockPriceChangeBatch (fbatchno, fbatchaction) VALUES ('UP1122026', 'Increment')")
        Return Open(New frmSettings)
    End Function

    ''' <summary>Goes to the lookup button's page, presses it and, in the list it opens, searches and selects the first row.</summary>
    Private Sub Pick(ByVal lookup As Button, ByVal search As String)
        ' Registered before the click, so the dialog is answered as soon as it opens: search,
        ' find, then select the first row.
        OnDialog(Sub(d)
                     Dim lov As s_lov = CType(d, s_lov)
                     lov.txtSearch.Text = search
                     lov.cmdFind.PerformClick()
                     lov.cmdSelect.PerformClick()
                 End Sub)
        ' The button is expected to sit directly on a TabPage inside a TabControl; that page is
        ' selected first.
        CType(lookup.Parent.Parent, TabControl).SelectedTab = CType(lookup.Parent, TabPage)
        lookup.PerformClick()
    End Sub

    Private Shared Function Items(ByVal list As ComboBox) As String
        ' Joins the items with commas, so a list's contents and order are compared as one string.
        Return String.Join(",", list.Items.Cast(Of Object).Select(Function(o) CStr(o)))
    End Function

    <Fact>
    Public Sub OpensWithItsPagesAndListsAndCloses()
        Dim f = OpenSettings()
        Assert.Equal(21, f.tabCtlSettings.TabPages.Count)
        ' Stock ids and type names are listed in sorted order, not in insert order.
        Assert.Equal("A4R,BIC01", Items(f.cmbstockid))
        Assert.Equal("A4R,BIC01", Items(f.cmbStock))
        For Each list In {f.cmbst, f.cmbstockst, f.cmbBatchtype}
            Assert.Equal("PAPER,PENS", Items(list))
        Next
        Assert.Equal("STAFF", Items(f.cmbDiscountName))
        Assert.Equal("VAT", Items(f.cmbTaxName))
        Assert.Equal("UP1122026", Items(f.cmbBatchNo))
        Assert.Equal("Add number of Stock,Remove number of Stock", Items(f.cmbOperator))
        Assert.Equal("Percent,Cash", Items(f.cmbdType))

        ' The versions that the Cyber update writes follow the radios.
        f.radioccp6.Checked = True
        f.rd64bit.Checked = True
        Assert.Equal(6, f.ccp_ver)
        Assert.Equal(64, f.os_ver)

        f.cmdClose.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub EachLookupFillsTheFieldBesideIt()
        Dim f = OpenSettings()
        Pick(f.cmdStockidlov, "bic")
        Assert.Equal("BIC01", f.cmbstockid.Text)
        Pick(f.cmdLov_s, "a4")
        Assert.Equal("A4R", f.cmbStock.Text)
        Pick(f.cmdspcstockidLov, "bic")
        Assert.Equal("BIC01", f.cmbBatchstockid.Text)
        Pick(f.cmdStockTypeLov, "pen")
        Assert.Equal("PENS", f.cmbstockst.Text)
        Pick(f.cmdLov_sg, "pap")
        Assert.Equal("PAPER", f.cmbst.Text)
        Pick(f.cmdspcstocktypeLov, "pen")
        Assert.Equal("PENS", f.cmbBatchtype.Text)
        Pick(f.cmdLov_p, "blue")
        Assert.Equal("BIC PEN BLUE", f.txtMStype.Text)

        ' On the price change page the product picked is selected in the list, which shows its stock.
        f.chklpdt.Items.Add("BIC PEN BLUE")
        Pick(f.cmdLOV, "blue")
        Assert.Equal("BIC PEN BLUE", f.chklpdt.Text)
        Assert.Equal("BIC01", f.txtBstockid.Text)
        ' The product's stock BIC01 has 8 remaining, and its current price is 3.
        Assert.Equal("8", f.txtremain.Text)
        Assert.Equal("3", f.txtcurrentprice.Text)
    End Sub

    <Fact>
    Public Sub BackOnTheStockTypePageStepsTheStockTypeOnly()
        Dim f = OpenSettings()
        f.tabCtlSettings.SelectedTab = f.tabStockType
        ' The mouse moving onto the page makes it the one the shared buttons work on.
        GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tabStockType, {EventArgs.Empty})
        ' Index 1 is PENS; Back steps to PAPER and leaves the stock id empty.
        f.cmbst.SelectedIndex = 1
        f.cmdBack.PerformClick()
        Assert.Equal("PAPER", f.cmbst.Text)
        Assert.Equal("", f.cmbstockid.Text)
    End Sub

End Class
