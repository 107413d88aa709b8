Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>The code of the page being worked on (1 Cyber ... 17 Stock type, 20 Price change).</summary>
    Private accountTypeSettings As Integer
    ''' <summary>The lock state written with a record, "Yes" or "No".</summary>
    Private type_locked As String
    ''' <summary>The id of the record that an Update found under the same name.</summary>
    Private _typeID As Long
    Private _stockID As String
    ''' <summary>The stock type's new count of stock (tbStockType.fnoofst).</summary>
    Private stock_type_new As Long
    ''' <summary>False while the lists are being filled or a batch is applied; the price change handlers wait for True.</summary>
    Private Go_Selected As Boolean

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        v11Connection.ConnectionString = appServer
        Me.Text = "[" & Pridatro_POS_Client & "] Settings"

        Fill_List("SELECT fstockid FROM tbStock ORDER BY fstockid", cmbstockid, cmbStock)
        Fill_List("SELECT fst FROM tbStockType ORDER BY fst", cmbst, cmbstockst, cmbBatchtype)
        Fill_List("SELECT fdname FROM tbDiscount ORDER BY fdname", cmbDiscountName)
        Fill_List("SELECT ftaxname FROM tbTax ORDER BY ftaxname", cmbTaxName)
        Fill_List("SELECT fbatchno FROM tbStockPriceChangeBatch ORDER BY fbatchno", cmbBatchNo)

        ' The pages without Back and Next show their one record from the start.
        accountTypeSettings = 1
        cmdQuery_Click(sender, e)
        accountTypeSettings = 11
        cmdQuery_Click(sender, e)
        accountTypeSettings = 12
        cmdQuery_Click(sender, e)

        Go_Selected = True
        accountTypeSettings = 1
    End Sub

    ''' <summary>Adds column 0 of each row that the query gives to each of the lists.</summary>
    Private Sub Fill_List(ByVal sql As String, ByVal ParamArray lists() As ComboBox)
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = sql
        v11DataAdapter.Fill(v11DataSet)
        For Each row As DataRow In v11DataSet.Tables(0).Rows
            For Each list As ComboBox In lists
                list.Items.Add(Convert.ToString(row.Item(0)))
            Next
        Next
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ' The lookup buttons: myTable names the list that s_lov shows, and the field beside the button
    ' takes pdtName when s_lov closes ("" when nothing was picked).
    Private Sub cmdLOV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLOV.Click
        myTable = "tbMyShopType"
        Dim f As New s_lov
        f.ShowDialog()
        chklpdt.Text = pdtName
    End Sub

    Private Sub cmdLov_p_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLov_p.Click
        myTable = "tbMyShopType"
        Dim f As New s_lov
        f.ShowDialog()
        txtMStype.Text = pdtName
    End Sub

    Private Sub cmdLov_s_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLov_s.Click
        myTable = "tbStock"
        Dim f As New s_lov
        f.ShowDialog()
        cmbStock.Text = pdtName
    End Sub

    Private Sub cmdLov_sg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLov_sg.Click
        myTable = "tbStockType"
        Dim f As New s_lov
        f.ShowDialog()
        cmbst.Text = pdtName
    End Sub

    Private Sub cmdStockTypeLov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStockTypeLov.Click
        myTable = "tbStockType"
        Dim f As New s_lov
        f.ShowDialog()
        cmbstockst.Text = pdtName
    End Sub

    Private Sub cmdStockidlov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStockidlov.Click
        myTable = "tbStock"
        Dim f As New s_lov
        f.ShowDialog()
        cmbstockid.Text = pdtName
    End Sub

    Private Sub cmdspcstockidLov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdspcstockidLov.Click
        myTable = "tbStock"
        Dim f As New s_lov
        f.ShowDialog()
        cmbBatchstockid.Text = pdtName
    End Sub

    Private Sub cmdspcstocktypeLov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdspcstocktypeLov.Click
        myTable = "tbStockType"
        Dim f As New s_lov
        f.ShowDialog()
        cmbBatchtype.Text = pdtName
    End Sub

    ' The versions that the Cyber update writes (ccp_ver, os_ver).
    Private Sub radioccp5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioccp5.CheckedChanged
        If radioccp5.Checked Then ccp_ver = 5
    End Sub

    Private Sub radioccp6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioccp6.CheckedChanged
        If radioccp6.Checked Then ccp_ver = 6
    End Sub

    Private Sub rd32bit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rd32bit.CheckedChanged
        If rd32bit.Checked Then os_ver = 32
    End Sub

    Private Sub rd64bit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rd64bit.CheckedChanged
        If rd64bit.Checked Then os_ver = 64
    End Sub

End Class
