' Sums money and page-count columns from the report database for the user pattern and the
' inclusive date range picked on the form. Every function follows the same steps on the shared
' v11DataAdapter and v11DataSet: reset the data set, set a SELECT on one column of one table,
' fill, then add each row's first column into a form-level field and return that field.
' getServicesTax and getServices both walk the same eight service tables, getservicesA4sheets
' walks three of them, and the remaining functions each read one table. The functions share the
' adapter and data set and run their queries one after another, so no call depends on another
' having run first.
Imports System.Data.OleDb
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds up ftax over the eight service tables in turn. For example, tbCYBER rows holding 1.5
    ''' and 2.0 and one tbSCAN row holding 0.5, with no matching rows elsewhere, return 4.0.
    ''' </summary>
    Private Function getServicesTax() As Double
        ' Reset drops the tables and schema from the previous query. Without it, Fill would merge
        ' into the old table, and Tables(0) could still hold earlier rows or an earlier first
        ' column.
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            ' LIKE matches the fuserid chosen in the combo, and an empty selection covers all
            ' users. Single quotes are doubled to keep the text inside the
            ' SQL literal. The # signs delimit date literals built from the pickers' full
            ' date-and-time values, and both bounds are inclusive.
            .CommandText = "SELECT ftax FROM tbCYBER WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        ' Fill opens and closes the adapter's connection itself if it is closed. The query's rows
        ' land in a single new table at index 0.
        v11DataAdapter.Fill(v11DataSet)

        ' Each statement selects one column, so index 0 in every row below is the value being
        ' summed.
        Dim table1 As DataTable = v11DataSet.Tables(0)
        Dim norec1 As Integer = table1.Rows.Count

        ' The tax total starts from zero on every call, so repeated report runs do not carry over
        ' earlier sums.
        fservicetax = 0

        For i As Integer = 0 To norec1 - 1
            fservicetax += Convert.ToDouble(table1.Rows(i)(0))
        Next

        ' The same reset, query, fill and add steps repeat for each table. Only the table name
        ' changes, so every table is filtered by the same user pattern and date bounds.
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbPRINTBW WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table2 As DataTable = v11DataSet.Tables(0)
        Dim norec2 As Integer = table2.Rows.Count


        For k As Integer = 0 To norec2 - 1
            fservicetax += Convert.ToDouble(table2.Rows(k)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbPRINTC WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table3 As DataTable = v11DataSet.Tables(0)
        Dim norec3 As Integer = table3.Rows.Count


        For l As Integer = 0 To norec3 - 1
            fservicetax += Convert.ToDouble(table3.Rows(l)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbSCAN WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table4 As DataTable = v11DataSet.Tables(0)
        Dim norec4 As Integer = table4.Rows.Count


        For m As Integer = 0 To norec4 - 1
            fservicetax += Convert.ToDouble(table4.Rows(m)(0))
        Next


        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbTYPESETTING WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table5 As DataTable = v11DataSet.Tables(0)
        Dim norec5 As Integer = table5.Rows.Count

        For n As Integer = 0 To norec5 - 1
            fservicetax += Convert.ToDouble(table5.Rows(n)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbBINDING WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table6 As DataTable = v11DataSet.Tables(0)
        Dim norec6 As Integer = table6.Rows.Count


        For o As Integer = 0 To norec6 - 1
            fservicetax += Convert.ToDouble(table6.Rows(o)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbLAMINATE WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table7 As DataTable = v11DataSet.Tables(0)
        Dim norec7 As Integer = table7.Rows.Count
        For p As Integer = 0 To norec7 - 1
            fservicetax += Convert.ToDouble(table7.Rows(p)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbPHOTOCOPY WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table8 As DataTable = v11DataSet.Tables(0)
        Dim norec8 As Integer = table8.Rows.Count

        For j As Integer = 0 To norec8 - 1
            fservicetax += Convert.ToDouble(table8.Rows(j)(0))
        Next

        ' The result is also left in fservicetax, so other code on the form can read it after this
        ' call.
        Return fservicetax
    End Function

    ''' <summary>
    ''' Counts pages by adding fnoofpages from tbPRINTBW, tbPRINTC and tbPHOTOCOPY only. The other
    ''' service tables are not included in this count.
    ''' </summary>
    Private Function getservicesA4sheets() As Integer
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnoofpages FROM tbPRINTBW WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table1 As DataTable = v11DataSet.Tables(0)
        Dim norec1 As Integer = table1.Rows.Count

        For i As Integer = 0 To norec1 - 1
            ' fA4sheets is not cleared here, so each row adds to whatever the field already holds.
            ' The result covers only this date range if the field is zero when the function is
            ' entered. Each value is read as a 64-bit integer, so a fractional fnoofpages is
            ' rounded by Convert.ToInt64 rather than dropped.
            fA4sheets += Convert.ToInt64(table1.Rows(i)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnoofpages FROM tbPRINTC WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table2 As DataTable = v11DataSet.Tables(0)
        Dim norec2 As Integer = table2.Rows.Count

        For k As Integer = 0 To norec2 - 1
            fA4sheets += Convert.ToInt64(table2.Rows(k)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnoofpages FROM tbPHOTOCOPY WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table3 As DataTable = v11DataSet.Tables(0)
        Dim norec3 As Integer = table3.Rows.Count

        For m As Integer = 0 To norec3 - 1
            fA4sheets += Convert.ToInt64(table3.Rows(m)(0))
        Next

        ' The page total is returned as Integer and also stays in fA4sheets.
        Return fA4sheets
    End Function


    ''' <summary>
    ''' Adds up fnettotal over the same eight tables and in the same order as getServicesTax, so the
    ''' two results describe the same set of rows.
    ''' </summary>
    Private Function getServices() As Double
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbCYBER WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table1 As DataTable = v11DataSet.Tables(0)
        Dim norec1 As Integer = table1.Rows.Count

        For i As Integer = 0 To norec1 - 1
            ' fservices is added to without first being set to zero here. A second call without
            ' clearing it elsewhere adds the same rows again.
            fservices += Convert.ToDouble(table1.Rows(i)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbPRINTBW WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table2 As DataTable = v11DataSet.Tables(0)
        Dim norec2 As Integer = table2.Rows.Count

        For k As Integer = 0 To norec2 - 1
            fservices += Convert.ToDouble(table2.Rows(k)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbPRINTC WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table3 As DataTable = v11DataSet.Tables(0)
        Dim norec3 As Integer = table3.Rows.Count

        For l As Integer = 0 To norec3 - 1
            fservices += Convert.ToDouble(table3.Rows(l)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbSCAN WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table4 As DataTable = v11DataSet.Tables(0)
        Dim norec4 As Integer = table4.Rows.Count

        For m As Integer = 0 To norec4 - 1
            fservices += Convert.ToDouble(table4.Rows(m)(0))
        Next


        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            ' The doubled space before FROM does not change the statement.
            .CommandText = "SELECT fnettotal  FROM tbTYPESETTING WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table5 As DataTable = v11DataSet.Tables(0)
        Dim norec5 As Integer = table5.Rows.Count

        For n As Integer = 0 To norec5 - 1
            fservices += Convert.ToDouble(table5.Rows(n)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbBINDING WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table6 As DataTable = v11DataSet.Tables(0)
        Dim norec6 As Integer = table6.Rows.Count

        For o As Integer = 0 To norec6 - 1
            fservices += Convert.ToDouble(table6.Rows(o)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbLAMINATE WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table7 As DataTable = v11DataSet.Tables(0)
        Dim norec7 As Integer = table7.Rows.Count

        For p As Integer = 0 To norec7 - 1
            fservices += Convert.ToDouble(table7.Rows(p)(0))
        Next

        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbPHOTOCOPY WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table8 As DataTable = v11DataSet.Tables(0)
        Dim norec8 As Integer = table8.Rows.Count


        For j As Integer = 0 To norec8 - 1
            fservices += Convert.ToDouble(table8.Rows(j)(0))
        Next


        ' The net total for services is returned and also stays in fservices.
        Return fservices
    End Function


    ''' <summary>
    ''' Adds up fdiscount from tbMISCELLANEOUS alone. Like the other non-tax sums, it adds to the
    ''' field's current value rather than starting from zero.
    ''' </summary>
    Private Function getMiscellaneousDiscount() As Double '------misc
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fdiscount FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table As DataTable = v11DataSet.Tables(0)
        Dim norec As Integer = table.Rows.Count

        For i As Integer = 0 To norec - 1
            fmiscellaneousDiscount += Convert.ToDouble(table.Rows(i)(0))
        Next

        Return fmiscellaneousDiscount
    End Function
    ''' <summary>
    ''' Adds up ftax from tbMISCELLANEOUS under the same filter as the other queries.
    ''' </summary>
    Private Function getMiscellaneousTax() As Double
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT ftax FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table As DataTable = v11DataSet.Tables(0)
        Dim norec As Integer = table.Rows.Count
        ' This is the only other accumulator besides fservicetax that is reset here, so this sum
        ' is always just this query's rows.
        fmiscellaneousTax = 0
        For i As Integer = 0 To norec - 1
            fmiscellaneousTax += Convert.ToDouble(table.Rows(i)(0))
        Next

        Return fmiscellaneousTax
    End Function


    ''' <summary>
    ''' Adds up fnettotal from tbMISCELLANEOUS, which is kept apart from the eight service tables
    ''' summed by getServices.
    ''' </summary>
    Private Function getMiscellaneous() As Double
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fnettotal FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table As DataTable = v11DataSet.Tables(0)
        Dim norec As Integer = table.Rows.Count

        For i As Integer = 0 To norec - 1
            ' The sum builds on fmiscellaneous's value on entry. Two rows of 10.0 and 5.0 added to
            ' a field holding 0 give 15.0.
            fmiscellaneous += Convert.ToDouble(table.Rows(i)(0))
        Next

        Return fmiscellaneous


        '-----end misc


    End Function
    ''' <summary>
    ''' Adds up fexpense from tbEXPENSE, filtered by fuserid and fdate like the service tables.
    ''' </summary>
    Private Function getExpenses() As Double
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT fexpense FROM tbEXPENSE WHERE fuserid LIKE '" & UserPattern().Replace("'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
        End With
        v11DataAdapter.Fill(v11DataSet)

        Dim table As DataTable = v11DataSet.Tables(0)
        Dim norec As Integer = table.Rows.Count


        For i As Integer = 0 To norec - 1
            ' fexpenses keeps growing across calls unless it is set back to zero before this
            ' function runs.
            fexpenses += Convert.ToDouble(table.Rows(i)(0))
        Next

        Return fexpenses


    End Function

    ''' <summary>
    ''' Adds up f_AMOUNT from tbOtherExpense into fotherexpenses.
    ''' </summary>
    Private Function getOtherexpenses() As Double
        v11DataSet.Reset()

        With v11DataAdapter.SelectCommand
            ' tbOtherExpense, tbFixedAsset and tbCurrentAsset use f_USERID, f_DATE and f_AMOUNT
            ' instead of fuserid and fdate. The filter is otherwise the same, including the match
            ' on the user id.
            .CommandText = "SELECT f_AMOUNT FROM tbOtherExpense WHERE f_USERID LIKE '" & UserPattern().Replace("'", "''") & "' and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        End With

        ' The reset just before the SELECT ensures that Tables(0) holds only f_AMOUNT values from
        ' tbOtherExpense.
        v11DataAdapter.Fill(v11DataSet)
        Dim table As DataTable = v11DataSet.Tables(0)
        Dim norec As Integer = table.Rows.Count
        For i As Integer = 0 To norec - 1
            ' The sum adds to fotherexpenses's current value. An empty result returns that value
            ' unchanged.
            fotherexpenses += Convert.ToDouble(table.Rows(i)(0))
        Next

        Return fotherexpenses
    End Function
    ''' <summary>
    ''' Adds up f_AMOUNT from tbFixedAsset for the chosen user pattern and date range, into
    ''' ffixedassets.
    ''' </summary>
    Private Function getFixedassets() As Double
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT f_AMOUNT FROM tbFixedAsset WHERE f_USERID LIKE '" & UserPattern().Replace("'", "''") & "' and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)
        Dim table As DataTable = v11DataSet.Tables(0)
        Dim norec As Integer = table.Rows.Count
        For i As Integer = 0 To norec - 1
            ' As with the other accumulating sums, a NULL f_AMOUNT throws InvalidCastException and
            ' the field keeps the rows added before it.
            ffixedassets += Convert.ToDouble(table.Rows(i)(0))
        Next
        Return ffixedassets
    End Function
    ''' <summary>
    ''' Adds up f_AMOUNT from tbCurrentAsset, the last of the three tables that use the f_-prefixed
    ''' column names.
    ''' </summary>
    Private Function getCurrentassets() As Double
        v11DataSet.Reset()
        With v11DataAdapter.SelectCommand
            .CommandText = "SELECT f_AMOUNT FROM tbCurrentAsset WHERE f_USERID LIKE '" & UserPattern().Replace("'", "''") & "' and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
        End With

        v11DataAdapter.Fill(v11DataSet)

        Dim table As DataTable = v11DataSet.Tables(0)
        Dim norec As Integer = table.Rows.Count

        For i As Integer = 0 To norec - 1
            fcurrentassets += Convert.ToDouble(table.Rows(i)(0))
        Next
        ' The current-asset total is returned and also stays in fcurrentassets for the rest of the
        ' form.
        Return fcurrentassets
    End Function


End Class
