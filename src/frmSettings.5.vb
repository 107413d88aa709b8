Imports System.Data.OleDb
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    Private Function Get_Stock_Type_Details() As Long
        ' Clears earlier tables so Tables(0) holds only this query's result.
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT fnoofst FROM tbStockType WHERE fst= ?"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        ' Stored fst must match the trimmed, upper-cased text.
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(cmbstockst.Text).ToUpper)
        v11DataAdapter.Fill(v11DataSet)
        v11DataAdapter.SelectCommand.Parameters.Clear()
        With v11DataSet.Tables(0)
            ' If no row matches, or fnoofst is null, this line throws.
            Get_Stock_Type_Details = Convert.ToInt64(.Rows(0).Item(0))
        End With
    End Function
End Class
