' Creates a new row in whichever settings section accountTypeSettings selects. Each branch checks
' that section's privilege flag, validates the form fields, and queries the target table for a row
' with the same trimmed, uppercased key; only then does it insert, stamping the current user id.
' SQL is built by string concatenation, with text passed through EscapeSqlText. The shared
' v11DataAdapter, v11DataSet and v11Connection are reused, and the connection is opened for each
' statement. When floggingstatus is Yes, each creation also writes a tbLOG row. The stock branch
' adds a modal carriage-inward dialog, a tbPurchases row and a stock type count update.
#Region "Imports"

Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

#End Region
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each apostrophe so the value can sit between the single quotes of the concatenated
    ''' SQL below. For example, it's becomes it''s, which the database reads back as it's. Nothing
    ''' becomes an empty string, so the concatenation never receives a null. Only apostrophes are
    ''' changed; the numeric and date values in the statements below are concatenated directly
    ''' without this call.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Within a branch, every validation failure returns before any SQL runs, and every duplicate
    ''' lookup that finds a row returns before any insert. Writes therefore happen only after all of
    ''' that branch's checks pass. Each write is its own statement with no surrounding transaction,
    ''' so an exception partway through keeps the earlier writes.
    ''' </summary>
    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click

        ' One Try covers all branches, so an error in any query, insert, dialog or control
        ' assignment lands in the single Catch at the end.
        Try
            ' Runs before the section is examined. It is therefore called for the refused sections
            ' 1, 11 and 12, for any accountTypeSettings value with no branch, and for attempts
            ' that later fail validation or privilege checks.
            NextAvailableID()
            ' Sections 1, 11 and 12 cannot gain new rows from this button; the user is pointed to
            ' Update instead. A value matching none of the ElseIf cases passes through the chain
            ' and nothing is done.
            If accountTypeSettings = 1 Then
                MsgBox("Cannot add new settings. Click on the Update button to make changes effective.", MsgBoxStyle.Exclamation, "Cyber")
                Exit Sub

            ElseIf accountTypeSettings = 2 Then
                ' Privilege flags are compared with the exact text Yes. Any other value, including
                ' an empty one, takes the Else branch, shows the message and stops. The empty Then
                ' body is the allowed path.
                If ft_prtbw = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for black and white printing")
                    Exit Sub
                End If
                ' Trim makes a name of only spaces count as empty. Val turns leading non-numeric
                ' text into 0, so an empty box, letters or 0 all fail the amount check. Inputs
                ' such as 0.50 (Val 0.5) or 12abc (Val 12) pass.
                If Trim(txtPrintBWType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtPrintBWType.Focus()
                    Exit Sub
                ElseIf Val(txtPrintBWPerPage.Text) = 0 Then
                    MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
                    txtPrintBWPerPage.Focus()
                    Exit Sub
                End If
                ' Reset clears whatever an earlier query left in the shared dataset, so after
                ' Fill, Tables(0) holds only this SELECT's rows. Without it, Fill would add to the
                ' existing table, and the row count could include rows from a different query.
                v11DataSet.Reset()
                ' The name is trimmed and uppercased the same way here and in the insert, so '
                ' matte ' and 'Matte' both look up and store MATTE. The match is on the type name
                ' only, not on the id in txtPrintBWID.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPRINTBWTYPE WHERE fprintbwtype= '" & EscapeSqlText(Trim(txtPrintBWType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tDB As DataTable
                tDB = v11DataSet.Tables(0)
                ' Any matching row stops creation before the lock flag is read or anything is
                ' inserted.
                If tDB.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                ' type_locked is shared state that the type, discount and tax branches each
                ' overwrite from their own lock checkbox just before inserting. Setting it here
                ' keeps a value left from an earlier click out of this row.
                If chkBW_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The id and the per-page price go through Val, so non-numeric id text is stored
                ' as 0 and 12abc is stored as 12. The date keeps only the day part of the picker
                ' value.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbPRINTBWTYPE(fprinttypeid,fprintbwtype,fdate,fuserid,flocked,fprintperpage)VALUES('" & Val(txtPrintBWID.Text) & "' , '" & EscapeSqlText(Trim(txtPrintBWType.Text).ToUpper) & "' , '" & datePrintBW.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtPrintBWPerPage.Text) & "')"
                ' The connection is opened only for this statement and closed straight after. If
                ' ExecuteNonQuery throws, Close is skipped here and the Catch closes it instead.
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                ' The success message comes after the type row is saved but before the log write.
                ' If the log insert then fails, the Catch shows an error, yet the new type row
                ' stays in the table.
                MsgBox("New Black and White Printing type has been created successfully.", MsgBoxStyle.Information, "Black and White Printing type")

                ' Logging happens only when floggingstatus is exactly Yes. The activity text uses
                ' the name as typed, untrimmed and in its original case, and famtinvolved holds
                ' the per-page price.
                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "Addition of new type for black and white printing: " & txtPrintBWType.Text
                    logtransactionamt = Val(txtPrintBWPerPage.Text)
                    ' Discount, tax and net total are written as literal 0 because a type creation
                    ' has no sale. Time and date come from the system clock, not from datePrintBW,
                    ' so a back-dated type is still logged under today.
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 3 Then
                ' Colour printing is gated by its own flag, ft_prtc, separate from ft_prtbw. A
                ' user may be able to create one kind of printing type and not the other.
                If ft_prtc = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for color printing")
                    Exit Sub
                End If
                ' The same validation order as black and white printing applies: first a non-empty
                ' trimmed name, then a cost per page that Val reads as non-zero.
                If Trim(txtPrintCType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtPrintCType.Focus()
                    Exit Sub
                ElseIf Val(txtPrintCCostPerPage.Text) = 0 Then
                    MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
                    txtPrintCCostPerPage.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' Duplicates are looked up in the colour table by fprintctype, so a name already
                ' used for a black and white type can still be created here.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPRINTCTYPE WHERE fprintctype= '" & EscapeSqlText(Trim(txtPrintCType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tC As DataTable
                tC = v11DataSet.Tables(0)
                If tC.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkC_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The price entered as cost per page is written to the fprintperpage column of
                ' tbPRINTCTYPE, the same column name the black and white table uses.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbPRINTCTYPE(fprinttypeid,fprintctype,fdate,fuserid,flocked,fprintperpage)VALUES('" & Val(txtPrintCID.Text) & "' , '" & EscapeSqlText(Trim(txtPrintCType.Text).ToUpper) & "' , '" & datePrintC.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtPrintCCostPerPage.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Colour Printing type has been created successfully.", MsgBoxStyle.Information, "Colour Printing type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    ' The log amount is the colour cost per page exactly as Val reads it, so 0.75
                    ' is logged as 0.75.
                    logtransaction = "Addition of new type for color printing: " & txtPrintCType.Text
                    logtransactionamt = Val(txtPrintCCostPerPage.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 14 Then
                ' Here the field checks run before the privilege check. An empty stock id or stock
                ' type is therefore reported even to a user without the f_stock flag.
                If Trim(cmbstockid.Text) = "" Then
                    MsgBox("You must enter a stock id.", MsgBoxStyle.Exclamation, "Invalid Stock ID")
                    cmbstockid.Focus()
                    Exit Sub
                ElseIf Trim(cmbstockst.Text) = "" Then
                    MsgBox("Please select stock type.", MsgBoxStyle.Exclamation, "Stock Type")
                    cmbstockst.Focus()
                    Exit Sub
                End If
                ' The level bar is reset to 0 on every attempt that gets past the field checks,
                ' including attempts that are then refused.
                pblevel.Value = 0
                If f_stock = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new stock")
                    Exit Sub
                End If
                ' Any text in the sold box makes this branch refuse and point to the Take new
                ' stock button. From here on, txtstocksold is known to be empty, so Val of it is 0
                ' in every calculation below.
                If txtstocksold.Text <> "" Then
                    MsgBox("Please click on the Take new stock button to create a new stock.", MsgBoxStyle.Exclamation, "Stock ID")
                    cmdTakeNewStock.Focus()
                    Exit Sub
                End If

                ' ShowDialog is modal, so this method waits until the dialog closes. Afterwards it
                ' reads postTransaction, postTransactionAmount and postTransactionDate as the
                ' dialog's outcome.
                Dim carriageInwardForm As New frmCarriageInward
                carriageInwardForm.ShowDialog()
                ' On cancel, the shared amount and date are reset to 0 and today so a later stock
                ' entry does not inherit them. Nothing has been written to the database at this
                ' point.
                If postTransaction = False Then
                    MsgBox("Stock taking has been cancelled.", MsgBoxStyle.Information, "Cancelled")
                    postTransactionAmount = 0
                    postTransactionDate = Now.Date
                    Exit Sub
                End If

                ' newstockno and newstockamt hold the stock totals after the change. newst_Qty and
                ' newst_Amt hold the signed movement that goes into tbPurchases.
                Dim newstockamt As Double
                Dim newstockno As Integer
                Dim newst_Qty As Integer
                Dim newst_Amt As Double
                Dim newstid As String
                ' The id is trimmed and uppercased once here for the purchase row. The quantity
                ' and amount start unsigned and are negated below only on removal.
                newstid = Trim(cmbstockid.Text).ToUpper
                newst_Qty = Val(txtAddRemoveNumberOfStock.Text)
                newst_Amt = Val(txtAddRemoveStockAmount.Text)
                ' The duplicate id check runs after the carriage-inward dialog. An existing id is
                ' therefore reported only once the dialog has been completed, and still nothing is
                ' written.
                v11DataSet.Reset()
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbStock WHERE fstockid= '" & EscapeSqlText(Trim(cmbstockid.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tST As DataTable
                tST = v11DataSet.Tables(0)
                If tST.Rows.Count > 0 Then
                    'Inform the user that such records already exist in the database
                    MsgBox("This stock has been created already.", MsgBoxStyle.Exclamation, "Stock Exist")
                    Exit Sub
                End If

                ' Example with a form total of 10 and an amount of 100, entering 5 items worth 50.
                ' Add gives newstockno 15 and newstockamt 150. Any other operator text subtracts
                ' instead, giving 5 and 50, and flips newst_Qty to -5 and newst_Amt to -50.
                If cmbOperator.Text = "Add number of Stock" Then
                    newstockno = Val(txttotalstock.Text) + Val(txtAddRemoveNumberOfStock.Text)
                    newstockamt = Val(txtstockamount.Text) + Val(txtAddRemoveStockAmount.Text)
                Else
                    newstockno = Val(txttotalstock.Text) - Val(txtAddRemoveNumberOfStock.Text)
                    newstockamt = Val(txtstockamount.Text) - Val(txtAddRemoveStockAmount.Text)
                    newst_Qty = newst_Qty * -1
                    newst_Amt = newst_Amt * -1
                End If
                ' With the sold box empty, this shows the form total before the change (10 in the
                ' example above), not the new 15.
                txtremainingstock.Text = Val(txttotalstock.Text) - Val(txtstocksold.Text)
                ' fstocksold is Val of the empty sold box, which is 0, so fstockremaining equals
                ' newstockno (15 in the example). The stock type is stored as selected, without
                ' the uppercasing that the id receives.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbStock(fstockid,fst,ftotalstock,fstocksold,fstockremaining,fstockamt,freorderlevel,fdate,fuserid)VALUES('" & EscapeSqlText(Trim(cmbstockid.Text).ToUpper) & "' , '" & EscapeSqlText(cmbstockst.Text) & "' , '" & newstockno & "' , '" & Val(txtstocksold.Text) & "' , '" & newstockno - Val(txtstocksold.Text) & "' , '" & newstockamt & "' , '" & Val(txtreorderlevel.Text) & "' , '" & dateStock.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "')"
                ' tbStock, tbPurchases, tbLOG and tbStockType are written by four separate
                ' statements. An exception after the first one leaves the stock row in place
                ' without the later rows.
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                ' The purchase total is the signed amount plus the carriage-inward amount from the
                ' dialog. An addition of 50 with 5 carriage stores 55; a removal of 50 with 5
                ' carriage stores -45. postTransactionDate is the purchase date, not the stock
                ' date picker.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbPurchases(fstockid,fpQty,fpAmount,fpCarriageInward,fpTotalAmount,fpDate,fuserid)VALUES('" & EscapeSqlText(newstid) & "' , '" & newst_Qty & "' , '" & newst_Amt & "' , '" & postTransactionAmount & "' , '" & newst_Amt + postTransactionAmount & "' , '" & EscapeSqlText(postTransactionDate) & "' , '" & EscapeSqlText(fappuserid) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()

                ' Reaching this message means both the stock row and the purchase row were
                ' inserted.
                MsgBox("New stock has been created successfully." & vbNewLine & "Its corresponding entry has been made to the Purchases table.", MsgBoxStyle.Information, "Stock")

                ' The stock type count is the value returned by Get_Stock_Type_Details, adjusted
                ' by the unsigned quantity. Add number of Stock adds it, Remove number of Stock
                ' subtracts it, and any other operator text leaves the count unchanged.
                If cmbOperator.Text = "Add number of Stock" Then
                    stock_type_new = Get_Stock_Type_Details() + Val(txtAddRemoveNumberOfStock.Text)
                ElseIf cmbOperator.Text = "Remove number of Stock" Then
                    stock_type_new = Get_Stock_Type_Details() - Val(txtAddRemoveNumberOfStock.Text)
                Else
                    stock_type_new = Get_Stock_Type_Details()
                End If

                ' The uppercased id is added to both stock combo boxes so it can be chosen
                ' straight away. cmbStock is the list the My Shop branch takes its stock id from.
                cmbstockid.Items.Add(cmbstockid.Text.ToUpper)
                cmbStock.Items.Add(cmbstockid.Text.ToUpper)
                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    ' The log text says Addition and uses the unsigned quantity, and the amount is
                    ' the value typed, so a removal is logged with positive numbers.
                    logtransaction = "Addition of " & Val(txtAddRemoveNumberOfStock.Text) & " new stock: " & cmbstockid.Text
                    logtransactionamt = Val(txtAddRemoveStockAmount.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
                ' The update targets the selected stock type by its uppercased name, matching the
                ' uppercased names the stock type branch stores. It runs after logging, so a
                ' failing log insert skips it.
                v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbStockType SET fnoofst='" & stock_type_new & "'WHERE fst= '" & EscapeSqlText(cmbstockst.Text.ToUpper) & "'"
                v11Connection.Open()
                v11DataAdapter.UpdateCommand.ExecuteNonQuery()
                v11Connection.Close()
                ' Calls the form's query handler with the same sender and arguments. The Exit Sub
                ' then leaves the method without passing through the remaining branches.
                cmdQuery_Click(sender, e)
                Exit Sub

            ElseIf accountTypeSettings = 4 Then
                ' Scanning types are gated by ft_scan. As in the printing branches, the privilege
                ' check comes before the field checks.
                If ft_scan = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for scanning")
                    Exit Sub
                End If
                ' The amount box here holds a cost per item. It must still read as non-zero
                ' through Val, so 0 or an empty box is refused.
                If Trim(txtScanningType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtScanningType.Focus()
                    Exit Sub
                ElseIf Val(txtScanningCostPerItem.Text) = 0 Then
                    MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
                    txtScanningCostPerItem.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' Duplicates are checked on fscantype in tbSCANTYPE only, using the same trimmed,
                ' uppercased form that the insert stores.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbSCANTYPE WHERE fscantype= '" & EscapeSqlText(Trim(txtScanningType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tScan As DataTable
                tScan = v11DataSet.Tables(0)
                If tScan.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkScan_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The cost per item is stored in the fscanperpage column. The lock flag comes from
                ' chkScan_lock, set just above.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbSCANTYPE(fscantypeid,fscantype,fdate,fuserid,flocked,fscanperpage)VALUES('" & Val(txtScanningID.Text) & "' , '" & EscapeSqlText(Trim(txtScanningType.Text).ToUpper) & "' , '" & dateScan.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtScanningCostPerItem.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Scanning type has been created successfully.", MsgBoxStyle.Information, "Scanning type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    ' The log text uses the scanning name as typed, and the amount is the cost per
                    ' item.
                    logtransaction = "Addition of new type for scanning: " & txtScanningType.Text
                    logtransactionamt = Val(txtScanningCostPerItem.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 5 Then
                ' Typesetting types are gated by ft_ts, then need a non-empty name and a non-zero
                ' cost per page.
                If ft_ts = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for typesetting")
                    Exit Sub
                End If
                If Trim(txtTypesettingType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtTypesettingType.Focus()
                    Exit Sub
                ElseIf Val(txtTypesettingCostPerPage.Text) = 0 Then
                    MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
                    txtTypesettingCostPerPage.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' The key column in tbTYPESETTINGTYPE is ftypesetting, and the lookup compares it
                ' against the trimmed, uppercased name.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbTYPESETTINGTYPE WHERE ftypesetting= '" & EscapeSqlText(Trim(txtTypesettingType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tTS As DataTable
                tTS = v11DataSet.Tables(0)
                If tTS.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkTS_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The id, name, date, user, lock flag and cost per page follow the same column
                ' order as the other type tables, with typesetting-specific column names.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbTYPESETTINGTYPE(ftypesettingtypeid,ftypesetting,fdate,fuserid,flocked,ftypesettingperpage)VALUES('" & Val(txtTypesettingID.Text) & "' , '" & EscapeSqlText(Trim(txtTypesettingType.Text).ToUpper) & "' , '" & dateTypesetting.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtTypesettingCostPerPage.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Typesetting type has been created successfully.", MsgBoxStyle.Information, "Typesetting type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "Addition of new type for typesetting: " & txtTypesettingType.Text
                    logtransactionamt = Val(txtTypesettingCostPerPage.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 6 Then
                ' Binding types are gated by ft_binding's flag ft_bind and need a non-zero cost
                ' per item.
                If ft_bind = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for binding")
                    Exit Sub
                End If
                If Trim(txtBindingType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtBindingType.Focus()
                    Exit Sub
                ElseIf Val(txtBindingCostPerItem.Text) = 0 Then
                    MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
                    txtBindingCostPerItem.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' An existing binding type with the same uppercased name stops creation before any
                ' insert.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbBINDINGTYPE WHERE fbindingtype= '" & EscapeSqlText(Trim(txtBindingType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tTB As DataTable
                tTB = v11DataSet.Tables(0)
                If tTB.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkBind_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The cost per item goes into fbindingperpage. The date stored is the day part of
                ' dateBinding.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbBINDINGTYPE(fbindingtypeid,fbindingtype,fdate,fuserid,flocked,fbindingperpage)VALUES('" & Val(txtBindingID.Text) & "' , '" & EscapeSqlText(Trim(txtBindingType.Text).ToUpper) & "' , '" & dateBinding.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtBindingCostPerItem.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Binding type has been created successfully.", MsgBoxStyle.Information, "Binding type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "Addition of new type for binding: " & txtBindingType.Text
                    logtransactionamt = Val(txtBindingCostPerItem.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 7 Then
                ' Laminating types are gated by ft_lam and validated like the other priced types:
                ' a trimmed name and a non-zero Val amount.
                If ft_lam = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for laminating")
                    Exit Sub
                End If
                If Trim(txtLaminatingType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtLaminatingType.Focus()
                    Exit Sub
                ElseIf Val(txtLaminatingCostPerItem.Text) = 0 Then
                    MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
                    txtLaminatingCostPerItem.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' Duplicates are looked up by flaminatetype. A match returns before chkLam_lock is
                ' even read.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbLAMINATETYPE WHERE flaminatetype= '" & EscapeSqlText(Trim(txtLaminatingType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tLmn As DataTable
                tLmn = v11DataSet.Tables(0)
                If tLmn.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkLam_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The cost per item is stored in flaminateperpage along with the uppercased name
                ' and the current user id.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLAMINATETYPE(flaminatetypeid,flaminatetype,fdate,fuserid,flocked,flaminateperpage)VALUES('" & Val(txtLaminatingID.Text) & "' , '" & EscapeSqlText(Trim(txtLaminatingType.Text).ToUpper) & "' , '" & dateLaminating.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtLaminatingCostPerItem.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Laminating type has been created successfully.", MsgBoxStyle.Information, "Laminating type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "Addition of new type for laminating: " & txtLaminatingType.Text
                    logtransactionamt = Val(txtLaminatingCostPerItem.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 8 Then
                ' Photocopy types are gated by ft_pc. The amount field is a cost per page that
                ' must be non-zero.
                If ft_pc = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for photocopy")
                    Exit Sub
                End If
                If Trim(txtPhotocopyType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtPhotocopyType.Focus()
                    Exit Sub
                ElseIf Val(txtPhotocopyCostPerPage.Text) = 0 Then
                    MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
                    txtPhotocopyCostPerPage.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' The lookup uses fphotocopytype in tbPHOTOCOPYTYPE, so names need only be unique
                ' within photocopy types.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPHOTOCOPYTYPE WHERE fphotocopytype= '" & EscapeSqlText(Trim(txtPhotocopyType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tPH As DataTable
                tPH = v11DataSet.Tables(0)
                If tPH.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkP_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' Like the printing tables, the price column here is fprintperpage.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbPHOTOCOPYTYPE(fphotocopytypeid,fphotocopytype,fdate,fuserid,flocked,fprintperpage)VALUES('" & Val(txtPhotocopyID.Text) & "' , '" & EscapeSqlText(Trim(txtPhotocopyType.Text).ToUpper) & "' , '" & datePhotocopy.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtPhotocopyCostPerPage.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Photocopy type has been created successfully.", MsgBoxStyle.Information, "Photocopy type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "Addition of new type for photocopy: " & txtPhotocopyType.Text
                    logtransactionamt = Val(txtPhotocopyCostPerPage.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 9 Then
                ' The per-item price is optional. With chkM unchecked, the box is cleared, so Val
                ' gives 0 and fperitem is stored as 0. With it checked, a zero or non-numeric
                ' price stops here. This check comes before the privilege check.
                If chkM.Checked = False Then
                    txtMiscNoItem.Clear()
                ElseIf Val(txtMiscNoItem.Text) = 0 Then
                    MsgBox("Please specify price per an item as Price per item has been specified.", MsgBoxStyle.Exclamation, "Per item")
                    Exit Sub
                End If
                If ft_misc = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for miscellaneous")
                    Exit Sub
                End If
                ' All is refused as a type name, compared against the trimmed text as typed and
                ' before uppercasing. The empty-name check comes second. There is no amount check,
                ' because the price was handled above.
                If Trim(txtMiscellaneousType.Text) = "All" Then
                    MsgBox("The miscellaneous type, All, cannot be used as type.", MsgBoxStyle.Exclamation, "Invalid name")
                    txtMiscellaneousType.Focus()
                    Exit Sub
                ElseIf Trim(txtMiscellaneousType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtMiscellaneousType.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' Miscellaneous names are matched against fmisc in their uppercased form, the same
                ' form the insert stores.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMISCELLANEOUSTYPE WHERE fmisc= '" & EscapeSqlText(Trim(txtMiscellaneousType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tMISC As DataTable
                tMISC = v11DataSet.Tables(0)
                If tMISC.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkM_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' fnote stores the note text escaped but not trimmed or uppercased. fperitem is 0
                ' whenever chkM was unchecked, because the box was cleared above.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbMISCELLANEOUSTYPE(fmiscitemid,fmisc,fnote,fdate,fuserid,flocked,fperitem)VALUES('" & Val(txtMiscellaneousID.Text) & "' , '" & EscapeSqlText(Trim(txtMiscellaneousType.Text).ToUpper) & "' , '" & EscapeSqlText(txtMiscellaneousNote.Text) & "' , '" & dateMisc.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtMiscNoItem.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Miscellaneous type has been created successfully.", MsgBoxStyle.Information, "Miscellaneous type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    ' Unlike the priced types above, the log text uses the trimmed, uppercased
                    ' name. The amount is the per-item price, so it is 0 when no price was given.
                    logtransaction = "Addition of new type for miscellaneous: " & Trim(txtMiscellaneousType.Text).ToUpper
                    logtransactionamt = Val(txtMiscNoItem.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 10 Then
                ' Expense types follow the miscellaneous rules. An unchecked chkE clears the
                ' per-item price to give 0, and a checked one requires a non-zero price, all
                ' before the ft_exp privilege check.
                If chkE.Checked = False Then
                    txtExpenseNoItem.Clear()
                ElseIf Val(txtExpenseNoItem.Text) = 0 Then
                    MsgBox("Please specify price per an item as Price per item has been specified.", MsgBoxStyle.Exclamation, "Per item")
                    Exit Sub
                End If
                If ft_exp = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for expense")
                    Exit Sub
                End If
                ' All is reserved and refused before the empty-name check, on the trimmed text as
                ' typed.
                If Trim(txtExpenseType.Text) = "All" Then
                    MsgBox("The expense type, All, cannot be used as type.", MsgBoxStyle.Exclamation, "Invalid name")
                    txtExpenseType.Focus()
                    Exit Sub
                ElseIf Trim(txtExpenseType.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtExpenseType.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' The lookup uses fexpense in tbEXPENSETYPE with the trimmed, uppercased name.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbEXPENSETYPE WHERE fexpense= '" & EscapeSqlText(Trim(txtExpenseType.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tEXPENSE As DataTable
                tEXPENSE = v11DataSet.Tables(0)
                If tEXPENSE.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkE_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The note is stored as typed (escaped only), and fperitem holds the optional
                ' price, 0 when unchecked.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbEXPENSETYPE(fexpensetypeid,fexpense,fnote,fdate,fuserid,flocked,fperitem)VALUES('" & Val(txtExpenseID.Text) & "' , '" & EscapeSqlText(Trim(txtExpenseType.Text).ToUpper) & "' , '" & EscapeSqlText(txtExpenseNote.Text) & "' , '" & dateExpense.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtExpenseNoItem.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                MsgBox("New Expense type has been created successfully.", MsgBoxStyle.Information, "Expense type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    ' The log records the uppercased expense name and the per-item price.
                    logtransaction = "Addition of new type for expense: " & Trim(txtExpenseType.Text).ToUpper
                    logtransactionamt = Val(txtExpenseNoItem.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 11 Then
                ' Currency settings, like section 1, can only be changed through Update.
                MsgBox("Cannot add new settings. Click on the Update button to make changes effective.", MsgBoxStyle.Exclamation, "Currency")
                Exit Sub
            ElseIf accountTypeSettings = 12 Then
                ' The office profile can only be changed through Update; nothing is inserted for
                ' this section.
                MsgBox("Cannot add new settings. Click on the Update button to make changes effective.", MsgBoxStyle.Exclamation, "Office profile")
                Exit Sub
            ElseIf accountTypeSettings = 13 Then
                ' My Shop types are gated by f_myshoptype. The checks then run in order: the name
                ' is not All, a stock is chosen, and the name is not empty.
                If f_myshoptype = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new type for My Shop")
                    Exit Sub
                End If
                If Trim(txtMStype.Text) = "All" Then
                    MsgBox("My Shop type, All, cannot be used as type.", MsgBoxStyle.Exclamation, "Invalid name")
                    txtMStype.Focus()
                    Exit Sub
                ElseIf Trim(cmbStock.Text) = "" Then
                    MsgBox("The stock of My Shop type cannot be empty.", MsgBoxStyle.Exclamation, "Choose stock")
                    Exit Sub
                ElseIf Trim(txtMStype.Text) = "" Then
                    MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
                    txtMStype.Focus()
                    Exit Sub

                End If
                v11DataSet.Reset()
                ' The first of three uniqueness checks: the type name, compared in trimmed,
                ' uppercased form.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMyShopType WHERE ftypename= '" & EscapeSqlText(Trim(txtMStype.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tMS As DataTable
                tMS = v11DataSet.Tables(0)
                If tMS.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This product type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' The second check allows each stock id to be linked to at most one My Shop type.
                ' cmbStock.Text is used here without trimming or uppercasing.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMyShopType WHERE fstockid= '" & EscapeSqlText(cmbStock.Text) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tMS2 As DataTable
                tMS2 = v11DataSet.Tables(0)
                If tMS2.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This stock id has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
                    Exit Sub
                End If
                If chkProduct_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                v11DataSet.Reset()
                ' The third check matches the trimmed barcode against fbarcodeno. A match stops
                ' creation even though the name and stock id were new.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMyShopType WHERE fbarcodeno= '" & EscapeSqlText(Trim(txtBarcodeNo.Text)) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tBarcode As DataTable
                tBarcode = v11DataSet.Tables(0)
                If tBarcode.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This barcode is for a different product created already.", MsgBoxStyle.Exclamation, "Barcode number already exist")
                    Exit Sub
                End If
                ' The cost per item is written to both fpreviousprice and fcostperitem, so a new
                ' type starts with equal previous and current prices. The description is trimmed
                ' and uppercased like the name.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbMyShopType(ftypeid,ftypename,ftypedesc,fstockid,fpreviousprice,fdate,fuserid,flocked,fcostperitem)VALUES('" & Val(txtMSID.Text) & "' , '" & EscapeSqlText(Trim(txtMStype.Text).ToUpper) & "' , '" & EscapeSqlText(Trim(txtMSdesc.Text).ToUpper) & "' , '" & EscapeSqlText(cmbStock.Text.ToUpper) & "' , '" & Val(txtMScostperitem.Text) & "' , '" & dateMyShopType.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "' , '" & type_locked & "' , '" & Val(txtMScostperitem.Text) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                ' Called after the type row is inserted and before the success message. If it
                ' throws, the Catch reports the error and the type row stays saved.
                Save_Barcode()
                MsgBox("New My Shop type has been created successfully.", MsgBoxStyle.Information, "My Shop type")

                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "New type for My Shop: " & Trim(txtMStype.Text).ToUpper
                    ' The log amount is the cost per item for the new product type.
                    logtransactionamt = Val(txtMScostperitem.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
            ElseIf accountTypeSettings = 15 Then
                ' The discount bar is reset to 0 before any check, so a refused attempt leaves it
                ' at 0.
                pbDiscount.Value = 0
                If f_discount = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new discount")
                    Exit Sub
                End If
                ' Validation order: a non-empty name, then a chosen discount type. Percent then
                ' needs a non-zero percentage, and any other type text needs a non-zero cash
                ' value.
                If Trim(cmbDiscountName.Text) = "" Then
                    MsgBox("You must enter a Discount name.", MsgBoxStyle.Exclamation, "Invalid Discount")
                    cmbDiscountName.Focus()
                    Exit Sub
                ElseIf cmbdType.Text = "" Then
                    MsgBox("You must select discount type.", MsgBoxStyle.Exclamation, "Discount type")
                    Exit Sub
                ElseIf cmbdType.Text = "Percent" Then
                    If Val(txtdPercent.Text) = 0 Then
                        MsgBox("You must proveide a percentage value.", MsgBoxStyle.Exclamation, "Discount percent")
                        txtdPercent.SelectAll()
                        txtdPercent.Focus()
                        Exit Sub
                    End If
                Else
                    If Val(txtdCash.Text) = 0 Then
                        MsgBox("You must proveide a fixed cash value.", MsgBoxStyle.Exclamation, "Discount cash")
                        txtdCash.SelectAll()
                        txtdCash.Focus()
                        Exit Sub
                    End If
                End If
                v11DataSet.Reset()
                ' Discount names are unique in their trimmed, uppercased form across tbDiscount.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbDiscount WHERE fdname= '" & EscapeSqlText(Trim(cmbDiscountName.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tD As DataTable
                tD = v11DataSet.Tables(0)
                If tD.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This discount has been created already.", MsgBoxStyle.Exclamation, "Discount Exists")
                    Exit Sub
                End If
                If chkDiscount_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' Both fdpercent and fdcash are stored from their boxes whatever the type. The one
                ' not chosen is stored as whatever Val reads from its box, 0 if empty.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbDiscount(fdname,fdtype,fdpercent,fdcash,fdnote,fddatecreated,flocked,fuserid)VALUES('" & EscapeSqlText(Trim(cmbDiscountName.Text).ToUpper) & "' , '" & EscapeSqlText(cmbdType.Text) & "' , '" & Val(txtdPercent.Text) & "' , '" & Val(txtdCash.Text) & "' , '" & EscapeSqlText(txtdnote.Text) & "' , '" & dateDiscount.Value.Date & "' , '" & type_locked & "' , '" & EscapeSqlText(fappuserid) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                ' The new name is appended to the discount combo so it is available without
                ' reloading.
                cmbDiscountName.Items.Add(cmbDiscountName.Text.ToUpper)
                MsgBox("New discount has been created successfully.", MsgBoxStyle.Information, "Discount")
                ' The bar shows 100 minus the discount. For example, 15 percent sets it to 85.
                If cmbdType.Text = "Percent" Then
                    pbDiscount.Value = 100 - Val(txtdPercent.Text)
                    lblDiscount.Text = "Discount :: " & Val(txtdPercent.Text) & " %"
                Else
                    ' For a fixed cash amount, Math.Max keeps the bar at zero or above. A cash
                    ' value of 40 gives 60, while 250 gives 0.
                    pbDiscount.Value = Math.Max(0, 100 - Val(txtdCash.Text))
                    lblDiscount.Text = "Discount :: " & Val(txtdCash.Text) & " Fixed Cash Amount"
                End If
                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "New " & cmbdType.Text & " discount type created: " & Trim(cmbDiscountName.Text)
                    ' The log amount follows the chosen type: the percentage for Percent,
                    ' otherwise the cash value.
                    If cmbdType.Text = "Percent" Then
                        logtransactionamt = Val(txtdPercent.Text)
                    Else
                        logtransactionamt = Val(txtdCash.Text)
                    End If
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
                cmdQuery_Click(sender, e)
                Exit Sub
            ElseIf accountTypeSettings = 16 Then
                ' The tax bar is reset to 0 before checking the f_tax flag, the name and the
                ' percentage.
                pbtax.Value = 0
                If f_tax = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new task")
                    Exit Sub
                End If
                ' A tax needs a trimmed name and a percentage that Val reads as non-zero.
                If Trim(cmbTaxName.Text) = "" Then
                    MsgBox("You must enter a Tax name.", MsgBoxStyle.Exclamation, "Invalid Tax")
                    cmbTaxName.Focus()
                    Exit Sub
                ElseIf Val(txttaxpercent.Text) = 0 Then
                    MsgBox("You must enter Tax percentage.", MsgBoxStyle.Exclamation, "Tax percentage")
                    txttaxpercent.SelectAll()
                    txttaxpercent.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' Tax names are unique in their trimmed, uppercased form within tbTax.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbTax WHERE ftaxname= '" & EscapeSqlText(Trim(cmbTaxName.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tT As DataTable
                tT = v11DataSet.Tables(0)
                If tT.Rows.Count > 0 Then
                    'Inform the user that such accounts already exist in the database
                    MsgBox("This tax has been created already.", MsgBoxStyle.Exclamation, "Tax Exists")
                    Exit Sub
                End If
                If chkTax_lock.Checked = True Then
                    type_locked = "Yes"
                Else
                    type_locked = "No"
                End If
                ' The rate is stored as Val of the percentage box. The note is stored as typed,
                ' escaped only.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbTax(ftaxname,ftaxrate,ftaxnote,ftaxdatecreated,flocked,fuserid)VALUES('" & EscapeSqlText(Trim(cmbTaxName.Text).ToUpper) & "' , '" & Val(txttaxpercent.Text) & "' , '" & EscapeSqlText(txttaxnote.Text) & "' , '" & datetaxcreated.Value.Date & "' , '" & type_locked & "' , '" & EscapeSqlText(fappuserid) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()
                ' The new tax name is appended to the combo so it can be selected at once.
                cmbTaxName.Items.Add(cmbTaxName.Text.ToUpper)
                MsgBox("New tax has been created successfully.", MsgBoxStyle.Information, "Tax")
                ' As with the discount, the bar shows 100 minus the rate. A 16 percent tax sets it
                ' to 84.
                pbtax.Value = 100 - Val(txttaxpercent.Text)
                lblTax.Text = "Tax :: " & Val(txttaxpercent.Text) & " %"
                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    ' The log records the tax name as trimmed text and the percentage as the
                    ' amount.
                    logtransaction = "New Tax created: " & Trim(cmbTaxName.Text)
                    logtransactionamt = Val(txttaxpercent.Text)
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
                cmdQuery_Click(sender, e)
                Exit Sub
            ElseIf accountTypeSettings = 17 Then
                ' Stock types use the same f_stock flag as stock creation, so one privilege covers
                ' both.
                If f_stock = "Yes" Then 'If user privileges is enough
                Else
                    MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Create new stock type")
                    Exit Sub
                End If
                ' Only the stock type name is required; the note may be empty.
                If Trim(cmbst.Text) = "" Then
                    MsgBox("You must enter a stock type.", MsgBoxStyle.Exclamation, "Invalid Stock Type")
                    cmbst.Focus()
                    Exit Sub
                End If
                v11DataSet.Reset()
                ' Stock type names are unique in their trimmed, uppercased form.
                v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbStockType WHERE fst= '" & EscapeSqlText(Trim(cmbst.Text).ToUpper) & "'"
                v11DataAdapter.Fill(v11DataSet)
                Dim tST As DataTable
                tST = v11DataSet.Tables(0)
                If tST.Rows.Count > 0 Then
                    'Inform the user that such records already exist in the database
                    MsgBox("This stock type has been created already.", MsgBoxStyle.Exclamation, "Stock Type Exists")
                    Exit Sub
                End If
                ' A new stock type starts with a count of 0. The stock branch later adjusts
                ' fnoofst as stock is added or removed.
                txtsttotalstock.Text = 0

                ' The note is trimmed but not uppercased. The date comes from datest, and the user
                ' goes into fstuid.
                v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbStockType(fst,fstnote,fnoofst,fstdate,fstuid)VALUES('" & EscapeSqlText(Trim(cmbst.Text).ToUpper) & "' , '" & EscapeSqlText(Trim(txtstnote.Text)) & "' , '" & Val(txtsttotalstock.Text) & "' , '" & datest.Value.Date & "' , '" & EscapeSqlText(fappuserid) & "')"
                v11Connection.Open()
                v11DataAdapter.InsertCommand.ExecuteNonQuery()
                v11Connection.Close()

                ' The new type is added to three combos: cmbst here, cmbstockst (where the stock
                ' branch picks a type) and cmbBatchtype.
                cmbst.Items.Add(cmbst.Text.ToUpper)
                cmbstockst.Items.Add(cmbst.Text.ToUpper)
                cmbBatchtype.Items.Add(cmbst.Text.ToUpper)
                MsgBox("New stock type has been created successfully.", MsgBoxStyle.Information, "Stock type")
                If floggingstatus = "Yes" Then
                    Dim logtransaction As String
                    Dim logtransactionamt As Double
                    logtransaction = "Creation of new stock type: " & Trim(cmbst.Text)
                    ' Creating a stock type involves no money, so the log amount is 0.
                    logtransactionamt = 0
                    v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES('" & EscapeSqlText(fappuserid) & "' , '" & EscapeSqlText(logtransaction) & "' , '" & logtransactionamt & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
                    v11Connection.Open()
                    v11DataAdapter.InsertCommand.ExecuteNonQuery()
                    v11Connection.Close()
                End If
                ' Unlike the other refreshing branches, there is no Exit Sub here, because this is
                ' the last branch and control reaches the end of the method anyway.
                cmdQuery_Click(sender, e)
            End If
        Catch ex As Exception
            ' The connection is closed only if an exception left it open between Open and Close.
            ' Rows already written before the exception remain in the database.
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try
    End Sub

End Class
