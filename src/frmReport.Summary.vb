' Reads sales, discount, tax, page and expense totals for the chosen operator and date range from
' Access-style SQL tables, with dates inside # delimiters, and stores them as one rptsummary row.
' FETCH_SUMMARY runs every query through the form's shared v11DataAdapter and v11DataSet, so each
' read resets the dataset and then takes Tables(0) as its result. Query text is built by
' concatenation: user and status text pass through Replace to double single quotes, and dates pass
' through AccessDate. All reads and the text assembly finish before any write. The rptsummary
' insert and then the tbOFFICE update each open and close v11Connection around their command.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the summary for the operator, status and date range on the form, writes one row to
    ''' rptsummary and stores the range in tbOFFICE. The user is matched as chosen and the status
    ''' with LIKE '%text'; an empty combo matches every non-null value. Both date bounds are
    ''' inclusive.
    ''' </summary>
    Private Sub FETCH_SUMMARY()
        'FETCH SQL INTO TABLE FOR REPORT
        Dim v11DataTable As DataTable
        Dim ExpenseTable As DataTable
        Dim TypeTable As DataTable
        Dim ItemTable As DataTable
        Dim ExpenseTypeTable As DataTable

        Dim MyShopTypeTable As DataTable
        Dim typename() As String
        Dim types() As String
        Dim myshop() As Double
        Dim myshoptype() As Short
        Dim myshopsum As Double
        Dim j, k, ctrtype, ctrmyshop As Integer
        Dim MiscItemTable As DataTable
        Dim myshopsumtest As Double
        Dim miscitemid() As Short
        Dim miscitem() As String
        Dim myshopsumground As Double
        Dim ctrmiscitem As Integer
        Dim miscitemsum() As Double
        Dim exptype() As String
        Dim exp() As Double
        Dim expsum As Double
        Dim ctrexpenseget As Integer
        Dim expenseitemid() As Short
        Dim expensetype() As String
        Dim expenseitemsum() As Double
        Dim expenseitem() As String
        Dim ctrexpensetypeid, ctrmiscitemid, ctrexptypeget, ctrmyshopitemget, expensetypegetctr As Integer
        Dim expenseitemsumret As Double
        Dim ctrexpenseitemget As Integer
        Dim expensetypesumget As Double
        Dim exptypesumget As Double
        Dim exptypesum() As Double
        Dim ExprType As DataTable
        Dim myshoptypesumget As Double
        Dim miscitemsumget As Double
        Dim myshoptypesum() As Double
        Dim StockSalesDetail As String
        Dim sqlMiscReport As String
        Dim ExpenseDetail As String
        Dim sqlRptSummary As String
        Dim TotalPrtBW As Double
        Dim TotalPrtC As Double
        Dim TotalScan As Double
        Dim TotalTP As Double
        Dim TotalMS As Double
        Dim TotalTypeSetting As Double
        Dim TotalBND As Double
        Dim TotalCYBER As Double
        Dim TotalLAM As Double
        Dim TotalPC As Double
        Dim TotalExpense As Double
        Dim TotalDisc As Double
        Dim TotalTax As Double
        Dim TotalSheets As Integer
        Dim MiscDetail As String
        Dim TotalNetMisc As Double

        ' Only these four are set explicitly, because Double and Integer locals already start at
        ' zero. The three detail strings must start empty, since each is built by appending "name
        ' = amount " pieces.
        TotalSheets = 0
        MiscDetail = ""
        ExpenseDetail = ""
        StockSalesDetail = ""

        ' Every query below reuses v11DataSet, and Fill would otherwise merge new rows into the
        ' existing first table. Each read is therefore preceded by Reset, and its result is always
        ' taken from Tables(0).
        v11DataSet.Reset()

        'FETCH DATA
        v11DataAdapter.SelectCommand.CommandText = "SELECT fnettotal FROM tbReceipt WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "# and fstatus like '%" & _
        Replace(cmbTransactionStatus.Text, "'", "''") & "'"
        Call v11DataAdapter.Fill(v11DataSet)

        v11DataTable = v11DataSet.Tables(0)

        Dim mytotalcount As Integer
        mytotalcount = v11DataTable.Rows.Count
        For j = 0 To mytotalcount - 1
            TotalTP = TotalTP + Convert.ToDouble(v11DataTable.Rows(j).Item(0))
        Next

        v11DataSet.Reset()

        ' Type ids come from the whole of tbReceiptDetails, not just the chosen user and range.
        ' Types with no sales in the range get a zero sum and are later left out of
        ' StockSalesDetail.
        v11DataAdapter.SelectCommand.CommandText = "SELECT DISTINCT ftypeid FROM tbReceiptDetails"
        Call v11DataAdapter.Fill(v11DataSet)

        ExprType = v11DataSet.Tables(0)


        ctrmyshopitemget = ExprType.Rows.Count
        ' With no rows the count is 0, and ReDim to -1 gives empty arrays, so the loops below do
        ' not run. The three arrays are parallel: index i holds one type id, its name and its
        ' summed net total.
        ReDim myshoptype(ctrmyshopitemget - 1)
        ReDim typename(ctrmyshopitemget - 1)
        ReDim myshoptypesum(ctrmyshopitemget - 1)


        For ctrmyshop = 0 To ctrmyshopitemget - 1
            ' Convert.ToInt16 limits type ids to the Short range; a larger id throws
            ' OverflowException.
            myshoptype(ctrmyshop) = Convert.ToInt16(ExprType.Rows(ctrmyshop).Item(0))

        Next

        For ctrmyshop = 0 To ctrmyshopitemget - 1
            v11DataSet.Reset()
            ' One lookup is made per type. tbMyShopType must hold a row for every id found, since
            ' Rows(0) throws on an empty result.
            v11DataAdapter.SelectCommand.CommandText = "SELECT ftypename FROM tbMyShopType WHERE ftypeid = " & myshoptype(ctrmyshop)
            Call v11DataAdapter.Fill(v11DataSet)
            MyShopTypeTable = v11DataSet.Tables(0)
            typename(ctrmyshop) = Convert.ToString(MyShopTypeTable.Rows(0).Item(0))
        Next

        For ctrmyshop = 0 To ctrmyshopitemget - 1
            v11DataSet.Reset()
            ' The user, date and status filters match the tbReceipt query, with one extra
            ' condition for this type id. Net totals are summed per type, while discount and tax
            ' from every matching detail row go into the shared TotalDisc and TotalTax.
            v11DataAdapter.SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbReceiptDetails WHERE fuserid LIKE '" & _
            Replace(UserPattern(), "'", "''") & "' and ftypeid= " & myshoptype(ctrmyshop) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & _
             AccessDate(dateTo.Value) & "#  and fstatus like '%" & Replace(cmbTransactionStatus.Text, "'", "''") & "'"

            Call v11DataAdapter.Fill(v11DataSet)
            ' ItemTable columns follow the SELECT order: 0 is the net total, 1 the discount and 2
            ' the tax.
            ItemTable = v11DataSet.Tables(0)
            expensetypegetctr = ItemTable.Rows.Count
            ' This is cleared for each type so that each slot holds only that type's rows; without
            ' it the sums would carry over from one type to the next.
            myshoptypesumget = 0
            For ctrexpenseitemget = 0 To expensetypegetctr - 1
                myshoptypesumget = myshoptypesumget + Convert.ToDouble(ItemTable.Rows(ctrexpenseitemget).Item(0))
                TotalDisc = TotalDisc + Convert.ToDouble(ItemTable.Rows(ctrexpenseitemget).Item(1))
                ' TotalTax collects ftax from the receipt details and from every service
                ' table below, and is saved to the ftax column.
                TotalTax = TotalTax + Convert.ToDouble(ItemTable.Rows(ctrexpenseitemget).Item(2))

            Next
            myshoptypesum(ctrmyshop) = myshoptypesumget
        Next


        ' Example: with sums of 0, 150 and 40 for three types, only the last two are appended,
        ' each as name = FormatNumber(sum) followed by a space, all on one line.
        For ctrmyshop = 0 To ctrmyshopitemget - 1
            If myshoptypesum(ctrmyshop) <> 0 Then
                StockSalesDetail = StockSalesDetail & typename(ctrmyshop) & " = " & FormatNumber(myshoptypesum(ctrmyshop)) & " "

            End If
        Next

        v11DataSet.Reset()

        ' tbCYBER, tbSCAN, tbTYPESETTING, tbBINDING and tbLAMINATE are each read the same way: the
        ' net total goes into the table's own total, and discount and tax go into the shared
        ' TotalDisc and TotalTax.
        v11DataAdapter.SelectCommand.CommandText = _
