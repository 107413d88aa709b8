' Builds a plain-text profit-and-loss detail report for the range in dateFrom and dateTo and the
' user pattern from UserPattern, then stores the whole report as one row of rptPnLDetails. Most
' sections follow the same steps on the shared v11DataAdapter and v11DataSet. One query sums net
' total, discount, tax and, for printing and photocopying, pages. A DISTINCT query collects type
' ids, a lookup per id fetches the type name, and a query per id sums that type's rows. Every Fill
' is preceded by a dataset reset because its result is read from Tables(0) right after. The
' section strings are joined in a fixed order with a summary and inserted, and the range is then
' written to tbOFFICE.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments: it reads dateFrom, dateTo and UserPattern, and its only results are the
    ''' inserted report row and the updated tbOFFICE range. v11DataAdapter must already hold
    ''' SelectCommand, InsertCommand and UpdateCommand objects that use v11Connection. The
    ''' connection must be closed on entry, because it is opened explicitly for the two writes at
    ''' the end and Open throws on a connection that is already open.
    ''' </summary>
    Private Sub get_TPL_Details()
        Dim dtSTOCK As DataTable
        Dim dtBLACKWHITEPRINT As DataTable
        Dim dtCOLORPRINT As DataTable
        Dim dtCYBER As DataTable
        Dim dtSCANNING As DataTable
        Dim dtTYPESET As DataTable
        Dim dtBINDING As DataTable
        Dim dtLAMINATING As DataTable
        Dim dtPHOTOCOPY As DataTable
        Dim dtMISC As DataTable
        Dim dtEXPENSE As DataTable
        Dim dtOTHEREXP As DataTable
        ' r indexes rows inside a per-type result and i indexes rows or types; both are reused by
        ' every section.
        Dim r As Integer
        ' Str holds the stock type ids. It is parallel to sItems (names) and to sQty, sDiscount
        ' and sTax (per-type sums), and all of them are sized from the same DISTINCT query.
        Dim Str() As Integer
        Dim i As Integer
        ' The cnt variables hold row counts of the query just filled. Several, such as cntScan,
        ' cntStock and cntPhotoCopy, are overwritten by later queries, so each value is only
        ' meaningful until the next Fill.
        Dim cntPhotoCopy As Integer
        Dim cntPhotoCopyTypes As Integer
        Dim cntStock As Integer
        Dim cntStockDetails As Integer
        Dim cntBlackWhite As Integer
        Dim cntBWTypes As Integer
        Dim cntColor As Integer
        Dim cntColorTypes As Integer
        Dim cntScan As Integer
        Dim cntScanTypes As Integer
        Dim cntTypeSetting As Integer
        Dim cntTypeSettingTypes As Integer
        Dim cntBinding As Integer
        Dim cntBindingtypes As Integer
        Dim cntLaminate As Integer
        Dim cntLaminateTypes As Integer
        Dim cntMisc As Integer
        Dim cntMiscTypes As Integer
        Dim cntExpense As Integer
        Dim cntExpenseTypes As Integer
        Dim cntOtherExp As Integer
        ' Pages summed from black-and-white, colour and photocopy rows only; the same figure is
        ' printed in the services footer and in the summary.
        Dim TotalSheetsUsed As Integer
        Dim sItems() As String
        Dim sQty() As Double
        Dim sDiscount() As Double
        Dim sTax() As Double
        ' Each section's overall totals, such as BWAmount and BWSheets, come from its first
        ' unsplit query, not from adding up the per-type arrays.
        Dim BWAmount As Double
        Dim BWDiscount As Double
        Dim BWTax As Double
        Dim BWSheets As Double
        Dim CAmount As Double
        Dim CDiscount As Double
        Dim CTax As Double
        Dim CSheets As Double
        Dim PHOTOCOPY_Amount As Double
        Dim PHOTOCOPY_Discount As Double
        Dim PHOTOCOPY_Tax As Double
        Dim PHOTOCOPY_Sheets As Double
        Dim Expense_Amount As Double
        Dim OtherExpense_Amount As Double
        ' Running totals over stock, cyber, both printing kinds, scanning, typesetting, binding,
        ' laminating, photocopy and miscellaneous rows; expenses and other expenses are never
        ' added to them.
        Dim GrandTotal_Discount As Double
        Dim GrandTotal_Tax As Double
        Dim stockamount As String
        Dim scanningamount As String
        Dim blackwhiteamount As String
        Dim colorprintingamount As String
        Dim Stock_NetTotal As Double
        Dim Stock_Discount As Double
        Dim Stock_Tax As Double
        Dim Misc_NetTotal As Double
        Dim Misc_Discount As Double
        Dim Misc_Tax As Double
        Dim strCYBERSaleAmount As String
        Dim strOtherExpense As String
        ' d holds only the current other-expense row's amount so that row can be printed; the
        ' running sum is kept separately.
        Dim d As Double
        Dim OTHEREXP_Name As String
        Dim strLamination As String
        Dim strbinding As String
        Dim strTypeSetting As String
        Dim strMiscellaneous As String
        Dim strExpenses As String
        Dim strSummary As String
        Dim strPhotoCopy As String
        Dim OTHEREXP_Desc As String
        Dim strReportString As String
        Dim sUserID As String
        Dim XCyberS As Double
        Dim XCyberS_Disc As Double
        Dim XCyberS_Tax As Double
        Dim XScan As Double
        Dim XScan_Disc As Double
        Dim XScan_Tax As Double
        Dim XTypeS As Double
        Dim XTypeS_Disc As Double
        Dim XTypeS_Tax As Double
        Dim XBind As Double
        Dim XBind_Disc As Double
        Dim XBind_Tax As Double
        Dim XLamin As Double
        Dim XLamin_Disc As Double
        Dim XLamin_Tax As Double
        ' The arrays pair up by section: Str4/Str2 are black-and-white ids/names, Str6/Str3
        ' colour, Str7/Str5 scanning, Str8/Str6A typesetting, Str9/Str7A binding, Str10/Str8A
        ' laminating, Str11/Str9A photocopy, Str2A/Str4A miscellaneous, and Str3A/Str5 expenses.
        ' The _Total, _Disc, _Tax and _Sheets arrays with the same number as the id array hold
        ' that section's per-type sums, except that colour sheets go in Str9_Sheets.
        Dim Str2() As String
        Dim Str2A() As Long
        Dim Str3() As String
        Dim Str3A() As Short
        Dim Str4() As Long
        Dim Str4A() As String
        Dim Str5() As String
        Dim Str6() As Long
        Dim Str6A() As String
        Dim Str7() As Long
        Dim Str7A() As String
        Dim Str8() As Long
        Dim Str8A() As String
        Dim Str9() As Long
        Dim Str9A() As String
        Dim Str10() As Long
        Dim Str11() As Long
        Dim Str2_Disc() As Double
        Dim Str2_Tax() As Double
        Dim Str2_Total() As Double
        Dim Str4_Disc() As Double
        Dim Str4_Tax() As Double
        Dim Str4_Total() As Double
        Dim Str4_Sheets() As Long
        Dim Str6_Total() As Double
        Dim Str6_Disc() As Double
        Dim Str6_Tax() As Double
        Dim Str7_Disc() As Double
        Dim Str7_Tax() As Double
        Dim Str7_Total() As Double
        Dim Str8_Disc() As Double
        Dim Str8_Tax() As Double
        Dim Str8_Total() As Double
        Dim Str9_Disc() As Double
        Dim Str9_Tax() As Double
        Dim Str9_Total() As Double
        Dim Str9_Sheets() As Long
        Dim Str10_Total() As Double
        Dim Str10_Disc() As Double
        Dim Str10_Tax() As Double
        Dim Str11_Total() As Double
        Dim Str11_Disc() As Double
        Dim Str11_Tax() As Double
        Dim Str11_Sheets() As Long
        ' Per-expense-type sums, indexed like Str3A and the reused Str5.
        Dim Str12_Total() As Double


        '//General items
        TotalSheetsUsed = 0
        ' Starting every section string empty matters for strOtherExpense, which is only rebuilt
        ' when other-expense rows exist but is always joined into the final report. The numeric
        ' accumulators rely on Visual Basic starting local Doubles at 0.
        strMiscellaneous = ""
        strExpenses = ""
        strOtherExpense = ""
        stockamount = ""
        strSummary = ""
        strCYBERSaleAmount = ""
        blackwhiteamount = ""
        colorprintingamount = ""
        scanningamount = ""
        strTypeSetting = ""
        strbinding = ""
        strLamination = ""
        strPhotoCopy = ""

        ' Single quotes are doubled so the ID can sit inside the quoted SQL literals below. Every
        ' user filter uses LIKE with this pattern: the chosen ID, or "%" for every user.
        sUserID = UserPattern().Replace("'", "''")

        '//Stock sales
        v11DataSet.Reset()
        With v11DataAdapter
            ' Sums receipt headers for the chosen user pattern, leaving out rows whose status is
            ' Deleted or Invoice. Both ends of the range are inclusive. The # marks are the Access
            ' SQL date-literal delimiters around the text AccessDate returns.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbReceipt WHERE fuserid LIKE '" & sUserID & "' and fstatus not in ('Deleted','Invoice') " & _
                                         "and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            ' Fill opens and closes v11Connection itself when it is closed, so none of the read
            ' queries need an explicit Open.
            .Fill(v11DataSet)
        End With
        ' Tables(0) holds only this query's rows because the dataset was reset just before Fill;
        ' without the reset, Fill would merge the new result into the previous table and mix
        ' columns from different queries.
        dtSTOCK = v11DataSet.Tables(0)
        cntStock = dtSTOCK.Rows.Count
        For i = 0 To cntStock - 1
            Stock_NetTotal = Stock_NetTotal + Convert.ToDouble(dtSTOCK.Rows(i).Item(0))
            Stock_Discount = Stock_Discount + Convert.ToDouble(dtSTOCK.Rows(i).Item(1))
            ' Discount and tax go both into the stock totals and into the grand totals used by the
            ' summary.
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtSTOCK.Rows(i).Item(1))
            Stock_Tax = Stock_Tax + Convert.ToDouble(dtSTOCK.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtSTOCK.Rows(i).Item(2))


        Next

        '//The same for receiptdetails
        v11DataSet.Reset()
        With v11DataAdapter
            ' Discount and tax on detail rows are added on top of the header amounts above.
            ' fnettotal is not read here, so the stock net total comes from the headers alone.
            .SelectCommand.CommandText = "SELECT fdiscount,ftax FROM tbReceiptDetails WHERE fuserid LIKE '" & sUserID & "' and fstatus not in ('Deleted','Invoice') " & _
                                         "and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtSTOCK = v11DataSet.Tables(0)
        cntStock = dtSTOCK.Rows.Count
        For i = 0 To cntStock - 1
            Stock_Discount = Stock_Discount + Convert.ToDouble(dtSTOCK.Rows(i).Item(0))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtSTOCK.Rows(i).Item(0))
            Stock_Tax = Stock_Tax + Convert.ToDouble(dtSTOCK.Rows(i).Item(1))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtSTOCK.Rows(i).Item(1))


        Next

        '//Read STOCK TYPES
        v11DataSet.Reset()
        ' Type id and name pairs come from the whole table, with no user, date or status filter.
        ' Types with no rows in the range therefore sum to 0 and are dropped when printing. If one
        ' ftypeid appears with two names it yields two entries, and both get the same sums,
        ' because the detail query filters on ftypeid only.
        v11DataAdapter.SelectCommand.CommandText = "SELECT DISTINCT ftypeid,ftypename FROM tbReceiptDetails"
        v11DataAdapter.Fill(v11DataSet)
        dtSTOCK = v11DataSet.Tables(0)
        cntStock = dtSTOCK.Rows.Count
        ' With no types, count minus 1 is -1 and ReDim gives empty arrays, so the loops below run
        ' zero times and the section prints only its header and totals.
        ReDim Str(cntStock - 1)
        ReDim sItems(cntStock - 1)
        ReDim sQty(cntStock - 1)
        ReDim sDiscount(cntStock - 1)
        ReDim sTax(cntStock - 1)

        For i = 0 To cntStock - 1
            Str(i) = Convert.ToInt64(dtSTOCK.Rows(i)(0))
            sItems(i) = Convert.ToString(dtSTOCK.Rows(i).Item(1))
        Next

        '//Read STOCK DETAILS
        For i = 0 To cntStock - 1

            v11DataSet.Reset()
            With v11DataAdapter
                ' One round trip per stock type, using the same user, status and date filters as
                ' the header query plus the type id.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbReceiptDetails WHERE fuserid LIKE '" & sUserID & "' and ftypeid= " & Str(i) & " " & _
                                              "and fstatus not in ('Deleted','Invoice') and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With
            dtSTOCK = v11DataSet.Tables(0)
            cntStockDetails = dtSTOCK.Rows.Count

            ' The initializers are needed: in Visual Basic, a Dim without one inside a loop keeps
            ' the previous pass's value, so each type would otherwise start from the last type's
            ' sums.
            Dim stocksales As Double = 0
            Dim stockdiscount As Double = 0
            Dim stocktax As Double = 0
            For r = 0 To cntStockDetails - 1

                stocksales = stocksales + Convert.ToDouble(dtSTOCK.Rows(r).Item(0))
                stockdiscount = stockdiscount + Convert.ToDouble(dtSTOCK.Rows(r).Item(1))
                stocktax = stocktax + Convert.ToDouble(dtSTOCK.Rows(r).Item(2))

            Next
            ' sQty receives the summed net total for the type, a money amount rather than a count.
            sQty(i) = stocksales
            sDiscount(i) = stockdiscount
            sTax(i) = stocktax

        Next
        ' Every section starts with its title and a fixed rule line; section lines end with
        ' vbCrLf, and sections are separated when joined at the end.
        stockamount = "SALES" & vbCrLf & "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf
        For i = 0 To cntStock - 1
            ' Types whose net total is exactly zero are left out. This hides types with no rows in
            ' range and also types whose amounts cancel out.
            If sQty(i) <> 0 Then


                ' For example, a type named Paper with 1234.5 sales, 10 discount and 5 tax prints
                ' as "Paper     1,234.50          (Discount = 10.00          Tax = 5.00)" in a
                ' locale that groups with commas.
                stockamount = stockamount & sItems(i) & "     " & FormatNumber(sQty(i), 2) & "          (Discount = " & FormatNumber(sDiscount(i), 2) & "          Tax = " & FormatNumber(sTax(i), 2) & ")" & vbCrLf

            End If
        Next
        ' The printed net total comes from tbReceipt headers, while the printed discount and tax
        ' combine header and detail rows.
        stockamount = stockamount & vbCrLf & "Total Sales from Stock" + vbCrLf + FormatNumber(Stock_NetTotal, 2) & "        (Total Discount = " & FormatNumber(Stock_Discount, 2) & "          Total Tax = " & FormatNumber(Stock_Tax, 2) & ")"
        v11DataSet.Reset()
        With v11DataAdapter
            ' Cyber rows have no status filter and no per-type breakdown, unlike stock.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbCYBER WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With

        dtCYBER = v11DataSet.Tables(0)
        ' cntScan is borrowed for the cyber row count; it is overwritten later by the scanning
        ' query.
        cntScan = dtCYBER.Rows.Count
        strCYBERSaleAmount = "SERVICES" & vbCrLf & "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf & "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf
        strCYBERSaleAmount = strCYBERSaleAmount & "CYBER" & vbCrLf & "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf

        ' With no cyber rows the section keeps its two titles but gets no total line, and its sums
        ' stay 0 for the services footer.
        If cntScan > 0 Then

            For i = 0 To cntScan - 1


                XCyberS = XCyberS + Convert.ToDouble(dtCYBER.Rows(i).Item(0))
                XCyberS_Disc = XCyberS_Disc + Convert.ToDouble(dtCYBER.Rows(i).Item(1))
                GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtCYBER.Rows(i).Item(1))
                XCyberS_Tax = XCyberS_Tax + Convert.ToDouble(dtCYBER.Rows(i).Item(2))
                GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtCYBER.Rows(i).Item(2))

            Next

            strCYBERSaleAmount = strCYBERSaleAmount & "Total Cyber Sales     " & FormatNumber(XCyberS, 2) & "          (Total Discount = " & FormatNumber(XCyberS_Disc, 2) & "          Total Tax = " & FormatNumber(XCyberS_Tax, 2) & ")"
        End If

        '//OTHER EXPENSES
        v11DataSet.Reset()
        With v11DataAdapter
            ' This table uses f_-prefixed column names and has no discount or tax, so nothing here
            ' reaches the grand totals.
            .SelectCommand.CommandText = "SELECT f_NAME,f_AMOUNT,f_DESC FROM tbOtherExpense WHERE f_USERID LIKE '" & sUserID & "' and f_DATE >= #" & AccessDate(dateFrom.Value) & "# and f_DATE <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtOTHEREXP = v11DataSet.Tables(0)
        cntOtherExp = dtOTHEREXP.Rows.Count

        ' With no rows, strOtherExpense stays empty and the report gets only blank lines in its
        ' place.
        If cntOtherExp > 0 Then
            strOtherExpense = "OTHER EXPENSES" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" + vbCrLf
            For i = 0 To cntOtherExp - 1
                OTHEREXP_Name = Convert.ToString(dtOTHEREXP.Rows(i).Item(0))
                d = Convert.ToDouble(dtOTHEREXP.Rows(i).Item(1))
                OtherExpense_Amount = OtherExpense_Amount + Convert.ToDouble(dtOTHEREXP.Rows(i).Item(1))
                OTHEREXP_Desc = Convert.ToString(dtOTHEREXP.Rows(i).Item(2))
                ' Each expense prints its name on one line, then its amount to 2 decimals with its
                ' description.
                strOtherExpense = strOtherExpense & OTHEREXP_Name & vbCrLf + FormatNumber(d, 2) & "          (Description: " & OTHEREXP_Desc & ")" & vbCrLf
            Next
            strOtherExpense = strOtherExpense & vbCrLf & "Total Other Expenses     " & FormatNumber(OtherExpense_Amount, 2)
        End If

        v11DataSet.Reset()
        With v11DataAdapter
            ' fnoofpages is read as column 3, so the sheet counts line up with the amounts.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPRINTBW WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtBLACKWHITEPRINT = v11DataSet.Tables(0)
        cntBlackWhite = dtBLACKWHITEPRINT.Rows.Count
        For i = 0 To cntBlackWhite - 1


            BWAmount = BWAmount + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(i).Item(0))
            ' Pages are added both to the black-and-white sheet total and to TotalSheetsUsed,
            ' which later also takes colour and photocopy pages.
            BWSheets = BWSheets + Convert.ToInt64(dtBLACKWHITEPRINT.Rows(i).Item(3))
            TotalSheetsUsed = TotalSheetsUsed + Convert.ToInt64(dtBLACKWHITEPRINT.Rows(i).Item(3))
            BWDiscount = BWDiscount + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(i).Item(1))
            BWTax = BWTax + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(i).Item(2))

        Next

        '//Another Way
        v11DataSet.Reset()
        With v11DataAdapter
            ' Print type ids come from every tbPRINTBW row, regardless of user or date, so unused
            ' types get zero sums and are skipped when printing.
            .SelectCommand.CommandText = "SELECT DISTINCT fprinttypeid  FROM tbPRINTBW"
            .Fill(v11DataSet)
        End With
        dtBLACKWHITEPRINT = v11DataSet.Tables(0)
        cntBWTypes = dtBLACKWHITEPRINT.Rows.Count
        ReDim Str4(cntBWTypes - 1)
        ReDim Str4_Total(cntBWTypes - 1)
        ReDim Str4_Disc(cntBWTypes - 1)
        ReDim Str4_Tax(cntBWTypes - 1)
        ReDim Str4_Sheets(cntBWTypes - 1)


        ' Str2 receives one display name per print type, in the same order as Str4.
        ReDim Str2(cntBWTypes - 1)
        For i = 0 To cntBWTypes - 1
            Str4(i) = Convert.ToInt64(dtBLACKWHITEPRINT.Rows(i)(0))

        Next

        For i = 0 To cntBWTypes - 1
            v11DataSet.Reset()

            With v11DataAdapter
                ' Requires a name row for every id in tbPRINTBW. If none exists, Rows(0) throws
                ' and no report is stored. If several exist, only the first is used.
                .SelectCommand.CommandText = "SELECT fprintbwtype FROM tbPRINTBWTYPE WHERE fprinttypeid = " & Str4(i)
                .Fill(v11DataSet)
            End With

            dtBLACKWHITEPRINT = v11DataSet.Tables(0)

            Str2(i) = Convert.ToString(dtBLACKWHITEPRINT.Rows(0)(0))
        Next

        For i = 0 To cntBWTypes - 1
            v11DataSet.Reset()

            With v11DataAdapter
                ' The per-type query repeats the first query's filters and adds the print type id,
                ' so summing all per-type rows gives the section totals.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPRINTBW WHERE fuserid LIKE '" & sUserID & "' and fprinttypeid= " & Str4(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With

            dtBLACKWHITEPRINT = v11DataSet.Tables(0)

            cntBlackWhite = dtBLACKWHITEPRINT.Rows.Count
            Dim BWAmount_Types As Double = 0
            Dim BWDiscount_Types As Double = 0
            Dim BWTax_Types As Double = 0
            Dim cntBW As Integer
            ' This reset is needed because cntBW is declared without an initializer inside the
            ' loop and would otherwise carry the previous type's page count.
            cntBW = 0
            For r = 0 To cntBlackWhite - 1

                BWAmount_Types = BWAmount_Types + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(r).Item(0))
                BWDiscount_Types = BWDiscount_Types + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(r).Item(1))
                BWTax_Types = BWTax_Types + Convert.ToDouble(dtBLACKWHITEPRINT.Rows(r).Item(2))
                cntBW = cntBW + Convert.ToInt64(dtBLACKWHITEPRINT.Rows(r).Item(3))

            Next

            Str4_Total(i) = BWAmount_Types
            Str4_Disc(i) = BWDiscount_Types
            Str4_Tax(i) = BWTax_Types
            ' Per-type pages are printed with 0 decimals next to the money figures.
            Str4_Sheets(i) = cntBW

        Next

        blackwhiteamount = "BLACK AND WHITE PRINTING SERVICE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" + vbCrLf
        For i = 0 To cntBWTypes - 1
            ' For example, if tbPRINTBW holds types 1 and 2 but only type 1 has rows in the range,
            ' Str4_Total is {amount, 0} and only type 1 gets a line.
            If Str4_Total(i) <> 0 Then
                blackwhiteamount = blackwhiteamount & Str2(i) & "     " & FormatNumber(Str4_Total(i), 2) & "          (Discount = " & FormatNumber(Str4_Disc(i), 2) & "          Tax = " & FormatNumber(Str4_Tax(i), 2) & "          Sheets used = " & FormatNumber(Str4_Sheets(i), 0) & ")" + vbCrLf
            End If
        Next
        ' Section totals come from the first query, so they still print, as zeros, when no rows
        ' fall in the range.
        blackwhiteamount = blackwhiteamount + vbCrLf & "Total Black and White Printing Service Sales" + vbCrLf + FormatNumber(BWAmount, 2) & "          (Total Discount = " & FormatNumber(BWDiscount, 2) & "          Total Tax = " & FormatNumber(BWTax, 2) & "          Total Sheets used = " & FormatNumber(BWSheets, 0) & ")"

        '///COLOR
        v11DataSet.Reset()
        With v11DataAdapter
            ' Same pattern as black-and-white, on tbPRINTC; pages also go into TotalSheetsUsed.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPRINTC WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtCOLORPRINT = v11DataSet.Tables(0)
        cntColor = dtCOLORPRINT.Rows.Count
        For i = 0 To cntColor - 1

            CAmount = CAmount + Convert.ToDouble(dtCOLORPRINT.Rows(i).Item(0))
            CSheets = CSheets + Convert.ToInt16(dtCOLORPRINT.Rows(i).Item(3))
            TotalSheetsUsed = TotalSheetsUsed + Convert.ToInt16(dtCOLORPRINT.Rows(i).Item(3))
            CDiscount = CDiscount + Convert.ToDouble(dtCOLORPRINT.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtCOLORPRINT.Rows(i).Item(1))
            CTax = CTax + Convert.ToDouble(dtCOLORPRINT.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtCOLORPRINT.Rows(i).Item(2))

        Next

        ''//SECOND READ
        v11DataSet.Reset()
        With v11DataAdapter
            ' Colour type ids come from the whole table, as for black-and-white.
            .SelectCommand.CommandText = "SELECT DISTINCT fprinttypeid  FROM tbPRINTC"
            .Fill(v11DataSet)
        End With

        dtCOLORPRINT = v11DataSet.Tables(0)
        cntColorTypes = dtCOLORPRINT.Rows.Count
        ReDim Str6(cntColorTypes - 1)
        ReDim Str6_Total(cntColorTypes - 1)
        ReDim Str6_Disc(cntColorTypes - 1)
        ReDim Str6_Tax(cntColorTypes - 1)
        ' Colour sheet counts live in Str9_Sheets; the binding section uses Str9, Str9_Total,
        ' Str9_Disc and Str9_Tax but never this array.
        ReDim Str9_Sheets(cntColorTypes - 1)

        ReDim Str3(cntColorTypes - 1)
        For i = 0 To cntColorTypes - 1
            Str6(i) = Convert.ToInt64(dtCOLORPRINT.Rows(i)(0))
        Next

        For i = 0 To cntColorTypes - 1
            v11DataSet.Reset()
            With v11DataAdapter
                ' Each colour type id must have a name in tbPRINTCTYPE; an absent name makes
                ' Rows(0) throw.
                .SelectCommand.CommandText = "SELECT fprintctype FROM tbPRINTCTYPE WHERE fprinttypeid  = " & Str6(i)
                .Fill(v11DataSet)
            End With
            dtCOLORPRINT = v11DataSet.Tables(0)
            Str3(i) = Convert.ToString(dtCOLORPRINT.Rows(0)(0))
        Next
        For i = 0 To cntColorTypes - 1

            v11DataSet.Reset()
            With v11DataAdapter

                ' Same filters as the first colour query plus the type id.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPRINTC WHERE fuserid LIKE '" & sUserID & "' and fprinttypeid= " & Str6(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With

            dtCOLORPRINT = v11DataSet.Tables(0)


            cntColor = dtCOLORPRINT.Rows.Count

            Dim CAmount_Types As Double = 0
            Dim CDiscount_Types As Double = 0
            Dim CTax_Types As Double = 0
            Dim cntC As Integer
            ' Needed for the same reason as for cntBW: cntC is declared inside the loop without an
            ' initializer.
            cntC = 0
            For r = 0 To cntColor - 1


                CAmount_Types = CAmount_Types + Convert.ToDouble(dtCOLORPRINT.Rows(r).Item(0))
                CDiscount_Types = CDiscount_Types + Convert.ToDouble(dtCOLORPRINT.Rows(r).Item(1))
                CTax_Types = CTax_Types + Convert.ToDouble(dtCOLORPRINT.Rows(r).Item(2))
                cntC = cntC + Convert.ToInt64(dtCOLORPRINT.Rows(r).Item(3))


            Next


            Str6_Total(i) = CAmount_Types
            Str6_Disc(i) = CDiscount_Types
            Str6_Tax(i) = CTax_Types
            Str9_Sheets(i) = cntC


        Next

        colorprintingamount = "COLOUR PRINTING SERVICE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" + vbCrLf
        For i = 0 To cntColorTypes - 1
            If Str6_Total(i) <> 0 Then

                colorprintingamount = colorprintingamount & Str3(i) & "     " & FormatNumber(Str6_Total(i), 2) & "          (Discount = " & FormatNumber(Str6_Disc(i), 2) & "          Tax = " & FormatNumber(Str6_Tax(i), 2) & "          Sheets used = " & FormatNumber(Str9_Sheets(i), 0) & ")" + vbCrLf

            End If
        Next

        ' The colour total and sheets come from CAmount and CSheets, gathered by the first colour
        ' query.
        colorprintingamount = colorprintingamount + vbCrLf & "Total Colour Printing Service Sales" + vbCrLf + FormatNumber(CAmount, 2) & "          (Total Discount = " & FormatNumber(CDiscount, 2) & "          Total Tax = " & FormatNumber(CTax, 2) & "          Total Sheets used = " & FormatNumber(CSheets, 0) & ")"


        '//Scanning
        v11DataSet.Reset()

        With v11DataAdapter
            ' Scanning has no page column, so it adds nothing to TotalSheetsUsed.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbSCAN WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtSCANNING = v11DataSet.Tables(0)
        cntScan = dtSCANNING.Rows.Count
        For i = 0 To cntScan - 1

            XScan = XScan + Convert.ToDouble(dtSCANNING.Rows(i).Item(0))
            XScan_Disc = XScan_Disc + Convert.ToDouble(dtSCANNING.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtSCANNING.Rows(i).Item(1))
            XScan_Tax = XScan_Tax + Convert.ToDouble(dtSCANNING.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtSCANNING.Rows(i).Item(2))

        Next

        ''//2ND READ
        v11DataSet.Reset()

        With v11DataAdapter
            ' Scanning type ids over the whole table; zero-sum types are skipped when printing.
            .SelectCommand.CommandText = "SELECT DISTINCT fscantypeid FROM tbSCAN"
            .Fill(v11DataSet)
        End With
        dtSCANNING = v11DataSet.Tables(0)
        cntScanTypes = dtSCANNING.Rows.Count
        ReDim Str7(cntScanTypes - 1)
        ReDim Str7_Total(cntScanTypes - 1)
        ReDim Str7_Disc(cntScanTypes - 1)
        ReDim Str7_Tax(cntScanTypes - 1)

        ReDim Str5(cntScanTypes - 1)
        For i = 0 To cntScanTypes - 1
            Str7(i) = Convert.ToInt64(dtSCANNING.Rows(i).Item(0))
        Next

        For i = 0 To cntScanTypes - 1
            v11DataSet.Reset()

            With v11DataAdapter

                ' Fills Str5 with scanning names, in the same order as Str7.
                .SelectCommand.CommandText = "SELECT fscantype FROM tbSCANTYPE WHERE fscantypeid = " & Str7(i)
                .Fill(v11DataSet)

            End With
            dtSCANNING = v11DataSet.Tables(0)
            Str5(i) = Convert.ToString(dtSCANNING.Rows(0)(0))
        Next

        For i = 0 To cntScanTypes - 1

            v11DataSet.Reset()
            With v11DataAdapter
                ' Adds the scan type id to the first scanning query's filters.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbSCAN WHERE fuserid LIKE '" & sUserID & "' and fscantypeid= " & Str7(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With

            dtSCANNING = v11DataSet.Tables(0)

            cntScan = dtSCANNING.Rows.Count
            Dim ScanAmount_Types As Double = 0
            Dim ScanDiscount_Types As Double = 0
            Dim ScanTax_Types As Double = 0
            For r = 0 To cntScan - 1

                ScanAmount_Types = ScanAmount_Types + Convert.ToDouble(dtSCANNING.Rows(r).Item(0))
                ScanDiscount_Types = ScanDiscount_Types + Convert.ToDouble(dtSCANNING.Rows(r).Item(1))
                ScanTax_Types = ScanTax_Types + Convert.ToDouble(dtSCANNING.Rows(r).Item(2))
            Next

            Str7_Total(i) = ScanAmount_Types
            Str7_Disc(i) = ScanDiscount_Types
            Str7_Tax(i) = ScanTax_Types

        Next

        ' The scanning section is built in scanningamount, and the report places it after colour
        ' printing.
        scanningamount = "SCANNING SERVICE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf
        For i = 0 To cntScanTypes - 1
            If Str7_Total(i) <> 0 Then
                scanningamount = scanningamount & Str5(i) & "     " & FormatNumber(Str7_Total(i), 2) & "          (Discount = " & FormatNumber(Str7_Disc(i), 2) & "          Tax = " & FormatNumber(Str7_Tax(i), 2) & ")" + vbCrLf
            End If
        Next
        ' The scanning total prints even when no scanning rows exist, showing zeros.
        scanningamount = scanningamount + vbCrLf & "Total Scanning Service Sales" + vbCrLf + FormatNumber(XScan, 2) & "          (Total Discount = " & FormatNumber(XScan_Disc, 2) & "          Total Tax = " & FormatNumber(XScan_Tax, 2) & ")"

        '//Typesetting
        v11DataSet.Reset()
        With v11DataAdapter
            ' Typesetting follows the scanning pattern, with no page counts.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbTYPESETTING WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtTYPESET = v11DataSet.Tables(0)
        cntTypeSetting = dtTYPESET.Rows.Count
        For i = 0 To cntTypeSetting - 1

            XTypeS = XTypeS + Convert.ToDouble(dtTYPESET.Rows(i).Item(0))
            XTypeS_Disc = XTypeS_Disc + Convert.ToDouble(dtTYPESET.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtTYPESET.Rows(i).Item(1))
            XTypeS_Tax = XTypeS_Tax + Convert.ToDouble(dtTYPESET.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtTYPESET.Rows(i).Item(2))

        Next

        ''//2ND READ
        v11DataSet.Reset()
        With v11DataAdapter
            ' Type ids over the whole table, as in the other sections.
            .SelectCommand.CommandText = "SELECT DISTINCT ftypesettingtypeid FROM tbTYPESETTING"
            .Fill(v11DataSet)
        End With
        dtTYPESET = v11DataSet.Tables(0)
        cntTypeSettingTypes = dtTYPESET.Rows.Count
        ReDim Str8(cntTypeSettingTypes - 1)
        ReDim Str8_Total(cntTypeSettingTypes - 1)
        ReDim Str8_Disc(cntTypeSettingTypes - 1)
        ReDim Str8_Tax(cntTypeSettingTypes - 1)

        ' Str6A holds the typesetting names parallel to Str8; the string array Str6A is separate
        ' from the numeric colour-id array Str6.
        ReDim Str6A(cntTypeSettingTypes - 1)
        For i = 0 To cntTypeSettingTypes - 1
            Str8(i) = Convert.ToInt64(dtTYPESET.Rows(i).Item(0))
        Next

        For i = 0 To cntTypeSettingTypes - 1
            v11DataSet.Reset()
            With v11DataAdapter
                ' Each typesetting id must have a row in tbTYPESETTINGTYPE, or Rows(0) throws.
                .SelectCommand.CommandText = "SELECT ftypesetting FROM tbTYPESETTINGTYPE WHERE ftypesettingtypeid = " & Str8(i)
                .Fill(v11DataSet)
            End With
            dtTYPESET = v11DataSet.Tables(0)
            Str6A(i) = Convert.ToString(dtTYPESET.Rows(0).Item(0))
        Next
        For i = 0 To cntTypeSettingTypes - 1

            v11DataSet.Reset()
            With v11DataAdapter
                ' Adds the typesetting type id to the earlier filters.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbTYPESETTING WHERE fuserid LIKE '" & sUserID & "' and ftypesettingtypeid= " & Str8(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With

            dtTYPESET = v11DataSet.Tables(0)

            cntTypeSetting = dtTYPESET.Rows.Count
            Dim TypeSettingAmount_Types As Double = 0
            Dim TypeSettingDiscount_Types As Double = 0
            Dim TypeSettingTax_Types As Double = 0


            For r = 0 To cntTypeSetting - 1


                TypeSettingAmount_Types = TypeSettingAmount_Types + Convert.ToDouble(dtTYPESET.Rows(r).Item(0))
                TypeSettingDiscount_Types = TypeSettingDiscount_Types + Convert.ToDouble(dtTYPESET.Rows(r).Item(1))
                TypeSettingTax_Types = TypeSettingTax_Types + Convert.ToDouble(dtTYPESET.Rows(r).Item(2))

            Next


            Str8_Total(i) = TypeSettingAmount_Types
            Str8_Disc(i) = TypeSettingDiscount_Types
            Str8_Tax(i) = TypeSettingTax_Types

        Next

        strTypeSetting = "TYPESETTING SERVICE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" + vbCrLf
        For i = 0 To cntTypeSettingTypes - 1
            If Str8_Total(i) <> 0 Then
                strTypeSetting = strTypeSetting & Str6A(i) & "     " & FormatNumber(Str8_Total(i), 2) & "          (Discount = " & FormatNumber(Str8_Disc(i), 2) & "          Tax = " & FormatNumber(Str8_Tax(i), 2) & ")" + vbCrLf
            End If
        Next

        ' The total line comes from XTypeS and its discount and tax, taken from the first
        ' typesetting query.
        strTypeSetting = strTypeSetting + vbCrLf & "Total Typesetting Service" + vbCrLf + FormatNumber(XTypeS, 2) & "          (Total Discount = " & FormatNumber(XTypeS_Disc, 2) & "          Total Tax = " & FormatNumber(XTypeS_Tax, 2) & ")"

        '//BINDING
        v11DataSet.Reset()
        With v11DataAdapter
            ' Binding follows the same pattern: an overall sum first, then per-type sums.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbBINDING WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtBINDING = v11DataSet.Tables(0)
        cntBinding = dtBINDING.Rows.Count
        For i = 0 To cntBinding - 1

            XBind = XBind + Convert.ToDouble(dtBINDING.Rows(i).Item(0))
            XBind_Disc = XBind_Disc + Convert.ToDouble(dtBINDING.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtBINDING.Rows(i).Item(1))
            XBind_Tax = XBind_Tax + Convert.ToDouble(dtBINDING.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtBINDING.Rows(i).Item(2))

        Next

        ''2ND READ
        v11DataSet.Reset()
        With v11DataAdapter
            ' Binding type ids over the whole table.
            .SelectCommand.CommandText = "SELECT DISTINCT fbindingtypeid FROM tbBINDING"
            .Fill(v11DataSet)
        End With
        dtBINDING = v11DataSet.Tables(0)
        cntBindingtypes = dtBINDING.Rows.Count
        ReDim Str9(cntBindingtypes - 1)
        ReDim Str9_Total(cntBindingtypes - 1)
        ReDim Str9_Disc(cntBindingtypes - 1)
        ReDim Str9_Tax(cntBindingtypes - 1)

        ' Str7A holds binding names parallel to Str9.
        ReDim Str7A(cntBindingtypes - 1)
        For i = 0 To cntBindingtypes - 1
            Str9(i) = Convert.ToInt64(dtBINDING.Rows(i).Item(0))
        Next

        For i = 0 To cntBindingtypes - 1
            v11DataSet.Reset()

            With v11DataAdapter

                ' Each binding id must have a row in tbBINDINGTYPE, or Rows(0) throws.
                .SelectCommand.CommandText = "SELECT fbindingtype FROM tbBINDINGTYPE WHERE fbindingtypeid = " & Str9(i)
                .Fill(v11DataSet)

            End With
            dtBINDING = v11DataSet.Tables(0)
            Str7A(i) = Convert.ToString(dtBINDING.Rows(0)(0))
        Next

        For i = 0 To cntBindingtypes - 1
            v11DataSet.Reset()
            With v11DataAdapter
                ' Adds the binding type id to the earlier filters.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbBINDING WHERE fuserid LIKE '" & sUserID & "' and fbindingtypeid= " & Str9(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With
            dtBINDING = v11DataSet.Tables(0)
            cntBinding = dtBINDING.Rows.Count
            Dim BindingAmount_Types As Double = 0
            Dim BindingDiscount_Types As Double = 0
            Dim BindingTax_Types As Double = 0

            For r = 0 To cntBinding - 1

                BindingAmount_Types = BindingAmount_Types + Convert.ToDouble(dtBINDING.Rows(r).Item(0))
                BindingDiscount_Types = BindingDiscount_Types + Convert.ToDouble(dtBINDING.Rows(r).Item(1))
                BindingTax_Types = BindingTax_Types + Convert.ToDouble(dtBINDING.Rows(r).Item(2))


            Next

            Str9_Total(i) = BindingAmount_Types
            Str9_Disc(i) = BindingDiscount_Types
            Str9_Tax(i) = BindingTax_Types


        Next

        strbinding = "BINDING SERVICE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" + vbCrLf
        For i = 0 To cntBindingtypes - 1
            If Str9_Total(i) <> 0 Then
                strbinding = strbinding & Str7A(i) & "     " & FormatNumber(Str9_Total(i), 2) & "          (Discount = " & FormatNumber(Str9_Disc(i), 2) & "          Tax = " & FormatNumber(Str9_Tax(i), 2) & ")" + vbCrLf
            End If
        Next

        ' The binding totals come from the first binding query.
        strbinding = strbinding & vbCrLf & "Total Binding Service Sales" + vbCrLf + FormatNumber(XBind, 2) & "          (Total Discount = " & FormatNumber(XBind_Disc, 2) & "          Total Tax = " & FormatNumber(XBind_Tax, 2) & ")"

        '///LAMINATE

        v11DataSet.Reset()
        With v11DataAdapter
            ' Laminating follows the same pattern, with no page counts.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbLAMINATE WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtLAMINATING = v11DataSet.Tables(0)
        cntLaminate = dtLAMINATING.Rows.Count
        For i = 0 To cntLaminate - 1

            XLamin = XLamin + Convert.ToDouble(dtLAMINATING.Rows(i).Item(0))
            XLamin_Disc = XLamin_Disc + Convert.ToDouble(dtLAMINATING.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtLAMINATING.Rows(i).Item(1))
            XLamin_Tax = XLamin_Tax + Convert.ToDouble(dtLAMINATING.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtLAMINATING.Rows(i).Item(2))

        Next

        ''2ND READ
        v11DataSet.Reset()
        With v11DataAdapter
            ' Laminating type ids over the whole table.
            .SelectCommand.CommandText = "SELECT DISTINCT flaminatetypeid FROM tbLAMINATE"
            .Fill(v11DataSet)
        End With
        dtLAMINATING = v11DataSet.Tables(0)
        cntLaminateTypes = dtLAMINATING.Rows.Count
        ReDim Str10(cntLaminateTypes - 1)
        ReDim Str10_Total(cntLaminateTypes - 1)
        ReDim Str10_Disc(cntLaminateTypes - 1)
        ReDim Str10_Tax(cntLaminateTypes - 1)

        ' Str8A holds laminating names parallel to Str10.
        ReDim Str8A(cntLaminateTypes - 1)

        For i = 0 To cntLaminateTypes - 1
            Str10(i) = Convert.ToInt64(dtLAMINATING.Rows(i).Item(0))
        Next


        For i = 0 To cntLaminateTypes - 1
            v11DataSet.Reset()
            With v11DataAdapter
                ' Each laminating id must have a row in tbLAMINATETYPE, or Rows(0) throws.
                .SelectCommand.CommandText = "SELECT flaminatetype FROM tbLAMINATETYPE WHERE flaminatetypeid = " & Str10(i)
                .Fill(v11DataSet)
            End With

            dtLAMINATING = v11DataSet.Tables(0)
            Str8A(i) = Convert.ToString(dtLAMINATING.Rows(0)(0))

        Next
        For i = 0 To cntLaminateTypes - 1
            v11DataSet.Reset()

            With v11DataAdapter
                ' Adds the laminating type id to the earlier filters.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbLAMINATE WHERE fuserid LIKE '" & sUserID & "' and flaminatetypeid= " & Str10(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With
            dtLAMINATING = v11DataSet.Tables(0)

            cntLaminate = dtLAMINATING.Rows.Count
            Dim LaminatingAmount_Types As Double = 0
            Dim LaminatingDiscount_Types As Double = 0
            Dim LaminatingTax_Types As Double = 0

            For r = 0 To cntLaminate - 1

                LaminatingAmount_Types = LaminatingAmount_Types + Convert.ToDouble(dtLAMINATING.Rows(r).Item(0))
                LaminatingDiscount_Types = LaminatingDiscount_Types + Convert.ToDouble(dtLAMINATING.Rows(r).Item(1))
                LaminatingTax_Types = LaminatingTax_Types + Convert.ToDouble(dtLAMINATING.Rows(r).Item(2))

            Next


            Str10_Total(i) = LaminatingAmount_Types
            Str10_Disc(i) = LaminatingDiscount_Types
            Str10_Tax(i) = LaminatingTax_Types

        Next
        strLamination = "LAMINATING SERVICE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf
        For i = 0 To cntLaminateTypes - 1
            If Str10_Total(i) <> 0 Then
                strLamination = strLamination & Str8A(i) & "     " & FormatNumber(Str10_Total(i), 2) & "          (Discount = " & FormatNumber(Str10_Disc(i), 2) & "          Tax = " & FormatNumber(Str10_Tax(i), 2) & ")" + vbCrLf
            End If
        Next

        ' The laminating totals come from the first laminating query.
        strLamination = strLamination + vbCrLf & "Total Laminating Service Sales" + vbCrLf + FormatNumber(XLamin, 2) & "          (Total Discount = " & FormatNumber(XLamin_Disc, 2) & "          Total Tax = " & FormatNumber(XLamin_Tax, 2) & ")"


        '//Photocopy
        v11DataSet.Reset()
        With v11DataAdapter
            ' Photocopy is the third and last source of pages, read from column 3 as in printing.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPHOTOCOPY WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtPHOTOCOPY = v11DataSet.Tables(0)
        cntPhotoCopy = dtPHOTOCOPY.Rows.Count
        For i = 0 To cntPhotoCopy - 1

            PHOTOCOPY_Amount = PHOTOCOPY_Amount + Convert.ToDouble(dtPHOTOCOPY.Rows(i).Item(0))
            ' Pages go both into the photocopy total and into TotalSheetsUsed.
            PHOTOCOPY_Sheets = PHOTOCOPY_Sheets + Convert.ToInt64(dtPHOTOCOPY.Rows(i).Item(3))
            TotalSheetsUsed = TotalSheetsUsed + Convert.ToInt64(dtPHOTOCOPY.Rows(i).Item(3))
            PHOTOCOPY_Discount = PHOTOCOPY_Discount + Convert.ToDouble(dtPHOTOCOPY.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtPHOTOCOPY.Rows(i).Item(1))
            PHOTOCOPY_Tax = PHOTOCOPY_Tax + Convert.ToDouble(dtPHOTOCOPY.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtPHOTOCOPY.Rows(i).Item(2))

        Next

        '//2ND READ
        v11DataSet.Reset()
        With v11DataAdapter
            ' Photocopy type ids over the whole table.
            .SelectCommand.CommandText = "SELECT DISTINCT fphotocopytypeid FROM tbPHOTOCOPY"
            .Fill(v11DataSet)
        End With
        dtPHOTOCOPY = v11DataSet.Tables(0)
        cntPhotoCopyTypes = dtPHOTOCOPY.Rows.Count
        ReDim Str11(cntPhotoCopyTypes - 1)
        ReDim Str11_Total(cntPhotoCopyTypes - 1)
        ReDim Str11_Disc(cntPhotoCopyTypes - 1)
        ReDim Str11_Tax(cntPhotoCopyTypes - 1)
        ReDim Str11_Sheets(cntPhotoCopyTypes - 1)

        ' Str9A holds photocopy names parallel to Str11.
        ReDim Str9A(cntPhotoCopyTypes - 1)
        For i = 0 To cntPhotoCopyTypes - 1
            Str11(i) = Convert.ToInt64(dtPHOTOCOPY.Rows(i).Item(0))
        Next

        For i = 0 To cntPhotoCopyTypes - 1
            v11DataSet.Reset()

            With v11DataAdapter

                ' Each photocopy id must have a row in tbPHOTOCOPYTYPE, or Rows(0) throws.
                .SelectCommand.CommandText = "SELECT fphotocopytype FROM tbPHOTOCOPYTYPE WHERE fphotocopytypeid = " & Str11(i)
                .Fill(v11DataSet)

            End With
            dtPHOTOCOPY = v11DataSet.Tables(0)
            Str9A(i) = Convert.ToString(dtPHOTOCOPY.Rows(0)(0))
        Next

        For i = 0 To cntPhotoCopyTypes - 1
            v11DataSet.Reset()
            With v11DataAdapter
                ' Adds the photocopy type id to the earlier filters.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax, fnoofpages FROM tbPHOTOCOPY WHERE fuserid LIKE '" & sUserID & "' and fphotocopytypeid= " & Str11(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With

            dtPHOTOCOPY = v11DataSet.Tables(0)

            cntPhotoCopy = dtPHOTOCOPY.Rows.Count
            Dim PhotoCopyAmount_Types As Double = 0
            Dim PhotoCopyDiscount_Types As Double = 0
            Dim PhotoCopyTax_Types As Double = 0
            Dim cntPC As Integer
            ' Needed because cntPC is declared inside the loop without an initializer.
            cntPC = 0
            For r = 0 To cntPhotoCopy - 1

                PhotoCopyAmount_Types = PhotoCopyAmount_Types + Convert.ToDouble(dtPHOTOCOPY.Rows(r).Item(0))
                PhotoCopyDiscount_Types = PhotoCopyDiscount_Types + Convert.ToDouble(dtPHOTOCOPY.Rows(r).Item(1))
                PhotoCopyTax_Types = PhotoCopyTax_Types + Convert.ToDouble(dtPHOTOCOPY.Rows(r).Item(2))
                cntPC = cntPC + Convert.ToInt64(dtPHOTOCOPY.Rows(r).Item(3))

            Next


            Str11_Total(i) = PhotoCopyAmount_Types
            Str11_Disc(i) = PhotoCopyDiscount_Types
            Str11_Tax(i) = PhotoCopyTax_Types
            Str11_Sheets(i) = cntPC


        Next
        strPhotoCopy = "PHOTOCOPY SERVICE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" + vbCrLf
        For i = 0 To cntPhotoCopyTypes - 1
            If Str11_Total(i) <> 0 Then
                strPhotoCopy = strPhotoCopy & Str9A(i) & "     " & FormatNumber(Str11_Total(i), 2) & "          (Discount = " & FormatNumber(Str11_Disc(i), 2) & "          Tax = " & FormatNumber(Str11_Tax(i), 2) & "          Sheets used = " & FormatNumber(Str11_Sheets(i), 0) & ")" + vbCrLf
            End If
        Next

        ' Unlike printing, the photocopy total line omits the sheet count; per-type lines still
        ' show it.
        strPhotoCopy = strPhotoCopy & vbCrLf & "Total Photocopy Service Sales" + vbCrLf + FormatNumber(PHOTOCOPY_Amount, 2) & "          (Total Discount = " & FormatNumber(PHOTOCOPY_Discount, 2) & "          Total Tax = " & FormatNumber(PHOTOCOPY_Tax, 2) & ")"


        ' The services footer is appended to strPhotoCopy, so it prints right after the photocopy
        ' section. The amount adds cyber, both printing kinds, scanning, typesetting, binding,
        ' laminating and photocopy, and leaves out stock and miscellaneous. For example, 100 + 50
        ' + 30 + 0 + 0 + 20 + 10 + 40 gives 250.00.
        strPhotoCopy = strPhotoCopy + vbCrLf & vbCrLf & "Total Services Amount     =     " & FormatNumber(XCyberS + BWAmount + CAmount + XScan + XTypeS + XBind + XLamin + PHOTOCOPY_Amount, 2)
        strPhotoCopy = strPhotoCopy + vbCrLf & "Total Services Discount Amount     =     " & FormatNumber(XCyberS_Disc + BWDiscount + CDiscount + XScan_Disc + XTypeS_Disc + XBind_Disc + XLamin_Disc + PHOTOCOPY_Discount + Misc_Discount, 2)
        strPhotoCopy = strPhotoCopy + vbCrLf & "Total Services Tax Amount     =     " & FormatNumber(XCyberS_Tax + BWTax + CTax + XScan_Tax + XTypeS_Tax + XBind_Tax + XLamin_Tax + PHOTOCOPY_Tax + Misc_Tax, 2)
        ' For example, 120 black-and-white, 30 colour and 200 photocopy pages print as 350.
        strPhotoCopy = strPhotoCopy + vbCrLf & "Total Sheets Used     =     " & FormatNumber(TotalSheetsUsed, 0)

        '//Miscellaneous
        v11DataSet.Reset()
        With v11DataAdapter
            ' Miscellaneous sums are collected here and count toward the grand totals, but not
            ' toward the services amount above.
            .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtMISC = v11DataSet.Tables(0)
        cntMisc = dtMISC.Rows.Count
        For i = 0 To cntMisc - 1

            Misc_NetTotal = Misc_NetTotal + Convert.ToDouble(dtMISC.Rows(i).Item(0))
            Misc_Discount = Misc_Discount + Convert.ToDouble(dtMISC.Rows(i).Item(1))
            GrandTotal_Discount = GrandTotal_Discount + Convert.ToDouble(dtMISC.Rows(i).Item(1))
            Misc_Tax = Misc_Tax + Convert.ToDouble(dtMISC.Rows(i).Item(2))
            GrandTotal_Tax = GrandTotal_Tax + Convert.ToDouble(dtMISC.Rows(i).Item(2))

        Next

        '//Expenses
        v11DataSet.Reset()
        With v11DataAdapter
            ' Only fexpense is read; expenses lower no discount or tax total and appear only in
            ' their own section.
            .SelectCommand.CommandText = "SELECT fexpense FROM tbEXPENSE WHERE fuserid LIKE '" & sUserID & "' and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
            .Fill(v11DataSet)
        End With
        dtEXPENSE = v11DataSet.Tables(0)
        cntExpense = dtEXPENSE.Rows.Count
        For i = 0 To cntExpense - 1

            Expense_Amount = Expense_Amount + Convert.ToDouble(dtEXPENSE.Rows(i).Item(0))

        Next

        v11DataSet.Reset()
        ' Miscellaneous item ids come from the whole table, as in the service sections.
        v11DataAdapter.SelectCommand.CommandText = "SELECT DISTINCT fmiscitemid FROM tbMISCELLANEOUS"
        v11DataAdapter.Fill(v11DataSet)
        dtMISC = v11DataSet.Tables(0)
        cntMiscTypes = dtMISC.Rows.Count
        ReDim Str2A(cntMiscTypes - 1)
        ReDim Str2_Total(cntMiscTypes - 1)
        ReDim Str2_Disc(cntMiscTypes - 1)
        ReDim Str2_Tax(cntMiscTypes - 1)

        ReDim Str4A(cntMiscTypes - 1)
        For i = 0 To cntMiscTypes - 1
            Str2A(i) = Convert.ToInt64(dtMISC.Rows(i)(0))
        Next

        For i = 0 To cntMiscTypes - 1
            v11DataSet.Reset()

            With v11DataAdapter
                ' Each item id must have a name in tbMISCELLANEOUSTYPE, or Rows(0) throws.
                .SelectCommand.CommandText = "SELECT fmisc FROM tbMISCELLANEOUSTYPE WHERE fmiscitemid = " & Str2A(i)
                .Fill(v11DataSet)
            End With
            dtMISC = v11DataSet.Tables(0)
            Str4A(i) = Convert.ToString(dtMISC.Rows(0)(0))

        Next
        For i = 0 To cntMiscTypes - 1
            v11DataSet.Reset()
            With v11DataAdapter
                ' Adds the item id to the earlier miscellaneous filters.
                .SelectCommand.CommandText = "SELECT fnettotal,fdiscount,ftax FROM tbMISCELLANEOUS WHERE fuserid LIKE '" & sUserID & "' and fmiscitemid= " & Str2A(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With

            dtMISC = v11DataSet.Tables(0)

            cntMisc = dtMISC.Rows.Count
            Dim MiscAmount_Types As Double = 0
            Dim MiscDiscount_Types As Double = 0
            Dim MiscTax_Types As Double = 0

            For r = 0 To cntMisc - 1

                MiscAmount_Types = MiscAmount_Types + Convert.ToDouble(dtMISC.Rows(r).Item(0))
                MiscDiscount_Types = MiscDiscount_Types + Convert.ToDouble(dtMISC.Rows(r).Item(1))
                MiscTax_Types = MiscTax_Types + Convert.ToDouble(dtMISC.Rows(r).Item(2))

            Next


            Str2_Total(i) = MiscAmount_Types
            Str2_Disc(i) = MiscDiscount_Types
            Str2_Tax(i) = MiscTax_Types

        Next

        strMiscellaneous = "MISCELLANEOUS" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf

        For i = 0 To cntMiscTypes - 1
            If Str2_Total(i) <> 0 Then
                ' FormatNumber without a digits argument uses the regional default for decimals,
                ' while most other sections force 2.
                strMiscellaneous = strMiscellaneous & Str4A(i) & "     " & FormatNumber(Str2_Total(i)) & "          (Discount = " & FormatNumber(Str2_Disc(i)) & "          Tax = " & FormatNumber(Str2_Tax(i)) & ")" + vbCrLf
            End If
        Next

        ' The miscellaneous totals also use regional-default decimals.
        strMiscellaneous = strMiscellaneous + vbCrLf & "Total Miscellaneous" + vbCrLf + FormatNumber(Misc_NetTotal) & "          (Total Discount = " & FormatNumber(Misc_Discount) & "          Total Tax = " & FormatNumber(Misc_Tax) & ")"

        ' //Expense TYPES
        v11DataSet.Reset()
        ' Expense type ids over the whole table; zero-sum types are skipped when printing.
        v11DataAdapter.SelectCommand.CommandText = "SELECT DISTINCT fexpensetypeid FROM tbEXPENSE"
        v11DataAdapter.Fill(v11DataSet)
        dtEXPENSE = v11DataSet.Tables(0)
        cntExpenseTypes = dtEXPENSE.Rows.Count
        ' Expense type ids are held as Short, so Convert.ToInt16 below needs every id to fit the
        ' Int16 range.
        ReDim Str3A(cntExpenseTypes - 1)
        ' Str5 held the scanning type names, which are already copied into scanningamount, so
        ' nothing is lost by reusing it for expense names.
        ReDim Str5(cntExpenseTypes - 1)
        ReDim Str12_Total(cntExpenseTypes - 1)

        For i = 0 To cntExpenseTypes - 1
            Str3A(i) = Convert.ToInt16(dtEXPENSE.Rows(i)(0))
        Next
        For i = 0 To cntExpenseTypes - 1
            v11DataSet.Reset()
            ' The name column of tbEXPENSETYPE is also called fexpense; each id needs a row, or
            ' Rows(0) throws.
            v11DataAdapter.SelectCommand.CommandText = "SELECT fexpense FROM tbEXPENSETYPE WHERE fexpensetypeid = " & Str3A(i)
            v11DataAdapter.Fill(v11DataSet)
            dtEXPENSE = v11DataSet.Tables(0)
            Str5(i) = Convert.ToString(dtEXPENSE.Rows(0)(0))
        Next
        For i = 0 To cntExpenseTypes - 1
            v11DataSet.Reset()
            With v11DataAdapter
                ' Same user and date filters as the overall expense query, plus the expense type
                ' id.
                .SelectCommand.CommandText = "SELECT fexpense FROM tbEXPENSE WHERE fuserid LIKE '" & sUserID & "' and fexpensetypeid= " & Str3A(i) & " and fdate >= #" & AccessDate(dateFrom.Value) & "# and fdate <= #" & AccessDate(dateTo.Value) & "#"
                .Fill(v11DataSet)
            End With
            dtEXPENSE = v11DataSet.Tables(0)

            cntExpense = dtEXPENSE.Rows.Count
            Dim Expense_Types As Double = 0

            For r = 0 To cntExpense - 1

                Expense_Types = Expense_Types + Convert.ToDouble(dtEXPENSE.Rows(r).Item(0))

            Next

            Str12_Total(i) = Expense_Types
        Next
        strExpenses = "EXPENSE" + vbCrLf + "--------------------------------------------------------------------------------------------------------------------------------------------" + vbCrLf

        For i = 0 To cntExpenseTypes - 1
            If Str12_Total(i) <> 0 Then
                ' A digits argument of -1 makes FormatNumber use the regional default number of
                ' decimals.
                strExpenses = strExpenses & Str5(i) & "          " & FormatNumber(Str12_Total(i), -1) & vbCrLf
            End If
        Next

        ' Expense_Amount comes from the unsplit expense query, so it prints even when no expense
        ' types exist.
        strExpenses = strExpenses + vbCrLf & "Total Expenses" + vbCrLf + FormatNumber(Expense_Amount, -1)

        ' The summary shows only the grand discount, grand tax and sheet totals; net sales and
        ' expenses are not restated here.
        strSummary = "SUMMARY" & vbCrLf & "--------------------------------------------------------------------------------------------------------------------------------------------" & vbCrLf & "Grand Total Discount = " & FormatNumber(GrandTotal_Discount, -1) & "          Grand Total Tax = " & FormatNumber(GrandTotal_Tax, -1) & "          Sheets = " & FormatNumber(TotalSheetsUsed, 0)

        ' The report order is stock, cyber, black-and-white, colour, scanning, typesetting,
        ' binding, laminating, photocopy with the services footer, miscellaneous, expenses, other
        ' expenses and summary, separated by blank lines.
        strReportString = stockamount & vbCrLf & vbCrLf & strCYBERSaleAmount & vbCrLf & vbCrLf & blackwhiteamount & vbCrLf & vbCrLf & colorprintingamount & vbCrLf & vbCrLf & scanningamount & vbCrLf & vbCrLf & strTypeSetting & vbCrLf & vbCrLf & strbinding & vbCrLf & vbCrLf & strLamination & vbCrLf & vbCrLf & strPhotoCopy & vbCrLf & vbCrLf & strMiscellaneous & vbCrLf & vbCrLf & strExpenses & vbCrLf & vbCrLf & strOtherExpense & vbCrLf & vbCrLf & strSummary
        With v11DataAdapter
            ' The whole report goes into one column as a single SQL string literal. Doubling
            ' single quotes keeps names such as an expense called O'Brien's from ending the
            ' literal early.
            .InsertCommand.CommandText = "INSERT INTO rptPnLDetails(f_reportstring) VALUES " & "('" & strReportString.Replace("'", "''") & "')"
            ' ExecuteNonQuery needs an open connection, unlike Fill, so the connection is opened
            ' around each write and closed again.
            v11Connection.Open()
            .InsertCommand.ExecuteNonQuery()
            v11Connection.Close()
        End With

        With v11DataAdapter
            ' Stores the chosen range on the tbOFFICE row with f_id 100. The DateTime values are
            ' turned into text by Visual Basic's default conversion and placed in quotes.
            .UpdateCommand.CommandText = "UPDATE tbOFFICE SET frpt_fromdate='" & dateFrom.Value & "', frpt_todate='" & dateTo.Value & "' WHERE f_id= 100"
            v11Connection.Open()
            .UpdateCommand.ExecuteNonQuery()
            v11Connection.Close()
        End With


    End Sub


End Class
