Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the screen: the tab control with its pages, on each page the fields that the code
    ''' reads or writes for it (each with a caption), the lookup buttons beside the fields they fill,
    ''' the shared buttons below the tabs and the data objects. Every control is created before any
    ''' property is set, because setting a property can raise a handler that reaches other fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabCtlSettings = New TabControl
        Me.tabCyber = New TabPage : Me.tabPrintBW = New TabPage : Me.tabPrintC = New TabPage
        Me.tabScanning = New TabPage : Me.tabTypesetting = New TabPage : Me.tabBinding = New TabPage
        Me.tabLaminating = New TabPage : Me.tabPhotocopy = New TabPage : Me.tabMiscellaneous = New TabPage
        Me.tabExpense = New TabPage : Me.tabCurrency = New TabPage : Me.tabOffice = New TabPage
        Me.tabMyShop = New TabPage : Me.tabStock = New TabPage : Me.tabDiscount = New TabPage
        Me.tabTax = New TabPage : Me.tabStockType = New TabPage : Me.tabPriceChange = New TabPage
        Me.tbFinancials = New TabPage : Me.tabTransactions = New TabPage : Me.tabServer = New TabPage
        Me.cmdAddNew = New Button : Me.cmdUpdate = New Button : Me.cmdQuery = New Button
        Me.cmdDelete = New Button : Me.cmdBack = New Button : Me.cmdNext = New Button
        Me.cmdRefresh = New Button : Me.cmdClose = New Button
        Me.cmdLOV = New Button : Me.cmdLov_p = New Button : Me.cmdLov_s = New Button : Me.cmdLov_sg = New Button
        Me.cmdStockTypeLov = New Button : Me.cmdStockidlov = New Button
        Me.cmdspcstockidLov = New Button : Me.cmdspcstocktypeLov = New Button
        'cyber
        Me.GroupBox1 = New GroupBox : Me.radioCyberAuto = New RadioButton : Me.radioCyberManual = New RadioButton
        Me.GroupBox21 = New GroupBox : Me.radioccp5 = New RadioButton : Me.radioccp6 = New RadioButton
        Me.GroupBox23 = New GroupBox : Me.rd32bit = New RadioButton : Me.rd64bit = New RadioButton
        Me.dateCreatedOption = New DateTimePicker : Me.txtByUser = New TextBox
        'service types
        Me.txtPrintBWID = New TextBox : Me.txtPrintBWType = New TextBox : Me.txtPrintBWPerPage = New TextBox
        Me.chkBW_lock = New CheckBox : Me.datePrintBW = New DateTimePicker : Me.txtByUserPrintBW = New TextBox
        Me.txtPrintCID = New TextBox : Me.txtPrintCType = New TextBox : Me.txtPrintCCostPerPage = New TextBox
        Me.chkC_lock = New CheckBox : Me.datePrintC = New DateTimePicker : Me.txtByUserPrintC = New TextBox
        Me.txtScanningID = New TextBox : Me.txtScanningType = New TextBox : Me.txtScanningCostPerItem = New TextBox
        Me.chkScan_lock = New CheckBox : Me.dateScan = New DateTimePicker : Me.txtByUserScan = New TextBox
        Me.txtTypesettingID = New TextBox : Me.txtTypesettingType = New TextBox : Me.txtTypesettingCostPerPage = New TextBox
        Me.chkTS_lock = New CheckBox : Me.dateTypesetting = New DateTimePicker : Me.txtByUserTypesetting = New TextBox
        Me.txtBindingID = New TextBox : Me.txtBindingType = New TextBox : Me.txtBindingCostPerItem = New TextBox
        Me.chkBind_lock = New CheckBox : Me.dateBinding = New DateTimePicker : Me.txtByUserBinding = New TextBox
        Me.txtLaminatingID = New TextBox : Me.txtLaminatingType = New TextBox : Me.txtLaminatingCostPerItem = New TextBox
        Me.chkLam_lock = New CheckBox : Me.dateLaminating = New DateTimePicker : Me.txtByUserLaminating = New TextBox
        Me.txtPhotocopyID = New TextBox : Me.txtPhotocopyType = New TextBox : Me.txtPhotocopyCostPerPage = New TextBox
        Me.chkP_lock = New CheckBox : Me.datePhotocopy = New DateTimePicker : Me.txtByUserPhotocopy = New TextBox
        Me.txtMiscellaneousID = New TextBox : Me.txtMiscellaneousType = New TextBox : Me.txtMiscellaneousNote = New TextBox
        Me.chkM = New CheckBox : Me.txtMiscNoItem = New TextBox
        Me.chkM_lock = New CheckBox : Me.dateMisc = New DateTimePicker : Me.txtByUserMisc = New TextBox
        Me.txtExpenseID = New TextBox : Me.txtExpenseType = New TextBox : Me.txtExpenseNote = New TextBox
        Me.chkE = New CheckBox : Me.txtExpenseNoItem = New TextBox
        Me.chkE_lock = New CheckBox : Me.dateExpense = New DateTimePicker : Me.txtByUserExpense = New TextBox
        'currency and office
        Me.txtCurrencyID = New TextBox : Me.txtCurrencyMajor = New TextBox : Me.cmbMajorS = New ComboBox
        Me.txtCurrencyMinor = New TextBox : Me.cmbMinorS = New ComboBox
        Me.dateCreatedCurrency = New DateTimePicker : Me.txtByUserCurrency = New TextBox
        Me.txtOfficeID = New TextBox : Me.txtOfficeName = New TextBox : Me.txtAddress = New TextBox
        Me.txtTownCity = New TextBox : Me.txtTelephone = New TextBox : Me.txtOwnerCEO = New TextBox
        Me.txtWebsite = New TextBox : Me.txtEmail = New TextBox : Me.txtEmailPassword = New TextBox
        Me.cmbBusinesType = New ComboBox : Me.chkisinternetcafe = New CheckBox : Me.chkShowInitialConfiguration = New CheckBox
        Me.chkLogEnabled = New CheckBox : Me.txtLoginTolerance = New TextBox : Me.txtCmdLogin = New TextBox
        Me.dateFrom = New DateTimePicker : Me.dateTo = New DateTimePicker : Me.cmdClearlog = New Button
        'products, stock, discount, tax, stock type, price change
        Me.txtMSID = New TextBox : Me.txtMStype = New TextBox : Me.txtMSdesc = New TextBox : Me.cmbStock = New ComboBox
        Me.txtMScostperitem = New TextBox : Me.txtBarcodeNo = New TextBox : Me.chkProduct_lock = New CheckBox
        Me.dateMyShopType = New DateTimePicker : Me.txtByUserProduct = New TextBox
        Me.cmbstockid = New ComboBox : Me.cmbstockst = New ComboBox : Me.txttotalstock = New TextBox
        Me.txtstocksold = New TextBox : Me.txtremainingstock = New TextBox : Me.txtstockamount = New TextBox
        Me.txtreorderlevel = New TextBox : Me.dateStock = New DateTimePicker : Me.txtui = New TextBox
        Me.cmbOperator = New ComboBox : Me.txtAddRemoveNumberOfStock = New TextBox : Me.cmbOperatorAmount = New ComboBox
        Me.txtAddRemoveStockAmount = New TextBox : Me.pblevel = New ProgressBar : Me.cmdTakeNewStock = New Button
        Me.lblReorderlevelpercentage = New Label
        Me.cmbDiscountName = New ComboBox : Me.cmbdType = New ComboBox : Me.txtdPercent = New TextBox
        Me.txtdCash = New TextBox : Me.txtdnote = New TextBox : Me.chkDiscount_lock = New CheckBox
        Me.dateDiscount = New DateTimePicker : Me.txtduid = New TextBox : Me.pbDiscount = New ProgressBar : Me.lblDiscount = New Label
        Me.cmbTaxName = New ComboBox : Me.txttaxpercent = New TextBox : Me.txttaxnote = New TextBox
        Me.chkTax_lock = New CheckBox : Me.datetaxcreated = New DateTimePicker : Me.txttaxuserid = New TextBox
        Me.pbtax = New ProgressBar : Me.lblTax = New Label
        Me.cmbst = New ComboBox : Me.txtstnote = New TextBox : Me.txtsttotalstock = New TextBox
        Me.datest = New DateTimePicker : Me.txtstuid = New TextBox
        Me.cmbBatchtype = New ComboBox : Me.cmbBatchstockid = New ComboBox : Me.chklpdt = New CheckedListBox
        Me.cmbBatchAction = New ComboBox : Me.txtBatchPercent = New TextBox : Me.lblBy = New Label
        Me.chkReverse = New CheckBox : Me.cmdApply = New Button : Me.cmbBatchNo = New ComboBox
        Me.dateBatchNo = New DateTimePicker : Me.txtBatchUI = New TextBox : Me.txtBstockid = New TextBox
        Me.txtBtype = New TextBox : Me.txtsold = New TextBox : Me.txtremain = New TextBox
        Me.txtcurrentprice = New TextBox : Me.txtpreviousprice = New TextBox : Me.txtnewprice = New TextBox
        'data objects
        Me.v11DataSet = New System.Data.DataSet
        Me.v11Connection = New System.Data.OleDb.OleDbConnection
        Me.v11Command = New System.Data.OleDb.OleDbCommand
        Me.v11DataAdapter = New System.Data.OleDb.OleDbDataAdapter
        CType(Me.v11DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCtlSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'v11DataSet, v11Command, v11DataAdapter
        '
        Me.v11DataSet.DataSetName = "NewDataSet"
        Me.v11Command.Connection = Me.v11Connection
        Me.v11DataAdapter.DeleteCommand = Me.v11Command
        Me.v11DataAdapter.InsertCommand = Me.v11Command
        Me.v11DataAdapter.SelectCommand = Me.v11Command
        Me.v11DataAdapter.UpdateCommand = Me.v11Command
        '
        'tabCtlSettings: the pages in the order of their codes
        '
        Me.tabCtlSettings.Multiline = True
        Me.tabCtlSettings.Location = New System.Drawing.Point(8, 8)
        Me.tabCtlSettings.Size = New System.Drawing.Size(884, 480)
        Me.tabCtlSettings.Name = "tabCtlSettings"
        Dim pages() As TabPage = {tabCyber, tabPrintBW, tabPrintC, tabScanning, tabTypesetting, tabBinding, tabLaminating, _
            tabPhotocopy, tabMiscellaneous, tabExpense, tabCurrency, tabOffice, tabMyShop, tabStock, tabDiscount, tabTax, _
            tabStockType, tabPriceChange, tbFinancials, tabTransactions, tabServer}
        Dim titles() As String = {"Cyber", "B/W Printing", "Colour Printing", "Scanning", "Typesetting", "Binding", "Laminating", _
            "Photocopy", "Miscellaneous", "Expense", "Currency", "Office", "Products", "Stock", "Discount", "Tax", _
            "Stock Type", "Price Change", "Financials", "Transactions", "Server"}
        For i As Integer = 0 To pages.Length - 1
            pages(i).Text = titles(i)
            Me.tabCtlSettings.TabPages.Add(pages(i))
        Next
        For Each lov As Button In New Button() {cmdLOV, cmdLov_p, cmdLov_s, cmdLov_sg, cmdStockTypeLov, cmdStockidlov, cmdspcstockidLov, cmdspcstocktypeLov}
            lov.Text = "..."
            lov.Size = New System.Drawing.Size(28, 21)
        Next
        For Each d As DateTimePicker In New DateTimePicker() {dateCreatedOption, datePrintBW, datePrintC, dateScan, dateTypesetting, dateBinding, _
            dateLaminating, datePhotocopy, dateMisc, dateExpense, dateCreatedCurrency, dateFrom, dateTo, dateMyShopType, dateStock, _
            dateDiscount, datetaxcreated, datest, dateBatchNo}
            d.Format = DateTimePickerFormat.Short
        Next
        '
        'tabCyber
        '
        AddGroup(tabCyber, GroupBox1, 0, "Cyber option", radioCyberAuto, "On (automatic)", radioCyberManual, "Off (manual)")
        AddGroup(tabCyber, GroupBox21, 1, "Cyber program version", radioccp5, "Version 5", radioccp6, "Version 6")
        AddGroup(tabCyber, GroupBox23, 2, "Operating system", rd32bit, "32-bit", rd64bit, "64-bit")
        AddField(tabCyber, 7, 0, "Date set", dateCreatedOption)
        AddField(tabCyber, 8, 0, "Set by", txtByUser)
        '
        'the service type pages: id, name, price, lock, date and user
        '
        AddTypeFields(tabPrintBW, txtPrintBWID, txtPrintBWType, "Price per page", txtPrintBWPerPage, chkBW_lock, datePrintBW, txtByUserPrintBW)
        AddTypeFields(tabPrintC, txtPrintCID, txtPrintCType, "Price per page", txtPrintCCostPerPage, chkC_lock, datePrintC, txtByUserPrintC)
        AddTypeFields(tabScanning, txtScanningID, txtScanningType, "Price per item", txtScanningCostPerItem, chkScan_lock, dateScan, txtByUserScan)
        AddTypeFields(tabTypesetting, txtTypesettingID, txtTypesettingType, "Price per page", txtTypesettingCostPerPage, chkTS_lock, dateTypesetting, txtByUserTypesetting)
        AddTypeFields(tabBinding, txtBindingID, txtBindingType, "Price per item", txtBindingCostPerItem, chkBind_lock, dateBinding, txtByUserBinding)
        AddTypeFields(tabLaminating, txtLaminatingID, txtLaminatingType, "Price per item", txtLaminatingCostPerItem, chkLam_lock, dateLaminating, txtByUserLaminating)
        AddTypeFields(tabPhotocopy, txtPhotocopyID, txtPhotocopyType, "Price per page", txtPhotocopyCostPerPage, chkP_lock, datePhotocopy, txtByUserPhotocopy)
        AddTypeFields(tabMiscellaneous, txtMiscellaneousID, txtMiscellaneousType, "Note", txtMiscellaneousNote, chkM_lock, dateMisc, txtByUserMisc)
        AddField(tabMiscellaneous, 6, 0, "Has a price per item", chkM)
        AddField(tabMiscellaneous, 7, 0, "Price per item", txtMiscNoItem)
        AddTypeFields(tabExpense, txtExpenseID, txtExpenseType, "Note", txtExpenseNote, chkE_lock, dateExpense, txtByUserExpense)
        AddField(tabExpense, 6, 0, "Has an amount per item", chkE)
        AddField(tabExpense, 7, 0, "Amount per item", txtExpenseNoItem)
        '
        'tabCurrency
        '
        AddField(tabCurrency, 0, 0, "Currency ID", txtCurrencyID)
        AddField(tabCurrency, 1, 0, "Major unit", txtCurrencyMajor)
        AddField(tabCurrency, 2, 0, "Major unit, plural", cmbMajorS)
        AddField(tabCurrency, 3, 0, "Minor unit", txtCurrencyMinor)
        AddField(tabCurrency, 4, 0, "Minor unit, plural", cmbMinorS)
        AddField(tabCurrency, 5, 0, "Date set", dateCreatedCurrency)
        AddField(tabCurrency, 6, 0, "Set by", txtByUserCurrency)
        '
        'tabOffice, with the clearing of the activity log
        '
        AddField(tabOffice, 0, 0, "Office ID", txtOfficeID)
        AddField(tabOffice, 1, 0, "Office name", txtOfficeName)
        AddField(tabOffice, 2, 0, "Address", txtAddress)
        AddField(tabOffice, 3, 0, "Town / city", txtTownCity)
        AddField(tabOffice, 4, 0, "Telephone", txtTelephone)
        AddField(tabOffice, 5, 0, "Owner / CEO", txtOwnerCEO)
        AddField(tabOffice, 6, 0, "Website", txtWebsite)
        AddField(tabOffice, 7, 0, "E-mail", txtEmail)
        AddField(tabOffice, 8, 0, "E-mail password", txtEmailPassword)
        Me.txtEmailPassword.PasswordChar = "*"c
        AddField(tabOffice, 0, 1, "Type of business", cmbBusinesType)
        AddField(tabOffice, 1, 1, "Internet cafe", chkisinternetcafe)
        AddField(tabOffice, 2, 1, "Show initial setup", chkShowInitialConfiguration)
        AddField(tabOffice, 3, 1, "Log activities", chkLogEnabled)
        AddField(tabOffice, 4, 1, "Login tolerance", txtLoginTolerance)
        AddField(tabOffice, 5, 1, "Login time (seconds)", txtCmdLogin)
        AddField(tabOffice, 7, 1, "Clear log from", dateFrom)
        AddField(tabOffice, 8, 1, "Clear log to", dateTo)
        AddField(tabOffice, 9, 1, "", cmdClearlog)
        Me.cmdClearlog.Text = "Clear log"
        '
        'tabMyShop: the products
        '
        AddField(tabMyShop, 0, 0, "Product ID", txtMSID)
        AddField(tabMyShop, 1, 0, "Product name", txtMStype, cmdLov_p)
        AddField(tabMyShop, 2, 0, "Description", txtMSdesc)
        AddField(tabMyShop, 3, 0, "Stock ID", cmbStock, cmdLov_s)
        AddField(tabMyShop, 4, 0, "Price per item", txtMScostperitem)
        AddField(tabMyShop, 5, 0, "Barcode number", txtBarcodeNo)
        AddField(tabMyShop, 6, 0, "Locked", chkProduct_lock)
        AddField(tabMyShop, 7, 0, "Date created", dateMyShopType)
        AddField(tabMyShop, 8, 0, "Created by", txtByUserProduct)
        '
        'tabStock
        '
        AddField(tabStock, 0, 0, "Stock ID", cmbstockid, cmdStockidlov)
        AddField(tabStock, 1, 0, "Stock type", cmbstockst, cmdStockTypeLov)
        AddField(tabStock, 2, 0, "Total stock", txttotalstock)
        AddField(tabStock, 3, 0, "Stock sold", txtstocksold)
        AddField(tabStock, 4, 0, "Remaining stock", txtremainingstock)
        AddField(tabStock, 5, 0, "Stock amount", txtstockamount)
        AddField(tabStock, 6, 0, "Re-order level", txtreorderlevel)
        AddField(tabStock, 7, 0, "Date", dateStock)
        AddField(tabStock, 8, 0, "Updated by", txtui)
        AddField(tabStock, 0, 1, "Add or remove stock", cmbOperator)
        AddField(tabStock, 1, 1, "Number to add / remove", txtAddRemoveNumberOfStock)
        AddField(tabStock, 2, 1, "Add or remove amount", cmbOperatorAmount)
        AddField(tabStock, 3, 1, "Amount to add / remove", txtAddRemoveStockAmount)
        AddField(tabStock, 4, 1, "Stock level", pblevel)
        AddField(tabStock, 6, 1, "", cmdTakeNewStock)
        Me.cmdTakeNewStock.Text = "Take new stock"
        AddField(tabStock, 10, 0, "Re-order level share", lblReorderlevelpercentage)
        Me.lblReorderlevelpercentage.Width = 660
        Me.cmbOperator.Items.AddRange(New Object() {"Add number of Stock", "Remove number of Stock"})
        Me.cmbOperatorAmount.Items.AddRange(New Object() {"Add Stock Amount", "Remove Stock Amount"})
        '
        'tabDiscount and tabTax
        '
        AddField(tabDiscount, 0, 0, "Discount name", cmbDiscountName)
        AddField(tabDiscount, 1, 0, "Discount type", cmbdType)
        AddField(tabDiscount, 2, 0, "Percent", txtdPercent)
        AddField(tabDiscount, 3, 0, "Cash amount", txtdCash)
        AddField(tabDiscount, 4, 0, "Note", txtdnote)
        AddField(tabDiscount, 5, 0, "Locked", chkDiscount_lock)
        AddField(tabDiscount, 6, 0, "Date created", dateDiscount)
        AddField(tabDiscount, 7, 0, "Created by", txtduid)
        AddField(tabDiscount, 0, 1, "Discount", pbDiscount)
        AddField(tabDiscount, 1, 1, "", lblDiscount)
        Me.cmbdType.Items.AddRange(New Object() {"Percent", "Cash"})
        AddField(tabTax, 0, 0, "Tax name", cmbTaxName)
        AddField(tabTax, 1, 0, "Tax percent", txttaxpercent)
        AddField(tabTax, 2, 0, "Note", txttaxnote)
        AddField(tabTax, 3, 0, "Locked", chkTax_lock)
        AddField(tabTax, 4, 0, "Date created", datetaxcreated)
        AddField(tabTax, 5, 0, "Created by", txttaxuserid)
        AddField(tabTax, 0, 1, "Tax", pbtax)
        AddField(tabTax, 1, 1, "", lblTax)
        '
        'tabStockType
        '
        AddField(tabStockType, 0, 0, "Stock type", cmbst, cmdLov_sg)
        AddField(tabStockType, 1, 0, "Note", txtstnote)
        AddField(tabStockType, 2, 0, "Number of stock", txtsttotalstock)
        AddField(tabStockType, 3, 0, "Date created", datest)
        AddField(tabStockType, 4, 0, "Created by", txtstuid)
        '
        'tabPriceChange: the batch on the left, the product picked in the list on the right
        '
        AddField(tabPriceChange, 0, 0, "Stock type", cmbBatchtype, cmdspcstocktypeLov)
        AddField(tabPriceChange, 1, 0, "Stock ID", cmbBatchstockid, cmdspcstockidLov)
        AddField(tabPriceChange, 2, 0, "Products", chklpdt, cmdLOV)
        Me.chklpdt.Height = 140
        Me.chklpdt.CheckOnClick = True
        AddField(tabPriceChange, 7, 0, "Action", cmbBatchAction)
        AddField(tabPriceChange, 8, 0, "Percent or cash", txtBatchPercent, lblBy)
        AddField(tabPriceChange, 9, 0, "Reverse a batch", chkReverse)
        AddField(tabPriceChange, 10, 0, "", cmdApply)
        Me.cmdApply.Text = "Apply"
        Me.lblBy.Width = 60
        Me.cmbBatchAction.Items.AddRange(New Object() {"Increment", "Decrement", "Cash"})
        AddField(tabPriceChange, 0, 1, "Batch number", cmbBatchNo)
        AddField(tabPriceChange, 1, 1, "Batch date", dateBatchNo)
        AddField(tabPriceChange, 2, 1, "Batch by", txtBatchUI)
        AddField(tabPriceChange, 3, 1, "Product's stock ID", txtBstockid)
        AddField(tabPriceChange, 4, 1, "Product's stock type", txtBtype)
        AddField(tabPriceChange, 5, 1, "Stock sold", txtsold)
        AddField(tabPriceChange, 6, 1, "Remaining stock", txtremain)
        AddField(tabPriceChange, 7, 1, "Current price", txtcurrentprice)
        AddField(tabPriceChange, 8, 1, "Previous price", txtpreviousprice)
        AddField(tabPriceChange, 9, 1, "New price", txtnewprice)
        '
        'the shared buttons
        '
        Dim buttons() As Button = {cmdAddNew, cmdUpdate, cmdQuery, cmdDelete, cmdBack, cmdNext, cmdRefresh, cmdClose}
        Dim captions() As String = {"&Add New", "&Update", "&Query", "&Delete", "< &Back", "&Next >", "&Refresh", "&Close"}
        For i As Integer = 0 To buttons.Length - 1
            buttons(i).Text = captions(i)
            buttons(i).Location = New System.Drawing.Point(8 + i * 110, 498)
            buttons(i).Size = New System.Drawing.Size(100, 28)
            Me.Controls.Add(buttons(i))
        Next
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(900, 536)
        Me.Controls.Add(Me.tabCtlSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        CType(Me.v11DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCtlSettings.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Puts a field on a page with its caption to the left, in row 0, 1, ... of column 0 or 1, and
    ''' the control that goes with it (a lookup button or a unit label), if any, to its right.
    ''' </summary>
    Private Sub AddField(ByVal page As TabPage, ByVal row As Integer, ByVal col As Integer, ByVal caption As String, _
                         ByVal field As Control, Optional ByVal beside As Control = Nothing)
        ' Rows are 30 px apart and column 1 starts 440 px right of column 0, so row 2 of column 1
        ' puts the caption at (456, 80) and the field at (620, 77).
        Dim lbl As New Label
        lbl.Text = caption
        lbl.Location = New System.Drawing.Point(16 + col * 440, 20 + row * 30)
        lbl.Size = New System.Drawing.Size(160, 21)
        field.Location = New System.Drawing.Point(180 + col * 440, 17 + row * 30)
        ' Every field gets 200 by 21, replacing any earlier size; a caller that needs another
        ' size, such as the product list's height of 140, sets it after this call.
        field.Size = New System.Drawing.Size(200, 21)
        page.Controls.Add(lbl)
        page.Controls.Add(field)
        If beside IsNot Nothing Then
            ' This uses the field's size set above: in column 0 the field's Right is 380, so the
            ' beside control lands at x 384 and keeps its own size.
            beside.Location = New System.Drawing.Point(field.Right + 4, field.Top)
            page.Controls.Add(beside)
        End If
    End Sub

    ''' <summary>The fields that every service type page has: id, name, price (or note), lock, date and user.</summary>
    Private Sub AddTypeFields(ByVal page As TabPage, ByVal id As TextBox, ByVal name As TextBox, ByVal thirdCaption As String, _
                              ByVal third As TextBox, ByVal locked As CheckBox, ByVal created As DateTimePicker, ByVal byUser As TextBox)
        ' Only rows 0 to 5 of column 0 are filled, so pages with more fields add them from row 6
        ' on.
        AddField(page, 0, 0, "Type ID", id)
        AddField(page, 1, 0, "Type name", name)
        AddField(page, 2, 0, thirdCaption, third)
        AddField(page, 3, 0, "Locked", locked)
        AddField(page, 4, 0, "Date created", created)
        AddField(page, 5, 0, "Created by", byUser)
    End Sub

    ''' <summary>A titled box in row block 0, 1 or 2 of a page, holding two radio buttons side by side.</summary>
    Private Sub AddGroup(ByVal page As TabPage, ByVal box As GroupBox, ByVal block As Integer, ByVal title As String, _
                         ByVal first As RadioButton, ByVal firstText As String, ByVal second As RadioButton, ByVal secondText As String)
        box.Text = title
        ' Blocks are 70 px apart and each box is 56 high, so block 2 ends at y 208, above the
        ' Cyber page's fields in rows 7 and 8 (y 230 and 260).
        box.Location = New System.Drawing.Point(16, 12 + block * 70)
        box.Size = New System.Drawing.Size(364, 56)
        first.Text = firstText
        first.Location = New System.Drawing.Point(16, 22)
        first.Size = New System.Drawing.Size(150, 22)
        second.Text = secondText
        second.Location = New System.Drawing.Point(180, 22)
        second.Size = New System.Drawing.Size(150, 22)
        ' Both radio buttons sit in the same box, so Windows Forms lets only one of them be
        ' checked at a time.
        box.Controls.Add(first)
        box.Controls.Add(second)
        page.Controls.Add(box)
    End Sub

End Class
