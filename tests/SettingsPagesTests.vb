''' <summary>
''' Drives the settings form through its own controls, one page at a time, and checks what the
''' controls show, what is stored and which message and log rows result. Each test starts a new
''' session and data file through OpenSettings, runs its seed SQL, and opens the form last so the
''' form's lists load from those rows. The Add, Query, Update, Next, Back, Apply and Clear log
''' buttons are shared by all pages, so ShowPage has to run before them. Answers to confirmation
''' boxes are queued with Answer, and dialogs are handled with OnDialog, before the click that
''' raises them.
''' </summary>
Public Class SettingsPagesTests
    Inherits SessionTest

    ''' <summary>
    ''' Reaches Control's protected instance methods, so that MouseEnter and KeyDown can be raised
    ''' on a page or box without a real mouse or keyboard.
    ''' </summary>
    Private Shared ReadOnly Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>A new data file with these rows, and the settings screen opened on it.</summary>
    Private Function OpenSettings(ByVal ParamArray seed() As String) As frmSettings
        ' The session comes first so that the seed rows land in the new data file, and the form is
        ' opened after them so its combo lists include those rows.
        NewSession()
        For Each sql As String In seed
            Exec(sql)
        Next
        Return Open(New frmSettings)
    End Function

    ''' <summary>Shows the page and makes it the one the shared buttons work on, as the mouse moving onto it does.</summary>
    Private Sub ShowPage(ByVal f As frmSettings, ByVal page As TabPage)
        f.tabCtlSettings.SelectedTab = page
        ' Selecting the tab only shows the page; the protected OnMouseEnter raises MouseEnter on
        ' the page itself, which is what makes the shared buttons act on it.
        GetType(Control).GetMethod("OnMouseEnter", Hidden).Invoke(page, {EventArgs.Empty})
    End Sub

    Private Sub PressEnter(ByVal box As Control)
        ' Raises KeyDown with Keys.Enter through the protected OnKeyDown; on an id box this
        ' proposes the next id, which is 1 on an empty table, as TryTypePage asserts.
        GetType(Control).GetMethod("OnKeyDown", Hidden).Invoke(box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    Private Function Row(ByVal sql As String) As DataRow
        ' Takes the first row of what Rows returns; callers use it where the query should yield
        ' exactly one row.
        Return Rows(sql)(0)
    End Function

    ''' <summary>
    ''' Exact refusal text; the refusal test compares LastMessage to it, and only to its start on
    ''' the office page, where more text follows.
    ''' </summary>
    Private Const Refused As String = "You are not privileged to do this task. Contact the administrator for any assistance."

    ''' <summary>
    ''' On one type page: Enter proposes id 1, two types are added, a duplicate and an empty name
    ''' are refused, Query shows a type, Update stores its price and lock, Next and Back step
    ''' through the types and over the gap after them, and each change writes a log row.
    ''' </summary>
    Private Sub TryTypePage(ByVal f As frmSettings, ByVal page As TabPage, ByVal id As TextBox, ByVal name As TextBox, ByVal price As TextBox,
                            ByVal perItem As CheckBox, ByVal locked As CheckBox, ByVal byUser As TextBox, ByVal table As String, ByVal idColumn As String, ByVal priceColumn As String)
        ShowPage(f, page)
        ' Counted before any click, so that the last assert measures only the log rows written by
        ' this page.
        Dim logs As Integer = Rows("SELECT * FROM tbLOG").Count
        PressEnter(id)
        Assert.Equal("1", id.Text)
        ' Only the miscellaneous and expense pages have a per-item box; the other pages pass
        ' Nothing and skip it.
        If perItem IsNot Nothing Then perItem.Checked = True
        ' Names are stored in upper case: "a4" becomes id 1 as A4, "a3" becomes id 2 as A3, and
        ' the second "A4" then clashes with id 1 and is refused, so the table keeps two rows.
        For Each typeName As String In {"a4", "a3", "A4"}
            name.Text = typeName
            price.Text = "2"
            f.cmdAddNew.PerformClick()
        Next
        ' The message checked comes from the third pass of the loop, the refused duplicate.
        Assert.Equal("This type has been created already.", LastMessage())
        name.Text = ""
        f.cmdAddNew.PerformClick()
        Assert.Equal("You must enter a Type name.", LastMessage())
        Assert.Equal(2, Rows("SELECT * FROM " & table).Count)

        ' Name and price are cleared before Query, so the asserts below prove that the values come
        ' from the stored row for id 1.
        id.Text = "1"
        name.Text = ""
        price.Text = ""
        f.cmdQuery.PerformClick()
        Assert.Equal("A4", name.Text)
        Assert.Equal("2", price.Text)
        ' The user id shown is the session's user who created the row, not text typed on the page.
        Assert.Equal("admin", byUser.Text)
        Assert.False(locked.Checked)

        price.Text = "2.5"
        locked.Checked = True
        f.cmdUpdate.PerformClick()
        ' A checked lock box is stored as the text "Yes" in flocked, and the new price as the
        ' number 2.5.
        Dim stored = Row("SELECT " & priceColumn & ", flocked FROM " & table & " WHERE " & idColumn & " = 1")
        Assert.Equal(2.5, stored(0))
        Assert.Equal("Yes", stored(1))

        ' From id 1 the first Next shows id 2 (A3); the second reaches id 3, which has no row, so
        ' the page shows that id with empty fields, ready for a new type.
        f.cmdNext.PerformClick()
        Assert.Equal("A3", name.Text)
        f.cmdNext.PerformClick()
        Assert.Equal("3", id.Text)
        Assert.Equal("", name.Text)
        Assert.Equal("", price.Text)
        ' Two Back presses go from id 3 through id 2 to id 1, which shows the price and lock that
        ' Update stored.
        f.cmdBack.PerformClick()
        f.cmdBack.PerformClick()
        Assert.Equal("A4", name.Text)
        Assert.Equal("2.5", price.Text)
        Assert.True(locked.Checked)
        ' Three log rows: the two adds and the one update. Refused adds, queries and steps write
        ' none.
        Assert.Equal(logs + 3, Rows("SELECT * FROM tbLOG").Count)
    End Sub

    <Fact>
    Public Sub ServiceMiscellaneousAndExpenseTypes()
        Dim f = OpenSettings()
        ' Each call passes one page's controls with its table, id column and price column; all
        ' nine pages share one form, and each works on its own table, starting empty.
        TryTypePage(f, f.tabPrintBW, f.txtPrintBWID, f.txtPrintBWType, f.txtPrintBWPerPage, Nothing, f.chkBW_lock, f.txtByUserPrintBW, "tbPRINTBWTYPE", "fprinttypeid", "fprintperpage")
        TryTypePage(f, f.tabPrintC, f.txtPrintCID, f.txtPrintCType, f.txtPrintCCostPerPage, Nothing, f.chkC_lock, f.txtByUserPrintC, "tbPRINTCTYPE", "fprinttypeid", "fprintperpage")
        TryTypePage(f, f.tabScanning, f.txtScanningID, f.txtScanningType, f.txtScanningCostPerItem, Nothing, f.chkScan_lock, f.txtByUserScan, "tbSCANTYPE", "fscantypeid", "fscanperpage")
        TryTypePage(f, f.tabTypesetting, f.txtTypesettingID, f.txtTypesettingType, f.txtTypesettingCostPerPage, Nothing, f.chkTS_lock, f.txtByUserTypesetting, "tbTYPESETTINGTYPE", "ftypesettingtypeid", "ftypesettingperpage")
        TryTypePage(f, f.tabBinding, f.txtBindingID, f.txtBindingType, f.txtBindingCostPerItem, Nothing, f.chkBind_lock, f.txtByUserBinding, "tbBINDINGTYPE", "fbindingtypeid", "fbindingperpage")
        TryTypePage(f, f.tabLaminating, f.txtLaminatingID, f.txtLaminatingType, f.txtLaminatingCostPerItem, Nothing, f.chkLam_lock, f.txtByUserLaminating, "tbLAMINATETYPE", "flaminatetypeid", "flaminateperpage")
        ' The photocopy table stores its price in fprintperpage, the same column name that the two
        ' print tables use.
        TryTypePage(f, f.tabPhotocopy, f.txtPhotocopyID, f.txtPhotocopyType, f.txtPhotocopyCostPerPage, Nothing, f.chkP_lock, f.txtByUserPhotocopy, "tbPHOTOCOPYTYPE", "fphotocopytypeid", "fprintperpage")
        TryTypePage(f, f.tabMiscellaneous, f.txtMiscellaneousID, f.txtMiscellaneousType, f.txtMiscNoItem, f.chkM, f.chkM_lock, f.txtByUserMisc, "tbMISCELLANEOUSTYPE", "fmiscitemid", "fperitem")
        TryTypePage(f, f.tabExpense, f.txtExpenseID, f.txtExpenseType, f.txtExpenseNoItem, f.chkE, f.chkE_lock, f.txtByUserExpense, "tbEXPENSETYPE", "fexpensetypeid", "fperitem")
        ' The note, stored as typed, is shown after the name that it follows.
        Assert.Equal("a4", f.txtExpenseNote.Text)
        ' The per-item box that TryTypePage ticked before the adds is still shown for the expense
        ' record at the end.
        Assert.True(f.chkE.Checked)

        ' A note with an apostrophe is stored and logged as typed.
        ShowPage(f, f.tabMiscellaneous)
        f.txtMiscellaneousNote.Text = "Owner's note"
        f.cmdUpdate.PerformClick()
        ShowPage(f, f.tabExpense)
        f.txtExpenseNote.Text = "Owner's note"
        f.cmdUpdate.PerformClick()
        ' The apostrophe is passed as a ? parameter, so the match is on the stored text exactly as
        ' typed.
        Assert.Equal(1, Rows("SELECT * FROM tbMISCELLANEOUSTYPE WHERE fmiscitemid = 1 AND fnote = ?", "Owner's note").Count)
        Assert.Equal(1, Rows("SELECT * FROM tbEXPENSETYPE WHERE fexpensetypeid = 1 AND fnote = ?", "Owner's note").Count)
        ' One log row per page ends with the note, so the two updates give a count of 2.
        Assert.Equal(2, Rows("SELECT * FROM tbLOG WHERE factivity LIKE ?", "%Note: Owner's note").Count)
    End Sub

    <Fact>
    Public Sub ProductsAddQueryUpdateAndBarcodeClash()
        ' The second seed row, product 5, holds barcode 600123, which the update below tries to
        ' reuse for product 1.
        Dim f = OpenSettings("INSERT INTO tbStock (fstockid, ftotalstock, fstocksold, fstockremaining, fstockamt, fst) VALUES ('BIC01', 10, 0, 10, 20, 'PENS')",
                             "INSERT INTO tbMyShopType (ftypeid, ftypename, fstockid, fcostperitem, fbarcodeno) VALUES (5, 'A4 REAM', 'A4R', 30, '600123')")
        ShowPage(f, f.tabMyShop)
        PressEnter(f.txtMSID)
        ' Enter proposes 1 even though product 5 exists in the table.
        Assert.Equal("1", f.txtMSID.Text)
        f.txtMStype.Text = "Blue pen"
        f.cmbStock.Text = "BIC01"
        f.txtMScostperitem.Text = "2"
        f.txtBarcodeNo.Text = "600555"
        f.cmdAddNew.PerformClick()
        Dim stored = Row("SELECT ftypename, ftypedesc, fstockid, fcostperitem, fpreviousprice, fbarcodeno FROM tbMyShopType WHERE ftypeid = 1")
        ' The typed name is stored in upper case as both the name and the description, and the
        ' first price is also kept as the previous price.
        Assert.Equal({"BLUE PEN", "BLUE PEN", "BIC01", "2", "2", "600555"}, stored.ItemArray.Select(Function(o) CStr(o)))

        f.txtMStype.Text = ""
        f.cmbStock.Text = ""
        ' Name and stock are cleared first, so the values shown after Query come from the stored
        ' row.
        f.cmdQuery.PerformClick()
        Assert.Equal("BLUE PEN", f.txtMStype.Text)
        Assert.Equal("BLUE PEN", f.txtMSdesc.Text)
        Assert.Equal("BIC01", f.cmbStock.Text)
        Assert.Equal("admin", f.txtByUserProduct.Text)

        ' The price replaced by an update is kept as the previous price.
        f.txtMScostperitem.Text = "2.5"
        f.chkProduct_lock.Checked = True
        f.cmdUpdate.PerformClick()
        stored = Row("SELECT fcostperitem, fpreviousprice, flocked FROM tbMyShopType WHERE ftypeid = 1")
        Assert.Equal({"2.5", "2", "Yes"}, stored.ItemArray.Select(Function(o) CStr(o)))

        f.txtBarcodeNo.Text = "600123"
        f.txtMScostperitem.Text = "3"
        ' Barcode 600123 already belongs to product 5, so the whole update is refused: the new
        ' price 3 is not stored either, and 2.5 remains.
        f.cmdUpdate.PerformClick()
        Assert.Equal("This barcode is for a different product created already.", LastMessage())
        Assert.Equal(2.5, Row("SELECT fcostperitem FROM tbMyShopType WHERE ftypeid = 1")(0))

        f.txtBarcodeNo.Text = "600999"
        ' A barcode that no other product holds is accepted.
        f.cmdUpdate.PerformClick()
        Assert.Equal("600999", Row("SELECT fbarcodeno FROM tbMyShopType WHERE ftypeid = 1")(0))

        ' A barcode and a stock id with an apostrophe are checked and stored as typed.
        f.txtBarcodeNo.Text = "BC'7"
        f.cmbStock.Text = "O'NEIL01"
        f.cmdUpdate.PerformClick()
        Assert.Equal({"BC'7", "O'NEIL01"}, Row("SELECT fbarcodeno, fstockid FROM tbMyShopType WHERE ftypeid = 1").ItemArray.Select(Function(o) CStr(o)))
    End Sub

    <Fact>
    Public Sub DiscountsAndTaxes()
        Dim f = OpenSettings()
        ShowPage(f, f.tabDiscount)
        f.cmbDiscountName.Text = "Student"
        f.cmbdType.SelectedIndex = 0
        f.txtdPercent.Text = "10"
        f.cmdAddNew.PerformClick()
        ' The stored name is the upper-case form with the suffix shown, not the typed text; the
        ' type comes from cmbdType index 0.
        Assert.Equal({"STUDENT (0 PERCENT)", "Percent", "10"}, Row("SELECT fdname, fdtype, fdpercent FROM tbDiscount").ItemArray.Select(Function(o) CStr(o)))
        ' For a percent discount the bar shows 100 minus the rate: 100 − 10 = 90.
        Assert.Equal(90, f.pbDiscount.Value)
        Assert.Equal("admin", f.txtduid.Text)

        ' A cash discount above 100 is stored, logged and shown.
        f.cmbDiscountName.Text = "Bulk"
        f.cmbdType.SelectedIndex = 1
        f.txtdCash.Text = "500"
        f.cmdAddNew.PerformClick()
        Assert.Equal(500.0, Row("SELECT fdcash FROM tbDiscount WHERE fdname = 'BULK (CASH - 0)'")(0))
        ' The log text uses the title-case form of the stored name.
        Assert.Equal(1, Rows("SELECT * FROM tbLOG WHERE factivity = 'New Cash discount type created: Bulk (Cash - 0)'").Count)
        Assert.Equal("Discount :: 500 Fixed Cash Amount", f.lblDiscount.Text)
        ' A cash discount sets the bar to 0 rather than deriving it from the amount.
        Assert.Equal(0, f.pbDiscount.Value)

        ' Choosing a discount by name shows it, with its type.
        f.cmbDiscountName.SelectedIndex = f.cmbDiscountName.Items.IndexOf("STUDENT (0 PERCENT)")
        Assert.Equal("STUDENT (0 PERCENT)", f.cmbDiscountName.Text)
        Assert.Equal("Percent", f.cmbdType.Text)
        Assert.Equal("10", f.txtdPercent.Text)
        ' The note box shows the title-case form of the name when no note is stored.
        Assert.Equal("Student (0 Percent)", f.txtdnote.Text)
        Assert.Equal("Discount :: 10 %", f.lblDiscount.Text)

        ' Update stores the chosen discount's note and lock and nothing else, logs it and shows it again.
        f.txtdnote.Text = "for students"
        f.chkDiscount_lock.Checked = True
        ' This percent is typed but not stored; Update keeps 10, as the asserts below show.
        f.txtdPercent.Text = "50"
        f.cmdUpdate.PerformClick()
        Assert.Equal({"for students", "Yes", "10"}, Row("SELECT fdnote, flocked, fdpercent FROM tbDiscount WHERE fdname = 'STUDENT (0 PERCENT)'").ItemArray.Select(Function(o) CStr(o)))
        Assert.Equal(1, Rows("SELECT * FROM tbLOG WHERE factivity = 'Discount lock status set to: Yes'").Count)
        ' After Update the page shows the stored values again, so the typed 50 is replaced by 10.
        Assert.Equal({"10", "for students"}, {f.txtdPercent.Text, f.txtdnote.Text})

        ShowPage(f, f.tabTax)
        f.cmbTaxName.Text = "vat"
        f.txttaxpercent.Text = "15"
        f.cmdAddNew.PerformClick()
        ' As with discounts, the bar shows 100 − 15 = 85.
        Assert.Equal(85, f.pbtax.Value)
        f.txttaxnote.Text = "Owner's value added tax"
        f.chkTax_lock.Checked = True
        f.cmdUpdate.PerformClick()
        ' The tax name is stored in upper case; the note with an apostrophe is stored as typed.
        Assert.Equal({"VAT", "15", "Owner's value added tax", "Yes"}, Row("SELECT ftaxname, ftaxrate, ftaxnote, flocked FROM tbTax").ItemArray.Select(Function(o) CStr(o)))
        Assert.Equal(1, Rows("SELECT * FROM tbLOG WHERE factivity = 'Tax lock status set to: Yes'").Count)

        f.cmbTaxName.Text = "VAT"
        ' The lock box is cleared before Query, so seeing it checked again proves that it is read
        ' from the stored row.
        f.chkTax_lock.Checked = False
        f.cmdQuery.PerformClick()
        Assert.Equal("15", f.txttaxpercent.Text)
        Assert.Equal("Owner's value added tax", f.txttaxnote.Text)
        Assert.True(f.chkTax_lock.Checked)
        Assert.Equal("admin", f.txttaxuserid.Text)
        Assert.Equal("Tax :: 15 %", f.lblTax.Text)
    End Sub

    <Fact>
    Public Sub CyberCurrencyAndOfficeAreStoredAndShownOnOpening()
        Dim f = OpenSettings()
        ShowPage(f, f.tabCyber)
        f.radioCyberAuto.Checked = True
        f.radioccp6.Checked = True
        f.rd64bit.Checked = True
        f.cmdUpdate.PerformClick()
        ' The auto radio is stored as "On", and the two version radios as 64 and 6.
        Assert.Equal({"On", "64", "6"}, Row("SELECT fCyberOption, f_osver, f_ccpver FROM tbCYBEROPTION").ItemArray.Select(Function(o) CStr(o)))

        ShowPage(f, f.tabCurrency)
        ' A name with an apostrophe is stored and the update logged.
        f.txtCurrencyMajor.Text = "Pa'anga"
        f.cmdUpdate.PerformClick()
        Assert.Equal("Pa'anga", Row("SELECT fcurmajor FROM tbCURRENCY WHERE fcurid = 1")(0))
        Assert.Equal(1, Rows("SELECT * FROM tbLOG WHERE factivity LIKE ?", "%Pa'anga%").Count)
        ' The second update rewrites row fcurid = 1 rather than adding one, so the row can be read
        ' back by that id.
        f.txtCurrencyMajor.Text = "Dollar"
        f.cmbMajorS.Text = "Dollars"
        f.txtCurrencyMinor.Text = "Cent"
        f.cmbMinorS.Text = "Cents"
        f.cmdUpdate.PerformClick()
        Assert.Equal({"Dollar", "Dollars", "Cent", "Cents"}, Row("SELECT fcurmajor, fcurmajors, fcurminor, fcurminors FROM tbCURRENCY WHERE fcurid = 1").ItemArray.Select(Function(o) CStr(o)))

        ShowPage(f, f.tabOffice)
        f.txtOfficeName.Text = "Print Hub"
        f.txtOwnerCEO.Text = "Ama O'Brien"
        f.chkisinternetcafe.Checked = True
        f.txtCmdLogin.Text = "30"
        f.txtEmailPassword.Text = "s3cret"
        f.cmdUpdate.PerformClick()
        Dim office = Row("SELECT f_name, f_cyber_cafe, f_time_login, f_emailpass, f_owner FROM tbOFFICE WHERE f_id = 100")
        ' The login time typed as 30 is stored as 30000, a factor of 1000; on reopening it shows
        ' 30 again.
        Assert.Equal({"Print Hub", "Yes", "30000"}, office.ItemArray.Take(3).Select(Function(o) CStr(o)))
        ' The email password is stored in a form other than the text typed, and that form is not
        ' empty.
        Assert.NotEqual("s3cret", office(3))
        Assert.NotEqual("", office(3))
        Assert.Equal("Ama O'Brien", office(4))
        f.Close()

        ' No NewSession here, so the new form loads from the same data file and its options must
        ' come from the rows stored above.
        f = Open(New frmSettings)
        Assert.True(f.radioCyberAuto.Checked)
        Assert.True(f.radioccp6.Checked)
        Assert.True(f.rd64bit.Checked)
        Assert.Equal(6, f.ccp_ver)
        Assert.Equal(64, f.os_ver)
        Assert.Equal("Dollar", f.txtCurrencyMajor.Text)
        Assert.Equal("Cents", f.cmbMinorS.Text)
        Assert.Equal("1", f.txtCurrencyID.Text)
        Assert.Equal("Print Hub", f.txtOfficeName.Text)
        Assert.Equal("100", f.txtOfficeID.Text)
        Assert.Equal("30", f.txtCmdLogin.Text)
        Assert.True(f.chkisinternetcafe.Checked)
    End Sub

    <Fact>
    Public Sub ClearLogDeletesTheChosenDays()
        ' Four log rows: the day before the range, its first and last days (at midnight), and the
        ' day after.
        Dim f = OpenSettings("INSERT INTO tbLOG (fuserid, factivity, fdate) VALUES ('admin', 'before', '2021-02-28 00:00:00'), ('admin', 'first day', '2021-03-01 00:00:00'), ('admin', 'last day', '2021-03-12 00:00:00'), ('admin', 'after', '2021-03-13 00:00:00')")
        ShowPage(f, f.tabOffice)
        ' Both pickers carry a time of day, yet the midnight rows on the first and last days are
        ' deleted, so the range is applied by whole days.
        f.dateFrom.Value = New Date(2021, 3, 1, 9, 30, 0)
        f.dateTo.Value = New Date(2021, 3, 12, 9, 30, 0)
        ' The confirmation answer is queued before the click that asks for it.
        Answer("Yes")
        f.cmdClearlog.PerformClick()
        ' The two rows outside the range remain, and the clear itself then writes its own log row
        ' last.
        Assert.Equal({"before", "after", "Database activity logs deleted"}, Rows("SELECT factivity FROM tbLOG ORDER BY flogid").Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub AUserWithoutThePagesFlagIsRefused()
        NewSession()
        ' The clerk has a single "Yes" among the flags; the refusals below show that it grants
        ' none of the pages tried.
        Exec("INSERT INTO tbUSER VALUES ('clerk', 'No', 'No', 'No', 'Yes', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No')")
        ' StartSession must succeed so that the refusals come from the flags and not from a failed
        ' login.
        Assert.True(StartSession("clerk"))
        Dim f = Open(New frmSettings)
        ShowPage(f, f.tabPrintBW)
        f.txtPrintBWType.Text = "A4"
        f.txtPrintBWPerPage.Text = "1"
        f.cmdAddNew.PerformClick()
        Assert.Equal(Refused, LastMessage())
        Assert.Equal(0, Rows("SELECT * FROM tbPRINTBWTYPE").Count)

        ShowPage(f, f.tabCurrency)
        f.txtCurrencyMajor.Text = "Dollar"
        f.cmdUpdate.PerformClick()
        Assert.Equal(Refused, LastMessage())
        ' The currency row keeps the value the new data file starts with.
        Assert.Equal("Cedi", Row("SELECT fcurmajor FROM tbCURRENCY")(0))

        ' Updating the office or clearing the log needs the office privilege as well as the log one.
        ShowPage(f, f.tabOffice)
        f.txtOfficeName.Text = "Clerk Shop"
        f.cmdUpdate.PerformClick()
        ' Only the start is compared, because more text follows the refusal here.
        Assert.StartsWith(Refused, LastMessage())
        Assert.Equal("My Office", Row("SELECT f_name FROM tbOFFICE")(0))
        Answer("Yes")
        f.cmdClearlog.PerformClick()
        ' Clearing the log names the office privilege as the one missing.
        Assert.Equal("You must have office and log privileges to perform this task. You do not have office privilege.", LastMessage())

        ShowPage(f, f.tabPriceChange)
        f.cmbBatchtype.Text = "PENS"
        f.cmdApply.PerformClick()
        Assert.Equal(Refused, LastMessage())
    End Sub

    <Fact>
    Public Sub StockTypeAddQueryAndNoUpdate()
        Dim f = OpenSettings()
        ' Next with no stock types or stock ids listed leaves the page empty.
        ShowPage(f, f.tabStockType)
        ' Next on pages whose lists are empty leaves the combo empty instead of failing.
        f.cmdNext.PerformClick()
        Assert.Equal("", f.cmbst.Text)
        ShowPage(f, f.tabStock)
        f.cmdNext.PerformClick()
        Assert.Equal("", f.cmbstockid.Text)
        ShowPage(f, f.tabStockType)
        f.cmbst.Text = "Stationery"
        f.txtstnote.Text = "pens and paper"
        f.cmdAddNew.PerformClick()
        ' The type name is stored in upper case, with a stock count of 0 and the session user.
        Assert.Equal({"STATIONERY", "pens and paper", "0", "admin"}, Row("SELECT fst, fstnote, fnoofst, fstuid FROM tbStockType").ItemArray.Select(Function(o) CStr(o)))
        ' A new stock type is also added to the stock page's type list.
        Assert.Contains("STATIONERY", f.cmbstockst.Items.Cast(Of String))

        f.cmbst.Text = ""
        ' Choosing the only entry fills the page from the stored row.
        f.cmbst.SelectedIndex = 0
        Assert.Equal("pens and paper", f.txtstnote.Text)
        Assert.Equal("0", f.txtsttotalstock.Text)
        Assert.Equal("admin", f.txtstuid.Text)
        f.cmdUpdate.PerformClick()
        Assert.Equal("Update is not applicable to stock type.", LastMessage())
    End Sub

    ''' <summary>The carriage-inward dialog, answered with this cost and date (or cancelled when cost is Nothing).</summary>
    Private Sub CarriageInward(ByVal cost As String, Optional ByVal purchased As Date = Nothing)
        ' The handler is registered before the click that opens the dialog; a Nothing cost cancels
        ' it, and the date is used only when a cost is given.
        OnDialog(Sub(d)
                     Dim c As frmCarriageInward = CType(d, frmCarriageInward)
                     If cost Is Nothing Then
                         c.cmdCancel.PerformClick()
                     Else
                         c.txtCarriageInward.Text = cost
                         c.datePurchase.Value = purchased
                         c.cmdOK.PerformClick()
                     End If
                 End Sub)
    End Sub

    <Fact>
    Public Sub StockAddThroughCarriageInwardThenRemove()
        Dim f = OpenSettings("INSERT INTO tbStockType (fst, fstnote, fnoofst) VALUES ('STATIONERY', 'pens', 0)")
        ShowPage(f, f.tabStock)
        f.cmdTakeNewStock.PerformClick()
        f.cmbstockid.Text = "pen01"
        f.cmbstockst.Text = "STATIONERY"
        ' Index 0 is "Add number of Stock", and index 1 is "Remove number of Stock".
        f.cmbOperator.SelectedIndex = 0
        f.txtAddRemoveNumberOfStock.Text = "100"
        f.txtAddRemoveStockAmount.Text = "200"
        f.txtreorderlevel.Text = "20"
        CarriageInward(Nothing)
        f.cmdAddNew.PerformClick()
        ' Cancelling the carriage-inward dialog stops the add, so no stock row is written.
        Assert.Equal("Stock taking has been cancelled.", LastMessage())
        Assert.Equal(0, Rows("SELECT * FROM tbStock").Count)

        CarriageInward("15", New Date(2024, 12, 1))
        f.cmdAddNew.PerformClick()
        Assert.Equal({"PEN01", "100", "0", "100", "200", "20", "STATIONERY"}, Row("SELECT fstockid, ftotalstock, fstocksold, fstockremaining, fstockamt, freorderlevel, fst FROM tbStock").ItemArray.Select(Function(o) CStr(o)))
        ' The purchase total is amount plus carriage: 200 + 15 = 215. The stock id is stored in
        ' upper case.
        Assert.Equal({"PEN01", "100", "200", "15", "215", "2024-12-01"}, Row("SELECT fstockid, fpQty, fpAmount, fpCarriageInward, fpTotalAmount, substr(fpDate, 1, 10) FROM tbPurchases").ItemArray.Select(Function(o) CStr(o)))
        ' The stock type's count rises by the 100 added.
        Assert.Equal(100L, Row("SELECT fnoofst FROM tbStockType")(0))
        Assert.Equal("100", f.txtremainingstock.Text)
        Assert.Equal("admin", f.txtui.Text)
        ' 20 / 100 = 20.00%.
        Assert.Equal("Re-order level (20) is approximately 20.00% of the Remaining Stock (100)", f.lblReorderlevelpercentage.Text)

        ' Removing more than remains is refused as it is typed.
        f.cmbOperator.SelectedIndex = 1
        f.txtAddRemoveNumberOfStock.Text = "150"
        ' The check runs as soon as the text changes, before any button is pressed, and it resets
        ' the box to "0".
        Assert.StartsWith("Number of Stock cannot exceed the number of remaining stock.", LastMessage())
        Assert.Equal("0", f.txtAddRemoveNumberOfStock.Text)

        f.txtAddRemoveNumberOfStock.Text = "30"
        f.txtAddRemoveStockAmount.Text = "60"
        CarriageInward("0", Now.Date)
        f.cmdUpdate.PerformClick()
        ' Removing 30 worth 60 gives a total and remaining of 100 − 30 = 70 and an amount of 200 −
        ' 60 = 140.
        Assert.Equal({"70", "70", "140"}, Row("SELECT ftotalstock, fstockremaining, fstockamt FROM tbStock").ItemArray.Select(Function(o) CStr(o)))
        ' The removal is recorded as purchase 2, with negative quantity and amount; carriage 0
        ' leaves the total at −60.
        Assert.Equal({"-30", "-60", "-60"}, Row("SELECT fpQty, fpAmount, fpTotalAmount FROM tbPurchases WHERE fpID = 2").ItemArray.Select(Function(o) CStr(o)))
        Assert.Equal(70L, Row("SELECT fnoofst FROM tbStockType")(0))
        Assert.Equal("70", f.txttotalstock.Text)

        ' The level bar shows what remains of the total.
        Exec("UPDATE tbStock SET fstocksold = 35, fstockremaining = 35")
        f.cmdRefresh.PerformClick()
        ' The bar is remaining over total: 35 / 70 = 50; the label gives 20 / 35 = 57.14%.
        Assert.Equal(50, f.pblevel.Value)
        Assert.Equal("Re-order level (20) is approximately 57.14% of the Remaining Stock (35)", f.lblReorderlevelpercentage.Text)

        ' A stock id with no record leaves the page empty, ready for a new stock.
        f.cmbstockid.Text = "NONE"
        f.cmdQuery.PerformClick()
        Assert.Equal("", f.txtstocksold.Text)
        Assert.Equal("Not found...", f.txtui.Text)

        ' A stock type typed that has no row counts no stock and stops nothing.
        f.cmbstockid.Text = "ink01"
        f.cmbstockst.Text = "INKS"
        f.cmbOperator.SelectedIndex = 0
        f.txtAddRemoveNumberOfStock.Text = "5"
        CarriageInward("0", Now.Date)
        f.cmdAddNew.PerformClick()
        ' The added stock id appears in the list in upper case.
        Assert.Contains("INK01", f.cmbstockid.Items.Cast(Of String))

        ' A stock id and a stock type with an apostrophe are updated, bought, logged and counted as typed.
        Exec("INSERT INTO tbStockType (fst, fnoofst) VALUES (?, 0)", "KID'S BOOKS")
        f.cmdTakeNewStock.PerformClick()
        f.cmbstockid.Text = "O'NEIL01"
        f.cmbstockst.Text = "KID'S BOOKS"
        f.txtAddRemoveNumberOfStock.Text = "5"
        CarriageInward("0", Now.Date)
        f.cmdAddNew.PerformClick()
        ' The operator is still on Add, so this Update adds 5 more, which gives the total of 10
        ' and a second purchase row.
        f.txtAddRemoveNumberOfStock.Text = "5"
        CarriageInward("0", Now.Date)
        f.cmdUpdate.PerformClick()
        Assert.Equal(10L, Rows("SELECT ftotalstock FROM tbStock WHERE fstockid = ?", "O'NEIL01")(0)(0))
        Assert.Equal(2, Rows("SELECT * FROM tbPurchases WHERE fstockid = ?", "O'NEIL01").Count)
        ' Exactly one log row has this text.
        Assert.Equal(1, Rows("SELECT * FROM tbLOG WHERE factivity = ?", "5 number of O'NEIL01 stock added").Count)
        Assert.Equal(10L, Rows("SELECT fnoofst FROM tbStockType WHERE fst = ?", "KID'S BOOKS")(0)(0))
    End Sub

    <Fact>
    Public Sub PriceChangePageWorksAfterARefusedApply()
        Dim f = OpenSettings("INSERT INTO tbStockType (fst) VALUES ('DRINKS'), ('STATIONERY')",
                             "INSERT INTO tbStock (fstockid, fst) VALUES ('PEN01', 'STATIONERY'), ('TEA01', 'DRINKS')",
                             "INSERT INTO tbMyShopType (ftypeid, ftypename, fstockid, fpreviousprice, fcostperitem) VALUES (1, 'BLUE PEN', 'PEN01', 2, 2.5)",
                             "INSERT INTO tbStockPriceChangeBatch (fbatchno, fbatchstocktype, fbatchstockid, fbatchaction, fbatchpercent, fbatchdate, fbatchuid, freverse) VALUES ('UP1', 'STATIONERY', 'PEN01', 'Increment', 5, '2026-03-01 00:00:00', 'admin', 'No')")
        ShowPage(f, f.tabPriceChange)
        ' Index 1 is STATIONERY, because the type list is sorted.
        f.cmbBatchtype.SelectedIndex = 1
        f.cmbBatchstockid.SelectedIndex = 0
        f.cmbBatchAction.SelectedIndex = 0
        f.txtBatchPercent.Text = "10"
        f.chklpdt.SetItemChecked(0, True)
        ' Answering No cancels this first Apply.
        Answer("No")
        f.cmdApply.PerformClick()
        f.chklpdt.SetItemChecked(0, False)
        f.cmdApply.PerformClick()
        ' With no product ticked, Apply stops with this message before asking anything.
        Assert.Equal("You have not selected any product to apply change price settings.", LastMessage())
        ' The batch list still holds only the seeded batch, so neither refused Apply added one.
        Assert.Equal({"UP1"}, f.cmbBatchNo.Items.Cast(Of String))

        f.cmbBatchtype.SelectedIndex = 0
        ' Changing the type refills the stock id list with that type's stock only.
        Assert.Equal({"TEA01"}, f.cmbBatchstockid.Items.Cast(Of String))
        f.cmbBatchNo.SelectedIndex = 0
        ' Choosing a stored batch fills the action, percent and stock id from its row.
        Assert.Equal({"Increment", "5", "PEN01"}, {f.cmbBatchAction.Text, f.txtBatchPercent.Text, f.cmbBatchstockid.Text})
    End Sub

    <Fact>
    Public Sub PriceChangeApplyShowAndReverse()
        Dim f = OpenSettings("INSERT INTO tbStockType (fst, fnoofst) VALUES ('STATIONERY', 70)",
                             "INSERT INTO tbStock (fstockid, ftotalstock, fstocksold, fstockremaining, fstockamt, fst) VALUES ('PEN01', 70, 0, 70, 140, 'STATIONERY')",
                             "INSERT INTO tbMyShopType (ftypeid, ftypename, fstockid, fpreviousprice, fcostperitem) VALUES (1, 'BLUE PEN', 'PEN01', 2, 2.5)")
        ShowPage(f, f.tabPriceChange)
        f.cmbBatchtype.SelectedIndex = 0
        Assert.Equal({"PEN01"}, f.cmbBatchstockid.Items.Cast(Of String))
        f.cmbBatchstockid.SelectedIndex = 0
        Assert.Equal({"BLUE PEN"}, f.chklpdt.Items.Cast(Of String))
        f.cmbBatchAction.SelectedIndex = 0
        f.txtBatchPercent.Text = "10"
        f.cmdApply.PerformClick()
        ' No product is ticked yet, so Apply is refused.
        Assert.Equal("You have not selected any product to apply change price settings.", LastMessage())

        f.chklpdt.SetItemChecked(0, True)
        f.chklpdt.SelectedIndex = 0
        ' Selecting the product shows its price raised by the percent: 2.5 × 1.10 = 2.75.
        Assert.Equal("2.75", f.txtnewprice.Text)
        ' Answering No changes no price and records no batch.
        Answer("No")
        f.cmdApply.PerformClick()
        Assert.Equal(0, Rows("SELECT * FROM tbStockPriceChangeBatch").Count)
        ' A price that cannot be stored records no batch, and the next Apply works.
        Exec("CREATE TRIGGER stop_price BEFORE UPDATE ON tbMyShopType BEGIN SELECT RAISE(ABORT, 'disk full'); END")
        ' Each Apply that goes ahead asks twice, so two answers are queued.
        Answer("Yes")
        Answer("Yes")
        f.cmdApply.PerformClick()
        Assert.Equal(0, Rows("SELECT * FROM tbStockPriceChangeBatch").Count)
        Exec("DROP TRIGGER stop_price")
        Answer("Yes")
        Answer("Yes")
        f.cmdApply.PerformClick()
        ' The new price is 2.75, and the price it replaced, 2.5, becomes the previous price.
        Assert.Equal({"2.75", "2.5"}, Row("SELECT fcostperitem, fpreviousprice FROM tbMyShopType").ItemArray.Select(Function(o) CStr(o)))
        Dim batch = Row("SELECT * FROM tbStockPriceChangeBatch")
        Assert.Equal({"STATIONERY", "PEN01", "Increment", "10", "admin", "No"}, {batch("fbatchstocktype"), batch("fbatchstockid"), batch("fbatchaction"), batch("fbatchpercent"), batch("fbatchuid"), batch("freverse")}.Select(Function(o) CStr(o)))

        ' Choosing the stored batch shows it.
        f.cmbBatchNo.SelectedIndex = -1
        ' Clearing the batch selection also empties the action.
        Assert.Equal("", f.cmbBatchAction.Text)
        f.cmbBatchNo.SelectedIndex = f.cmbBatchNo.Items.IndexOf(batch("fbatchno"))
        Assert.Equal("Increment", f.cmbBatchAction.Text)
        Assert.Equal("10", f.txtBatchPercent.Text)
        Assert.Equal("admin", f.txtBatchUI.Text)
        Assert.Equal("PEN01", f.cmbBatchstockid.Text)
        Assert.False(f.chkReverse.Checked)

        ' With Reverse ticked, Apply restores the previous price and records a batch with action
        ' "Reverse" and freverse "Yes".
        f.chkReverse.Checked = True
        f.chklpdt.SetItemChecked(0, True)
        Answer("Yes")
        Answer("Yes")
        f.cmdApply.PerformClick()
        Assert.Equal({"2.5", "2.75"}, Row("SELECT fcostperitem, fpreviousprice FROM tbMyShopType").ItemArray.Select(Function(o) CStr(o)))
        Assert.Equal("Yes", Row("SELECT freverse FROM tbStockPriceChangeBatch WHERE fbatchaction = 'Reverse'")(0))
    End Sub

End Class
