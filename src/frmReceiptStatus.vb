''' <summary>
''' Maintains the receipt statuses stored in tbReceiptStatus. Loading fills the drop-down, and
''' choosing an entry shows its stored details. Add or Remove changes the table and then rebuilds
''' the list. Every query goes through the shared connection, data set and adapter, so each step
''' resets the data set before filling and clears the command's parameters afterwards. The user id
''' box and the pickers start at the current user and now, and are overwritten when a stored status
''' is shown.
''' </summary>
Public Class frmReceiptStatus

    Private Sub frmReceiptStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string is set before GetStatuses opens the connection through the
        ' adapter.
        v11Connection.ConnectionString = appServer
        txtUI_receipt.Text = fappuserid
        dateStatus.Value = Now
        timeStatus.Value = Now
        GetStatuses()
    End Sub

    ''' <summary>
    ''' The statuses that the POS and the report screen offer (GetReceiptStatus there).
    ''' </summary>
    Private Sub GetStatuses()
        Try
            ' Reset drops tables left on the shared data set by earlier queries, so Tables(0)
            ' holds only this result.
            v11DataSet.Reset()
            v11DataAdapter.SelectCommand.Parameters.Clear()
            v11DataAdapter.SelectCommand.CommandText = "SELECT fstatus FROM tbReceiptStatus ORDER BY fstatus"
            v11DataAdapter.Fill(v11DataSet)
            ' The list is rebuilt from scratch, so any selection is lost after an add or a remove.
            boxTxnStatus.Items.Clear()
            For Each r As DataRow In v11DataSet.Tables(0).Rows
                boxTxnStatus.Items.Add(r.Item(0) & "")
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the chosen status with its note, the user who added it and when.
    ''' </summary>
    Private Sub boxTxnStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxTxnStatus.SelectedIndexChanged
        ' With no entry selected there is nothing to look up, so the boxes keep their values.
        If boxTxnStatus.SelectedIndex < 0 Then Exit Sub
        Try
            v11DataSet.Reset()
            v11DataAdapter.SelectCommand.CommandText = "SELECT fstatus, fnote, fuserid, fdate FROM tbReceiptStatus WHERE fstatus = ?"
            v11DataAdapter.SelectCommand.Parameters.Clear()
            v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", boxTxnStatus.Text)
            v11DataAdapter.Fill(v11DataSet)
            v11DataAdapter.SelectCommand.Parameters.Clear()
            ' Only the first matching row is shown. With no match, the boxes are left as they
            ' were.
            If v11DataSet.Tables(0).Rows.Count > 0 Then
                With v11DataSet.Tables(0).Rows(0)
                    txtTxnStatus.Text = .Item("fstatus") & ""
                    txtNote.Text = .Item("fnote") & ""
                    txtUI_receipt.Text = .Item("fuserid") & ""
                    ' A missing date leaves both pickers at their previous values instead of
                    ' assigning DBNull to them.
                    If Not IsDBNull(.Item("fdate")) Then
                        dateStatus.Value = .Item("fdate")
                        timeStatus.Value = .Item("fdate")
                    End If
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Trim(txtTxnStatus.Text) = "" Then
            MsgBox("Specify the transaction status.", MsgBoxStyle.Exclamation, "Status")
            Exit Sub
        End If
        Try
            v11DataSet.Reset()
            v11DataAdapter.SelectCommand.CommandText = "SELECT fstatus FROM tbReceiptStatus WHERE fstatus = ?"
            v11DataAdapter.SelectCommand.Parameters.Clear()
            v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(txtTxnStatus.Text))
            v11DataAdapter.Fill(v11DataSet)
            v11DataAdapter.SelectCommand.Parameters.Clear()
            ' The check uses the trimmed text, the same value that is inserted, so a copy that
            ' differs only in outer spaces is rejected. The list box holds copied strings, so it
            ' stays filled without a reload.
            If v11DataSet.Tables(0).Rows.Count > 0 Then
                MsgBox("This status already exists.", MsgBoxStyle.Exclamation, "Status")
                Exit Sub
            End If
            ' One timestamp: the date part from dateStatus and the time of day from timeStatus.
            Dim statusDate As Date = dateStatus.Value.Date + timeStatus.Value.TimeOfDay
            v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbReceiptStatus(fstatus, fnote, fuserid, fdate, ftime) VALUES(?, ?, ?, ?, ?)"
            With v11DataAdapter.InsertCommand.Parameters
                .Clear()
                .AddWithValue("?", Trim(txtTxnStatus.Text))
                .AddWithValue("?", txtNote.Text)
                ' The stored user is the logged-in user, not whatever the user id box shows.
                .AddWithValue("?", fappuserid & "")
                .AddWithValue("?", statusDate)
                ' ftime repeats the time of statusDate as short-time text in the current culture.
                ' For example, with the time picker at 2:30 PM, fdate stores the picked day at
                ' 2:30 PM and ftime stores its short form, such as "2:30 PM".
                .AddWithValue("?", statusDate.ToShortTimeString())
            End With
            v11Connection.Open()
            v11DataAdapter.InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
            v11DataAdapter.InsertCommand.Parameters.Clear()
            MsgBox("Status added successfully.", MsgBoxStyle.Information, "Status")
            GetStatuses()
        Catch ex As Exception
            ' If Open succeeded and the insert failed, closing here returns the connection to
            ' closed, so the next Open does not throw.
            v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the status chosen in the list. The four that the program itself writes and tests
    ''' for stay.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If boxTxnStatus.SelectedIndex < 0 Then
            MsgBox("Please select the status to be removed.", MsgBoxStyle.Exclamation, "Status")
            Exit Sub
        End If
        Select Case boxTxnStatus.Text
            Case "Receipt", "Invoice", "Deleted", "Updated"
                MsgBox("This status is used by the program. It cannot be removed.", MsgBoxStyle.Critical, "Not allowed")
                Exit Sub
        End Select
        Try
            ' Every row with the chosen status is deleted, and the reload then drops it from the
            ' list.
            v11DataAdapter.DeleteCommand.CommandText = "DELETE * FROM tbReceiptStatus WHERE fstatus = ?"
            With v11DataAdapter.DeleteCommand.Parameters
                .Clear()
                .AddWithValue("?", boxTxnStatus.Text)
            End With
            v11Connection.Open()
            v11DataAdapter.DeleteCommand.ExecuteNonQuery()
            v11Connection.Close()
            v11DataAdapter.DeleteCommand.Parameters.Clear()
            MsgBox("Status removed successfully.", MsgBoxStyle.Information, "Status")
            GetStatuses()
        Catch ex As Exception
            v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Under Mono each message box stays owned by this dialog and is never disposed; when it is
    ''' finalized after this dialog's fonts, it lays this dialog out again and the program crashes.
    ''' </summary>
    Private Sub frmReceiptStatus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        For Each f As Form In Me.OwnedForms
            ' Disposing the owned boxes here, while the dialog's fonts still exist, keeps them
            ' from being finalized later.
            f.Dispose()
        Next
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
