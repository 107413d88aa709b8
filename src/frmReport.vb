' Declares a Windows Forms report screen that pairs selection controls (radio buttons, combo
' boxes, date pickers, buttons) with a Crystal Reports viewer and two groups of OleDb connection,
' command, adapter and DataSet objects. It also holds public string and Double fields that other
' code can read or set. The constructor calls InitializeComponent before anything else, and
' Dispose releases the component container before handing off to the base form.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets any method with a Handles clause naming it receive that control's
    ''' events. Assigning a new object to the field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents pixRpt As System.Windows.Forms.PictureBox
    Friend WithEvents radioSelectReport As System.Windows.Forms.RadioButton
    Friend WithEvents radioMiscellaneous As System.Windows.Forms.RadioButton
    Friend WithEvents radioExpense As System.Windows.Forms.RadioButton
    Friend WithEvents dateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkLimiteByUser As System.Windows.Forms.CheckBox
    Friend WithEvents cmbUserID As System.Windows.Forms.ComboBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmbSelectReport As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMiscellaneousType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExpenseType As System.Windows.Forms.ComboBox
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The v11 and ccp prefixes mark two separate sets of OleDb connection, command, adapter and
    ''' DataSet objects, so each set can be opened and filled on its own.
    ''' </summary>
    Friend WithEvents v11DataAdapter As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents v11Command As System.Data.OleDb.OleDbCommand
    Friend WithEvents v11Connection As System.Data.OleDb.OleDbConnection
    Friend WithEvents v11DataSet As System.Data.DataSet
    Friend WithEvents CryRptView As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents cmbProducts As System.Windows.Forms.ComboBox
    Friend WithEvents radioMyShop As System.Windows.Forms.RadioButton
    Friend WithEvents cmbStockType As System.Windows.Forms.ComboBox
    Friend WithEvents radioStockType As System.Windows.Forms.RadioButton
    Friend WithEvents cmbNumberOfStockUpTo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFinancials As System.Windows.Forms.ComboBox
    Friend WithEvents rdFinancials As System.Windows.Forms.RadioButton
    Friend WithEvents txtReportTextSelected As System.Windows.Forms.TextBox
    Friend WithEvents cmdGo As System.Windows.Forms.Button
    Friend WithEvents ccpConnection As System.Data.OleDb.OleDbConnection
    Friend WithEvents ccpDataSet As System.Data.DataSet
    Friend WithEvents ccpCommand As System.Data.OleDb.OleDbCommand
    Friend WithEvents ccpDataAdapter As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents cmdLovM As System.Windows.Forms.Button
    Friend WithEvents cmdLovE As System.Windows.Forms.Button
    Friend WithEvents cmdLovP As System.Windows.Forms.Button
    Friend WithEvents cmdLovS As System.Windows.Forms.Button
    Friend WithEvents cmbTransactionStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCustomerID As System.Windows.Forms.ComboBox
    Friend WithEvents cmdLovCT As System.Windows.Forms.Button
    Friend WithEvents cmdRefreshParameters As System.Windows.Forms.Button

    ''' <summary>
    ''' Starts as True and is Public, so other code can read or change it while the form is open.
    ''' </summary>
    Public frmLoad As Boolean = True

    ''' <summary>
    ''' Both strings are Nothing until some code assigns them.
    ''' </summary>
    Public my_table, my_rpt_table As String
    ''' <summary>
    ''' All of these Doubles, and those in the next three declarations, start at 0 and hold that
    ''' value until assigned.
    ''' </summary>
    Public fmyshop, fdiscount, ftax, fopenStock, fpurchases, fci, fcloseStock As Double
    Public fservices, fservicediscount, fservicetax, fmiscellaneous, fmiscellaneousDiscount, fmiscellaneousTax As Double
    Public fA4sheets, fexpenses, fotherexpenses, ffixedassets, fcurrentassets, ftotalcapital, fnetprofitloss As Double
    Public fcash, floan As Double

    ''' <summary>
    ''' InitializeComponent has to run first so the control fields are set before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so other managed objects
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
