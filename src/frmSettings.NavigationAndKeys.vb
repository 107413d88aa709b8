' Handles record navigation, new-ID lookup, log clearing and the stock-adjust inputs of the
' settings form, choosing what to act on from the shared accountTypeSettings value. Back and Next
' either step a numeric ID box by one or move through a stock combo list, then call cmdQuery_Click
' to load the matching record. Pressing Enter in an ID box calls NextAvailableID, which probes the
' mode's table through the shared v11DataAdapter and v11DataSet for the lowest unused ID. Clearing
' the log deletes rows through v11Connection and then writes a log entry about that deletion. The
' remaining handlers move focus along the stock-adjust fields on Enter, keep the two operator
' boxes in step and show the reorder level as a percentage of remaining stock.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Steps the current mode's record back by one and reloads it. Modes 1, 11 and 12, and any
    ''' value with no branch here, change nothing.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        Dim TotalItems As Integer
        Dim cmbStockIndex As Int32
        Dim stCount As Integer
        Dim stIndex As Integer

        If accountTypeSettings = 1 Then 'stock
            Exit Sub
        ElseIf accountTypeSettings = 2 Then 'printbw
            ' Val reads only the leading number of the text, so "5" becomes 4 and empty or
            ' non-numeric text becomes -1. Option Strict Off lets the Double result go back into
            ' Text implicitly. cmdQuery_Click then loads the record for that ID, and focus returns
            ' to the box.
            txtPrintBWID.Text = Val(txtPrintBWID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtPrintBWID.Focus()
        ElseIf accountTypeSettings = 3 Then 'printc
            txtPrintCID.Text = Val(txtPrintCID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtPrintCID.Focus()

        ElseIf accountTypeSettings = 13 Then
            ' Mode 13 uses the same step-and-query pattern on txtMSID.
            txtMSID.Text = Val(txtMSID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtMSID.Focus()

        ElseIf accountTypeSettings = 14 Then 'stock level adjust
            ' Mode 14 moves through the stock combo list instead of doing arithmetic on an ID.
            TotalItems = cmbstockid.Items.Count
            ' With no selection, or at the first entry, the text is blanked rather than wrapping
            ' to the end. Otherwise the selection moves one entry earlier, so with 3 entries
            ' repeated presses go from 2 to 1 to 0.
            If cmbstockid.SelectedIndex = -1 Then
                cmbstockid.Text = ""
            ElseIf cmbstockid.SelectedIndex = 0 Then
                cmbstockid.Text = ""
            Else
                If cmbStockIndex >= TotalItems Then
                    cmbstockid.Text = ""
                    cmbstockid.SelectedIndex = -1
                Else
                    cmbStockIndex = cmbstockid.SelectedIndex - 1
                    cmbstockid.SelectedIndex = cmbStockIndex
                End If
            End If
            ' The box text is rewritten from the current SelectedItem, so the query below sees the
            ' selected entry's text.
            cmbstockid.Text = CStr(cmbstockid.SelectedItem)
            ' Changing SelectedIndex above also raises cmbstockid_SelectedIndexChanged, which
            ' calls cmdQuery_Click on its own. This call runs the query again with the rewritten
            ' text.
            cmdQuery_Click(eventSender, eventArgs)


        ElseIf accountTypeSettings = 17 Then 'stock level adjust
            ' Mode 17 repeats the mode 14 backward step on the cmbst list.
            stCount = cmbst.Items.Count
            If cmbst.SelectedIndex = -1 Then
                cmbst.Text = ""
            ElseIf cmbst.SelectedIndex = 0 Then
                cmbst.Text = ""
            Else
                If stIndex >= stCount Then
                    cmbst.Text = ""
                    cmbst.SelectedIndex = -1
                Else
                    stIndex = cmbst.SelectedIndex - 1
                    cmbst.SelectedIndex = stIndex
                End If
            End If
            cmbst.Text = CStr(cmbst.SelectedItem)
            cmdQuery_Click(eventSender, eventArgs)
        ElseIf accountTypeSettings = 4 Then 'scan
            ' Modes 4 to 10 each step their own ID box down by one, like mode 2.
            txtScanningID.Text = Val(txtScanningID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtScanningID.Focus()
        ElseIf accountTypeSettings = 5 Then 'type
            txtTypesettingID.Text = Val(txtTypesettingID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtTypesettingID.Focus()
        ElseIf accountTypeSettings = 6 Then 'bind
            txtBindingID.Text = Val(txtBindingID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtBindingID.Focus()
        ElseIf accountTypeSettings = 7 Then 'laminating
            txtLaminatingID.Text = Val(txtLaminatingID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtLaminatingID.Focus()
        ElseIf accountTypeSettings = 8 Then 'photo
            txtPhotocopyID.Text = Val(txtPhotocopyID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtPhotocopyID.Focus()
        ElseIf accountTypeSettings = 9 Then 'MISC
            txtMiscellaneousID.Text = Val(txtMiscellaneousID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtMiscellaneousID.Focus()
        ElseIf accountTypeSettings = 10 Then 'expense
            txtExpenseID.Text = Val(txtExpenseID.Text) - 1
            cmdQuery_Click(eventSender, eventArgs)
            txtExpenseID.Focus()

        ElseIf accountTypeSettings = 11 Then 'Log
            Exit Sub
        ElseIf accountTypeSettings = 12 Then 'backup
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Steps the current mode's record forward by one and reloads it. This mirrors cmdBack, and the
    ''' same modes do nothing.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        Dim TotalItems As Integer
        Dim ItemIndex As Integer

        If accountTypeSettings = 1 Then 'stock
            Exit Sub
        ElseIf accountTypeSettings = 2 Then 'printbw
            ' "5" becomes "6", and empty or non-numeric text becomes "1", because Val gives 0 for
            ' it.
            txtPrintBWID.Text = Val(txtPrintBWID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtPrintBWID.Focus()
        ElseIf accountTypeSettings = 3 Then 'printc
            txtPrintCID.Text = Val(txtPrintCID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtPrintCID.Focus()
        ElseIf accountTypeSettings = 13 Then
            txtMSID.Text = Val(txtMSID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtMSID.Focus()

        ElseIf accountTypeSettings = 14 Then 'stock level adjust
            ' Stepping forward from no selection goes to the first stock entry, if any. Stepping past the
            ' last entry clears the selection, so the next press starts again at the first. With 3
            ' entries the order is none, 0, 1, 2, none, 0.
            TotalItems = cmbstockid.Items.Count
            If cmbstockid.SelectedIndex = -1 AndAlso TotalItems > 0 Then
                ItemIndex = 0
                cmbstockid.SelectedIndex = 0
            Else
                ItemIndex = cmbstockid.SelectedIndex + 1
                If ItemIndex >= TotalItems Then
                    cmbstockid.Text = ""
                    cmbstockid.SelectedIndex = -1
                Else
                    cmbstockid.SelectedIndex = ItemIndex
                End If
            End If
            cmbstockid.Text = CStr(cmbstockid.SelectedItem)
            cmdQuery_Click(eventSender, eventArgs)


        ElseIf accountTypeSettings = 17 Then
            ' Mode 17 uses the same forward cycle as mode 14, on cmbst. With 2 entries the order
            ' is none, 0, 1, none.
            TotalItems = cmbst.Items.Count
            If cmbst.SelectedIndex = -1 AndAlso TotalItems > 0 Then
                ItemIndex = 0
                cmbst.SelectedIndex = 0
            Else
                ItemIndex = cmbst.SelectedIndex + 1
                If ItemIndex >= TotalItems Then
                    cmbst.Text = ""
                    cmbst.SelectedIndex = -1
                Else
                    cmbst.SelectedIndex = ItemIndex
                End If
            End If
            cmbst.Text = CStr(cmbst.SelectedItem)
            cmdQuery_Click(eventSender, eventArgs)

        ElseIf accountTypeSettings = 4 Then 'scan
            ' Modes 4 to 10 each step their own ID box up by one.
            txtScanningID.Text = Val(txtScanningID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtScanningID.Focus()
        ElseIf accountTypeSettings = 5 Then 'type
            txtTypesettingID.Text = Val(txtTypesettingID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtTypesettingID.Focus()
        ElseIf accountTypeSettings = 6 Then 'bind
            txtBindingID.Text = Val(txtBindingID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtBindingID.Focus()
        ElseIf accountTypeSettings = 7 Then 'laminating
            txtLaminatingID.Text = Val(txtLaminatingID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtLaminatingID.Focus()
        ElseIf accountTypeSettings = 8 Then 'photo
            txtPhotocopyID.Text = Val(txtPhotocopyID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtPhotocopyID.Focus()
        ElseIf accountTypeSettings = 9 Then 'MISC
            txtMiscellaneousID.Text = Val(txtMiscellaneousID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtMiscellaneousID.Focus()
        ElseIf accountTypeSettings = 10 Then 'expense
            txtExpenseID.Text = Val(txtExpenseID.Text) + 1
            cmdQuery_Click(eventSender, eventArgs)
            txtExpenseID.Focus()

        ElseIf accountTypeSettings = 11 Then 'Log
            Exit Sub
        ElseIf accountTypeSettings = 12 Then 'backup
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Fills the current mode's ID box with the lowest positive ID that has no row in that mode's
    ''' table, then moves focus to the box where the new record's type is typed. Modes 14 and 17
    ''' change nothing, and 1, 11 and 12 exit.
    ''' </summary>
    Private Sub NextAvailableID()
        Dim i As Integer
        Dim objdataTable As DataTable

        ' This is the upper bound on probing. If every ID from 1 to 100000 already exists, the
        ' loop ends without a hit and the box keeps its previous text.
        Dim MaximumItems As Integer = 100000

        If accountTypeSettings = 1 Then 'stock
            Exit Sub
        ElseIf accountTypeSettings = 2 Then 'printbw
            For i = 1 To MaximumItems
                ' Clear is needed because Fill adds rows to the existing table. Without it, rows
                ' from earlier probes would stay, and Rows.Count would never reach 0 after the
                ' first ID found.
                v11DataSet.Clear()
                ' There is one database round trip per candidate, lowest first. With IDs 1, 2 and
                ' 4 stored, probes 1 and 2 return rows and probe 3 returns none, so the box gets
                ' "3". Gaps are reused before higher numbers.
                v11DataAdapter.SelectCommand.CommandText = "SELECT fprinttypeid FROM tbPRINTBWTYPE WHERE fprinttypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                ' Tables(0) is the table that Fill created on the first probe. Clear empties its
                ' rows but keeps the table.
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtPrintBWID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtPrintBWType.Focus()
        ElseIf accountTypeSettings = 3 Then 'printc
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT fprinttypeid FROM tbPRINTCTYPE WHERE fprinttypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtPrintCID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtPrintCType.Focus()

        ElseIf accountTypeSettings = 13 Then
            ' Mode 13 probes tbMyShopType in the same way.
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT ftypeid FROM tbMyShopType WHERE ftypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtMSID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtMStype.Focus()
        ElseIf accountTypeSettings = 14 Then 'stock level adjust
            'do nothing
        ElseIf accountTypeSettings = 17 Then 'stoAdjustmentwall
            'do nothing
        ElseIf accountTypeSettings = 4 Then 'scan
            ' Modes 4 to 10 repeat the probe, each against its own table and ID column.
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT fscantypeid FROM tbSCANTYPE WHERE fscantypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtScanningID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtScanningType.Focus()
        ElseIf accountTypeSettings = 5 Then 'type
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT ftypesettingtypeid FROM tbTYPESETTINGTYPE WHERE ftypesettingtypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtTypesettingID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtTypesettingType.Focus()
        ElseIf accountTypeSettings = 6 Then 'bind
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT fbindingtypeid FROM tbBINDINGTYPE WHERE fbindingtypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtBindingID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtBindingType.Focus()
        ElseIf accountTypeSettings = 7 Then 'laminating
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT flaminatetypeid FROM tbLAMINATETYPE WHERE flaminatetypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtLaminatingID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtLaminatingType.Focus()
        ElseIf accountTypeSettings = 8 Then 'photo
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT fphotocopytypeid FROM tbPHOTOCOPYTYPE WHERE fphotocopytypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtPhotocopyID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtPhotocopyType.Focus()
        ElseIf accountTypeSettings = 9 Then 'MISC
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT fmiscitemid FROM tbMISCELLANEOUSTYPE WHERE fmiscitemid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtMiscellaneousID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtMiscellaneousType.Focus()
        ElseIf accountTypeSettings = 10 Then 'expense
            For i = 1 To MaximumItems
                v11DataSet.Clear()
                v11DataAdapter.SelectCommand.CommandText = "SELECT fexpensetypeid FROM tbEXPENSETYPE WHERE fexpensetypeid = " & i & ""
                v11DataAdapter.Fill(v11DataSet)
                objdataTable = v11DataSet.Tables(0)
                If objdataTable.Rows.Count = 0 Then
                    txtExpenseID.Text = CStr(i)
                    Exit For
                End If
            Next i
            txtExpenseType.Focus()

        ElseIf accountTypeSettings = 11 Then 'Log
            Exit Sub
        ElseIf accountTypeSettings = 12 Then 'backup
            Exit Sub
        End If
    End Sub



    ''' <summary>
    ''' Enter in any of the ID boxes below calls NextAvailableID. That method picks the box to fill
    ''' from accountTypeSettings, not from the sender, and replaces whatever was typed with the
    ''' lowest free ID.
    ''' </summary>
    Private Sub txtPrintBWID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrintBWID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub

    Private Sub txtPrintCID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrintCID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub

    Private Sub txtScanningID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtScanningID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub


    Private Sub txtTypesettingID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTypesettingID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub


    Private Sub txtBindingID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBindingID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub

    Private Sub txtLaminatingID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLaminatingID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub


    ''' <summary>
    ''' This gives the txtMSID box, used by mode 13, the same Enter behaviour.
    ''' </summary>
    Private Sub txtMSID_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMSID.KeyDown
        If e.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub

    Private Sub txtPhotocopyID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPhotocopyID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub

    Private Sub txtMiscellaneousID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMiscellaneousID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub

    Private Sub txtExpenseID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtExpenseID.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            NextAvailableID()
        End If
    End Sub


    ''' <summary>
    ''' After a Yes/No prompt, deletes log rows in the picked date range. This happens only when
    ''' f_log and f_offx both hold exactly "Yes". Otherwise a message names the missing privilege,
    ''' and the log privilege is checked first.
    ''' </summary>
    Private Sub cmdClearlog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearlog.Click
        Dim infoString As String
        Dim Amtinvolved As Double

        If MsgBox("Do you want to clear all log activities?", MsgBoxStyle.YesNo, "Delete database log") = MsgBoxResult.Yes Then
            If f_log = "Yes" Then
                If f_offx = "Yes" Then
                    ' OleDb binds ? markers by position, so the two Add calls must stay in from/to
                    ' order, and the parameter names are not used for matching. Both bounds are
                    ' inclusive and take only the date part of each picker.
                    Dim deleteCommand As New OleDbCommand("DELETE * FROM tbLOG WHERE  fdate >= ? and fdate <= ?", v11Connection)
                    deleteCommand.Parameters.Add("@dateFrom", OleDbType.Date).Value = dateFrom.Value.Date
                    deleteCommand.Parameters.Add("@dateTo", OleDbType.Date).Value = dateTo.Value.Date
                    ' v11Connection is opened and closed around each command, so it must be closed
                    ' when this runs, because opening an open connection throws.
                    v11Connection.Open()
                    deleteCommand.ExecuteNonQuery()
                    v11Connection.Close()
                    'log this activity
                    infoString = "Database activity logs deleted"
                    Amtinvolved = 0
                    ' The deletion itself is recorded as a new log entry with amount 0 and literal
                    ' '0' for discount, tax and net total. The five ? markers are filled in the
                    ' order fuserid, factivity, famtinvolved, ftime, fdate.
                    Dim insertCommand As New OleDbCommand("INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & "VALUES(? , ? , ? , '0' , '0' , '0' , ? , ?)", v11Connection)
                    ' If(fappuserid, "") stores an empty user ID when fappuserid is Nothing.
                    insertCommand.Parameters.AddWithValue("@fuserid", If(fappuserid, ""))
                    insertCommand.Parameters.AddWithValue("@factivity", infoString)
                    insertCommand.Parameters.AddWithValue("@famtinvolved", CStr(Amtinvolved))
                    ' Time and date are stored as text in the current culture's short formats.
                    insertCommand.Parameters.AddWithValue("@ftime", Now.ToShortTimeString)
                    insertCommand.Parameters.AddWithValue("@fdate", CStr(Now.Date))
                    v11Connection.Open()
                    insertCommand.ExecuteNonQuery()
                    v11Connection.Close()

                    MsgBox("Activity log cleared successfully.", MsgBoxStyle.Information, "Activity log")
                Else
                    MsgBox("You must have office and log privileges to perform this task. You do not have office privilege.", MsgBoxStyle.Exclamation, "Restricted")
                End If
            Else
                MsgBox("You must have office and log privileges to perform this task. You do not have log privilege.", MsgBoxStyle.Exclamation, "Restricted")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the amount operator matching the count operator. Any text other than exactly "Add
    ''' number of Stock" selects the remove wording. Focus then goes to the stock count box.
    ''' </summary>
    Private Sub cmbOperator_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOperator.SelectedIndexChanged
        If cmbOperator.Text = "Add number of Stock" Then
            cmbOperatorAmount.Text = "Add Stock Amount"
        Else
            cmbOperatorAmount.Text = "Remove Stock Amount"
        End If
        Me.txtAddRemoveNumberOfStock.Focus()
    End Sub

    ''' <summary>
    ''' This is the mirror of cmbOperator_SelectedIndexChanged. Any text other than exactly "Add
    ''' Stock Amount" selects the remove wording for the count operator.
    ''' </summary>
    Private Sub cmbOperatorAmount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOperatorAmount.SelectedIndexChanged
        If cmbOperatorAmount.Text = "Add Stock Amount" Then
            cmbOperator.Text = "Add number of Stock"
        Else
            cmbOperator.Text = "Remove number of Stock"
        End If
        Me.txtAddRemoveNumberOfStock.Focus()
    End Sub

    ''' <summary>
    ''' Enter moves focus along the stock-adjust fields in the order stock ID, operator, number of
    ''' stock, stock amount, reorder level, stock date, then the Add New button.
    ''' </summary>
    Private Sub txtAddRemoveNumberOfStock_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAddRemoveNumberOfStock.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.txtAddRemoveStockAmount.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the reorder level moves focus to the stock date.
    ''' </summary>
    Private Sub txtReorderlevel_KeyDown(sender As Object, e As KeyEventArgs) Handles txtreorderlevel.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.dateStock.Focus()
        End If
    End Sub

    Private Sub dateStock_KeyDown(sender As Object, e As KeyEventArgs) Handles dateStock.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.cmdAddNew.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the stock ID box starts the focus chain at the operator box.
    ''' </summary>
    Private Sub cmbStockID_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbstockid.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.cmbOperator.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The percentage label is recomputed on every edit of the reorder level.
    ''' </summary>
    Private Sub txtreorderlevel_TextChanged(sender As Object, e As EventArgs) Handles txtreorderlevel.TextChanged
        Re_OrderLevel()
    End Sub

    ''' <summary>
    ''' Shows the reorder level as a percentage of the remaining stock, or hides the label when the
    ''' division gives no finite number.
    ''' </summary>
    Private Sub Re_OrderLevel()
        ' Val returns Double, so dividing by a zero remaining stock does not throw. It gives
        ' infinity for a nonzero reorder level, such as 5/0, and NaN for 0/0. The text comparisons
        ' below match these only when the current culture spells them "Infinity" and "NaN".
        Dim myNumber As String = CStr(Val(Me.txtreorderlevel.Text) / Val(Me.txtremainingstock.Text) * 100)
        If myNumber = "Infinity" Then
            lblReorderlevelpercentage.Text = ""
            Me.lblReorderlevelpercentage.Visible = False
            Exit Sub
        End If
        If myNumber = "NaN" Then
            lblReorderlevelpercentage.Text = ""
            Me.lblReorderlevelpercentage.Visible = False
            Exit Sub
        Else
            ' The percentage is recomputed as a number for formatting. For example, a reorder
            ' level of 20 and remaining stock of 80 show "Re-order level (20) is approximately
            ' 25.00% of the Remaining Stock (80)".
            Dim myValue As Double = Val(Me.txtreorderlevel.Text) / Val(Me.txtremainingstock.Text) * 100
            lblReorderlevelpercentage.Text = "Re-order level (" & Val(txtreorderlevel.Text) & ") is approximately " & Format(myValue, "0.00") & "% of the Remaining Stock (" & Val(Me.txtremainingstock.Text) & ")"
            Me.lblReorderlevelpercentage.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Every selection change reloads the record through cmdQuery_Click, including the changes that
    ''' cmdBack and cmdNext make in mode 14.
    ''' </summary>
    Private Sub cmbstockid_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbstockid.SelectedIndexChanged
        cmdQuery_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enter in the stock amount moves focus to the reorder level.
    ''' </summary>
    Private Sub txtAddRemoveStockAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAddRemoveStockAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.txtreorderlevel.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Refresh reruns the current mode's query with whatever the form's boxes now hold.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        cmdQuery_Click(sender, e)
    End Sub
End Class
