' Records which settings section the pointer is over. Each tab's MouseEnter handler writes a fixed
' number into the form-level field accountTypeSettings, and most handlers also move keyboard focus
' to that tab's first input. The field is overwritten on every entry, so it holds the code of
' whichever tab the mouse entered last, even if a different tab is the selected one. The handlers
' share only that field and need no call order.
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Cyber tab only records code 1; no control takes focus, so focus stays where it already
    ''' was.
    ''' </summary>
    Private Sub tabCyber_MouseEnter(sender As Object, e As System.EventArgs) Handles tabCyber.MouseEnter
        accountTypeSettings = 1
    End Sub
    Private Sub tabPrintBW_MouseEnter(sender As Object, e As System.EventArgs) Handles tabPrintBW.MouseEnter
        accountTypeSettings = 2
        ' Focus moves on every mouse entry, so just passing the pointer over this tab puts the
        ' caret in txtPrintBWID.
        txtPrintBWID.Focus()
    End Sub
    Private Sub tabPrintC_MouseEnter(sender As Object, e As System.EventArgs) Handles tabPrintC.MouseEnter
        accountTypeSettings = 3
        txtPrintCID.Focus()
    End Sub
    Private Sub tabScanning_MouseEnter(sender As Object, e As System.EventArgs) Handles tabScanning.MouseEnter
        accountTypeSettings = 4
        txtScanningID.Focus()
    End Sub
    Private Sub tabTypesetting_MouseEnter(sender As Object, e As System.EventArgs) Handles tabTypesetting.MouseEnter
        accountTypeSettings = 5
        txtTypesettingID.Focus()
    End Sub
    Private Sub tabBinding_MouseEnter(sender As Object, e As System.EventArgs) Handles tabBinding.MouseEnter
        accountTypeSettings = 6
        txtBindingID.Focus()
    End Sub
    Private Sub tabLaminating_MouseEnter(sender As Object, e As System.EventArgs) Handles tabLaminating.MouseEnter
        accountTypeSettings = 7
        txtLaminatingID.Focus()
    End Sub
    Private Sub tabPhotocopy_MouseEnter(sender As Object, e As System.EventArgs) Handles tabPhotocopy.MouseEnter
        accountTypeSettings = 8
        txtPhotocopyID.Focus()
    End Sub
    Private Sub tabMiscellaneous_MouseEnter(sender As Object, e As System.EventArgs) Handles tabMiscellaneous.MouseEnter
        accountTypeSettings = 9
        txtMiscellaneousID.Focus()
    End Sub
    Private Sub tabExpense_MouseEnter(sender As Object, e As System.EventArgs) Handles tabExpense.MouseEnter
        accountTypeSettings = 10
        txtExpenseID.Focus()
    End Sub
    ''' <summary>
    ''' The Currency tab (11) and the Office tab (12) set their code without moving focus.
    ''' </summary>
    Private Sub tabCurrency_MouseEnter(sender As Object, e As System.EventArgs) Handles tabCurrency.MouseEnter
        accountTypeSettings = 11
    End Sub
    Private Sub tabOffice_MouseEnter(sender As Object, e As System.EventArgs) Handles tabOffice.MouseEnter
        accountTypeSettings = 12
    End Sub
    Private Sub tabMyShop_MouseEnter(sender As Object, e As System.EventArgs) Handles tabMyShop.MouseEnter
        accountTypeSettings = 13
        txtMSID.Focus()
    End Sub
    Private Sub tabStock_MouseEnter(sender As Object, e As System.EventArgs) Handles tabStock.MouseEnter
        accountTypeSettings = 14
        ' The Stock tab focuses the reorder-level box rather than an ID field.
        txtreorderlevel.Focus()
    End Sub
    Private Sub tabDiscount_MouseEnter(sender As Object, e As System.EventArgs) Handles tabDiscount.MouseEnter
        accountTypeSettings = 15
        ' The Discount, Tax and Stock Type tabs focus a combo box as their first input.
        cmbDiscountName.Focus()
    End Sub
    Private Sub tabTax_MouseEnter(sender As Object, e As System.EventArgs) Handles tabTax.MouseEnter
        accountTypeSettings = 16
        cmbTaxName.Focus()
    End Sub
    Private Sub tabStockType_MouseEnter(sender As Object, e As System.EventArgs) Handles tabStockType.MouseEnter
        accountTypeSettings = 17
        cmbst.Focus()
    End Sub
    Private Sub tabPriceChange_MouseEnter(sender As Object, e As System.EventArgs) Handles tabPriceChange.MouseEnter
        ' The Price Change tab uses code 20, so the codes set in this class are not one contiguous
        ' range.
        accountTypeSettings = 20
        cmbBatchtype.Focus()
    End Sub
End Class
