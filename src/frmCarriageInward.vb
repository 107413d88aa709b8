''' <summary>
''' Asks the carriage-inward cost and the purchase date of a stock intake. The stock page reads the
''' answer from postTransaction, postTransactionAmount and postTransactionDate after the dialog
''' closes; all three are set each time it closes.
''' </summary>
Public Class frmCarriageInward

    Private Sub frmCarriageInward_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OK carries DialogResult.OK; Cancel, Escape and the close box leave Cancel.
        postTransaction = (Me.DialogResult = System.Windows.Forms.DialogResult.OK)
        If postTransaction Then
            postTransactionAmount = Val(txtCarriageInward.Text)
            postTransactionDate = datePurchase.Value.Date
        Else
            postTransactionAmount = 0
            postTransactionDate = Now.Date
        End If
    End Sub

End Class

''' <summary>
''' The answer of the carriage-inward dialog: True when the stock intake goes ahead, the carriage
''' cost and the purchase date.
''' </summary>
Module modCarriageInward
    Public postTransaction As Boolean
    Public postTransactionAmount As Double
    Public postTransactionDate As Date
End Module