"SELECT fnettotal,fdiscount,ftax FROM tbCYBER WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget1 = 0 To ctrmyshopitemget - 1
            TotalCYBER = TotalCYBER + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget1).Item(0))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget1).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget1).Item(2))
        Next

        v11DataSet.Reset()

        ' tbPRINTBW, tbPRINTC and tbPHOTOCOPY also return fnoofpages as column 3, which all three
        ' add into TotalSheets. Each row's page count must fit in a Short for Convert.ToInt16, or
        ' the call throws.
        v11DataAdapter.SelectCommand.CommandText = _
        "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPRINTBW WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget2 = 0 To ctrmyshopitemget - 1
            TotalPrtBW = TotalPrtBW + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget2).Item(0))
            TotalSheets = TotalSheets + (Convert.ToInt16(v11DataTable.Rows(ctrmyshopitemget2).Item(3)))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget2).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget2).Item(2))
        Next

        v11DataSet.Reset()

        v11DataAdapter.SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPRINTC WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget8 = 0 To ctrmyshopitemget - 1
            TotalPrtC = TotalPrtC + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget8).Item(0))
            TotalSheets = TotalSheets + (Convert.ToInt16(v11DataTable.Rows(ctrmyshopitemget8).Item(3)))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget8).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget8).Item(2))
        Next

        v11DataSet.Reset()

        v11DataAdapter.SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbSCAN WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget3 = 0 To ctrmyshopitemget - 1
            TotalScan = TotalScan + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget3).Item(0))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget3).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget3).Item(2))
        Next

        v11DataSet.Reset()

        v11DataAdapter.SelectCommand.CommandText = _
