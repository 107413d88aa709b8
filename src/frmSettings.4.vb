Partial Public Class frmSettings
  Inherits System.Windows.Forms.Form

  Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
    Try
      If accountTypeSettings = 1 Then
        'update cyber option
        If ft_cyber = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update Cyber option")
          Return
        End If
        Dim cyber As String
        If radioCyberAuto.Checked Then
          cyber = "On"
        Else
          cyber = "Off"
        End If
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbCYBEROPTION SET fCyberOption='" & cyber & "', f_osver='" & os_ver & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & "', f_ccpver='" & ccp_ver & "'"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        cyberOption = cyber
        MsgBox("Cyber option chosen has been applied successfully.", MsgBoxStyle.Information, "Cyber option")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Cyber option (version " & ccp_ver & ") set to " & cyber.ToUpper
          Dim nettotal As Double = 0.0
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
                          "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & nettotal & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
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
        MsgBox("This update is only allowed to change the description or lock status of the discount. Otherwise please create a new one instead.", MsgBoxStyle.Exclamation, "Discount update")
        If chkDiscount_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbDiscount SET fdnote = ?, flocked = ? WHERE fdname = ?", Trim(txtdnote.Text), type_locked, Trim(cmbDiscountName.Text))
        MsgBox("Lock status and Note of Discount has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Run_Command(v11DataAdapter.InsertCommand, "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)VALUES(? , ? , '0' , '0' , '0' , '0' , ? , ?)",
                      fappuserid & "", "Discount lock status set to: " & type_locked, Now.ToShortTimeString, CStr(Now.Date))
        End If
        cmdQuery_Click(sender, e)
      ElseIf accountTypeSettings = 16 Then
        'update tax
        If f_tax = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Access denied")
          Return
        End If
        If chkTax_lock.Checked = True Then
          type_locked = "Yes"
        Else
          type_locked = "No"
        End If
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbTAX SET ftaxnote='" & Trim(txttaxnote.Text) & "',flocked='" & type_locked & "' " & _
        "WHERE ftaxname= '" & Trim(cmbTaxName.Text) & "'"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Lock status and Note of Tax has been updated successfully. It is not permitted to change the values or name of the Tax. Create new one instead.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Tax lock status set to: " & type_locked
          Dim value As Double = "0.0"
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
        If Trim(txtPrintBWType.Text) = "" Then
          MsgBox("You must enter a Type name.", MsgBoxStyle.Exclamation, "Invalid Type Name")
          txtPrintBWType.Focus()
          Return
        End If
        If Val(txtPrintBWPerPage.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtPrintBWPerPage.Focus()
          Return
        End If

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbPRINTBWTYPE WHERE fprintbwtype= '" & Trim(txtPrintBWType.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt16(.Rows(0)(0))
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
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbPRINTBWTYPE SET fprintbwtype='" & Trim(txtPrintBWType.Text).ToUpper & _
          "',flocked='" & type_locked & "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
        "', fprintperpage='" & Val(txtPrintBWPerPage.Text) & "' WHERE fprinttypeid= " & Val(txtPrintBWID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Black and White Printing type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Black and White printing type updated to: " & Trim(txtPrintBWType.Text).ToUpper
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

        If chkM.Checked = False Then
          txtMiscNoItem.Clear()
        Else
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
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbMISCELLANEOUSTYPE SET fmisc='" & Trim(txtMiscellaneousType.Text).ToUpper & _
                    "',fperitem='" & Val(txtMiscNoItem.Text) & "', flocked='" & type_locked & _
        "', fdate='" & Now.Date & "', fuserid='" & fappuserid & "', fnote='" & txtMiscellaneousNote.Text & _
        "' WHERE fmiscitemid= " & Val(txtMiscellaneousID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Miscellaneous type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Miscellaneous type updated to: " & Trim(txtMiscellaneousType.Text).ToUpper & " Note: " & txtMiscellaneousNote.Text
          Dim value = Val(txtMiscNoItem.Text)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
                    "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 10 Then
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
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbEXPENSETYPE SET fexpense='" & Trim(txtExpenseType.Text).ToUpper & _
                    "',fperitem='" & Val(txtExpenseNoItem.Text) & "', flocked='" & type_locked & _
        "', fdate='" & Now.Date & "', fuserid='" & fappuserid & "', fnote='" & txtExpenseNote.Text & _
        "' WHERE fexpensetypeid= " & Val(txtExpenseID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Expense type has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Expense type updated to: " & Trim(txtExpenseType.Text).ToUpper & " Note: " & txtExpenseNote.Text
          Dim value = Val(txtExpenseNoItem.Text)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
                    "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 11 Then
        If f_curr = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance.", MsgBoxStyle.Exclamation, "Update currency")
          Return
        End If
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbCURRENCY SET fcurmajor='" & txtCurrencyMajor.Text & _
        "', fcurmajors='" & cmbMajorS.Text & "', fcurminor='" & txtCurrencyMinor.Text & _
        "', fdate='" & Now.Date & "', fuserid='" & fappuserid & "', fcurminors='" & cmbMinorS.Text & _
"' WHERE fcurid= 1"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        MsgBox("Currency has been updated successfully.", MsgBoxStyle.Information, "Currency")
        If floggingstatus = "Yes" Then
          Dim mainActivity = "Transaction Currency updated." & _
          txtCurrencyMajor.Text & "(" & cmbMajorS.Text & ") and " & txtCurrencyMinor.Text & " (" & cmbMinorS.Text & ")"
          Dim value As Double = 0.0

          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
          "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
      ElseIf accountTypeSettings = 12 Then
        If f_offx = "Yes" Then

        ElseIf f_log = "Yes" Then

        Else
          MsgBox("You are not privileged to do this task. Contact the administrator for any assistance." & vbCrLf & _
          "You must have privileges to manage logs and office before you can do this task.", MsgBoxStyle.Exclamation, "Update office profile")
          Return
        End If

        'update office
        'declare variable
        Dim emailstatus, cybercafe, command_login_status As String
        If chkLogEnabled.Checked = True Then
          emailstatus = "Yes"
        Else
          emailstatus = "No"
        End If

        If chkisinternetcafe.Checked = True Then
          cybercafe = "Yes"
        Else
          cybercafe = "No"
        End If

        If chkShowInitialConfiguration.Checked = True Then
          command_login_status = "Yes"
        Else
          command_login_status = "No"
        End If

        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET f_name='" & txtOfficeName.Text & "', f_address='" & txtAddress.Text & _
        "', f_initial_setup='" & command_login_status & "', f_cyber_cafe='" & cybercafe & "', f_business='" & cmbBusinesType.Text & "', f_towncity='" & Trim(txtTownCity.Text) & "', f_telephone='" & txtTelephone.Text & _
        "', f_owner='" & Trim(txtOwnerCEO.Text) & "', f_website='" & Trim(txtWebsite.Text) & "', f_email='" & Trim(txtEmail.Text) & "', f_login_no='" & Val(txtLoginTolerance.Text) & _
        "', floggingstatus='" & emailstatus & "', f_emailpass='" & Encode_Password(txtEmailPassword.Text) & "', f_time_login='" & Val(txtCmdLogin.Text) * 1000 & "' WHERE f_id= 100"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
        f_name = txtOfficeName.Text
        Pridatro_POS_Client = f_name
        f_towncity = txtTownCity.Text
        f_telephone = txtTelephone.Text
        f_owner = txtOwnerCEO.Text
        f_website = txtWebsite.Text
        f_email = txtEmail.Text
        f_emailpass = txtEmailPassword.Text
        f_login_no = Val(txtLoginTolerance.Text)
        floggingstatus = emailstatus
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
        If Trim(cmbStock.Text) = "" Then
          MsgBox("The stock of My Shop type cannot be empty.", MsgBoxStyle.Exclamation, "Choose stock")
          Return
        End If
        If Val(txtMScostperitem.Text) = 0 Then
          MsgBox("You must enter an amount.", MsgBoxStyle.Exclamation, "Invalid amount")
          txtMScostperitem.Focus()
          Return
        End If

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

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMyShopType WHERE fstockid= '" & cmbStock.Text & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
          If .Rows.Count = 1 Then
            _typeID = Convert.ToInt64(.Rows(0)(0))
            If CType(txtMSID.Text, Double) = _typeID Then

            Else
              MsgBox("This stock id type has been created already.", MsgBoxStyle.Exclamation, "Type Exist")
              Return
            End If
          End If
        End With

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbMyShopType WHERE fbarcodeno= '" & Trim(txtBarcodeNo.Text) & "' AND ftypeid <> " & Val(txtMSID.Text)
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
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
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbMyShopType SET ftypename='" & Trim(txtMStype.Text).ToUpper & _
      "',ftypedesc='" & txtMSdesc.Text & _
      "', fstockid='" & cmbStock.Text.ToUpper & "', fpreviousprice='" & previousprice & _
      "', flocked='" & type_locked & _
    "', fdate='" & Now.Date & "', fuserid='" & fappuserid & "', fcostperitem='" & Val(txtMScostperitem.Text) & _
    "' WHERE ftypeid= " & Val(txtMSID.Text)
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()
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
        If Val(txtAddRemoveNumberOfStock.Text) = 0 Then
          If MsgBox("You have not specified any number of Stock. Do you still want to update this stock?", MsgBoxStyle.YesNo, "Number of stock") = MsgBoxResult.Yes Then

          Else
            Return
          End If
        End If

        Dim frmCarriageInward As New frmCarriageInward
        frmCarriageInward.ShowDialog()
        If postTransaction = False Then
          MsgBox("Stock taking has been cancelled.", MsgBoxStyle.Information, "Cancelled")
          postTransactionAmount = 0
          postTransactionDate = Now.Date
          Return
        End If

        Dim stockID As String
        stockID = Trim(cmbstockid.Text).ToUpper
        Dim fQty As Integer
        fQty = Val(txtAddRemoveNumberOfStock.Text)
        Dim fAmount As Double
        fAmount = Val(txtAddRemoveStockAmount.Text)

        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT * FROM tbStock WHERE fstockid= '" & Trim(cmbstockid.Text).ToUpper & "'"
        v11DataAdapter.Fill(v11DataSet)
        With v11DataSet.Tables(0)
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
        Dim fstockMinus As String
        If cmbOperator.Text = "Add number of Stock" Then
          ftotalstock = Val(txttotalstock.Text) + Val(txtAddRemoveNumberOfStock.Text)
          fstockamt = Val(txtstockamount.Text) + Val(txtAddRemoveStockAmount.Text)
          fStockRemaining = Val(txtremainingstock.Text) + Val(txtAddRemoveNumberOfStock.Text)
          fstockMinus = Val(txtAddRemoveNumberOfStock.Text) & " number of " & cmbstockid.Text & " stock added"
        Else
          ftotalstock = Val(txttotalstock.Text) - Val(txtAddRemoveNumberOfStock.Text)
          fstockamt = Val(txtstockamount.Text) - Val(txtAddRemoveStockAmount.Text)
          fStockRemaining = Val(txtremainingstock.Text) - Val(txtAddRemoveNumberOfStock.Text)
          fstockMinus = Val(txtAddRemoveNumberOfStock.Text) & " number of " & cmbstockid.Text & " stock removed"
          fQty = fQty * -1
          fAmount = fAmount * -1
        End If

        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbStock SET ftotalstock='" & ftotalstock & _
                    "',fstocksold='" & Val(txtstocksold.Text) & _
          "', fst='" & cmbstockst.Text & _
         "', fstockremaining='" & fStockRemaining & _
      "', fstockamt='" & fstockamt & _
      "', freorderlevel='" & Val(txtreorderlevel.Text) & _
      "', fdate='" & Now.Date & "', fuserid='" & fappuserid & _
      "' WHERE fstockid= '" & Trim(cmbstockid.Text) & "'"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()

        v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbPurchases(fstockid,fpQty,fpAmount,fpCarriageInward,fpTotalAmount,fpDate,fuserid)" & _
        "VALUES('" & (stockID) & "' , '" & (fQty) & "' , '" & (fAmount) & "' , '" & postTransactionAmount & "' , '" & (fAmount + postTransactionAmount) & "' , '" & (postTransactionDate) & "' , '" & (fappuserid) & "')"
        v11Connection.Open()
        v11DataAdapter.InsertCommand.ExecuteNonQuery()
        v11Connection.Close()
        If cmbOperator.Text = "Add number of Stock" Then
          stock_type_new = Get_Stock_Type_Details() + Val(txtAddRemoveNumberOfStock.Text)
        ElseIf cmbOperator.Text = "Remove number of Stock" Then
          stock_type_new = Get_Stock_Type_Details() - Val(txtAddRemoveNumberOfStock.Text)
        Else
          stock_type_new = Get_Stock_Type_Details()
        End If
        MsgBox("Stock has been updated successfully.", MsgBoxStyle.Information, "Updated")
        If floggingstatus = "Yes" Then
          Dim mainActivity = fstockMinus
          Dim value = Val(txtAddRemoveStockAmount.Text)
          v11DataAdapter.InsertCommand.CommandText = "INSERT INTO tbLOG(fuserid, factivity, famtinvolved,fdiscount,ftax,fnettotal,ftime,  fdate)" & _
      "VALUES('" & fappuserid & "' , '" & mainActivity & "' , '" & value & "' , '0' , '0' , '0' , '" & Now.ToShortTimeString & "' , '" & Now.Date & "')"
          v11Connection.Open()
          v11DataAdapter.InsertCommand.ExecuteNonQuery()
          v11Connection.Close()
        End If
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbStockType SET fnoofst='" & stock_type_new & "'WHERE fst= '" & cmbstockst.Text & "'"
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()

        cmdQuery_Click(sender, e)
        txtAddRemoveNumberOfStock.Text = ""
        txtAddRemoveStockAmount.Text = ""
        Re_OrderLevel()
      ElseIf accountTypeSettings = 17 Then
        'update stock type
        MsgBox("Update is not applicable to stock type.", MsgBoxStyle.Exclamation, "Stock Type")
      End If
    Catch ex As Exception
      If v11Connection.State = ConnectionState.Open Then
        v11Connection.Close()
      End If
      MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
    End Try


  End Sub

End Class
