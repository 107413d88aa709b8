Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the record that the current page's key field names (accountTypeSettings picks the
    ''' page) and shows it in the page's fields. A key with no record clears the page's fields and
    ''' keeps the key, so Back and Next step over gaps. Names are set before their notes, because
    ''' the names' TextChanged handlers copy the name into the note.
    ''' </summary>
    Private Sub cmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuery.Click
        Try
            If accountTypeSettings = 1 Then
                With Get_Record("SELECT * FROM tbCYBEROPTION")
                    If .Rows.Count > 0 Then
                        Dim ccp As Integer = Val(.Rows(0).Item("f_ccpver") & "")
                        Dim os As Integer = Val(.Rows(0).Item("f_osver") & "")
                        radioCyberAuto.Checked = (.Rows(0).Item("fCyberOption") & "" = "On")
                        radioCyberManual.Checked = Not radioCyberAuto.Checked
                        radioccp5.Checked = (ccp = 5)
                        radioccp6.Checked = (ccp = 6)
                        rd32bit.Checked = (os = 32)
                        rd64bit.Checked = (os = 64)
                        ' Set after the radios, whose handlers also set them.
                        ccp_ver = ccp
                        os_ver = os
                        If Not IsDBNull(.Rows(0).Item("fdate")) Then dateCreatedOption.Value = .Rows(0).Item("fdate")
                        txtByUser.Text = .Rows(0).Item("fuserid") & ""
                    End If
                End With
            ElseIf accountTypeSettings = 2 Then
                Show_Service_Type("tbPRINTBWTYPE", "fprinttypeid", txtPrintBWID, txtPrintBWType, txtPrintBWPerPage, chkBW_lock, datePrintBW, txtByUserPrintBW)
            ElseIf accountTypeSettings = 3 Then
                Show_Service_Type("tbPRINTCTYPE", "fprinttypeid", txtPrintCID, txtPrintCType, txtPrintCCostPerPage, chkC_lock, datePrintC, txtByUserPrintC)
            ElseIf accountTypeSettings = 4 Then
                Show_Service_Type("tbSCANTYPE", "fscantypeid", txtScanningID, txtScanningType, txtScanningCostPerItem, chkScan_lock, dateScan, txtByUserScan)
            ElseIf accountTypeSettings = 5 Then
                Show_Service_Type("tbTYPESETTINGTYPE", "ftypesettingtypeid", txtTypesettingID, txtTypesettingType, txtTypesettingCostPerPage, chkTS_lock, dateTypesetting, txtByUserTypesetting)
            ElseIf accountTypeSettings = 6 Then
                Show_Service_Type("tbBINDINGTYPE", "fbindingtypeid", txtBindingID, txtBindingType, txtBindingCostPerItem, chkBind_lock, dateBinding, txtByUserBinding)
            ElseIf accountTypeSettings = 7 Then
                Show_Service_Type("tbLAMINATETYPE", "flaminatetypeid", txtLaminatingID, txtLaminatingType, txtLaminatingCostPerItem, chkLam_lock, dateLaminating, txtByUserLaminating)
            ElseIf accountTypeSettings = 8 Then
                Show_Service_Type("tbPHOTOCOPYTYPE", "fphotocopytypeid", txtPhotocopyID, txtPhotocopyType, txtPhotocopyCostPerPage, chkP_lock, datePhotocopy, txtByUserPhotocopy)
            ElseIf accountTypeSettings = 9 Then
                Show_Item_Type("tbMISCELLANEOUSTYPE", "fmiscitemid", txtMiscellaneousID, txtMiscellaneousType, txtMiscellaneousNote, txtMiscNoItem, chkM, chkM_lock, dateMisc, txtByUserMisc)
            ElseIf accountTypeSettings = 10 Then
                Show_Item_Type("tbEXPENSETYPE", "fexpensetypeid", txtExpenseID, txtExpenseType, txtExpenseNote, txtExpenseNoItem, chkE, chkE_lock, dateExpense, txtByUserExpense)
            ElseIf accountTypeSettings = 11 Then
                With Get_Record("SELECT * FROM tbCURRENCY WHERE fcurid = ?", 1)
                    If .Rows.Count > 0 Then
                        txtCurrencyID.Text = .Rows(0).Item("fcurid") & ""
                        txtCurrencyMajor.Text = .Rows(0).Item("fcurmajor") & ""
                        cmbMajorS.Text = .Rows(0).Item("fcurmajors") & ""
                        txtCurrencyMinor.Text = .Rows(0).Item("fcurminor") & ""
                        cmbMinorS.Text = .Rows(0).Item("fcurminors") & ""
                        If Not IsDBNull(.Rows(0).Item("fdate")) Then dateCreatedCurrency.Value = .Rows(0).Item("fdate")
                        txtByUserCurrency.Text = .Rows(0).Item("fuserid") & ""
                    End If
                End With
            ElseIf accountTypeSettings = 12 Then
                ' The e-mail password is stored encoded and is not read back.
                With Get_Record("SELECT * FROM tbOFFICE WHERE f_id = ?", 100)
                    If .Rows.Count > 0 Then
                        txtOfficeID.Text = .Rows(0).Item("f_id") & ""
                        txtOfficeName.Text = .Rows(0).Item("f_name") & ""
                        txtAddress.Text = .Rows(0).Item("f_address") & ""
                        chkShowInitialConfiguration.Checked = (.Rows(0).Item("f_initial_setup") & "" = "Yes")
                        chkisinternetcafe.Checked = (.Rows(0).Item("f_cyber_cafe") & "" = "Yes")
                        cmbBusinesType.Text = .Rows(0).Item("f_business") & ""
                        txtTownCity.Text = .Rows(0).Item("f_towncity") & ""
                        txtTelephone.Text = .Rows(0).Item("f_telephone") & ""
                        txtOwnerCEO.Text = .Rows(0).Item("f_owner") & ""
                        txtWebsite.Text = .Rows(0).Item("f_website") & ""
                        txtEmail.Text = .Rows(0).Item("f_email") & ""
                        txtLoginTolerance.Text = Val(.Rows(0).Item("f_login_no") & "")
                        chkLogEnabled.Checked = (.Rows(0).Item("floggingstatus") & "" = "Yes")
                        ' Stored in milliseconds, typed in seconds.
                        txtCmdLogin.Text = Val(.Rows(0).Item("f_time_login") & "") / 1000
                    End If
                End With
            ElseIf accountTypeSettings = 13 Then
                With Get_Record("SELECT * FROM tbMyShopType WHERE ftypeid = ?", Val(txtMSID.Text))
                    If .Rows.Count > 0 Then
                        txtMStype.Text = .Rows(0).Item("ftypename") & ""
                        txtMSdesc.Text = .Rows(0).Item("ftypedesc") & ""
                        cmbStock.Text = .Rows(0).Item("fstockid") & ""
                        txtMScostperitem.Text = .Rows(0).Item("fcostperitem") & ""
                        txtBarcodeNo.Text = .Rows(0).Item("fbarcodeno") & ""
                        chkProduct_lock.Checked = (.Rows(0).Item("flocked") & "" = "Yes")
                        dateMyShopType.Value = .Rows(0).Item("fdate")
                        txtByUserProduct.Text = .Rows(0).Item("fuserid") & ""
                        ' The price shown now is the one the Update keeps as the previous price.
                        previousprice = Val(.Rows(0).Item("fcostperitem") & "")
                    Else
                        txtMStype.Text = ""
                        txtMSdesc.Text = ""
                        cmbStock.Text = ""
                        txtMScostperitem.Text = ""
                        txtBarcodeNo.Text = ""
                        chkProduct_lock.Checked = False
                        dateMyShopType.Value = Now.Date
                        txtByUserProduct.Text = ""
                        previousprice = 0
                    End If
                End With
            ElseIf accountTypeSettings = 14 Then
                With Get_Record("SELECT * FROM tbStock WHERE fstockid = ?", Trim(cmbstockid.Text))
                    If .Rows.Count > 0 Then
                        cmbstockst.Text = .Rows(0).Item("fst") & ""
                        txttotalstock.Text = .Rows(0).Item("ftotalstock") & ""
                        txtstocksold.Text = .Rows(0).Item("fstocksold") & ""
                        txtremainingstock.Text = .Rows(0).Item("fstockremaining") & ""
                        txtstockamount.Text = .Rows(0).Item("fstockamt") & ""
                        txtreorderlevel.Text = .Rows(0).Item("freorderlevel") & ""
                        dateStock.Value = .Rows(0).Item("fdate")
                        txtui.Text = .Rows(0).Item("fuserid") & ""
                    Else
                        ' An empty txtstocksold tells Add New that this is a new stock id.
                        cmbstockst.Text = ""
                        txttotalstock.Text = ""
                        txtstocksold.Text = ""
                        txtremainingstock.Text = ""
                        txtstockamount.Text = ""
                        txtreorderlevel.Text = ""
                        dateStock.Value = Now.Date
                        txtui.Text = "Not found..."
                    End If
                End With
                ' The level bar shows the remaining stock as a share of the total, kept within the
                ' bar's range.
                If Val(txttotalstock.Text) > 0 Then
                    pblevel.Value = Math.Max(pblevel.Minimum, Math.Min(pblevel.Maximum, CInt(Val(txtremainingstock.Text) / Val(txttotalstock.Text) * 100)))
                Else
                    pblevel.Value = pblevel.Minimum
                End If
                Re_OrderLevel()
            ElseIf accountTypeSettings = 15 Then
                ' A copy: setting the type or the name below can run this query again through their
                ' handlers, which resets v11DataSet.
                Dim tD As DataTable = Get_Record("SELECT * FROM tbDiscount WHERE fdname = ?", Trim(cmbDiscountName.Text)).Copy()
                If tD.Rows.Count > 0 Then
                    ' The type's handler adds a suffix to the name, so the name is set after it.
                    cmbdType.Text = tD.Rows(0).Item("fdtype") & ""
                    cmbDiscountName.Text = tD.Rows(0).Item("fdname") & ""
                    txtdPercent.Text = tD.Rows(0).Item("fdpercent") & ""
                    txtdCash.Text = tD.Rows(0).Item("fdcash") & ""
                    txtdnote.Text = tD.Rows(0).Item("fdnote") & ""
                    dateDiscount.Value = tD.Rows(0).Item("fddatecreated")
                    chkDiscount_lock.Checked = (tD.Rows(0).Item("flocked") & "" = "Yes")
                    txtduid.Text = tD.Rows(0).Item("fuserid") & ""
                    ' The bar shows the share left after the discount, as Add New shows it.
                    If cmbdType.Text = "Percent" Then
                        pbDiscount.Value = Math.Max(pbDiscount.Minimum, Math.Min(pbDiscount.Maximum, CInt(100 - Val(txtdPercent.Text))))
                        lblDiscount.Text = "Discount :: " & Val(txtdPercent.Text) & " %"
                    Else
                        pbDiscount.Value = Math.Max(pbDiscount.Minimum, Math.Min(pbDiscount.Maximum, CInt(100 - Val(txtdCash.Text))))
                        lblDiscount.Text = "Discount :: " & Val(txtdCash.Text) & " Fixed Cash Amount"
                    End If
                Else
                    ' The type is kept: clearing it would run its handler, which changes the name.
                    txtdPercent.Text = ""
                    txtdCash.Text = ""
                    txtdnote.Text = ""
                    dateDiscount.Value = Now.Date
                    chkDiscount_lock.Checked = False
                    txtduid.Text = ""
                    pbDiscount.Value = pbDiscount.Minimum
                    lblDiscount.Text = ""
                End If
            ElseIf accountTypeSettings = 16 Then
                With Get_Record("SELECT * FROM tbTax WHERE ftaxname = ?", Trim(cmbTaxName.Text))
                    If .Rows.Count > 0 Then
                        txttaxpercent.Text = .Rows(0).Item("ftaxrate") & ""
                        txttaxnote.Text = .Rows(0).Item("ftaxnote") & ""
                        datetaxcreated.Value = .Rows(0).Item("ftaxdatecreated")
                        chkTax_lock.Checked = (.Rows(0).Item("flocked") & "" = "Yes")
                        txttaxuserid.Text = .Rows(0).Item("fuserid") & ""
                        ' The bar shows the share left after tax, as Add New shows it.
                        pbtax.Value = Math.Max(pbtax.Minimum, Math.Min(pbtax.Maximum, CInt(100 - Val(txttaxpercent.Text))))
                        lblTax.Text = "Tax :: " & Val(txttaxpercent.Text) & " %"
                    Else
                        txttaxpercent.Text = ""
                        txttaxnote.Text = ""
                        datetaxcreated.Value = Now.Date
                        chkTax_lock.Checked = False
                        txttaxuserid.Text = ""
                        pbtax.Value = pbtax.Minimum
                        lblTax.Text = ""
                    End If
                End With
            ElseIf accountTypeSettings = 17 Then
                With Get_Record("SELECT * FROM tbStockType WHERE fst = ?", Trim(cmbst.Text))
                    If .Rows.Count > 0 Then
                        txtstnote.Text = .Rows(0).Item("fstnote") & ""
                        txtsttotalstock.Text = .Rows(0).Item("fnoofst") & ""
                        datest.Value = .Rows(0).Item("fstdate")
                        txtstuid.Text = .Rows(0).Item("fstuid") & ""
                    Else
                        txtstnote.Text = ""
                        txtsttotalstock.Text = ""
                        datest.Value = Now.Date
                        txtstuid.Text = ""
                    End If
                End With
            ElseIf accountTypeSettings = 20 Then
                cmbBatchNo_SelectedIndexChanged(sender, e)
            End If
        Catch ex As Exception
            If v11Connection.State = ConnectionState.Open Then v11Connection.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Runs a query that takes at most one ? value and returns its rows. Parameters are cleared
    ''' before and after, because the adapter's commands share one parameter list.
    ''' </summary>
    Private Function Get_Record(ByVal sql As String, Optional ByVal key As Object = Nothing) As DataTable
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = sql
        v11DataAdapter.SelectCommand.Parameters.Clear()
        If key IsNot Nothing Then v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", key)
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        Return v11DataSet.Tables(0)
    End Function

    ''' <summary>
    ''' Shows a printing, scanning, typesetting, binding, laminating or photocopy type by its id.
    ''' Their tables hold, in order: id, type name, date, user, lock, price.
    ''' </summary>
    Private Sub Show_Service_Type(ByVal table As String, ByVal idColumn As String, ByVal txtID As TextBox, ByVal txtType As TextBox, ByVal txtPrice As TextBox, ByVal chkLock As CheckBox, ByVal dateType As DateTimePicker, ByVal txtUser As TextBox)
        With Get_Record("SELECT * FROM " & table & " WHERE " & idColumn & " = ?", Val(txtID.Text))
            If .Rows.Count > 0 Then
                txtType.Text = .Rows(0).Item(1) & ""
                txtPrice.Text = .Rows(0).Item(5) & ""
                chkLock.Checked = (.Rows(0).Item(4) & "" = "Yes")
                dateType.Value = .Rows(0).Item(2)
                txtUser.Text = .Rows(0).Item(3) & ""
            Else
                txtType.Text = ""
                txtPrice.Text = ""
                chkLock.Checked = False
                dateType.Value = Now.Date
                txtUser.Text = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows a miscellaneous or expense type by its id. Their tables hold, in order: id, name,
    ''' note, date, user, lock, price per item (0 when the type has none).
    ''' </summary>
    Private Sub Show_Item_Type(ByVal table As String, ByVal idColumn As String, ByVal txtID As TextBox, ByVal txtType As TextBox, ByVal txtNote As TextBox, ByVal txtPerItem As TextBox, ByVal chkPerItem As CheckBox, ByVal chkLock As CheckBox, ByVal dateType As DateTimePicker, ByVal txtUser As TextBox)
        With Get_Record("SELECT * FROM " & table & " WHERE " & idColumn & " = ?", Val(txtID.Text))
            If .Rows.Count > 0 Then
                txtType.Text = .Rows(0).Item(1) & ""
                txtNote.Text = .Rows(0).Item(2) & ""
                chkPerItem.Checked = (Val(.Rows(0).Item(6) & "") <> 0)
                If chkPerItem.Checked Then txtPerItem.Text = .Rows(0).Item(6) & "" Else txtPerItem.Text = ""
                chkLock.Checked = (.Rows(0).Item(5) & "" = "Yes")
                dateType.Value = .Rows(0).Item(3)
                txtUser.Text = .Rows(0).Item(4) & ""
            Else
                txtType.Text = ""
                txtNote.Text = ""
                chkPerItem.Checked = False
                txtPerItem.Text = ""
                chkLock.Checked = False
                dateType.Value = Now.Date
                txtUser.Text = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' The form the office e-mail password is stored in: the Base64 text of its UTF-8 bytes.
    ''' </summary>
    Private Function Encode_Password(ByVal password As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(password))
    End Function

    ''' <summary>
    ''' Lists in cmbBatchstockid the stock ids of the stock type chosen in cmbBatchtype.
    ''' </summary>
    Private Sub GET_STOCK_FROM_SELECTED_TYPE()
        Dim tStock As DataTable = Get_Record("SELECT fstockid FROM tbStock WHERE fst = ?", Trim(cmbBatchtype.Text))
        cmbBatchstockid.Items.Clear()
        For i As Integer = 0 To tStock.Rows.Count - 1
            cmbBatchstockid.Items.Add(Convert.ToString(tStock.Rows(i).Item(0)))
        Next
    End Sub

    ''' <summary>
    ''' Lists in chklpdt the products (My Shop types) of the stock id chosen in cmbBatchstockid.
    ''' </summary>
    Private Sub GET_SPECIFIC_MYSHOP_PRODUCTS()
        Dim tProducts As DataTable = Get_Record("SELECT ftypename FROM tbMyShopType WHERE fstockid = ?", Trim(cmbBatchstockid.Text))
        chklpdt.Items.Clear()
        For i As Integer = 0 To tProducts.Rows.Count - 1
            chklpdt.Items.Add(Convert.ToString(tProducts.Rows(i).Item(0)))
        Next
    End Sub

    ''' <summary>
    ''' Stores the product's barcode, which the Add and Update statements leave out; an empty box
    ''' stores none, so that products without a barcode do not match each other.
    ''' </summary>
    Private Sub Save_Barcode()
        Run_Command(v11DataAdapter.UpdateCommand, "UPDATE tbMyShopType SET fbarcodeno = ? WHERE ftypeid = ?", IIf(Trim(txtBarcodeNo.Text) = "", DBNull.Value, Trim(txtBarcodeNo.Text)), Val(txtMSID.Text))
    End Sub

    ''' <summary>Runs the SQL through the adapter's command with the ? values in order.</summary>
    Private Sub Run_Command(ByVal command As System.Data.OleDb.OleDbCommand, ByVal sql As String, ByVal ParamArray values() As Object)
        command.CommandText = sql
        command.Parameters.Clear()
        For Each value As Object In values
            command.Parameters.AddWithValue("?", value)
        Next
        v11Connection.Open()
        command.ExecuteNonQuery()
        v11Connection.Close()
        command.Parameters.Clear()
    End Sub

End Class