"SELECT fnettotal,fdiscount,ftax FROM tbTYPESETTING WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget4 = 0 To ctrmyshopitemget - 1
            TotalTypeSetting = TotalTypeSetting + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget4).Item(0))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget4).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget4).Item(2))
        Next

        v11DataSet.Reset()

        v11DataAdapter.SelectCommand.CommandText = _
"SELECT fnettotal,fdiscount,ftax FROM tbBINDING WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget5 = 0 To ctrmyshopitemget - 1
            TotalBND = TotalBND + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget5).Item(0))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget5).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget5).Item(2))
        Next

        v11DataSet.Reset()

        v11DataAdapter.SelectCommand.CommandText = _
"SELECT fnettotal,fdiscount,ftax FROM tbLAMINATE WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget6 = 0 To ctrmyshopitemget - 1
            TotalLAM = TotalLAM + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget6).Item(0))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget6).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget6).Item(2))
        Next

        v11DataSet.Reset()

        v11DataAdapter.SelectCommand.CommandText = _
"SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPHOTOCOPY WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget9 = 0 To ctrmyshopitemget - 1
            TotalPC = TotalPC + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget9).Item(0))
            TotalSheets = TotalSheets + (Convert.ToInt16(v11DataTable.Rows(ctrmyshopitemget9).Item(3)))
            TotalDisc = TotalDisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget9).Item(1))
            TotalTax = TotalTax + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget9).Item(2))
        Next

        v11DataSet.Reset()

        ' Only fnettotal is read here, so the discount and tax of miscellaneous rows are added
        ' once, in the per-item pass further down, and are not counted twice. TotalNetMisc covers
        ' every miscellaneous row for the user and range, whatever its item.
        v11DataAdapter.SelectCommand.CommandText = "SELECT fnettotal FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"


        Call v11DataAdapter.Fill(v11DataSet)
        v11DataTable = v11DataSet.Tables(0)
        ctrmyshopitemget = v11DataTable.Rows.Count

        For ctrmyshopitemget8 = 0 To ctrmyshopitemget - 1
            TotalNetMisc = TotalNetMisc + Convert.ToDouble(v11DataTable.Rows(ctrmyshopitemget8).Item(0))
        Next

        v11DataSet.Reset()

        ' TotalExpense is the overall expense total. The per-type pass further down queries
        ' tbEXPENSE again only to build ExpenseDetail and does not change TotalExpense.
        v11DataAdapter.SelectCommand.CommandText = "SELECT fexpense FROM tbEXPENSE WHERE fuserid LIKE '" & _
        Replace(UserPattern(), "'", "''") & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"

        Call v11DataAdapter.Fill(v11DataSet)
        ExpenseTable = v11DataSet.Tables(0)
        Dim count As Integer
        count = ExpenseTable.Rows.Count
        For k = 0 To count - 1
            TotalExpense = TotalExpense + Convert.ToDouble(ExpenseTable.Rows(k).Item(0))
        Next

        v11DataSet.Reset()

        ' Item ids come from the whole tbMISCELLANEOUS table without filters, in the same way as
        ' the stock type ids. Items with no rows in the range sum to zero and are skipped in
        ' MiscDetail.
        v11DataAdapter.SelectCommand.CommandText = "SELECT DISTINCT fmiscitemid FROM tbMISCELLANEOUS"
        Call v11DataAdapter.Fill(v11DataSet)

        MiscItemTable = v11DataSet.Tables(0)


        ctrmiscitem = MiscItemTable.Rows.Count
        ' An empty result gives empty parallel arrays of id, name and sum, and all three item
        ' loops are then skipped.
        ReDim miscitemid(ctrmiscitem - 1)
        ReDim miscitem(ctrmiscitem - 1)
        ReDim miscitemsum(ctrmiscitem - 1)


        For ctrmiscitemid = 0 To ctrmiscitem - 1
            miscitemid(ctrmiscitemid) = Convert.ToInt16(MiscItemTable.Rows(ctrmiscitemid).Item(0))

        Next

        For ctrmyshopitemget = 0 To ctrmiscitem - 1
            v11DataSet.Reset()
            ' Each id needs a row in tbMISCELLANEOUSTYPE, because the name is read from Rows(0)
            ' and an empty result throws.
            v11DataAdapter.SelectCommand.CommandText = "SELECT fmisc FROM tbMISCELLANEOUSTYPE WHERE fmiscitemid = " & miscitemid(ctrmyshopitemget)
            Call v11DataAdapter.Fill(v11DataSet)
            MyShopTypeTable = v11DataSet.Tables(0)
            miscitem(ctrmyshopitemget) = Convert.ToString(MyShopTypeTable.Rows(0).Item(0))

        Next


        For ctrmyshopitemget = 0 To ctrmiscitem - 1
            v11DataSet.Reset()
            ' Per-item sums use the same user and date filters as TotalNetMisc and no status
            ' filter. Taken over every item id, they therefore cover the same rows as
            ' TotalNetMisc.
            v11DataAdapter.SelectCommand.CommandText = _
