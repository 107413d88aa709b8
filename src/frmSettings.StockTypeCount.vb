' Reads the count stored in tbStockType for the stock type in cmbstockst, using the form's shared
' v11 adapter and data set.
Imports System.Data.OleDb
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    Private Function Get_Stock_Type_Details() As Long
        ' Reset drops earlier results, so Tables(0) holds only this query's rows.
        v11DataSet.Reset()
        v11DataAdapter.SelectCommand.CommandText = "SELECT fnoofst FROM tbStockType WHERE fst= ?"
        v11DataAdapter.SelectCommand.Parameters.Clear()
        ' The key is trimmed and upper-cased, so " abc " matches an fst value of ABC.
        v11DataAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(cmbstockst.Text).ToUpper)
        v11DataAdapter.Fill(v11DataSet)
        ' The shared command is left with no parameters for later queries.
        v11DataAdapter.SelectCommand.Parameters.Clear()
        With v11DataSet.Tables(0)
            ' A stock type with no row, or with no count, counts 0.
            If .Rows.Count > 0 AndAlso Not IsDBNull(.Rows(0).Item(0)) Then Get_Stock_Type_Details = Convert.ToInt64(.Rows(0).Item(0))
        End With
    End Function
End Class
