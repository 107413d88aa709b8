' TEMPORARY: placeholders that let the settings screen build before issues 7 and 8 land.
' Delete this whole file when cmdQuery_Click and Encode_Password (issue 7), frmCarriageInward with
' its globals postTransaction, postTransactionAmount and postTransactionDate,
' GET_STOCK_FROM_SELECTED_TYPE and GET_SPECIFIC_MYSHOP_PRODUCTS (issue 8) are written.
Partial Public Class frmSettings
    Private Sub cmdQuery_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Function Encode_Password(ByVal text As String) As String
        Return text
    End Function

    Private Sub GET_STOCK_FROM_SELECTED_TYPE()
    End Sub

    Private Sub GET_SPECIFIC_MYSHOP_PRODUCTS()
    End Sub
End Class

Public Class frmCarriageInward
    Inherits System.Windows.Forms.Form
End Class

Public Module modPendingSettings
    Public postTransaction As Boolean
    Public postTransactionAmount As Double
    Public postTransactionDate As Date
End Module