"SELECT fnettotal,fdiscount,ftax FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & _
            Replace(UserPattern(), "'", "''") & "' and fmiscitemid= " & miscitemid(ctrmyshopitemget) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & _
             AccessDate(dateTo.Value) & "#"

            Call v11DataAdapter.Fill(v11DataSet)
            ItemTable = v11DataSet.Tables(0)
            expensetypegetctr = ItemTable.Rows.Count
            ' This is cleared for each item, so a slot holds only that item's total rather than a
            ' running sum across items.
            miscitemsumget = 0
            For ctrexpenseitemget = 0 To expensetypegetctr - 1
                miscitemsumget = miscitemsumget + Convert.ToDouble(ItemTable.Rows(ctrexpenseitemget).Item(0))
                TotalDisc = TotalDisc + Convert.ToDouble(ItemTable.Rows(ctrexpenseitemget).Item(1))
                TotalTax = TotalTax + Convert.ToDouble(ItemTable.Rows(ctrexpenseitemget).Item(2))
            Next
            miscitemsum(ctrmyshopitemget) = miscitemsumget
        Next


        For ctrmyshopitemget = 0 To ctrmiscitem - 1
            If miscitemsum(ctrmyshopitemget) <> 0 Then
                MiscDetail = MiscDetail & miscitem(ctrmyshopitemget) & " = " & FormatNumber(miscitemsum(ctrmyshopitemget)) & " "

            End If
        Next

        'summary part 2

        v11DataSet.Reset()

        ' Expense types follow the same three steps as stock types and miscellaneous items:
        ' distinct ids from the whole table, a name lookup for each id, then a filtered sum for
        ' each id.
        v11DataAdapter.SelectCommand.CommandText = "SELECT DISTINCT fexpensetypeid FROM tbEXPENSE"
        Call v11DataAdapter.Fill(v11DataSet)

        ExprType = v11DataSet.Tables(0)


        ctrexpensetypeid = ExprType.Rows.Count
        ReDim expenseitemid(ctrexpensetypeid - 1)
        ReDim expensetype(ctrexpensetypeid - 1)
        ReDim exptypesum(ctrexpensetypeid - 1)


        For ctrexptypeget = 0 To ctrexpensetypeid - 1
            ' Expense type ids are converted to Short as well, so an id outside that range throws
            ' here.
            expenseitemid(ctrexptypeget) = Convert.ToInt16(ExprType.Rows(ctrexptypeget).Item(0))

        Next

        For ctrexptypeget = 0 To ctrexpensetypeid - 1
            v11DataSet.Reset()
            ' tbEXPENSETYPE must hold a row for every id in use, because Rows(0) throws when the
            ' lookup comes back empty.
            v11DataAdapter.SelectCommand.CommandText = "SELECT fexpense FROM tbEXPENSETYPE WHERE fexpensetypeid = " & expenseitemid(ctrexptypeget)
            Call v11DataAdapter.Fill(v11DataSet)
            TypeTable = v11DataSet.Tables(0)
            expensetype(ctrexptypeget) = Convert.ToString(TypeTable.Rows(0).Item(0))
        Next

        For ctrexptypeget = 0 To ctrexpensetypeid - 1
            v11DataSet.Reset()
            ' Only fexpense is read, so this pass adds nothing to TotalDisc or TotalTax.
            v11DataAdapter.SelectCommand.CommandText = "SELECT fexpense FROM tbEXPENSE WHERE fuserid LIKE '" & _
            Replace(UserPattern(), "'", "''") & "' and fexpensetypeid= " & expenseitemid(ctrexptypeget) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & _
             AccessDate(dateTo.Value) & "#"

            Call v11DataAdapter.Fill(v11DataSet)
            ItemTable = v11DataSet.Tables(0)
            expensetypegetctr = ItemTable.Rows.Count
            exptypesumget = 0
            For ctrexpenseitemget = 0 To expensetypegetctr - 1
                exptypesumget = exptypesumget + Convert.ToDouble(ItemTable.Rows(ctrexpenseitemget).Item(0))
            Next
            exptypesum(ctrexptypeget) = exptypesumget
        Next


        ' ExpenseDetail, StockSalesDetail and MiscDetail are combined next into the printable
        ' summary text, in the order expenses, stock sales, miscellaneous.
        For ctrexpenseget = 0 To ctrexpensetypeid - 1
            ' A zero sum is left out. This covers types with no rows for the user and range, and
            ' also a type whose entries add up to exactly zero.
            If exptypesum(ctrexpenseget) <> 0 Then
                ExpenseDetail = ExpenseDetail & expensetype(ctrexpenseget) & " = " & FormatNumber(exptypesum(ctrexpenseget)) & " "

            End If
        Next

        'end of summary part 2

        sqlRptSummary = vbCrLf & vbCrLf & _
