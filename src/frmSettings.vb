Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is declared WithEvents so that a method can attach to its events with a
    ''' Handles clause. Removing WithEvents from a field makes any Handles clause naming it fail to
    ''' compile. Friend access lets other code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Calling Close raises FormClosing, where the close can still be cancelled, and then
    ''' FormClosed. A form shown with ShowDialog is only hidden when closed, not disposed, so its
    ''' controls and field values are still there if it is shown again.
    ''' </summary>
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    ''' <summary>
    ''' A TabPage's Visible property does not hide its tab header. Taking a page out of TabPages is
    ''' what removes its tab, and inserting it again at an index puts the tab back at that position.
    ''' SelectedTab tells which page the user is on.
    ''' </summary>
    Friend WithEvents tabCtlSettings As System.Windows.Forms.TabControl
    ''' <summary>
    ''' The controls on a TabPage exist as objects whether or not that page is showing, so code can
    ''' read or set their Text even while another tab is selected.
    ''' </summary>
    Friend WithEvents tabCyber As System.Windows.Forms.TabPage
    Friend WithEvents tabPrintBW As System.Windows.Forms.TabPage
    Friend WithEvents tabPrintC As System.Windows.Forms.TabPage
    Friend WithEvents tabScanning As System.Windows.Forms.TabPage
    Friend WithEvents tabTypesetting As System.Windows.Forms.TabPage
    Friend WithEvents tabBinding As System.Windows.Forms.TabPage
    Friend WithEvents tabLaminating As System.Windows.Forms.TabPage
    Friend WithEvents tabPhotocopy As System.Windows.Forms.TabPage
    Friend WithEvents tabMiscellaneous As System.Windows.Forms.TabPage
    Friend WithEvents tabExpense As System.Windows.Forms.TabPage
    Friend WithEvents tabCurrency As System.Windows.Forms.TabPage
    Friend WithEvents tabOffice As System.Windows.Forms.TabPage
    ''' <summary>
    ''' There is one each of these four buttons, not one set per tab. Code that acts on the current
    ''' tab's record can find out which tab that is from tabCtlSettings.SelectedTab.
    ''' </summary>
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdQuery As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdAddNew As System.Windows.Forms.Button
    ''' <summary>
    ''' Radio buttons clear each other only among siblings in the same container. This pair must
    ''' share a parent for checking one to uncheck the other. Their CheckedChanged events fire for
    ''' the button being unchecked as well as for the one being checked.
    ''' </summary>
    Friend WithEvents radioCyberManual As System.Windows.Forms.RadioButton
    Friend WithEvents radioCyberAuto As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' From here on, some types such as ToolTip, GroupBox and ComboBox are written without their
    ''' namespace. They resolve only because System.Windows.Forms is imported for the project, since
    ''' this file imports only System.Data.OleDb.
    ''' </summary>
    Friend WithEvents tooltipSettings As ToolTip
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Text is always a String, so a cost typed here must be parsed into a number before it is used
    ''' in arithmetic. Double.Parse throws FormatException on text that is not a number, while
    ''' Double.TryParse returns False and leaves the value at zero.
    ''' </summary>
    Friend WithEvents txtPrintBWPerPage As System.Windows.Forms.TextBox
    Friend WithEvents txtPrintBWType As System.Windows.Forms.TextBox
    Friend WithEvents txtPrintBWID As System.Windows.Forms.TextBox
    Friend WithEvents txtPrintCCostPerPage As System.Windows.Forms.TextBox
    Friend WithEvents txtPrintCType As System.Windows.Forms.TextBox
    Friend WithEvents txtPrintCID As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Parsing follows the current culture unless a culture is passed in. With the default number
    ''' styles under a culture that uses a comma for thousands, Double.Parse("1,50") gives 150, not
    ''' one and a half.
    ''' </summary>
    Friend WithEvents txtScanningCostPerItem As System.Windows.Forms.TextBox
    Friend WithEvents txtScanningType As System.Windows.Forms.TextBox
    Friend WithEvents txtScanningID As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTypesettingCostPerPage As System.Windows.Forms.TextBox
    Friend WithEvents txtTypesettingType As System.Windows.Forms.TextBox
    Friend WithEvents txtTypesettingID As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtBindingCostPerItem As System.Windows.Forms.TextBox
    Friend WithEvents txtBindingType As System.Windows.Forms.TextBox
    Friend WithEvents txtBindingID As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtLaminatingCostPerItem As System.Windows.Forms.TextBox
    Friend WithEvents txtLaminatingType As System.Windows.Forms.TextBox
    Friend WithEvents txtLaminatingID As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtPhotocopyCostPerPage As System.Windows.Forms.TextBox
    Friend WithEvents txtPhotocopyType As System.Windows.Forms.TextBox
    Friend WithEvents txtPhotocopyID As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' A free-text note can contain an apostrophe, and an apostrophe ends a quoted literal in SQL
    ''' text. Passed as a command parameter, the note is kept as data whatever characters it holds.
    ''' </summary>
    Friend WithEvents txtMiscellaneousNote As System.Windows.Forms.TextBox
    Friend WithEvents txtMiscellaneousType As System.Windows.Forms.TextBox
    Friend WithEvents txtMiscellaneousID As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtExpenseNote As System.Windows.Forms.TextBox
    Friend WithEvents txtExpenseType As System.Windows.Forms.TextBox
    Friend WithEvents txtExpenseID As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    ''' <summary>
    ''' Like every TextBox here, this holds raw typed text with no validation of its own. Any length
    ''' or format rule has to be enforced by the code that reads it, or through MaxLength.
    ''' </summary>
    Friend WithEvents txtCurrencyMajor As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtCurrencyID As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing until an item is chosen. Calling
    ''' SelectedItem.ToString() before that throws NullReferenceException, while Text still returns
    ''' whatever is shown.
    ''' </summary>
    Friend WithEvents cmbMinorS As System.Windows.Forms.ComboBox
    Friend WithEvents txtCurrencyMinor As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cmbMajorS As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Setting Enabled to False on a GroupBox disables every control inside it. Each child then
    ''' reports Enabled as False, whatever its own setting was.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtOfficeName As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtOfficeID As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    ''' <summary>
    ''' Checked is a plain Boolean unless ThreeState is turned on. In that case CheckState can also
    ''' be Indeterminate, and Checked returns True for it.
    ''' </summary>
    Friend WithEvents chkLogEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    ''' <summary>
    ''' A tolerance typed here is text. Integer.Parse("5") gives 5, but Integer.Parse("5 min")
    ''' throws FormatException, so the value needs validating before it is used as a number.
    ''' </summary>
    Friend WithEvents txtLoginTolerance As System.Windows.Forms.TextBox
    Friend WithEvents txtWebsite As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtTelephone As System.Windows.Forms.TextBox
    Friend WithEvents txtTownCity As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerCEO As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These four data objects are held at form level, so every handler on every tab shares one
    ''' connection, one command and one adapter. Whatever state one handler leaves them in, such as
    ''' an open connection or a leftover command text and parameters, is what the next handler
    ''' starts from.
    ''' </summary>
    Friend WithEvents v11DataSet As System.Data.DataSet
    ''' <summary>
    ''' OleDb matches parameters to "?" placeholders by their order, not their names. The first
    ''' parameter added fills the first "?". Because this command is shared, clearing Parameters
    ''' before adding a new set keeps earlier values from sliding into the wrong positions.
    ''' </summary>
    Friend WithEvents v11Command As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Calling Open on a connection that is already open throws InvalidOperationException. With one
    ''' connection shared by every handler, checking State before opening, and closing it
    ''' afterwards, keeps one handler from breaking the next.
    ''' </summary>
    Friend WithEvents v11Connection As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Fill opens a closed connection and closes it again when done, but leaves an already open
    ''' connection open. The state the connection ends in therefore depends on the state it started
    ''' in.
    ''' </summary>
    Friend WithEvents v11DataAdapter As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents cmdClearlog As System.Windows.Forms.Button
    Friend WithEvents tabMyShop As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMSdesc As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtMScostperitem As System.Windows.Forms.TextBox
    Friend WithEvents txtMStype As System.Windows.Forms.TextBox
    Friend WithEvents txtMSID As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' With DropDownStyle set to DropDown the user can type text that matches no item. Text then
    ''' holds that text while SelectedIndex stays -1.
    ''' </summary>
    Friend WithEvents cmbStock As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents tabStock As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Stock counts come in as text. Parsing with Integer.Parse rejects "12.0" and throws, while
    ''' CInt("12.0") gives 12, so the two routes accept different input.
    ''' </summary>
    Friend WithEvents txtstocksold As System.Windows.Forms.TextBox
    Friend WithEvents txttotalstock As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents txtstockamount As System.Windows.Forms.TextBox
    Friend WithEvents txtremainingstock As System.Windows.Forms.TextBox
    Friend WithEvents txtreorderlevel As System.Windows.Forms.TextBox
    Friend WithEvents txtui As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Value can never be Nothing. Assigning a date before MinDate or after MaxDate throws
    ''' ArgumentOutOfRangeException, so dates read from storage may need checking before they are
    ''' shown here.
    ''' </summary>
    Friend WithEvents dateStock As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Setting Value on a ProgressBar outside its Minimum to Maximum range throws
    ''' ArgumentOutOfRangeException. A computed stock level has to be clamped before it is assigned
    ''' here. The same rule applies to pbDiscount and pbtax.
    ''' </summary>
    Friend WithEvents pblevel As System.Windows.Forms.ProgressBar
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents cmbOperator As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOperatorAmount As System.Windows.Forms.ComboBox
    Friend WithEvents txtAddRemoveStockAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtAddRemoveNumberOfStock As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Items holds Objects. If data-bound, SelectedValue returns the ValueMember field of the
    ''' chosen row, and SelectedItem returns the bound row object rather than its text.
    ''' </summary>
    Friend WithEvents cmbstockid As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' To show a percentage with one decimal, String.Format("{0:0.0}%", 12.345) gives "12.3%". A %
    ''' placed inside the braces would instead multiply the value by 100.
    ''' </summary>
    Friend WithEvents lblReorderlevelpercentage As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents txtCmdLogin As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A DateTimePicker's Value always carries a time of day, even when only the date is displayed.
    ''' A range built from dateFrom and dateTo may need the Date part of each to include or exclude
    ''' whole days.
    ''' </summary>
    Friend WithEvents dateTo As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' A row stamped 17:00 on the last selected day falls outside a range ending at
    ''' dateTo.Value.Date. It falls inside a range that runs up to, but not including,
    ''' dateTo.Value.Date.AddDays(1).
    ''' </summary>
    Friend WithEvents dateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' CInt rounds halves to the even number, so CInt("2.5") gives 2 and CInt("3.5") gives 4.
    ''' Integer.Parse("2.5") throws instead, so the parsing route decides what a fractional entry
    ''' becomes.
    ''' </summary>
    Friend WithEvents txtMiscNoItem As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents chkM As System.Windows.Forms.CheckBox
    Friend WithEvents txtExpenseNoItem As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents chkE As System.Windows.Forms.CheckBox
    Friend WithEvents tabDiscount As System.Windows.Forms.TabPage
    Friend WithEvents tabTax As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDiscount As System.Windows.Forms.Label
    Friend WithEvents cmbdType As System.Windows.Forms.ComboBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    ''' <summary>
    ''' Same range rule as pblevel: a percentage outside Minimum to Maximum must be clamped before
    ''' it becomes Value, or the assignment throws.
    ''' </summary>
    Friend WithEvents pbDiscount As System.Windows.Forms.ProgressBar
    Friend WithEvents dateDiscount As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtdnote As System.Windows.Forms.TextBox
    Friend WithEvents txtdCash As System.Windows.Forms.TextBox
    Friend WithEvents txtduid As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    ''' <summary>
    ''' A percentage typed here is text. A multiplier needs it parsed and divided by 100, so "15"
    ''' becomes 0.15.
    ''' </summary>
    Friend WithEvents txtdPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTax As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    ''' <summary>
    ''' With Minimum 0 and Maximum 100, a computed 105 has to be brought into range before
    ''' assignment. Math.Max(0, Math.Min(100, 105)) gives 100, and a computed -3 gives 0.
    ''' </summary>
    Friend WithEvents pbtax As System.Windows.Forms.ProgressBar
    Friend WithEvents datetaxcreated As System.Windows.Forms.DateTimePicker
    Friend WithEvents txttaxnote As System.Windows.Forms.TextBox
    Friend WithEvents txttaxuserid As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents txttaxpercent As System.Windows.Forms.TextBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents tabPriceChange As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Setting DataSource replaces whatever is in Items. Adding items by hand while a DataSource is
    ''' set throws ArgumentException.
    ''' </summary>
    Friend WithEvents cmbDiscountName As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTaxName As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox19 As GroupBox
    Friend WithEvents cmbBatchAction As ComboBox
    Friend WithEvents dateBatchNo As DateTimePicker
    Friend WithEvents txtBatchUI As TextBox
    Friend WithEvents Label87 As Label
    Friend WithEvents Label88 As Label
    Friend WithEvents txtBatchPercent As TextBox
    Friend WithEvents Label66 As Label
    Friend WithEvents cmbBatchNo As ComboBox
    Friend WithEvents Label67 As Label
    Friend WithEvents cmdApply As Button
    Friend WithEvents tabStockType As TabPage
    Friend WithEvents GroupBox20 As GroupBox
    Friend WithEvents cmbst As ComboBox
    Friend WithEvents datest As DateTimePicker
    Friend WithEvents txtstuid As TextBox
    Friend WithEvents Label90 As Label
    Friend WithEvents Label91 As Label
    Friend WithEvents txtsttotalstock As TextBox
    Friend WithEvents Label96 As Label
    Friend WithEvents Label97 As Label
    Friend WithEvents txtstnote As TextBox
    Friend WithEvents Label82 As Label
    Friend WithEvents cmbstockst As ComboBox
    Friend WithEvents Label85 As Label
    Friend WithEvents cmdTakeNewStock As Button
    ''' <summary>
    ''' A CheckedListBox tracks checked items separately from the selected item. Code that acts on
    ''' the ticked products reads CheckedItems, not SelectedItem.
    ''' </summary>
    Friend WithEvents chklpdt As CheckedListBox
    ''' <summary>
    ''' A Label only displays text, so a number shown here must be formatted into a String first.
    ''' Its Text cannot be edited by the user.
    ''' </summary>
    Friend WithEvents lblProductNo As Label
    Friend WithEvents cmbBatchstockid As ComboBox
    Friend WithEvents Label92 As Label
    Friend WithEvents cmbBatchtype As ComboBox
    Friend WithEvents Label89 As Label
    Friend WithEvents Label93 As Label
    Friend WithEvents lblBy As Label
    ''' <summary>
    ''' Prices parsed as Double pick up binary rounding, so 0.1 + 0.2 gives 0.30000000000000004.
    ''' Decimal gives 0.3 exactly, which matters when prices are compared or stored. previousprice
    ''' is held as a Double.
    ''' </summary>
    Friend WithEvents txtnewprice As TextBox
    Friend WithEvents Label100 As Label
    ''' <summary>
    ''' Reading a price here and writing one into txtnewprice are separate steps. Neither TextBox
    ''' updates the other.
    ''' </summary>
    Friend WithEvents txtcurrentprice As TextBox
    Friend WithEvents Label99 As Label
    Friend WithEvents txtByUserScan As TextBox
    Friend WithEvents GroupBox29 As GroupBox
    Friend WithEvents Label117 As Label
    Friend WithEvents Label118 As Label
    Friend WithEvents dateTypesetting As DateTimePicker
    Friend WithEvents txtByUserTypesetting As TextBox
    Friend WithEvents GroupBox30 As GroupBox
    Friend WithEvents Label119 As Label
    Friend WithEvents Label120 As Label
    Friend WithEvents dateBinding As DateTimePicker
    Friend WithEvents txtByUserBinding As TextBox
    Friend WithEvents GroupBox31 As GroupBox
    Friend WithEvents Label121 As Label
    Friend WithEvents Label122 As Label
    Friend WithEvents dateLaminating As DateTimePicker
    Friend WithEvents txtByUserLaminating As TextBox
    Friend WithEvents GroupBox32 As GroupBox
    Friend WithEvents Label123 As Label
    Friend WithEvents Label124 As Label
    Friend WithEvents datePhotocopy As DateTimePicker
    Friend WithEvents txtByUserPhotocopy As TextBox
    Friend WithEvents GroupBox33 As GroupBox
    Friend WithEvents Label125 As Label
    Friend WithEvents Label126 As Label
    Friend WithEvents dateMisc As DateTimePicker
    Friend WithEvents txtByUserMisc As TextBox
    Friend WithEvents GroupBox34 As GroupBox
    Friend WithEvents Label127 As Label
    Friend WithEvents Label128 As Label
    Friend WithEvents dateExpense As DateTimePicker
    Friend WithEvents txtByUserExpense As TextBox
    Friend WithEvents GroupBox35 As GroupBox
    Friend WithEvents Label129 As Label
    Friend WithEvents Label130 As Label
    Friend WithEvents dateCreatedCurrency As DateTimePicker
    Friend WithEvents txtByUserCurrency As TextBox
    Friend WithEvents cmdme As Button
    Friend WithEvents txtEP As TextBox
    Friend WithEvents GroupBox36 As GroupBox
    Friend WithEvents Label131 As Label
    Friend WithEvents Label132 As Label
    Friend WithEvents txtByUserProduct As TextBox
    Friend WithEvents dateMyShopType As DateTimePicker
    Friend WithEvents tabTransactions As TabPage
    Friend WithEvents GroupBox37 As GroupBox
    Friend WithEvents Label133 As Label
    ''' <summary>
    ''' Both pickers hold a full DateTime whatever their display format. A single timestamp has to
    ''' take the date part from dateStatus and the time of day from timeStatus.
    ''' </summary>
    Friend WithEvents timeStatus As DateTimePicker
    ''' <summary>
    ''' For example, a dateStatus.Value.Date at midnight plus a timeStatus.Value.TimeOfDay of
    ''' 14:30:00 gives that day at 14:30. Adding the whole timeStatus.Value instead is not possible,
    ''' because Date + Date does not compile.
    ''' </summary>
    Friend WithEvents dateStatus As DateTimePicker
    Friend WithEvents txtUI_receipt As TextBox
    ''' <summary>
    ''' Items.RemoveAt(SelectedIndex) throws ArgumentOutOfRangeException when nothing is selected
    ''' and SelectedIndex is -1. Removing the selected entry needs that index checked first.
    ''' </summary>
    Friend WithEvents boxTxnStatus As ListBox
    ''' <summary>
    ''' After an item is removed, SelectedIndex may point to a different entry or become -1. A
    ''' second click should read the selection again rather than reuse an index saved earlier.
    ''' </summary>
    Friend WithEvents cmdRemove As Button
    Friend WithEvents txtNote As TextBox
    Friend WithEvents cmdAdd As Button
    Friend WithEvents txtTxnStatus As TextBox
    Friend WithEvents GroupBox38 As GroupBox
    Friend WithEvents Label137 As Label
    Friend WithEvents Label136 As Label
    Friend WithEvents Label135 As Label
    Friend WithEvents Label134 As Label
    ''' <summary>
    ''' Held as text, a barcode keeps its leading zeros. Converting "00123" to an Integer gives 123,
    ''' and formatting it back gives "123", so lookups by barcode should compare strings.
    ''' </summary>
    Friend WithEvents txtBarcodeNo As TextBox
    Friend WithEvents Label138 As Label
    Friend WithEvents cmdBarcode As Button
    ''' <summary>
    ''' Like every TabPage, this page adds nothing on its own. Everything it does comes from the
    ''' controls placed on it, here cmdDatabaseServer.
    ''' </summary>
    Friend WithEvents tabServer As TabPage
    Friend WithEvents cmdDatabaseServer As Button

    ''' <summary>
    ''' These fields are Public, so any code holding a reference to this form can read or overwrite
    ''' them. Both strings are Nothing until something assigns them.
    ''' </summary>
    Public myDiscount As String
    ''' <summary>
    ''' Calling a method such as myTax.Trim() while the field is still Nothing throws
    ''' NullReferenceException. Visual Basic's Len(myTax) returns 0 in that case instead.
    ''' </summary>
    Public myTax As String
    ''' <summary>
    ''' This field is 0.0 until assigned, so reading it before any price has been stored yields zero
    ''' rather than an error.
    ''' </summary>
    Public previousprice As Double
    ''' <summary>
    ''' Both integers start at 0 until assigned.
    ''' </summary>
    Public ccp_ver As Integer
    Public os_ver As Integer

End Class
