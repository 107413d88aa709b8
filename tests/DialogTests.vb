''' <summary>
''' Drives the customer, receipt-status and remove-item dialogs through their own buttons, each test
''' on a fresh session data file. Outcomes are read from the message the last click left
''' (LastMessage), from the dialog's grid or list, and from table rows queried afterwards.
''' </summary>
Public Class DialogTests
    Inherits SessionTest

    <Fact>
    Public Sub CustomersAreListedAddedAndRenamed()
        NewSession()
        ' The seeded amount 42.5 shows in the grid's Amount column and must survive the later
        ' rename of C7.
        Exec("INSERT INTO tbCustomer (fID, fName, famount) VALUES ('C7', 'Ama Mensah', 42.5)")
        Dim f As frmCustomer = Open(New frmCustomer)
        Dim listed As DataTable = CType(f.dgviewer.DataSource, DataTable)
        Assert.Equal(42.5, CDbl(listed.Rows(0).Item("Amount")))

        f.txtCustomerID.Text = "C8"
        ' A name of one space counts as missing.
        f.txtCustomerName.Text = " "
        f.cmdAdd.PerformClick()
        Assert.Equal("Specify customer ID and name.", LastMessage())
        f.txtCustomerName.Text = "Kofi Boateng"
        f.cmdAdd.PerformClick()
        ' Lower-case c7 is refused as a duplicate of C7, so IDs match without regard to case; only
        ' C8 was added, leaving two rows.
        f.txtCustomerID.Text = "c7"
        f.cmdAdd.PerformClick()
        Assert.Equal("This customer ID already exists.", LastMessage())
        Assert.Equal(2, CType(f.dgviewer.DataSource, DataTable).Rows.Count)

        f.txtCustomerID.Text = "C7"
        f.txtCustomerName.Text = "Ama Owusu"
        f.cmdUpdate.PerformClick()
        f.cmdClose.PerformClick()
        Dim rows = TestSupport.Rows("SELECT fID, fName, famount FROM tbCustomer ORDER BY fID")
        Assert.Equal(2, rows.Count)
        Assert.Equal("Ama Owusu", rows(0).Item("fName"))
        Assert.Equal(42.5, CDbl(rows(0).Item("famount")))
        Assert.Equal("Kofi Boateng", rows(1).Item("fName"))
        ' A customer added through the dialog starts with an amount of 0.
        Assert.Equal(0.0, CDbl(rows(1).Item("famount")))
    End Sub

    <Fact>
    Public Sub StatusesAreAddedAndRemovedButNotTheFourTheProgramUses()
        NewSession()
        Dim f As frmReceiptStatus = Open(New frmReceiptStatus)
        ' A fresh data file holds these four statuses, listed in alphabetical order.
        Assert.Equal({"Deleted", "Invoice", "Receipt", "Updated"}, f.boxTxnStatus.Items.Cast(Of String)().ToArray())

        f.txtTxnStatus.Text = "Credit"
        f.txtNote.Text = "Paid later"
        ' The stored fdate joins this picker's day (3/4/2024) with the time picker's time of day
        ' (2:30 PM); the time picker's own date is dropped.
        f.dateStatus.Value = #3/4/2024#
        f.timeStatus.Value = #1/1/2000 2:30:00 PM#
        f.cmdAdd.PerformClick()
        Dim rows = TestSupport.Rows("SELECT fnote, fuserid, fdate FROM tbReceiptStatus WHERE fstatus = 'Credit'")
        Assert.Equal("Paid later", rows(0).Item("fnote"))
        ' fuserid takes admin, the session's user in this test.
        Assert.Equal("admin", rows(0).Item("fuserid"))
        Assert.Equal(#3/4/2024 2:30:00 PM#, CDate(rows(0).Item("fdate")))
        f.txtTxnStatus.Text = "credit"
        ' Lower-case credit is refused as a duplicate, so status names match without regard to
        ' case.
        f.cmdAdd.PerformClick()
        Assert.Equal("This status already exists.", LastMessage())

        f.boxTxnStatus.SelectedItem = "Receipt"
        f.cmdRemove.PerformClick()
        Assert.Equal("This status is used by the program. It cannot be removed.", LastMessage())
        f.boxTxnStatus.SelectedItem = "Credit"
        f.cmdRemove.PerformClick()
        f.cmdClose.PerformClick()
        ' Receipt was refused and Credit removed, so only the four fixed statuses remain.
        Assert.Equal(4, TestSupport.Rows("SELECT fstatus FROM tbReceiptStatus").Count)
    End Sub

    <Fact>
    Public Sub RemoveDialogTellsHowAndCloses()
        NewSession()
        Dim f As frmRemoveItem = Open(New frmRemoveItem)
        Assert.Contains("click the name of the item in the Item box", f.lblHelp.Text)
        f.cmdOK.PerformClick()
        ' OK hides the help dialog.
        Assert.False(f.Visible)
    End Sub

End Class
