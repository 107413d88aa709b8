Partial Class frmPOS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOS))
        Me.txtReceipt = New System.Windows.Forms.TextBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.txtCostPerItem = New System.Windows.Forms.TextBox
        Me.txtNoOfItem = New System.Windows.Forms.TextBox
        Me.txtSubTotal = New System.Windows.Forms.TextBox
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.txtUI = New System.Windows.Forms.TextBox
        Me.dateReceipt = New System.Windows.Forms.DateTimePicker
        Me.v11DataSet = New System.Data.DataSet
        Me.v11Connection = New System.Data.OleDb.OleDbConnection
        Me.v11Command = New System.Data.OleDb.OleDbCommand
        Me.v11DataAdapter = New System.Data.OleDb.OleDbDataAdapter
        Me.lblStockRemaining = New System.Windows.Forms.Label
        Me.pblevel = New System.Windows.Forms.ProgressBar
        Me.txtNetTotal = New System.Windows.Forms.TextBox
        Me.txtTax = New System.Windows.Forms.TextBox
        Me.txtDiscount = New System.Windows.Forms.TextBox
        Me.cmenuTax = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmenuDiscount = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.tooltipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPost = New System.Windows.Forms.Button
        Me.cmdDiscount = New System.Windows.Forms.Button
        Me.cmdQtyChange = New System.Windows.Forms.Button
        Me.cmdTax = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdQuery = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdRemoveItem = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmbTax_ = New System.Windows.Forms.Button
        Me.cmdNew = New System.Windows.Forms.Button
        Me.cmbDiscount_ = New System.Windows.Forms.Button
        Me.chkInvoice = New System.Windows.Forms.CheckBox
        Me.txttname = New System.Windows.Forms.TextBox
        Me.txtdname = New System.Windows.Forms.TextBox
        Me.txtCustomerName = New System.Windows.Forms.TextBox
        Me.txtTax_ = New System.Windows.Forms.TextBox
        Me.txtDiscount_ = New System.Windows.Forms.TextBox
        Me.txttname_ = New System.Windows.Forms.TextBox
        Me.txtdname_ = New System.Windows.Forms.TextBox
        Me.txtBarcode = New System.Windows.Forms.TextBox
        Me.boxItem = New System.Windows.Forms.ListBox
        Me.boxPrice = New System.Windows.Forms.ListBox
        Me.boxQty = New System.Windows.Forms.ListBox
        Me.boxAmount = New System.Windows.Forms.ListBox
        Me.txtCurrency1 = New System.Windows.Forms.TextBox
        Me.cmbReceiptStatus = New System.Windows.Forms.ComboBox
        Me.boxDiscount = New System.Windows.Forms.ListBox
        Me.boxTax = New System.Windows.Forms.ListBox
        Me.txtAmountTendered = New System.Windows.Forms.TextBox
        Me.txtChangeAmount = New System.Windows.Forms.TextBox
        Me.cmbTypeID = New System.Windows.Forms.ComboBox
        Me.boxItemID = New System.Windows.Forms.ListBox
        Me.txtDisTaxable = New System.Windows.Forms.TextBox
        Me.timeReceipt = New System.Windows.Forms.DateTimePicker
        Me.cmdClear = New System.Windows.Forms.Button
        Me.cmdClearRV = New System.Windows.Forms.Button
        Me.CryRptView = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.cmdCustomerID = New System.Windows.Forms.Button
        Me.cmdFindBarcode = New System.Windows.Forms.Button
        Me.cmdproductLOV = New System.Windows.Forms.Button
        Me.cmdLov = New System.Windows.Forms.Button
        Me.cmdStatus = New System.Windows.Forms.Button
        Me.picMyShop = New System.Windows.Forms.PictureBox
        Me.cmdManageCustomer = New System.Windows.Forms.Button
        CType(Me.v11DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmenuTax.SuspendLayout()
        Me.cmenuDiscount.SuspendLayout()
        CType(Me.picMyShop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtReceipt
        '
        Me.txtReceipt.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.txtReceipt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtReceipt.Location = New System.Drawing.Point(97, 244)
        Me.txtReceipt.Name = "txtReceipt"
        Me.txtReceipt.Size = New System.Drawing.Size(209, 21)
        Me.txtReceipt.TabIndex = 8
        '
        'cmbType
        '
        Me.cmbType.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(97, 299)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(209, 21)
        Me.cmbType.TabIndex = 6
        '
        'txtCostPerItem
        '
        Me.txtCostPerItem.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtCostPerItem.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCostPerItem.ForeColor = System.Drawing.Color.Maroon
        Me.txtCostPerItem.Location = New System.Drawing.Point(250, 324)
        Me.txtCostPerItem.Name = "txtCostPerItem"
        Me.txtCostPerItem.ReadOnly = True
        Me.txtCostPerItem.Size = New System.Drawing.Size(56, 21)
        Me.txtCostPerItem.TabIndex = 24
        Me.txtCostPerItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNoOfItem
        '
        Me.txtNoOfItem.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.txtNoOfItem.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNoOfItem.Location = New System.Drawing.Point(97, 347)
        Me.txtNoOfItem.Name = "txtNoOfItem"
        Me.txtNoOfItem.Size = New System.Drawing.Size(55, 21)
        Me.txtNoOfItem.TabIndex = 1
        Me.txtNoOfItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSubTotal
        '
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtSubTotal.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtSubTotal.ForeColor = System.Drawing.Color.Maroon
        Me.txtSubTotal.Location = New System.Drawing.Point(830, 327)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(115, 23)
        Me.txtSubTotal.TabIndex = 12
        Me.txtSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNote
        '
        Me.txtNote.BackColor = System.Drawing.Color.Silver
        Me.txtNote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNote.ForeColor = System.Drawing.Color.Maroon
        Me.txtNote.Location = New System.Drawing.Point(97, 85)
        Me.txtNote.MaxLength = 100
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(227, 45)
        Me.txtNote.TabIndex = 14
        Me.txtNote.Text = "Normal sales"
        '
        'txtUI
        '
        Me.txtUI.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtUI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUI.ForeColor = System.Drawing.Color.Maroon
        Me.txtUI.Location = New System.Drawing.Point(97, 211)
        Me.txtUI.Name = "txtUI"
        Me.txtUI.ReadOnly = True
        Me.txtUI.Size = New System.Drawing.Size(95, 21)
        Me.txtUI.TabIndex = 17
        '
        'dateReceipt
        '
        Me.dateReceipt.CustomFormat = "dd-MMM-yy"
        Me.dateReceipt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dateReceipt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateReceipt.Location = New System.Drawing.Point(97, 187)
        Me.dateReceipt.Name = "dateReceipt"
        Me.dateReceipt.Size = New System.Drawing.Size(95, 21)
        Me.dateReceipt.TabIndex = 16
        Me.dateReceipt.Value = New Date(2016, 1, 16, 0, 0, 0, 0)
        '
        'v11DataSet
        '
        Me.v11DataSet.DataSetName = "NewDataSet"
        '
        'v11Command
        '
        Me.v11Command.Connection = Me.v11Connection
        '
        'v11DataAdapter
        '
        Me.v11DataAdapter.DeleteCommand = Me.v11Command
        Me.v11DataAdapter.InsertCommand = Me.v11Command
        Me.v11DataAdapter.SelectCommand = Me.v11Command
        Me.v11DataAdapter.UpdateCommand = Me.v11Command
        '
        'lblStockRemaining
        '
        Me.lblStockRemaining.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStockRemaining.BackColor = System.Drawing.Color.Green
        Me.lblStockRemaining.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStockRemaining.ForeColor = System.Drawing.Color.White
        Me.lblStockRemaining.Location = New System.Drawing.Point(40, 478)
        Me.lblStockRemaining.Name = "lblStockRemaining"
        Me.lblStockRemaining.Size = New System.Drawing.Size(286, 14)
        Me.lblStockRemaining.TabIndex = 46
        Me.lblStockRemaining.Text = "Stock Remaining"
        Me.lblStockRemaining.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pblevel
        '
        Me.pblevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pblevel.Location = New System.Drawing.Point(40, 493)
        Me.pblevel.Name = "pblevel"
        Me.pblevel.Size = New System.Drawing.Size(286, 18)
        Me.pblevel.Step = 1
        Me.pblevel.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pblevel.TabIndex = 43
        '
        'txtNetTotal
        '
        Me.txtNetTotal.BackColor = System.Drawing.Color.MistyRose
        Me.txtNetTotal.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtNetTotal.Location = New System.Drawing.Point(830, 435)
        Me.txtNetTotal.Name = "txtNetTotal"
        Me.txtNetTotal.ReadOnly = True
        Me.txtNetTotal.Size = New System.Drawing.Size(115, 23)
        Me.txtNetTotal.TabIndex = 125
        Me.txtNetTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax
        '
        Me.txtTax.BackColor = System.Drawing.SystemColors.MenuBar
        Me.txtTax.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTax.ForeColor = System.Drawing.Color.Maroon
        Me.txtTax.Location = New System.Drawing.Point(97, 394)
        Me.txtTax.Name = "txtTax"
        Me.txtTax.ReadOnly = True
        Me.txtTax.Size = New System.Drawing.Size(55, 21)
        Me.txtTax.TabIndex = 124
        Me.txtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDiscount
        '
        Me.txtDiscount.BackColor = System.Drawing.SystemColors.MenuBar
        Me.txtDiscount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiscount.ForeColor = System.Drawing.Color.Maroon
        Me.txtDiscount.Location = New System.Drawing.Point(97, 369)
        Me.txtDiscount.Name = "txtDiscount"
        Me.txtDiscount.ReadOnly = True
        Me.txtDiscount.Size = New System.Drawing.Size(55, 21)
        Me.txtDiscount.TabIndex = 123
        Me.txtDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmenuTax
        '
        Me.cmenuTax.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmenuTax.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem8})
        Me.cmenuTax.Name = "cmenuStrip"
        Me.cmenuTax.Size = New System.Drawing.Size(124, 26)
        Me.cmenuTax.Text = "context menu strip"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem8.Text = "Apply tax"
        '
        'cmenuDiscount
        '
        Me.cmenuDiscount.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmenuDiscount.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9})
        Me.cmenuDiscount.Name = "cmenuStrip"
        Me.cmenuDiscount.Size = New System.Drawing.Size(150, 26)
        Me.cmenuDiscount.Text = "context menu strip"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(149, 22)
        Me.ToolStripMenuItem9.Text = "Apply discount"
        '
        'cmdPost
        '
        Me.cmdPost.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPost.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPost.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdPost.Image = CType(resources.GetObject("cmdPost.Image"), System.Drawing.Image)
        Me.cmdPost.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPost.Location = New System.Drawing.Point(26, 430)
        Me.cmdPost.Name = "cmdPost"
        Me.cmdPost.Size = New System.Drawing.Size(152, 28)
        Me.cmdPost.TabIndex = 5
        Me.cmdPost.Text = "&Add to Cart >"
        Me.cmdPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tooltipMain.SetToolTip(Me.cmdPost, "Click to add item to cart")
        Me.cmdPost.UseVisualStyleBackColor = False
        '
        'cmdDiscount
        '
        Me.cmdDiscount.Image = CType(resources.GetObject("cmdDiscount.Image"), System.Drawing.Image)
        Me.cmdDiscount.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDiscount.Location = New System.Drawing.Point(311, 369)
        Me.cmdDiscount.Name = "cmdDiscount"
        Me.cmdDiscount.Size = New System.Drawing.Size(29, 21)
        Me.cmdDiscount.TabIndex = 3
        Me.tooltipMain.SetToolTip(Me.cmdDiscount, "Click to select Discount")
        Me.cmdDiscount.UseVisualStyleBackColor = True
        '
        'cmdQtyChange
        '
        Me.cmdQtyChange.BackColor = System.Drawing.Color.DimGray
        Me.cmdQtyChange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdQtyChange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQtyChange.ForeColor = System.Drawing.Color.Silver
        Me.cmdQtyChange.Image = CType(resources.GetObject("cmdQtyChange.Image"), System.Drawing.Image)
        Me.cmdQtyChange.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdQtyChange.Location = New System.Drawing.Point(153, 347)
        Me.cmdQtyChange.Name = "cmdQtyChange"
        Me.cmdQtyChange.Size = New System.Drawing.Size(31, 20)
        Me.cmdQtyChange.TabIndex = 2
        Me.cmdQtyChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tooltipMain.SetToolTip(Me.cmdQtyChange, "Click to change the quantity of the selected item")
        Me.cmdQtyChange.UseVisualStyleBackColor = False
        '
        'cmdTax
        '
        Me.cmdTax.Image = CType(resources.GetObject("cmdTax.Image"), System.Drawing.Image)
        Me.cmdTax.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdTax.Location = New System.Drawing.Point(311, 394)
        Me.cmdTax.Name = "cmdTax"
        Me.cmdTax.Size = New System.Drawing.Size(29, 21)
        Me.cmdTax.TabIndex = 4
        Me.tooltipMain.SetToolTip(Me.cmdTax, "Click to select Tax")
        Me.cmdTax.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(894, 526)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(51, 47)
        Me.cmdClose.TabIndex = 25
        Me.tooltipMain.SetToolTip(Me.cmdClose, "Close Pridatro POS")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdQuery
        '
        Me.cmdQuery.Image = CType(resources.GetObject("cmdQuery.Image"), System.Drawing.Image)
        Me.cmdQuery.Location = New System.Drawing.Point(244, 528)
        Me.cmdQuery.Name = "cmdQuery"
        Me.cmdQuery.Size = New System.Drawing.Size(48, 46)
        Me.cmdQuery.TabIndex = 21
        Me.tooltipMain.SetToolTip(Me.cmdQuery, "Search for receipt/invoice")
        Me.cmdQuery.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(840, 527)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(48, 46)
        Me.cmdDelete.TabIndex = 22
        Me.tooltipMain.SetToolTip(Me.cmdDelete, "Delete receipt/invoice")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
        Me.cmdUpdate.Location = New System.Drawing.Point(188, 527)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(48, 46)
        Me.cmdUpdate.TabIndex = 20
        Me.tooltipMain.SetToolTip(Me.cmdUpdate, "Update transaction")
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(132, 527)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(48, 46)
        Me.cmdAdd.TabIndex = 18
        Me.tooltipMain.SetToolTip(Me.cmdAdd, "Create receipt/invoice")
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdRemoveItem
        '
        Me.cmdRemoveItem.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdRemoveItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRemoveItem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdRemoveItem.Image = CType(resources.GetObject("cmdRemoveItem.Image"), System.Drawing.Image)
        Me.cmdRemoveItem.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRemoveItem.Location = New System.Drawing.Point(181, 430)
        Me.cmdRemoveItem.Name = "cmdRemoveItem"
        Me.cmdRemoveItem.Size = New System.Drawing.Size(155, 28)
        Me.cmdRemoveItem.TabIndex = 147
        Me.cmdRemoveItem.Text = "< &Remove from Cart"
        Me.cmdRemoveItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tooltipMain.SetToolTip(Me.cmdRemoveItem, "Click item name in the Item box to remove from cart")
        Me.cmdRemoveItem.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(783, 527)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(51, 47)
        Me.cmdPrint.TabIndex = 23
        Me.tooltipMain.SetToolTip(Me.cmdPrint, "Preview transaction document")
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmbTax_
        '
        Me.cmbTax_.Image = CType(resources.GetObject("cmbTax_.Image"), System.Drawing.Image)
        Me.cmbTax_.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmbTax_.Location = New System.Drawing.Point(794, 412)
        Me.cmbTax_.Name = "cmbTax_"
        Me.cmbTax_.Size = New System.Drawing.Size(31, 21)
        Me.cmbTax_.TabIndex = 12
        Me.tooltipMain.SetToolTip(Me.cmbTax_, "Click to select Tax")
        Me.cmbTax_.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.BackColor = System.Drawing.Color.Silver
        Me.cmdNew.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdNew.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.Color.Maroon
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.Location = New System.Drawing.Point(73, 526)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(51, 47)
        Me.cmdNew.TabIndex = 19
        Me.tooltipMain.SetToolTip(Me.cmdNew, "Start new sale")
        Me.cmdNew.UseVisualStyleBackColor = False
        '
        'cmbDiscount_
        '
        Me.cmbDiscount_.Image = CType(resources.GetObject("cmbDiscount_.Image"), System.Drawing.Image)
        Me.cmbDiscount_.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmbDiscount_.Location = New System.Drawing.Point(794, 388)
        Me.cmbDiscount_.Name = "cmbDiscount_"
        Me.cmbDiscount_.Size = New System.Drawing.Size(31, 21)
        Me.cmbDiscount_.TabIndex = 11
        Me.tooltipMain.SetToolTip(Me.cmbDiscount_, "Click to select Discount")
        Me.cmbDiscount_.UseVisualStyleBackColor = True
        '
        'chkInvoice
        '
        Me.chkInvoice.Location = New System.Drawing.Point(293, 166)
        Me.chkInvoice.Name = "chkInvoice"
        Me.chkInvoice.Size = New System.Drawing.Size(13, 13)
        Me.chkInvoice.TabIndex = 10
        Me.chkInvoice.UseVisualStyleBackColor = True
        '
        'txttname
        '
        Me.txttname.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.txttname.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttname.ForeColor = System.Drawing.Color.Maroon
        Me.txttname.Location = New System.Drawing.Point(153, 394)
        Me.txttname.Name = "txttname"
        Me.txttname.ReadOnly = True
        Me.txttname.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txttname.Size = New System.Drawing.Size(153, 21)
        Me.txttname.TabIndex = 130
        Me.txttname.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtdname
        '
        Me.txtdname.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.txtdname.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdname.ForeColor = System.Drawing.Color.Maroon
        Me.txtdname.Location = New System.Drawing.Point(153, 369)
        Me.txtdname.Name = "txtdname"
        Me.txtdname.ReadOnly = True
        Me.txtdname.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtdname.Size = New System.Drawing.Size(153, 21)
        Me.txtdname.TabIndex = 129
        Me.txtdname.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCustomerName
        '
        Me.txtCustomerName.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtCustomerName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtCustomerName.ForeColor = System.Drawing.Color.Maroon
        Me.txtCustomerName.Location = New System.Drawing.Point(97, 65)
        Me.txtCustomerName.MaxLength = 30
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(209, 21)
        Me.txtCustomerName.TabIndex = 13
        Me.txtCustomerName.Text = "Cherished Customer"
        '
        'txtTax_
        '
        Me.txtTax_.BackColor = System.Drawing.Color.Pink
        Me.txtTax_.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtTax_.ForeColor = System.Drawing.Color.Maroon
        Me.txtTax_.Location = New System.Drawing.Point(830, 411)
        Me.txtTax_.Name = "txtTax_"
        Me.txtTax_.ReadOnly = True
        Me.txtTax_.Size = New System.Drawing.Size(115, 23)
        Me.txtTax_.TabIndex = 138
        Me.txtTax_.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDiscount_
        '
        Me.txtDiscount_.BackColor = System.Drawing.Color.PowderBlue
        Me.txtDiscount_.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDiscount_.ForeColor = System.Drawing.Color.Maroon
        Me.txtDiscount_.Location = New System.Drawing.Point(830, 387)
        Me.txtDiscount_.Name = "txtDiscount_"
        Me.txtDiscount_.ReadOnly = True
        Me.txtDiscount_.Size = New System.Drawing.Size(115, 23)
        Me.txtDiscount_.TabIndex = 137
        Me.txtDiscount_.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txttname_
        '
        Me.txttname_.BackColor = System.Drawing.Color.DarkGray
        Me.txttname_.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttname_.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttname_.ForeColor = System.Drawing.Color.White
        Me.txttname_.Location = New System.Drawing.Point(561, 412)
        Me.txttname_.Name = "txttname_"
        Me.txttname_.ReadOnly = True
        Me.txttname_.Size = New System.Drawing.Size(227, 20)
        Me.txttname_.TabIndex = 136
        Me.txttname_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtdname_
        '
        Me.txtdname_.BackColor = System.Drawing.Color.DarkGray
        Me.txtdname_.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdname_.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdname_.ForeColor = System.Drawing.Color.White
        Me.txtdname_.Location = New System.Drawing.Point(561, 388)
        Me.txtdname_.Name = "txtdname_"
        Me.txtdname_.ReadOnly = True
        Me.txtdname_.Size = New System.Drawing.Size(227, 20)
        Me.txtdname_.TabIndex = 135
        Me.txtdname_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBarcode
        '
        Me.txtBarcode.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtBarcode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBarcode.ForeColor = System.Drawing.Color.Maroon
        Me.txtBarcode.Location = New System.Drawing.Point(97, 272)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Size = New System.Drawing.Size(209, 21)
        Me.txtBarcode.TabIndex = 0
        '
        'boxItem
        '
        Me.boxItem.BackColor = System.Drawing.SystemColors.Menu
        Me.boxItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxItem.ForeColor = System.Drawing.Color.Maroon
        Me.boxItem.FormattingEnabled = True
        Me.boxItem.HorizontalScrollbar = True
        Me.boxItem.ItemHeight = 16
        Me.boxItem.Location = New System.Drawing.Point(400, 73)
        Me.boxItem.Name = "boxItem"
        Me.boxItem.Size = New System.Drawing.Size(163, 244)
        Me.boxItem.TabIndex = 140
        '
        'boxPrice
        '
        Me.boxPrice.BackColor = System.Drawing.Color.Beige
        Me.boxPrice.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxPrice.ForeColor = System.Drawing.Color.Maroon
        Me.boxPrice.FormattingEnabled = True
        Me.boxPrice.HorizontalScrollbar = True
        Me.boxPrice.ItemHeight = 16
        Me.boxPrice.Location = New System.Drawing.Point(568, 73)
        Me.boxPrice.Name = "boxPrice"
        Me.boxPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.boxPrice.Size = New System.Drawing.Size(69, 244)
        Me.boxPrice.TabIndex = 141
        '
        'boxQty
        '
        Me.boxQty.BackColor = System.Drawing.Color.AliceBlue
        Me.boxQty.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxQty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.boxQty.FormattingEnabled = True
        Me.boxQty.HorizontalScrollbar = True
        Me.boxQty.ItemHeight = 16
        Me.boxQty.Location = New System.Drawing.Point(641, 73)
        Me.boxQty.Name = "boxQty"
        Me.boxQty.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.boxQty.Size = New System.Drawing.Size(52, 244)
        Me.boxQty.TabIndex = 142
        '
        'boxAmount
        '
        Me.boxAmount.BackColor = System.Drawing.Color.AntiqueWhite
        Me.boxAmount.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxAmount.ForeColor = System.Drawing.Color.Olive
        Me.boxAmount.FormattingEnabled = True
        Me.boxAmount.HorizontalScrollbar = True
        Me.boxAmount.ItemHeight = 16
        Me.boxAmount.Location = New System.Drawing.Point(830, 73)
        Me.boxAmount.Name = "boxAmount"
        Me.boxAmount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.boxAmount.Size = New System.Drawing.Size(115, 244)
        Me.boxAmount.TabIndex = 143
        '
        'txtCurrency1
        '
        Me.txtCurrency1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtCurrency1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurrency1.Enabled = False
        Me.txtCurrency1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrency1.ForeColor = System.Drawing.Color.White
        Me.txtCurrency1.Location = New System.Drawing.Point(250, 214)
        Me.txtCurrency1.Name = "txtCurrency1"
        Me.txtCurrency1.ReadOnly = True
        Me.txtCurrency1.Size = New System.Drawing.Size(56, 18)
        Me.txtCurrency1.TabIndex = 145
        Me.txtCurrency1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbReceiptStatus
        '
        Me.cmbReceiptStatus.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.cmbReceiptStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReceiptStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReceiptStatus.FormattingEnabled = True
        Me.cmbReceiptStatus.Items.AddRange(New Object() {"", "Receipt", "Deleted", "Invoice", "Updated"})
        Me.cmbReceiptStatus.Location = New System.Drawing.Point(97, 162)
        Me.cmbReceiptStatus.Name = "cmbReceiptStatus"
        Me.cmbReceiptStatus.Size = New System.Drawing.Size(95, 21)
        Me.cmbReceiptStatus.TabIndex = 15
        '
        'boxDiscount
        '
        Me.boxDiscount.BackColor = System.Drawing.Color.Beige
        Me.boxDiscount.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxDiscount.ForeColor = System.Drawing.Color.Maroon
        Me.boxDiscount.FormattingEnabled = True
        Me.boxDiscount.HorizontalScrollbar = True
        Me.boxDiscount.ItemHeight = 16
        Me.boxDiscount.Location = New System.Drawing.Point(698, 73)
        Me.boxDiscount.Name = "boxDiscount"
        Me.boxDiscount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.boxDiscount.Size = New System.Drawing.Size(69, 244)
        Me.boxDiscount.TabIndex = 148
        '
        'boxTax
        '
        Me.boxTax.BackColor = System.Drawing.Color.AliceBlue
        Me.boxTax.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxTax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.boxTax.FormattingEnabled = True
        Me.boxTax.HorizontalScrollbar = True
        Me.boxTax.ItemHeight = 16
        Me.boxTax.Location = New System.Drawing.Point(770, 74)
        Me.boxTax.Name = "boxTax"
        Me.boxTax.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.boxTax.Size = New System.Drawing.Size(55, 244)
        Me.boxTax.TabIndex = 149
        '
        'txtAmountTendered
        '
        Me.txtAmountTendered.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtAmountTendered.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAmountTendered.ForeColor = System.Drawing.Color.Maroon
        Me.txtAmountTendered.Location = New System.Drawing.Point(830, 470)
        Me.txtAmountTendered.Name = "txtAmountTendered"
        Me.txtAmountTendered.Size = New System.Drawing.Size(115, 23)
        Me.txtAmountTendered.TabIndex = 151
        Me.txtAmountTendered.Text = "0.00"
        Me.txtAmountTendered.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtChangeAmount
        '
        Me.txtChangeAmount.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtChangeAmount.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtChangeAmount.ForeColor = System.Drawing.Color.Maroon
        Me.txtChangeAmount.Location = New System.Drawing.Point(830, 496)
        Me.txtChangeAmount.Name = "txtChangeAmount"
        Me.txtChangeAmount.ReadOnly = True
        Me.txtChangeAmount.Size = New System.Drawing.Size(115, 23)
        Me.txtChangeAmount.TabIndex = 152
        Me.txtChangeAmount.Text = "0.00"
        Me.txtChangeAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbTypeID
        '
        Me.cmbTypeID.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.cmbTypeID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTypeID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeID.FormattingEnabled = True
        Me.cmbTypeID.Location = New System.Drawing.Point(97, 324)
        Me.cmbTypeID.Name = "cmbTypeID"
        Me.cmbTypeID.Size = New System.Drawing.Size(87, 21)
        Me.cmbTypeID.TabIndex = 153
        '
        'boxItemID
        '
        Me.boxItemID.BackColor = System.Drawing.Color.LightGray
        Me.boxItemID.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boxItemID.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.boxItemID.FormattingEnabled = True
        Me.boxItemID.HorizontalScrollbar = True
        Me.boxItemID.ItemHeight = 16
        Me.boxItemID.Location = New System.Drawing.Point(352, 73)
        Me.boxItemID.Name = "boxItemID"
        Me.boxItemID.Size = New System.Drawing.Size(45, 244)
        Me.boxItemID.TabIndex = 154
        '
        'txtDisTaxable
        '
        Me.txtDisTaxable.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtDisTaxable.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDisTaxable.ForeColor = System.Drawing.Color.Maroon
        Me.txtDisTaxable.Location = New System.Drawing.Point(830, 352)
        Me.txtDisTaxable.Name = "txtDisTaxable"
        Me.txtDisTaxable.ReadOnly = True
        Me.txtDisTaxable.Size = New System.Drawing.Size(115, 23)
        Me.txtDisTaxable.TabIndex = 155
        Me.txtDisTaxable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'timeReceipt
        '
        Me.timeReceipt.CustomFormat = "H:mm"
        Me.timeReceipt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timeReceipt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.timeReceipt.Location = New System.Drawing.Point(227, 187)
        Me.timeReceipt.Name = "timeReceipt"
        Me.timeReceipt.Size = New System.Drawing.Size(79, 21)
        Me.timeReceipt.TabIndex = 156
        Me.timeReceipt.Value = New Date(2016, 1, 26, 14, 35, 38, 0)
        '
        'cmdClear
        '
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClear.Location = New System.Drawing.Point(277, 275)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(26, 15)
        Me.cmdClear.TabIndex = 158
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdClearRV
        '
        Me.cmdClearRV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClearRV.Location = New System.Drawing.Point(277, 247)
        Me.cmdClearRV.Name = "cmdClearRV"
        Me.cmdClearRV.Size = New System.Drawing.Size(26, 15)
        Me.cmdClearRV.TabIndex = 159
        Me.cmdClearRV.UseVisualStyleBackColor = True
        '
        'CryRptView
        '
        Me.CryRptView.ActiveViewIndex = -1
        Me.CryRptView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CryRptView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CryRptView.DisplayGroupTree = False
        Me.CryRptView.Location = New System.Drawing.Point(341, 11)
        Me.CryRptView.Name = "CryRptView"
        Me.CryRptView.SelectionFormula = ""
        Me.CryRptView.ShowGroupTreeButton = False
        Me.CryRptView.Size = New System.Drawing.Size(318, 560)
        Me.CryRptView.TabIndex = 160
        Me.CryRptView.ViewTimeSelectionFormula = ""
        Me.CryRptView.Visible = False
        '
        'cmdCustomerID
        '
        Me.cmdCustomerID.Image = CType(resources.GetObject("cmdCustomerID.Image"), System.Drawing.Image)
        Me.cmdCustomerID.Location = New System.Drawing.Point(275, 66)
        Me.cmdCustomerID.Name = "cmdCustomerID"
        Me.cmdCustomerID.Size = New System.Drawing.Size(30, 19)
        Me.cmdCustomerID.TabIndex = 162
        Me.cmdCustomerID.UseVisualStyleBackColor = True
        '
        'cmdFindBarcode
        '
        Me.cmdFindBarcode.Image = CType(resources.GetObject("cmdFindBarcode.Image"), System.Drawing.Image)
        Me.cmdFindBarcode.Location = New System.Drawing.Point(311, 272)
        Me.cmdFindBarcode.Name = "cmdFindBarcode"
        Me.cmdFindBarcode.Size = New System.Drawing.Size(29, 21)
        Me.cmdFindBarcode.TabIndex = 150
        Me.cmdFindBarcode.UseVisualStyleBackColor = True
        '
        'cmdproductLOV
        '
        Me.cmdproductLOV.Image = CType(resources.GetObject("cmdproductLOV.Image"), System.Drawing.Image)
        Me.cmdproductLOV.Location = New System.Drawing.Point(311, 299)
        Me.cmdproductLOV.Name = "cmdproductLOV"
        Me.cmdproductLOV.Size = New System.Drawing.Size(29, 21)
        Me.cmdproductLOV.TabIndex = 7
        Me.cmdproductLOV.UseVisualStyleBackColor = True
        '
        'cmdLov
        '
        Me.cmdLov.Image = CType(resources.GetObject("cmdLov.Image"), System.Drawing.Image)
        Me.cmdLov.Location = New System.Drawing.Point(311, 244)
        Me.cmdLov.Name = "cmdLov"
        Me.cmdLov.Size = New System.Drawing.Size(29, 21)
        Me.cmdLov.TabIndex = 9
        Me.cmdLov.UseVisualStyleBackColor = True
        '
        'cmdStatus
        '
        Me.cmdStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStatus.Image = CType(resources.GetObject("cmdStatus.Image"), System.Drawing.Image)
        Me.cmdStatus.Location = New System.Drawing.Point(192, 163)
        Me.cmdStatus.Name = "cmdStatus"
        Me.cmdStatus.Size = New System.Drawing.Size(25, 19)
        Me.cmdStatus.TabIndex = 157
        Me.cmdStatus.UseVisualStyleBackColor = True
        '
        'picMyShop
        '
        Me.picMyShop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMyShop.Image = CType(resources.GetObject("picMyShop.Image"), System.Drawing.Image)
        Me.picMyShop.Location = New System.Drawing.Point(0, 0)
        Me.picMyShop.Name = "picMyShop"
        Me.picMyShop.Size = New System.Drawing.Size(974, 584)
        Me.picMyShop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMyShop.TabIndex = 0
        Me.picMyShop.TabStop = False
        '
        'cmdManageCustomer
        '
        Me.cmdManageCustomer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdManageCustomer.Image = CType(resources.GetObject("cmdManageCustomer.Image"), System.Drawing.Image)
        Me.cmdManageCustomer.Location = New System.Drawing.Point(303, 66)
        Me.cmdManageCustomer.Name = "cmdManageCustomer"
        Me.cmdManageCustomer.Size = New System.Drawing.Size(21, 19)
        Me.cmdManageCustomer.TabIndex = 163
        Me.cmdManageCustomer.UseVisualStyleBackColor = True
        '
        'frmPOS
        '
        Me.AcceptButton = Me.cmdPost
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(974, 584)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdManageCustomer)
        Me.Controls.Add(Me.cmdCustomerID)
        Me.Controls.Add(Me.cmdClearRV)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.CryRptView)
        Me.Controls.Add(Me.cmdDiscount)
        Me.Controls.Add(Me.cmbTypeID)
        Me.Controls.Add(Me.cmdQtyChange)
        Me.Controls.Add(Me.cmdFindBarcode)
        Me.Controls.Add(Me.txtBarcode)
        Me.Controls.Add(Me.txtNoOfItem)
        Me.Controls.Add(Me.txttname)
        Me.Controls.Add(Me.txtdname)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.txtCostPerItem)
        Me.Controls.Add(Me.txtReceipt)
        Me.Controls.Add(Me.cmdproductLOV)
        Me.Controls.Add(Me.pblevel)
        Me.Controls.Add(Me.cmdLov)
        Me.Controls.Add(Me.cmdTax)
        Me.Controls.Add(Me.lblStockRemaining)
        Me.Controls.Add(Me.txtTax)
        Me.Controls.Add(Me.txtDiscount)
        Me.Controls.Add(Me.boxItemID)
        Me.Controls.Add(Me.cmdStatus)
        Me.Controls.Add(Me.timeReceipt)
        Me.Controls.Add(Me.chkInvoice)
        Me.Controls.Add(Me.txtDisTaxable)
        Me.Controls.Add(Me.dateReceipt)
        Me.Controls.Add(Me.boxTax)
        Me.Controls.Add(Me.boxDiscount)
        Me.Controls.Add(Me.txtChangeAmount)
        Me.Controls.Add(Me.txtAmountTendered)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdQuery)
        Me.Controls.Add(Me.cmbReceiptStatus)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.txtUI)
        Me.Controls.Add(Me.boxAmount)
        Me.Controls.Add(Me.boxQty)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.boxPrice)
        Me.Controls.Add(Me.boxItem)
        Me.Controls.Add(Me.cmdRemoveItem)
        Me.Controls.Add(Me.txtTax_)
        Me.Controls.Add(Me.txtCustomerName)
        Me.Controls.Add(Me.txtDiscount_)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.txttname_)
        Me.Controls.Add(Me.cmdPost)
        Me.Controls.Add(Me.txtCurrency1)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.txtdname_)
        Me.Controls.Add(Me.cmbTax_)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.txtSubTotal)
        Me.Controls.Add(Me.cmbDiscount_)
        Me.Controls.Add(Me.txtNetTotal)
        Me.Controls.Add(Me.picMyShop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmPOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.v11DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmenuTax.ResumeLayout(False)
        Me.cmenuDiscount.ResumeLayout(False)
        CType(Me.picMyShop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
