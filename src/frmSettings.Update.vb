Partial Public Class frmSettings
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Saves the current page back to its table; the page is chosen by accountTypeSettings, with the
  ''' same codes cmdQuery_Click reads. Most branches run in this order: a privilege flag that must
  ''' be exactly "Yes", checks on the fields, a lookup for a clashing name, the write, a success
  ''' message, and a tbLOG row when floggingstatus is "Yes". Code 17 only shows a message. Code 20,
  ''' and any other code, matches no branch, so nothing happens.
  ''' </summary>
  Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
    ' Each write opens and closes the connection on its own, so steps that finished before an
    ' exception stay saved. For example, if the main update succeeds and the log insert then
    ' throws, the record is changed but no log row is written.
    Try
      ' Cyber page: the UPDATE below has no WHERE clause, so every row of tbCYBEROPTION takes the
      ' new values.
      If accountTypeSettings = 1 Then
        'update cyber option
        If ft_cyber = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update Cyber option")
          Return
        End If
        Dim cyber As String
        ' "On" and "Off" are the two values cmdQuery_Click knows: it checks the automatic radio
        ' only for "On", so any other stored text reads back as manual.
        If radioCyberAuto.Checked Then
          cyber = "On"
        Else
          cyber = "Off"
        End If
        ' ccp_ver and os_ver are the integers that cmdQuery_Click or the radio handlers last set.
        ' They are written as quoted text, and Now.Date is turned into text by the current culture
        ' when it is joined into the statement.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbCYBEROPTION SET fCyberOption='" & cyber & "', f_osver='" & os_ver & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & "', f_ccpver='" & ccp_ver & "'"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        ' Keeps the in-memory cyber setting equal to the row just saved, without reading the table
        ' again.
        cyberOption = cyber
        MsgBox("Cyber option chosen has been applied successfully.", MsgBoxStyle.Information, "Cyber option")
        If floggingstatus = "Yes" Then
          ' For example, with ccp_ver 6 and the automatic radio checked, the activity reads "Cyber
          ' option (version 6) set to ON".
          Dim mainActivity = "Cyber option (version " & ccp_ver & ") set to " & cyber.ToUpper
          ' A settings change moves no money, so the amount column gets 0, like the fixed '0'
          ' discount, tax and net-total columns.
          Dim value As Double = 0.0
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
                          "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 15 Then
        'update discount
        If f_discount = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Access denied")
          Return
        End If
        ' Only a warning. It cannot cancel the save, and only the note and the lock flag are
        ' written, whatever the other discount fields now show.
        MsgBox("This update is only allowed to change the description or lock status of the discount. Otherwise please create a new one instead.", MsgBoxStyle.Exclamation, "Discount update")
        ' type_locked is a field shared by every branch. Each branch sets it from its own lock box
        ' just before writing, so a value left over from another page is never used.
        If chkDiscount_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The ? markers are positional, so the values must follow the order of the markers: note,
        ' lock, then the trimmed name. The trimmed name is the same key cmdQuery_Click uses to
        ' find the discount.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbDiscount SET fdnote = ?, flocked = ? WHERE fdname = ?", Trim(txtdnote.Text), type_locked, Trim(cmbDiscountName.Text))
        MsgBox("Lock status and Note of Discount has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          ' The time and the date are passed as text, and the three money columns are fixed at '0'
          ' in the SQL itself.
          Run_Command(v11DataAdapter.InsertCommand, "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES(? , ? , '0' , '0' , '0' , '0' , ? , ?)",
                      fappuserid & "", "Discount lock status set to: " & type_locked, Now.ToShortTimeString, CStr(Now.Date))
        End If
        ' Reads the discount again, so the progress bar and the label match what was just saved.
        cmdQuery_Click(sender, e)
      ElseIf accountTypeSettings = 16 Then
        'update tax
        If f_tax = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Access denied")
          Return
        End If
        ' As with the discount, only the note and the lock flag of the tax are written. The rate
        ' and the name stay as stored.
        If chkTax_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' Keyed on the trimmed tax name, the same key cmdQuery_Click uses.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbTAX SET ftaxnote = ?, flocked = ? WHERE ftaxname = ?", Trim(txttaxnote.Text), type_locked, Trim(cmbTaxName.Text))
        MsgBox("Lock status and Note of Tax has been updated successfully. It is not permitted to change the values or name of the Tax. Create new one instead.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Tax lock status set to: " & type_locked
          Dim value As Double = 0.0
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
                          "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If

      ElseIf accountTypeSettings = 2 Then
        'update printbw
        If ft_prtbw = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing black and white printing type")
          Return
        End If
        ' Black-and-white printing page. A blank or all-space name stops the save and puts the
        ' cursor in the name box.
        If Trim(txtPrintBWType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtPrintBWType.Focus()
          Return
        End If
        ' Val reads only the leading number, so "abc" gives 0 and is refused, and "12.5x" gives
        ' 12.5 and is accepted. A negative price passes this check.
        If Val(txtPrintBWPerPage.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtPrintBWPerPage.Focus()
          Return
        End If

        ' Looks up the name as it will be stored: trimmed and upper-cased. If no row has that
        ' name, the name is free.
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPRINTBWTYPE WHERE fprintbwtype= '" & Trim(txtPrintBWType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          ' Only when exactly one row has the name is it compared with this page's id. Matching
          ' ids mean the record keeps its own name. For example, page id 3 with row id 3 goes on,
          ' but a row id of 5 stops the save.
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            ' The conversion throws on an empty or non-numeric id. The Catch block below then
            ' shows the error, and nothing has been written yet.
            If CType(txtPrintBWID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkBW_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The name is saved upper-cased, the same way the lookup above searched for it. The date
        ' becomes today and the user becomes the one signed in. The WHERE clause uses Val of the
        ' id box, so a non-numeric id matches id 0.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbPRINTBWTYPE SET fprintbwtype='" & Trim(txtPrintBWType.Text).ToUpper & _
          "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
        "', fprintperpage='" & Val(txtPrintBWPerPage.Text) & "' WHERE fprinttypeid= " & Val(txtPrintBWID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Black and White Printing type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Black and White printing type updated to: " & Trim(txtPrintBWType.Text).ToUpper
          ' CType is stricter than the Val check above: text such as "12abc" passed that check but
          ' throws here. The update has already been saved at this point, so the exception only
          ' stops the log row.
          Dim value = CType(txtPrintBWPerPage.Text, Double)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 3 Then
        'update printc
        If ft_prtc = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing color printing type")
          Return
        End If
        If Trim(txtPrintCType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtPrintCType.Focus()
          Return
        End If
        If Val(txtPrintCCostPerPage.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtPrintCCostPerPage.Focus()
          Return
        End If

        v11DataSet.Reset()
        ' The clash lookup runs on the same upper-cased form that the update below stores.
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPRINTCTYPE WHERE fprintctype= '" & Trim(txtPrintCType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            If CType(txtPrintCID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkC_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The row is keyed on fprinttypeid, the same column cmdQuery_Click shows this page by.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbPRINTCTYPE SET fprintctype='" & Trim(txtPrintCType.Text).ToUpper & _
        "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
        "', fprintperpage='" & Val(txtPrintCCostPerPage.Text) & "' WHERE fprinttypeid= " & Val(txtPrintCID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Coloured Printing type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Color printing type updated to: " & Trim(txtPrintCType.Text).ToUpper
          Dim value = CType(txtPrintCCostPerPage.Text, Double)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
          "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 4 Then
        'update scan
        If ft_scan = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing scanning type")
          Return
        End If
        If Trim(txtScanningType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtScanningType.Focus()
          Return
        End If
        If Val(txtScanningCostPerItem.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtScanningCostPerItem.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbSCANTYPE WHERE fscantype= '" & Trim(txtScanningType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            ' As in the other pages, a single row with a different id means another scanning type
            ' already has this name.
            If CType(txtScanningID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkScan_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' fscantypeid is the key cmdQuery_Click passes to Show_Service_Type for this page.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbSCANTYPE SET fscantype='" & Trim(txtScanningType.Text).ToUpper & _
        "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
        "', fscanperpage='" & Val(txtScanningCostPerItem.Text) & "' WHERE fscantypeid= " & Val(txtScanningID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Scanning type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Scanning type updated to: " & Trim(txtScanningType.Text).ToUpper
          Dim value = CType(txtScanningCostPerItem.Text, Double)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 5 Then
        'update ts
        If ft_ts = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing typesetting type")
          Return
        End If
        If Trim(txtTypesettingType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtTypesettingType.Focus()
          Return
        End If
        If Val(txtTypesettingCostPerPage.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtTypesettingCostPerPage.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbTYPESETTINGTYPE WHERE ftypesetting= '" & Trim(txtTypesettingType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            If CType(txtTypesettingID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkTS_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The name is upper-cased here as in the lookup, so later clash checks see the stored
        ' form.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbTYPESETTINGTYPE SET ftypesetting='" & Trim(txtTypesettingType.Text).ToUpper & _
      "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
      "', ftypesettingperpage='" & Val(txtTypesettingCostPerPage.Text) & "' WHERE ftypesettingtypeid= " & Val(txtTypesettingID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Typesetting type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Typesetting type updated to: " & Trim(txtTypesettingType.Text).ToUpper
          Dim value = CType(txtTypesettingCostPerPage.Text, Double)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 6 Then
        'update bind
        If ft_bind = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing binding type")
          Return
        End If
        If Trim(txtBindingType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtBindingType.Focus()
          Return
        End If
        If Val(txtBindingCostPerItem.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtBindingCostPerItem.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbBINDINGTYPE WHERE fbindingtype= '" & Trim(txtBindingType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            If CType(txtBindingID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkBind_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The row is keyed on fbindingtypeid, as in cmdQuery_Click.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbBINDINGTYPE SET fbindingtype='" & Trim(txtBindingType.Text).ToUpper & _
          "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
        "', fbindingperpage='" & Val(txtBindingCostPerItem.Text) & "' WHERE fbindingtypeid= " & Val(txtBindingID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Binding type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Binding type updated to: " & Trim(txtBindingType.Text).ToUpper
          Dim value = CType(txtBindingCostPerItem.Text, Double)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 7 Then
        'update lam
        If ft_lam = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing laminating type")
          Return
        End If
        If Trim(txtLaminatingType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtLaminatingType.Focus()
          Return
        End If
        If Val(txtLaminatingCostPerItem.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtLaminatingCostPerItem.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbLAMINATETYPE WHERE flaminatetype= '" & Trim(txtLaminatingType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            If CType(txtLaminatingID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkLam_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The row is keyed on flaminatetypeid, as in cmdQuery_Click.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbLAMINATETYPE SET flaminatetype='" & Trim(txtLaminatingType.Text).ToUpper & _
        "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
        "', flaminateperpage='" & Val(txtLaminatingCostPerItem.Text) & "' WHERE flaminatetypeid= " & Val(txtLaminatingID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Laminating type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Laminating type updated to: " & Trim(txtLaminatingType.Text).ToUpper
          Dim value = CType(txtLaminatingCostPerItem.Text, Double)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 8 Then
        'update pc
        If ft_pc = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing photocopy type")
          Return
        End If
        If Trim(txtPhotocopyType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtPhotocopyType.Focus()
          Return
        End If
        If Val(txtPhotocopyCostPerPage.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtPhotocopyCostPerPage.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPHOTOCOPYTYPE WHERE fphotocopytype= '" & Trim(txtPhotocopyType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            If CType(txtPhotocopyID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkP_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The row is keyed on fphotocopytypeid, as in cmdQuery_Click.
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbPHOTOCOPYTYPE SET fphotocopytype='" & Trim(txtPhotocopyType.Text).ToUpper & _
              "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
    "', fprintperpage='" & Val(txtPhotocopyCostPerPage.Text) & "' WHERE fphotocopytypeid= " & Val(txtPhotocopyID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Photocopy type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Photocopy type updated to: " & Trim(txtPhotocopyType.Text).ToUpper
          Dim value = CType(txtPhotocopyCostPerPage.Text, Double)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 9 Then

        ' Miscellaneous page. Here the per-item check runs before the privilege check. With the
        ' per-item box unchecked, the price box is cleared, so Val stores 0 in fperitem.
        ' Show_Item_Type later reads that 0 as "no per-item price" and leaves the box unchecked.
        If chkM.Checked = False Then
          txtMiscNoItem.Clear()
        Else
          ' A checked per-item box needs a non-zero price. Otherwise the saved 0 would read back
          ' as unchecked.
          If Val(txtMiscNoItem.Text) = 0 Then
            MsgBox("Please specify price per an item as Price per item has been specified.", MsgBoxStyle.Exclamation, "Per item")
            Return
          End If
        End If
        'update misc
        If ft_misc = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing miscellaneous type")
          Return
        End If
        ' The comparison is case-sensitive and is made on the text as typed, before it is
        ' upper-cased for storage.
        If Trim(txtMiscellaneousType.Text) = "All" Then
          MsgBox("The miscellaneous type, All, cannot be used as type.", MsgBoxStyle.Exclamation, "Invalid name")
          Return
        End If
        If Trim(txtMiscellaneousType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtMiscellaneousType.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMISCELLANEOUSTYPE WHERE fmisc= '" & Trim(txtMiscellaneousType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            If CType(txtMiscellaneousID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkM_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' A parameterised write through Run_Command. The values follow the order of the ? markers,
        ' with the id last for the WHERE clause, because OleDb matches parameters by position, not
        ' by name.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbMISCELLANEOUSTYPE SET fmisc = ?, fperitem = ?, flocked = ?, fdate = ?, fuserid = ?, fnote = ? WHERE fmiscitemid = ?",
                    Trim(txtMiscellaneousType.Text).ToUpper, Val(txtMiscNoItem.Text), type_locked, Now.Date, fappuserid & "", txtMiscellaneousNote.Text, Val(txtMiscellaneousID.Text))
        MsgBox("Miscellaneous type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          ' The note is added to the log text, so the log records both the new name and the
          ' description.
          Dim mainActivity = "Miscellaneous type updated to: " & Trim(txtMiscellaneousType.Text).ToUpper & " Note: " & txtMiscellaneousNote.Text
          ' The logged amount is the per-item price, which is 0 when the per-item box was
          ' unchecked and cleared above.
          Dim value = Val(txtMiscNoItem.Text)
          Run_Command(v11DataAdapter.InsertCommand, "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES(? , ? , ? , '0' , '0' , '0' , ? , ?)",
                      fappuserid & "", mainActivity, value, Now.ToShortTimeString, CStr(Now.Date))
        End If
      ElseIf accountTypeSettings = 10 Then
        ' Expense page. The per-item rule is the same as on the miscellaneous page: unchecked
        ' clears the price so 0 is stored, and checked needs a non-zero price.
        If chkE.Checked = False Then
          txtExpenseNoItem.Clear()
        Else
          If Val(txtExpenseNoItem.Text) = 0 Then
            MsgBox("Please specify price per an item as Price per item has been specified.", MsgBoxStyle.Exclamation, "Per item")
            Return
          End If
        End If
        'update expense
        If ft_exp = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing expense type")
          Return
        End If
        ' As on the miscellaneous page, "All" is refused as typed, before upper-casing.
        If Trim(txtExpenseType.Text) = "All" Then
          MsgBox("The expense type, All, cannot be used as type.", MsgBoxStyle.Exclamation, "Invalid name")
          Return
        End If
        If Trim(txtExpenseType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtExpenseType.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbEXPENSETYPE WHERE fexpense= '" & Trim(txtExpenseType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
            If CType(txtExpenseID.Text, Double) = _typeID Then

            Else
              MsgBox("This type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With
        If chkE_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' The values follow the order of the ? markers, ending with the expense id for the WHERE
        ' clause.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbEXPENSETYPE SET fexpense = ?, fperitem = ?, flocked = ?, fdate = ?, fuserid = ?, fnote = ? WHERE fexpensetypeid = ?",
                    Trim(txtExpenseType.Text).ToUpper, Val(txtExpenseNoItem.Text), type_locked, Now.Date, fappuserid & "", txtExpenseNote.Text, Val(txtExpenseID.Text))
        MsgBox("Expense type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Expense type updated to: " & Trim(txtExpenseType.Text).ToUpper & " Note: " & txtExpenseNote.Text
          Dim value = Val(txtExpenseNoItem.Text)
          Run_Command(v11DataAdapter.InsertCommand, "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES(? , ? , ? , '0' , '0' , '0' , ? , ?)",
                      fappuserid & "", mainActivity, value, Now.ToShortTimeString, CStr(Now.Date))
        End If
      ElseIf accountTypeSettings = 11 Then
        ' Currency page. There is no duplicate check, because only the one row with id 1 is ever
        ' written.
        If f_curr = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update currency")
          Return
        End If
        ' fcurid is fixed at 1, the same row cmdQuery_Click reads. The texts are stored as typed,
        ' not trimmed or upper-cased.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbCURRENCY SET fcurmajor = ?, fcurmajors = ?, fcurminor = ?, fdate = ?, fuserid = ?, fcurminors = ? WHERE fcurid= 1",
                    txtCurrencyMajor.Text, cmbMajorS.Text, txtCurrencyMinor.Text, Now.Date, fappuserid & "", cmbMinorS.Text)
        MsgBox("Currency has been updated successfully.", MsgBoxStyle.Information, "Currency")
        If floggingstatus = "Yes" Then
          ' For example, "Dollar", "Dollars", "Cent" and "Cents" give "Transaction Currency
          ' updated.Dollar(Dollars) and Cent (Cents)". There is no space after the full stop.
          Dim mainActivity = "Transaction Currency updated." & _
          txtCurrencyMajor.Text & "(" & cmbMajorS.Text & ") and " & txtCurrencyMinor.Text & " (" & cmbMinorS.Text & ")"
          Dim value As Double = 0.0

          Run_Command(v11DataAdapter.InsertCommand, "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES(? , ? , ? , '0' , '0' , '0' , ? , ?)",
                      fappuserid & "", mainActivity, value, Now.ToShortTimeString, CStr(Now.Date))
        End If
      ElseIf accountTypeSettings = 12 Then
        ' This page also turns logging on and off, so both the office flag and the log flag must
        ' be "Yes".
        If f_offx = "Yes" AndAlso f_log = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance." & vbCrLf & _
          "You must have privileges to manage logs and office before you can do this task.", MsgBoxStyle.Exclamation, "Update office profile")
          Return
        End If

        'update office
        'declare variable
        Dim logstatus, cybercafe, initialsetup As String
        ' The three check boxes become "Yes" or "No", the texts cmdQuery_Click compares against
        ' when it reads the row back.
        If chkLogEnabled.Checked = True Then
          logstatus = "Yes"
        Else
          logstatus = "No"
        End If

        If chkisinternetcafe.Checked = True Then
          cybercafe = "Yes"
        Else
          cybercafe = "No"
        End If

        If chkShowInitialConfiguration.Checked = True Then
          initialsetup = "Yes"
        Else
          initialsetup = "No"
        End If

        ' The password is stored through Encode_Password and is never read back into the box. The
        ' login time is typed in seconds and stored in milliseconds: 2.5 becomes 2500, matching
        ' the division by 1000 in cmdQuery_Click. Row id 100 is the one cmdQuery_Click reads.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbOFFICE SET f_name = ?, f_address = ?, f_initial_setup = ?, f_cyber_cafe = ?, f_business = ?, f_towncity = ?, f_telephone = ?, " & _
                    "f_owner = ?, f_website = ?, f_email = ?, f_login_no = ?, floggingstatus = ?, f_emailpass = ?, f_time_login = ? WHERE f_id= 100",
                    txtOfficeName.Text, txtAddress.Text, initialsetup, cybercafe, cmbBusinesType.Text, Trim(txtTownCity.Text), txtTelephone.Text,
                    Trim(txtOwnerCEO.Text), Trim(txtWebsite.Text), Trim(txtEmail.Text), Val(txtLoginTolerance.Text), logstatus, Encode_Password(txtEmailPassword.Text), Val(txtCmdLogin.Text) * 1000)
        ' These fields keep the running program in step with the saved row. f_emailpass keeps the
        ' password as typed, while the table holds its encoded form.
        f_name = txtOfficeName.Text
        ' Takes the same office name as f_name.
        Pridatro_POS_Client = f_name
        f_towncity = txtTownCity.Text
        f_telephone = txtTelephone.Text
        f_owner = txtOwnerCEO.Text
        f_website = txtWebsite.Text
        f_email = txtEmail.Text
        f_emailpass = txtEmailPassword.Text
        f_login_no = Val(txtLoginTolerance.Text)
        ' floggingstatus is set before the check below. Switching logging off therefore skips the
        ' log row for this very change, and switching it on writes one.
        floggingstatus = logstatus
        ' Uses the same seconds-to-milliseconds conversion as the stored value, so memory and
        ' table agree.
        f_time_login = Val(txtCmdLogin.Text) * 1000
        MsgBox("Office information has been updated successfully. You need to restart the software.", MsgBoxStyle.Information, "Office")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Office profile updated"
          Dim value As Double = 0.0

          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
          "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 13 Then
        ' My Shop product page. It checks the product name, the stock id and the barcode for
        ' clashes, in that order.
        If f_myshoptype = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing my shop type")
          Return
        End If
        If Trim(txtMStype.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtMStype.Focus()
          Return
        End If
        ' A product must name a stock id. The clash check below allows at most one product per
        ' stock id.
        If Trim(cmbStock.Text) = "" Then
          MsgBox("The stock of My Shop type cannot be empty.", MsgBoxStyle.Exclamation, "Choose stock")
          Return
        End If
        If Val(txtMScostperitem.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtMScostperitem.Focus()
          Return
        End If

        ' Name clash: one row with this upper-cased name and a different id stops the save. The id
        ' is converted with ToInt64 here, not ToInt16 as on the service pages.
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMyShopType WHERE ftypename= '" & Trim(txtMStype.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt64(.Rows(0)(0))
            If CType(txtMSID.Text, Double) = _typeID Then

            Else
              MsgBox("This product type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With

        ' Stock-id clash: if exactly one product uses this stock id and it is not this product,
        ' the save stops. Get_Record clears v11DataSet first, so the name lookup above leaves
        ' nothing behind.
        With Get_Record("SELECT * FROM tbMyShopType WHERE fstockid= ?", cmbStock.Text)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt64(.Rows(0)(0))
            If CType(txtMSID.Text, Double) = _typeID Then

            Else
              MsgBox("This stock id type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With

        ' Barcode clash: any other product (ftypeid differs from this id) with the same barcode
        ' stops the save. Save_Barcode stores an empty box as NULL, and a NULL barcode never
        ' equals the ? value, so products without a barcode do not clash here.
        With Get_Record("SELECT * FROM tbMyShopType WHERE fbarcodeno= ? AND ftypeid <> " & Val(txtMSID.Text), Trim(txtBarcodeNo.Text))
          If .Rows.Count > 0 Then
            MsgBox("This barcode is for a different product created already.", MsgBoxStyle.Exclamation, "Barcode number already exist")
            Return
          End If
        End With

        If chkProduct_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        ' fpreviousprice takes previousprice, the price cmdQuery_Click loaded. For example, loaded
        ' 50 and typed 55 stores 50 as the previous price and 55 as the current price. The stock
        ' id is upper-cased here, but the clash check above searched it as typed.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbMyShopType SET ftypename = ?, ftypedesc = ?, fstockid = ?, fpreviousprice = ?, flocked = ?, fdate = ?, fuserid = ?, fcostperitem = ? WHERE ftypeid = ?",
                    Trim(txtMStype.Text).ToUpper, txtMSdesc.Text, cmbStock.Text.ToUpper, previousprice, type_locked, Now.Date, fappuserid & "", Val(txtMScostperitem.Text), Val(txtMSID.Text))
        ' The barcode is written by a second statement after the main update, because the
        ' statement above leaves it out.
        Save_Barcode()
        MsgBox("My Shop type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "My Shop type updated to: " & Trim(txtMStype.Text).ToUpper
          Dim value = Val(txtMScostperitem.Text)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 14 Then
        'update stock
        If f_stock = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update existing stock")
          Return
        End If
        If Trim(cmbstockid.Text) = "" Then
          MsgBox("The stock id cannot be empty.", MsgBoxStyle.Exclamation, "Type stock id")
          Return
        End If
        If Trim(cmbstockst.Text) = "" Then
          MsgBox("The stock type cannot be empty.", MsgBoxStyle.Exclamation, "Stock Type")
          Return
        End If
        ' A zero count does not block the save. It only asks for confirmation, and then the totals
        ' stay the same while the other fields are still written.
        If Val(txtAddRemoveNumberOfStock.Text) = 0 Then
          If MsgBox("You have not specified any number of Stock. Do you still want to update this stock?", MsgBoxStyle.YesNo, "Number of stock") = MsgBoxResult.Yes Then

          Else
            Return
          End If
        End If

        ' The carriage-inward dialog is modal. After it closes, postTransaction decides whether to
        ' go on, and postTransactionAmount and postTransactionDate feed the purchase row below.
        Dim frmCarriageInward As New frmCarriageInward
        frmCarriageInward.ShowDialog()
        ' On cancel, the shared amount and date are reset, so a later save does not reuse them.
        If postTransaction = False Then
          MsgBox("Stock taking has been cancelled.", MsgBoxStyle.Information, "Cancelled")
          postTransactionAmount = 0
          postTransactionDate = Now.Date
          Return
        End If

        Dim stockID As String
        stockID = Trim(cmbstockid.Text).ToUpper
        Dim fQty As Integer
        ' Val returns a Double, and assigning it to an Integer rounds it: 2.4 becomes 2.
        fQty = Val(txtAddRemoveNumberOfStock.Text)
        Dim fAmount As Double
        fAmount = Val(txtAddRemoveStockAmount.Text)

        ' A row found for this id whose first column differs from the typed id stops the save. No
        ' row at all lets it go on.
        With Get_Record("SELECT * FROM tbStock WHERE fstockid= ?", Trim(cmbstockid.Text).ToUpper)
          If .Rows.Count > 0 Then
            _stockID = Convert.ToString(.Rows(0)(0))
            If Trim(cmbstockid.Text).ToUpper = _stockID.ToUpper Then

            Else
              MsgBox("This stock has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With

        Dim ftotalstock As Integer
        Dim fstockamt As Double
        Dim fStockRemaining As Double
        Dim stockActivity As String
        ' Only the exact text "Add number of Stock" adds. Any other operator text goes to the Else
        ' and subtracts. For example, total 100, remaining 40 and amount 5000, with 20 units worth
        ' 1000 added, give 120, 60 and 6000. Removing the same gives 80, 20 and 4000.
        If cmbOperator.Text = "Add number of Stock" Then
          ftotalstock = Val(txttotalstock.Text) + Val(txtAddRemoveNumberOfStock.Text)
          fstockamt = Val(txtstockamount.Text) + Val(txtAddRemoveStockAmount.Text)
          fStockRemaining = Val(txtremainingstock.Text) + Val(txtAddRemoveNumberOfStock.Text)
          stockActivity = Val(txtAddRemoveNumberOfStock.Text) & " number of " & cmbstockid.Text & " stock added"
        Else
          ftotalstock = Val(txttotalstock.Text) - Val(txtAddRemoveNumberOfStock.Text)
          fstockamt = Val(txtstockamount.Text) - Val(txtAddRemoveStockAmount.Text)
          fStockRemaining = Val(txtremainingstock.Text) - Val(txtAddRemoveNumberOfStock.Text)
          stockActivity = Val(txtAddRemoveNumberOfStock.Text) & " number of " & cmbstockid.Text & " stock removed"
          ' Removals are recorded as negative quantity and amount in the purchase row, so adding
          ' up tbPurchases gives the net change.
          fQty = fQty * -1
          fAmount = fAmount * -1
        End If

        ' fstocksold is written back as loaded. Only the total, the remaining count and the amount
        ' move with the add or remove.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbStock SET ftotalstock = ?, fstocksold = ?, fst = ?, fstockremaining = ?, fstockamt = ?, freorderlevel = ?, fdate = ?, fuserid = ? WHERE fstockid = ?",
                    ftotalstock, Val(txtstocksold.Text), cmbstockst.Text, fStockRemaining, fstockamt, Val(txtreorderlevel.Text), Now.Date, fappuserid & "", Trim(cmbstockid.Text))

        ' The total is the stock amount plus carriage. For example, a removal of -1000 with
        ' carriage 50 stores -950.
        Run_Command(v11DataAdapter.InsertCommand, "INSERT INTO tbPurchases(fstockid,fpQty,fpAmount,fpCarriageInward,fpTotalAmount,fpDate,fuserid)VALUES(? , ? , ? , ? , ? , ? , ?)",
                    stockID, fQty, fAmount, postTransactionAmount, fAmount + postTransactionAmount, postTransactionDate, fappuserid & "")
        ' Unlike the Else above, an operator text that is neither add nor remove leaves the
        ' stock-type count as Get_Stock_Type_Details read it. That count is 0 when the type has no
        ' row.
        If cmbOperator.Text = "Add number of Stock" Then
          stock_type_new = Get_Stock_Type_Details() + Val(txtAddRemoveNumberOfStock.Text)
        ElseIf cmbOperator.Text = "Remove number of Stock" Then
          stock_type_new = Get_Stock_Type_Details() - Val(txtAddRemoveNumberOfStock.Text)
        Else
          stock_type_new = Get_Stock_Type_Details()
        End If
        MsgBox("Stock has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          ' The log amount is the add/remove amount as typed, without the minus sign that the
          ' purchase row gets.
          Dim value = Val(txtAddRemoveStockAmount.Text)
          Run_Command(v11DataAdapter.InsertCommand, "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES(? , ? , ? , '0' , '0' , '0' , ? , ?)",
                      fappuserid & "", stockActivity, value, Now.ToShortTimeString, CStr(Now.Date))
        End If
        ' Saves the stock-type count computed above. stock_type_new is a shared field, set just
        ' before this on every path that reaches it.
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbStockType SET fnoofst = ? WHERE fst = ?", stock_type_new, cmbstockst.Text)

        ' Reloading fills the totals, the level bar and the reorder check from the saved row. The
        ' add/remove boxes are then cleared, and Re_OrderLevel runs again on the cleared page.
        cmdQuery_Click(sender, e)
        txtAddRemoveNumberOfStock.Text = ""
        txtAddRemoveStockAmount.Text = ""
        Re_OrderLevel()
      ElseIf accountTypeSettings = 17 Then
        'update stock type
        MsgBox("Update is not applicable to stock type.", MsgBoxStyle.Exclamation, "Stock Type")
      End If
    Catch ex As Exception
      ' An exception between Open and Close leaves the shared connection open. Closing it here
      ' lets the next Open succeed.
      If v11Connection.State = ConnectionState.Open Then
        v11Connection.Close()
      End If
      MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
    End Try


  End Sub

End Class