"EXPENSE DETAILS" & vbCrLf & _
"----------------------------------------------------------------------------------------------------------------------------" & vbCrLf & vbCrLf & _
ExpenseDetail & vbCrLf & vbCrLf & _
"STOCK SALES" & vbCrLf & _
"----------------------------------------------------------------------------------------------------------------------------" & vbCrLf & vbCrLf & _
StockSalesDetail & vbCrLf & vbCrLf & _
"MISCELLANEOUS DETAILS" & vbCrLf & _
"----------------------------------------------------------------------------------------------------------------------------" & vbCrLf & vbCrLf & _
MiscDetail


        'INPUT SUMMARY INTO TABLE rptsummary
        v11DataAdapter.InsertCommand.CommandText = _
        "INSERT INTO rptsummary(fcyber,fprtbw,fprtc,fscan,fts,fbind,flam,fpc,fmisc,fexp,fdiscount,ftax,fsheets,fmisctype,fmyshop," & _
        "fmyshoptype,fexptype)" & _
        "VALUES('" & TotalCYBER & "' , '" & FormatNumber(TotalPrtBW) & "', '" & FormatNumber(TotalPrtC) & "', '" & _
        FormatNumber(TotalScan) & "', '" & FormatNumber(TotalTypeSetting) & "', '" & FormatNumber(TotalBND) & "', '" & _
        FormatNumber(TotalLAM) & "', '" & FormatNumber(TotalPC) & "', '" & FormatNumber(TotalNetMisc) & "', '" & FormatNumber(TotalExpense) & "', '" & _
        FormatNumber(TotalDisc) & "', '" & FormatNumber(TotalTax) & "', '" & FormatNumber(TotalSheets, 0) & "', '" & Replace(MiscDetail, "'", "''") & "', '" & _
        TotalTP & "', '" & Replace(sqlRptSummary, "'", "''") & "', '" & Replace(ExpenseDetail, "'", "''") & "')"

        ' Each value is inserted as quoted text. The service, miscellaneous, expense, discount and
        ' tax totals go through FormatNumber, and TotalSheets goes through it with zero decimals,
        ' while TotalCYBER and TotalTP go in as plain Double text. The columns take TotalTP into
        ' fmyshop, the full printable text into fmyshoptype, MiscDetail into fmisctype and
        ' ExpenseDetail into fexptype. Open and Close wrap the call because ExecuteNonQuery needs
        ' an open connection, whereas Fill opens and closes a closed connection by itself.
        v11Connection.Open()
        v11DataAdapter.InsertCommand.ExecuteNonQuery()
        v11Connection.Close()

        'UPDATE tbOFFICE
        v11DataAdapter.UpdateCommand.CommandText = "UPDATE tbOFFICE SET frpt_fromdate='" & dateFrom.Value & "', " & _
        "frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"

        ' This runs only after the insert returns, so an exception in the insert leaves tbOFFICE
        ' holding the earlier range. The dates are concatenated from dateFrom.Value and
        ' dateTo.Value by VB's default string conversion, not through AccessDate as in the queries
        ' above.
        v11Connection.Open()
        v11DataAdapter.UpdateCommand.ExecuteNonQuery()
        v11Connection.Close()

    End Sub

End Class
