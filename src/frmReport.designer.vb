Partial Class frmReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.radioSelectReport = New System.Windows.Forms.RadioButton
        Me.radioMiscellaneous = New System.Windows.Forms.RadioButton
        Me.radioExpense = New System.Windows.Forms.RadioButton
        Me.dateFrom = New System.Windows.Forms.DateTimePicker
        Me.dateTo = New System.Windows.Forms.DateTimePicker
        Me.chkLimiteByUser = New System.Windows.Forms.CheckBox
        Me.cmbUserID = New System.Windows.Forms.ComboBox
        Me.cmbSelectReport = New System.Windows.Forms.ComboBox
        Me.cmbMiscellaneousType = New System.Windows.Forms.ComboBox
        Me.cmbExpenseType = New System.Windows.Forms.ComboBox
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbNumberOfStockUpTo = New System.Windows.Forms.ComboBox
        Me.cmbProducts = New System.Windows.Forms.ComboBox
        Me.cmbStockType = New System.Windows.Forms.ComboBox
        Me.cmbFinancials = New System.Windows.Forms.ComboBox
        Me.cmbTransactionStatus = New System.Windows.Forms.ComboBox
        Me.cmbCustomerID = New System.Windows.Forms.ComboBox
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdGo = New System.Windows.Forms.Button
        Me.cmdRefreshParameters = New System.Windows.Forms.Button
        Me.v11DataAdapter = New System.Data.OleDb.OleDbDataAdapter
        Me.v11Command = New System.Data.OleDb.OleDbCommand
        Me.v11Connection = New System.Data.OleDb.OleDbConnection
        Me.v11DataSet = New System.Data.DataSet
        Me.CryRptView = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.radioMyShop = New System.Windows.Forms.RadioButton
        Me.radioStockType = New System.Windows.Forms.RadioButton
        Me.rdFinancials = New System.Windows.Forms.RadioButton
        Me.txtReportTextSelected = New System.Windows.Forms.TextBox
        Me.ccpConnection = New System.Data.OleDb.OleDbConnection
        Me.ccpDataSet = New System.Data.DataSet
        Me.ccpCommand = New System.Data.OleDb.OleDbCommand
        Me.ccpDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        Me.cmdLovCT = New System.Windows.Forms.Button
        Me.cmdLovS = New System.Windows.Forms.Button
        Me.cmdLovP = New System.Windows.Forms.Button
        Me.cmdLovE = New System.Windows.Forms.Button
        Me.cmdLovM = New System.Windows.Forms.Button
        Me.pixRpt = New System.Windows.Forms.PictureBox
        CType(Me.v11DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ccpDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pixRpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'radioSelectReport
        '
        Me.radioSelectReport.AutoSize = True
        Me.radioSelectReport.BackColor = System.Drawing.Color.LightGray
        Me.radioSelectReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radioSelectReport.Location = New System.Drawing.Point(785, 320)
        Me.radioSelectReport.Name = "radioSelectReport"
        Me.radioSelectReport.Size = New System.Drawing.Size(13, 12)
        Me.radioSelectReport.TabIndex = 1
        Me.radioSelectReport.UseVisualStyleBackColor = False
        '
        'radioMiscellaneous
        '
        Me.radioMiscellaneous.AutoSize = True
        Me.radioMiscellaneous.BackColor = System.Drawing.Color.LightGray
        Me.radioMiscellaneous.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radioMiscellaneous.Location = New System.Drawing.Point(785, 358)
        Me.radioMiscellaneous.Name = "radioMiscellaneous"
        Me.radioMiscellaneous.Size = New System.Drawing.Size(13, 12)
        Me.radioMiscellaneous.TabIndex = 2
        Me.radioMiscellaneous.UseVisualStyleBackColor = False
        '
        'radioExpense
        '
        Me.radioExpense.AutoSize = True
        Me.radioExpense.BackColor = System.Drawing.Color.LightGray
        Me.radioExpense.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radioExpense.Location = New System.Drawing.Point(785, 402)
        Me.radioExpense.Name = "radioExpense"
        Me.radioExpense.Size = New System.Drawing.Size(13, 12)
        Me.radioExpense.TabIndex = 3
        Me.radioExpense.UseVisualStyleBackColor = False
        '
        'dateFrom
        '
        Me.dateFrom.CalendarFont = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dateFrom.CustomFormat = "dd-MMM-yy"
        Me.dateFrom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateFrom.Location = New System.Drawing.Point(837, 66)
        Me.dateFrom.Name = "dateFrom"
        Me.dateFrom.Size = New System.Drawing.Size(135, 21)
        Me.dateFrom.TabIndex = 4
        Me.toolTip.SetToolTip(Me.dateFrom, "Report Starting Date")
        '
        'dateTo
        '
        Me.dateTo.CalendarFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dateTo.CustomFormat = "dd-MMM-yy"
        Me.dateTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateTo.Location = New System.Drawing.Point(837, 94)
        Me.dateTo.Name = "dateTo"
        Me.dateTo.Size = New System.Drawing.Size(135, 21)
        Me.dateTo.TabIndex = 5
        Me.toolTip.SetToolTip(Me.dateTo, "Report Ending Date")
        '
        'chkLimiteByUser
        '
        Me.chkLimiteByUser.AutoSize = True
        Me.chkLimiteByUser.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.chkLimiteByUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLimiteByUser.Location = New System.Drawing.Point(801, 232)
        Me.chkLimiteByUser.Name = "chkLimiteByUser"
        Me.chkLimiteByUser.Size = New System.Drawing.Size(12, 11)
        Me.chkLimiteByUser.TabIndex = 6
        Me.chkLimiteByUser.UseVisualStyleBackColor = False
        '
        'cmbUserID
        '
        Me.cmbUserID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserID.Enabled = False
        Me.cmbUserID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUserID.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbUserID.FormattingEnabled = True
        Me.cmbUserID.Location = New System.Drawing.Point(850, 251)
        Me.cmbUserID.Name = "cmbUserID"
        Me.cmbUserID.Size = New System.Drawing.Size(122, 21)
        Me.cmbUserID.TabIndex = 7
        Me.toolTip.SetToolTip(Me.cmbUserID, "Empty field means all users")
        '
        'cmbSelectReport
        '
        Me.cmbSelectReport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelectReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbSelectReport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSelectReport.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbSelectReport.FormattingEnabled = True
        Me.cmbSelectReport.Items.AddRange(New Object() {"-------------------------------------------------", "Cyber", "Black and White Printing", "Color Printing", "Scanning", "Typesetting", "Binding", "Laminating", "Photocopy", "Miscellaneous", "Expense", "-------------------------------------------------", "Discounts", "Taxes", "-------------------------------------------------", "Black and White Printing Types", "Color Printing Types", "Scanning Types", "Typesetting Types", "Binding Types", "Laminating Types", "Photocopy Types", "Miscellaneous Types", "Expense Types", "-------------------------------------------------", "Stock Type", "Stock", "Products", "POS Transactions", "Price Change Details", "Stock Purchases", "Re-order Stock", "-------------------------------------------------", "Summary", "Users", "User Groups", "Auto Settings", "Customers Total Amount Spent", "Customers Amount Spent", "Customer Amount Details", "Log", "-------------------------------------------------", "< Select Report to Run >"})
        Me.cmbSelectReport.Location = New System.Drawing.Point(801, 316)
        Me.cmbSelectReport.Name = "cmbSelectReport"
        Me.cmbSelectReport.Size = New System.Drawing.Size(171, 21)
        Me.cmbSelectReport.TabIndex = 10
        Me.toolTip.SetToolTip(Me.cmbSelectReport, "General Reports")
        '
        'cmbMiscellaneousType
        '
        Me.cmbMiscellaneousType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMiscellaneousType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbMiscellaneousType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMiscellaneousType.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbMiscellaneousType.FormattingEnabled = True
        Me.cmbMiscellaneousType.Location = New System.Drawing.Point(801, 354)
        Me.cmbMiscellaneousType.Name = "cmbMiscellaneousType"
        Me.cmbMiscellaneousType.Size = New System.Drawing.Size(150, 21)
        Me.cmbMiscellaneousType.TabIndex = 11
        Me.toolTip.SetToolTip(Me.cmbMiscellaneousType, "Miscellaneous")
        '
        'cmbExpenseType
        '
        Me.cmbExpenseType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExpenseType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbExpenseType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbExpenseType.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbExpenseType.FormattingEnabled = True
        Me.cmbExpenseType.Location = New System.Drawing.Point(801, 398)
        Me.cmbExpenseType.Name = "cmbExpenseType"
        Me.cmbExpenseType.Size = New System.Drawing.Size(150, 21)
        Me.cmbExpenseType.TabIndex = 12
        Me.toolTip.SetToolTip(Me.cmbExpenseType, "Expenses")
        '
        'cmbNumberOfStockUpTo
        '
        Me.cmbNumberOfStockUpTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNumberOfStockUpTo.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbNumberOfStockUpTo.FormattingEnabled = True
        Me.cmbNumberOfStockUpTo.Items.AddRange(New Object() {"", "5", "10", "20", "30", "40", "50", "100", "200", "300", "400", "500", "1000"})
        Me.cmbNumberOfStockUpTo.Location = New System.Drawing.Point(892, 123)
        Me.cmbNumberOfStockUpTo.Name = "cmbNumberOfStockUpTo"
        Me.cmbNumberOfStockUpTo.Size = New System.Drawing.Size(80, 21)
        Me.cmbNumberOfStockUpTo.TabIndex = 18
        Me.cmbNumberOfStockUpTo.Text = "0"
        Me.toolTip.SetToolTip(Me.cmbNumberOfStockUpTo, "Number of Stock")
        '
        'cmbProducts
        '
        Me.cmbProducts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProducts.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbProducts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProducts.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbProducts.FormattingEnabled = True
        Me.cmbProducts.Location = New System.Drawing.Point(801, 441)
        Me.cmbProducts.Name = "cmbProducts"
        Me.cmbProducts.Size = New System.Drawing.Size(150, 21)
        Me.cmbProducts.TabIndex = 15
        Me.toolTip.SetToolTip(Me.cmbProducts, "Products")
        '
        'cmbStockType
        '
        Me.cmbStockType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStockType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbStockType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStockType.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbStockType.FormattingEnabled = True
        Me.cmbStockType.Location = New System.Drawing.Point(801, 483)
        Me.cmbStockType.Name = "cmbStockType"
        Me.cmbStockType.Size = New System.Drawing.Size(150, 21)
        Me.cmbStockType.TabIndex = 17
        Me.toolTip.SetToolTip(Me.cmbStockType, "Stock Types")
        '
        'cmbFinancials
        '
        Me.cmbFinancials.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFinancials.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbFinancials.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFinancials.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbFinancials.FormattingEnabled = True
        Me.cmbFinancials.Items.AddRange(New Object() {"--------------------------------------------------------------------", "< Select Report to run >", "--------------------------------------------------------------------", "Capital", "Loan", "Cash", "Fixed Asset", "Current Asset", "Other Expense", "    ˪  [Outstandings/Owings/Arrears]", "Opening Stock", "Carriage Inward", "--------------------------------------------------------------------", "Trading Profit and Loss Account", "    ˪  Account Details (TPL)", "--------------------------------------------------------------------", "Balance Sheet Statement", "    ˪  Account Details (BS)", "--------------------------------------------------------------------", "< Select Report to run >", "--------------------------------------------------------------------"})
        Me.cmbFinancials.Location = New System.Drawing.Point(801, 525)
        Me.cmbFinancials.Name = "cmbFinancials"
        Me.cmbFinancials.Size = New System.Drawing.Size(171, 21)
        Me.cmbFinancials.TabIndex = 20
        Me.toolTip.SetToolTip(Me.cmbFinancials, "Setups and Financials")
        '
        'cmbTransactionStatus
        '
        Me.cmbTransactionStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTransactionStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTransactionStatus.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbTransactionStatus.FormattingEnabled = True
        Me.cmbTransactionStatus.Location = New System.Drawing.Point(866, 151)
        Me.cmbTransactionStatus.Name = "cmbTransactionStatus"
        Me.cmbTransactionStatus.Size = New System.Drawing.Size(106, 21)
        Me.cmbTransactionStatus.TabIndex = 27
        Me.toolTip.SetToolTip(Me.cmbTransactionStatus, "Empty field means all users")
        '
        'cmbCustomerID
        '
        Me.cmbCustomerID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCustomerID.ForeColor = System.Drawing.Color.DarkRed
        Me.cmbCustomerID.FormattingEnabled = True
        Me.cmbCustomerID.Location = New System.Drawing.Point(801, 199)
        Me.cmbCustomerID.Name = "cmbCustomerID"
        Me.cmbCustomerID.Size = New System.Drawing.Size(150, 21)
        Me.cmbCustomerID.TabIndex = 28
        Me.toolTip.SetToolTip(Me.cmbCustomerID, "Empty field means all users")
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.Color.Maroon
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(785, 594)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(97, 33)
        Me.cmdPrint.TabIndex = 9
        Me.cmdPrint.Text = "&Run"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.toolTip.SetToolTip(Me.cmdPrint, "Run Report")
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Maroon
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(882, 594)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(97, 33)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.toolTip.SetToolTip(Me.cmdClose, "Close")
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdGo
        '
        Me.cmdGo.Image = CType(resources.GetObject("cmdGo.Image"), System.Drawing.Image)
        Me.cmdGo.Location = New System.Drawing.Point(741, 60)
        Me.cmdGo.Name = "cmdGo"
        Me.cmdGo.Size = New System.Drawing.Size(33, 30)
        Me.cmdGo.TabIndex = 22
        Me.cmdGo.Text = "."
        Me.toolTip.SetToolTip(Me.cmdGo, "Preview report big or small")
        Me.cmdGo.UseVisualStyleBackColor = True
        '
        'cmdRefreshParameters
        '
        Me.cmdRefreshParameters.Image = CType(resources.GetObject("cmdRefreshParameters.Image"), System.Drawing.Image)
        Me.cmdRefreshParameters.Location = New System.Drawing.Point(866, 559)
        Me.cmdRefreshParameters.Name = "cmdRefreshParameters"
        Me.cmdRefreshParameters.Size = New System.Drawing.Size(33, 30)
        Me.cmdRefreshParameters.TabIndex = 30
        Me.cmdRefreshParameters.Text = "."
        Me.toolTip.SetToolTip(Me.cmdRefreshParameters, "Refresh reporting parameters")
        Me.cmdRefreshParameters.UseVisualStyleBackColor = True
        '
        'v11DataAdapter
        '
        Me.v11DataAdapter.DeleteCommand = Me.v11Command
        Me.v11DataAdapter.InsertCommand = Me.v11Command
        Me.v11DataAdapter.SelectCommand = Me.v11Command
        Me.v11DataAdapter.UpdateCommand = Me.v11Command
        '
        'v11Command
        '
        Me.v11Command.Connection = Me.v11Connection
        '
        'v11DataSet
        '
        Me.v11DataSet.DataSetName = "NewDataSet"
        '
        'CryRptView
        '
        Me.CryRptView.ActiveViewIndex = -1
        Me.CryRptView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CryRptView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CryRptView.DisplayGroupTree = False
        Me.CryRptView.Location = New System.Drawing.Point(15, 60)
        Me.CryRptView.Name = "CryRptView"
        Me.CryRptView.SelectionFormula = ""
        Me.CryRptView.ShowGroupTreeButton = False
        Me.CryRptView.Size = New System.Drawing.Size(759, 567)
        Me.CryRptView.TabIndex = 13
        Me.CryRptView.ViewTimeSelectionFormula = ""
        '
        'radioMyShop
        '
        Me.radioMyShop.AutoSize = True
        Me.radioMyShop.BackColor = System.Drawing.Color.LightGray
        Me.radioMyShop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radioMyShop.Location = New System.Drawing.Point(785, 445)
        Me.radioMyShop.Name = "radioMyShop"
        Me.radioMyShop.Size = New System.Drawing.Size(13, 12)
        Me.radioMyShop.TabIndex = 14
        Me.radioMyShop.UseVisualStyleBackColor = False
        '
        'radioStockType
        '
        Me.radioStockType.AutoSize = True
        Me.radioStockType.BackColor = System.Drawing.Color.LightGray
        Me.radioStockType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radioStockType.Location = New System.Drawing.Point(785, 487)
        Me.radioStockType.Name = "radioStockType"
        Me.radioStockType.Size = New System.Drawing.Size(13, 12)
        Me.radioStockType.TabIndex = 16
        Me.radioStockType.UseVisualStyleBackColor = False
        '
        'rdFinancials
        '
        Me.rdFinancials.AutoSize = True
        Me.rdFinancials.BackColor = System.Drawing.Color.LightGray
        Me.rdFinancials.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdFinancials.Location = New System.Drawing.Point(785, 529)
        Me.rdFinancials.Name = "rdFinancials"
        Me.rdFinancials.Size = New System.Drawing.Size(13, 12)
        Me.rdFinancials.TabIndex = 19
        Me.rdFinancials.UseVisualStyleBackColor = False
        '
        'txtReportTextSelected
        '
        Me.txtReportTextSelected.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtReportTextSelected.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportTextSelected.ForeColor = System.Drawing.Color.DimGray
        Me.txtReportTextSelected.Location = New System.Drawing.Point(340, 67)
        Me.txtReportTextSelected.Name = "txtReportTextSelected"
        Me.txtReportTextSelected.ReadOnly = True
        Me.txtReportTextSelected.Size = New System.Drawing.Size(395, 16)
        Me.txtReportTextSelected.TabIndex = 21
        Me.txtReportTextSelected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ccpDataSet
        '
        Me.ccpDataSet.DataSetName = "NewDataSet"
        '
        'ccpCommand
        '
        Me.ccpCommand.Connection = Me.ccpConnection
        '
        'ccpDataAdapter
        '
        Me.ccpDataAdapter.DeleteCommand = Me.ccpCommand
        Me.ccpDataAdapter.InsertCommand = Me.ccpCommand
        Me.ccpDataAdapter.SelectCommand = Me.ccpCommand
        Me.ccpDataAdapter.UpdateCommand = Me.ccpCommand
        '
        'cmdLovCT
        '
        Me.cmdLovCT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLovCT.Image = CType(resources.GetObject("cmdLovCT.Image"), System.Drawing.Image)
        Me.cmdLovCT.Location = New System.Drawing.Point(951, 199)
        Me.cmdLovCT.Name = "cmdLovCT"
        Me.cmdLovCT.Size = New System.Drawing.Size(21, 21)
        Me.cmdLovCT.TabIndex = 29
        Me.cmdLovCT.UseVisualStyleBackColor = True
        '
        'cmdLovS
        '
        Me.cmdLovS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLovS.Image = CType(resources.GetObject("cmdLovS.Image"), System.Drawing.Image)
        Me.cmdLovS.Location = New System.Drawing.Point(951, 483)
        Me.cmdLovS.Name = "cmdLovS"
        Me.cmdLovS.Size = New System.Drawing.Size(21, 21)
        Me.cmdLovS.TabIndex = 26
        Me.cmdLovS.UseVisualStyleBackColor = True
        '
        'cmdLovP
        '
        Me.cmdLovP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLovP.Image = CType(resources.GetObject("cmdLovP.Image"), System.Drawing.Image)
        Me.cmdLovP.Location = New System.Drawing.Point(951, 441)
        Me.cmdLovP.Name = "cmdLovP"
        Me.cmdLovP.Size = New System.Drawing.Size(21, 21)
        Me.cmdLovP.TabIndex = 25
        Me.cmdLovP.UseVisualStyleBackColor = True
        '
        'cmdLovE
        '
        Me.cmdLovE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLovE.Image = CType(resources.GetObject("cmdLovE.Image"), System.Drawing.Image)
        Me.cmdLovE.Location = New System.Drawing.Point(951, 398)
        Me.cmdLovE.Name = "cmdLovE"
        Me.cmdLovE.Size = New System.Drawing.Size(21, 21)
        Me.cmdLovE.TabIndex = 24
        Me.cmdLovE.UseVisualStyleBackColor = True
        '
        'cmdLovM
        '
        Me.cmdLovM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLovM.Image = CType(resources.GetObject("cmdLovM.Image"), System.Drawing.Image)
        Me.cmdLovM.Location = New System.Drawing.Point(951, 354)
        Me.cmdLovM.Name = "cmdLovM"
        Me.cmdLovM.Size = New System.Drawing.Size(21, 21)
        Me.cmdLovM.TabIndex = 23
        Me.cmdLovM.UseVisualStyleBackColor = True
        '
        'pixRpt
        '
        Me.pixRpt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pixRpt.Image = CType(resources.GetObject("pixRpt.Image"), System.Drawing.Image)
        Me.pixRpt.Location = New System.Drawing.Point(0, 0)
        Me.pixRpt.Name = "pixRpt"
        Me.pixRpt.Size = New System.Drawing.Size(995, 643)
        Me.pixRpt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pixRpt.TabIndex = 0
        Me.pixRpt.TabStop = False
        '
        'frmReport
        '
        Me.AcceptButton = Me.cmdPrint
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(995, 643)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtReportTextSelected)
        Me.Controls.Add(Me.cmdGo)
        Me.Controls.Add(Me.CryRptView)
        Me.Controls.Add(Me.cmdRefreshParameters)
        Me.Controls.Add(Me.cmdLovCT)
        Me.Controls.Add(Me.cmbCustomerID)
        Me.Controls.Add(Me.cmbTransactionStatus)
        Me.Controls.Add(Me.cmdLovS)
        Me.Controls.Add(Me.cmdLovP)
        Me.Controls.Add(Me.cmdLovE)
        Me.Controls.Add(Me.cmdLovM)
        Me.Controls.Add(Me.cmbFinancials)
        Me.Controls.Add(Me.rdFinancials)
        Me.Controls.Add(Me.cmbStockType)
        Me.Controls.Add(Me.radioStockType)
        Me.Controls.Add(Me.cmbProducts)
        Me.Controls.Add(Me.radioMyShop)
        Me.Controls.Add(Me.cmbExpenseType)
        Me.Controls.Add(Me.cmbMiscellaneousType)
        Me.Controls.Add(Me.cmbSelectReport)
        Me.Controls.Add(Me.radioExpense)
        Me.Controls.Add(Me.radioMiscellaneous)
        Me.Controls.Add(Me.radioSelectReport)
        Me.Controls.Add(Me.cmbNumberOfStockUpTo)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmbUserID)
        Me.Controls.Add(Me.chkLimiteByUser)
        Me.Controls.Add(Me.dateTo)
        Me.Controls.Add(Me.dateFrom)
        Me.Controls.Add(Me.pixRpt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReport"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.v11DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ccpDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pixRpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
