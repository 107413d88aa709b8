''' <summary>
''' A dialog whose OK button only closes it, returning control to its caller.
''' </summary>
Public Class frmRemoveItem

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
