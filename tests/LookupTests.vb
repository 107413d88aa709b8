''' <summary>
''' Checks the lookup dialog s_lov against two tables. Pick sets the shared myTable before opening
''' it, then searches, then selects or closes, and the chosen value is read back from pdtName.
''' </summary>
Public Class LookupTests
    Inherits SessionTest

    Private Function Pick(ByVal table As String, ByVal search As String, ByVal choose As Boolean) As DataGrid
        myTable = table
        Dim lov As s_lov = Open(New s_lov)
        lov.txtSearch.Text = search
        lov.cmdFind.PerformClick()
        Dim grid As DataGrid = lov.dgviewer
        If choose Then lov.cmdSelect.PerformClick() Else lov.cmdClose.PerformClick()
        Return grid
    End Function

    <Fact>
    Public Sub FindsAndSelectsCustomerAndProduct()
        NewSession()
        Exec("INSERT INTO tbCustomer (fID, fName) VALUES ('C7', 'Ama Mensah'), ('C8', 'Kofi Boateng')")
        Exec("INSERT INTO tbMyShopType (ftypeid, ftypename, fcostperitem) VALUES (1, 'Pen', 2), (2, 'Paper', 5)")

        Dim grid = Pick("tbCustomer", "ama", True)
        Assert.Equal(1, CType(grid.DataSource, DataSet).Tables("tbCustomer").Rows.Count)
        ' A lower-case search finds Ama Mensah; a chosen customer yields its ID, C7, while a
        ' chosen product below yields its name.
        Assert.Equal("C7", pdtName)

        Pick("tbMyShopType", "PAP", True)
        Assert.Equal("Paper", pdtName)

        grid = Pick("tbMyShopType", "", False)
        Assert.Equal(2, CType(grid.DataSource, DataSet).Tables("tbMyShopType").Rows.Count)
        ' An empty search lists every row, and closing without selecting leaves pdtName empty.
        Assert.Equal("", pdtName)
    End Sub

End Class
