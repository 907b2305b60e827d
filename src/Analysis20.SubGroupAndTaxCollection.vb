' Builds two sales-analysis tables for reporting, one by item sub-group and one by tax rate, each
' from a query loaded by a flgPOS20 identifier and then run against the database. The sub-group
' report runs two queries: a sales query and a tax query. It copies each row's VAT and service-tax
' effective amounts from the tax query onto the matching sales row, then adds total rows in one of
' three layouts chosen by the flags and by the row count. Both methods build their SQL in the
' shared _MySQL field, so they must not run at the same time on one instance. In both methods,
' zero-total amount columns are dropped before the table is returned.
Imports LiveLineD20
Partial Public Class Analysis20



    ''' <summary>
    ''' The two flags select one of four query pairs and one of four tax-matching rules. An empty
    ''' result is returned with no totals. The section flag, or a single row, gets one grand total
    ''' row. Every other result gets per-section subtotals plus a grand total, built in a second
    ''' table.
    ''' </summary>
    Public Function GenerateSubGroupCollectionReport(ByVal bShowDayWiseSectionSubGroup As Boolean, ByVal bShowDayWiseSubGroup As Boolean) As DataTable
        Dim dtSubGroupItemList As New DataTable
        Dim dtaDayWiseSubGroupItemList As New DataTable
        Try
            ' Defaults used when both flags are False. The three If blocks below replace them for
            ' the other flag combinations.
            Dim MySQLOlpSubGroupItem As Integer = flgPOS20.REP_analReportSubGroupDailyWiseCollection
            Dim MySQLOlpVAT As Integer = flgPOS20.REP_analReportSubGroupVATDailyWiseCollection
            If bShowDayWiseSubGroup = True And bShowDayWiseSectionSubGroup = False Then
                MySQLOlpSubGroupItem = flgPOS20.REP_analReportDayWiseSubGroupCollection
                MySQLOlpVAT = flgPOS20.REP_analReportDayWiseSubGroupVATCollection
            End If
            If bShowDayWiseSectionSubGroup = True And bShowDayWiseSubGroup = False Then
                MySQLOlpSubGroupItem = flgPOS20.REP_analReportSectionWiseSubGroupCollection
                MySQLOlpVAT = flgPOS20.REP_analReportSectionWiseSubGroupVATCollection
            End If
            If bShowDayWiseSubGroup = True And bShowDayWiseSectionSubGroup = True Then
                MySQLOlpSubGroupItem = flgPOS20.REP_analReportDayWiseSectionSubGroupCollection
                MySQLOlpVAT = flgPOS20.REP_analReportDayWiseSectionSubGroupVATCollection
            End If

            ' The sales query must run before the tax query because the tax step rewrites amount
            ' columns in this table in place.
            _MySQL = LiveLineD20.DLLObjects.LoadQuery.GetQuery(MySQLOlpSubGroupItem)
            _MySQL = ReplaceVariable(_MySQL)
            dtSubGroupItemList = LiveLineD20.DLLObjects.DB.ExecuteQuery(_MySQL)


            _MySQL = LiveLineD20.DLLObjects.LoadQuery.GetQuery(MySQLOlpVAT)
            _MySQL = ReplaceVariable(_MySQL)
            ' Besides the common variables, the tax query has two placeholders of its own.
            ' varPromptSeparator gets the literal 2033 as text, and varGroupID gets the column
            ' name ItemSubGroupID, which the Select filters below match on.
            _MySQL = _MySQL.Replace("varPromptSeparator", CStr(2033))
            _MySQL = _MySQL.Replace("varGroupID", "ItemSubGroupID")
            Dim dtTax = LiveLineD20.DLLObjects.DB.ExecuteQuery(_MySQL)

            If bShowDayWiseSubGroup = True And bShowDayWiseSectionSubGroup = False Then
                For Each drRow As DataRow In dtSubGroupItemList.Rows
                    Dim drRowVAT As DataRow()
                    ' In the day-wise-only layout a tax row matches on section, sub-group and
                    ' date. Only the first match with a positive amount is used, and the discount
                    ' is taken off. If the tax row shows 500 and this row's Discount is 20, the
                    ' row gets 480. Without a match, the row keeps the value from the sales query.
                    drRowVAT = dtTax.Select("SectionAutoID='" + drRow("SectionAutoID").ToString + "' AND ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND  [Date]='" & drRow("Date") & "' AND [VAT Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("VAT Effective Amount") = drRowVAT(0)("VAT Effective Amount") - drRow("Discount")
                    End If

                    ' Service tax is matched separately, so a row can take VAT from one tax row
                    ' and service tax from another.
                    drRowVAT = dtTax.Select("SectionAutoID='" + drRow("SectionAutoID").ToString + "' AND ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND  [Date]='" & drRow("Date") & "' AND [Service Tax Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("Service Tax Effective Amount") = drRowVAT(0)("Service Tax Effective Amount") - drRow("Discount")
                    End If
                Next
            End If

            If bShowDayWiseSectionSubGroup = True And bShowDayWiseSubGroup = False Then
                For Each drRow As DataRow In dtSubGroupItemList.Rows
                    Dim drRowVAT As DataRow()
                    ' The section-only layout matches on sub-group alone, so every row of a
                    ' sub-group gets the first positive tax row for it, whatever its section or
                    ' date.
                    drRowVAT = dtTax.Select("ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND [VAT Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("VAT Effective Amount") = drRowVAT(0)("VAT Effective Amount") - drRow("Discount")
                    End If

                    drRowVAT = dtTax.Select("ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND [Service Tax Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("Service Tax Effective Amount") = drRowVAT(0)("Service Tax Effective Amount") - drRow("Discount")
                    End If
                Next
            End If

            If bShowDayWiseSubGroup = True And bShowDayWiseSectionSubGroup = True Then
                For Each drRow As DataRow In dtSubGroupItemList.Rows
                    Dim drRowVAT As DataRow()
                    ' When both flags are set, the match uses sub-group and date, and the tax
                    ' amount is copied without subtracting Discount.
                    drRowVAT = dtTax.Select("ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND  [Date]='" & drRow("Date") & "' AND [VAT Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("VAT Effective Amount") = drRowVAT(0)("VAT Effective Amount")
                    End If

                    drRowVAT = dtTax.Select("ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND [Date]='" & drRow("Date") & "' AND [Service Tax Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("Service Tax Effective Amount") = drRowVAT(0)("Service Tax Effective Amount")
                    End If
                Next
            End If

            If bShowDayWiseSubGroup = False And bShowDayWiseSectionSubGroup = False Then
                For Each drRow As DataRow In dtSubGroupItemList.Rows
                    Dim drRowVAT As DataRow()
                    ' When neither flag is set, the match uses section and sub-group with no date
                    ' condition, and Discount is subtracted as in the day-wise case.
                    drRowVAT = dtTax.Select("SectionAutoID='" + drRow("SectionAutoID").ToString + "' AND ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND [VAT Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("VAT Effective Amount") = drRowVAT(0)("VAT Effective Amount") - drRow("Discount")
                    End If
                    drRowVAT = dtTax.Select("SectionAutoID='" + drRow("SectionAutoID").ToString + "' AND ItemSubGroupID=" & drRow("ItemSubGroupID") & " AND [Service Tax Effective Amount]>0")
                    If drRowVAT.Length > 0 Then
                        drRow("Service Tax Effective Amount") = drRowVAT(0)("Service Tax Effective Amount") - drRow("Discount")
                    End If
                Next
            End If

            ' With no rows there is nothing to total. The ID columns are still removed so the
            ' empty table has the same columns as a filled one.
            If dtSubGroupItemList.Rows.Count = 0 Then
                If dtSubGroupItemList.Columns.Contains("SectionAutoID") = True Then dtSubGroupItemList.Columns.Remove("SectionAutoID")
                If dtSubGroupItemList.Columns.Contains("ItemSubGroupID") = True Then dtSubGroupItemList.Columns.Remove("ItemSubGroupID")
                Return dtSubGroupItemList
            End If

            ' This branch covers both section-only and combined-flag layouts. It gives a single
            ' grand total row whose Section Title is left empty.
            If bShowDayWiseSectionSubGroup = True Then
                If dtSubGroupItemList.Columns.Contains("SectionAutoID") = True Then dtSubGroupItemList.Columns.Remove("SectionAutoID")
                If dtSubGroupItemList.Columns.Contains("ItemSubGroupID") = True Then dtSubGroupItemList.Columns.Remove("ItemSubGroupID")

                Dim drGrandTotal As DataRow = dtSubGroupItemList.NewRow
                ' Each sum is stored in the new row before its column may be removed. Removing a
                ' column only hides that value, so the order of assignment and removal per column
                ' has to be kept.
                drGrandTotal("Item Amount") = dtSubGroupItemList.Compute("SUM([Item Amount])", "")
                drGrandTotal("VAT Effective Amount") = dtSubGroupItemList.Compute("SUM([VAT Effective Amount])", "")
                If drGrandTotal("VAT Effective Amount") = 0 Then dtSubGroupItemList.Columns.Remove("VAT Effective Amount")
                drGrandTotal("Service Tax Effective Amount") = dtSubGroupItemList.Compute("SUM([Service Tax Effective Amount])", "")
                If drGrandTotal("Service Tax Effective Amount") = 0 Then dtSubGroupItemList.Columns.Remove("Service Tax Effective Amount")
                drGrandTotal("VAT") = dtSubGroupItemList.Compute("SUM([VAT])", "")
                If drGrandTotal("VAT") = 0 Then dtSubGroupItemList.Columns.Remove("VAT")
                drGrandTotal("Service TAX") = dtSubGroupItemList.Compute("SUM([Service TAX])", "")
                If drGrandTotal("Service TAX") = 0 Then dtSubGroupItemList.Columns.Remove("Service TAX")
                drGrandTotal("Service Charges") = dtSubGroupItemList.Compute("SUM([Service Charges])", "")
                If drGrandTotal("Service Charges") = 0 Then dtSubGroupItemList.Columns.Remove("Service Charges")
                drGrandTotal("Discount") = dtSubGroupItemList.Compute("SUM([Discount])", "")
                If drGrandTotal("Discount") = 0 Then dtSubGroupItemList.Columns.Remove("Discount")
                drGrandTotal("Gross Amount") = dtSubGroupItemList.Compute("SUM([Gross Amount])", "")

                dtSubGroupItemList.Rows.Add(drGrandTotal)
                Return dtSubGroupItemList
            End If

            ' A single row cannot form sections, so it gets one grand total labelled "Total"
            ' instead of a subtotal plus total.
            If dtSubGroupItemList.Rows.Count = 1 Then
                If dtSubGroupItemList.Columns.Contains("SectionAutoID") = True Then dtSubGroupItemList.Columns.Remove("SectionAutoID")
                If dtSubGroupItemList.Columns.Contains("ItemSubGroupID") = True Then dtSubGroupItemList.Columns.Remove("ItemSubGroupID")

                Dim drGrandTotal As DataRow = dtSubGroupItemList.NewRow
                drGrandTotal("Section Title") = "Total"
                drGrandTotal("Item Amount") = dtSubGroupItemList.Compute("SUM([Item Amount])", "")
                drGrandTotal("VAT Effective Amount") = dtSubGroupItemList.Compute("SUM([VAT Effective Amount])", "")
                If drGrandTotal("VAT Effective Amount") = 0 Then dtSubGroupItemList.Columns.Remove("VAT Effective Amount")
                drGrandTotal("Service Tax Effective Amount") = dtSubGroupItemList.Compute("SUM([Service Tax Effective Amount])", "")
                If drGrandTotal("Service Tax Effective Amount") = 0 Then dtSubGroupItemList.Columns.Remove("Service Tax Effective Amount")
                drGrandTotal("VAT") = dtSubGroupItemList.Compute("SUM([VAT])", "")
                If drGrandTotal("VAT") = 0 Then dtSubGroupItemList.Columns.Remove("VAT")
                drGrandTotal("Service TAX") = dtSubGroupItemList.Compute("SUM([Service TAX])", "")
                If drGrandTotal("Service TAX") = 0 Then dtSubGroupItemList.Columns.Remove("Service TAX")
                drGrandTotal("Service Charges") = dtSubGroupItemList.Compute("SUM([Service Charges])", "")
                If drGrandTotal("Service Charges") = 0 Then dtSubGroupItemList.Columns.Remove("Service Charges")
                drGrandTotal("Discount") = dtSubGroupItemList.Compute("SUM([Discount])", "")
                If drGrandTotal("Discount") = 0 Then dtSubGroupItemList.Columns.Remove("Discount")
                drGrandTotal("Gross Amount") = dtSubGroupItemList.Compute("SUM([Gross Amount])", "")

                dtSubGroupItemList.Rows.Add(drGrandTotal)
                Return dtSubGroupItemList
            End If

            ' The walk below gets its order from Select's sort argument, not from this view. Rows
            ' group by section only if sorting by title keeps each SectionAutoID's rows together.
            dtSubGroupItemList.DefaultView.Sort = "[Section Title]"
            ' The current section is seeded from the first sorted row before the sorted walk
            ' starts.
            Dim sSectionAutoID As String = dtSubGroupItemList.Select("", "[Section Title]")(0)("SectionAutoID").ToString
            ' sSectionTitle starts as Nothing. This is never printed, because the first row always
            ' matches the seeded section ID and so cannot trigger a subtotal.
            Dim sSectionTitle As String = Nothing
            Dim dTotalItemAmount As Double = 0

            ' Clone copies only the columns. The output is rebuilt row by row with subtotal rows
            ' placed between sections.
            dtaDayWiseSubGroupItemList = dtSubGroupItemList.Clone


            For Each drRow As DataRow In dtSubGroupItemList.Select("", "[Section Title]")
                ' Control break on section. For sorted rows A1, A2 (section 1) and B1 (section 2),
                ' A1 and A2 are copied, then B1 triggers an "A Total" row before B1 is copied.
                If sSectionAutoID <> drRow("SectionAutoID").ToString Then
                    Dim drTotal As DataRow = dtaDayWiseSubGroupItemList.NewRow
                    drTotal("Section Title") = sSectionTitle + " Total"
                    ' -99 marks subtotal rows. The grand total later sums only rows with this ID,
                    ' so detail rows must never carry it.
                    drTotal("ItemSubGroupID") = -99
                    ' Each sum reads the source table, not the output table, filtered by the
                    ' previous section's ID. sSectionAutoID is updated only after the copy below.
                    drTotal("Item Amount") = dtSubGroupItemList.Compute("SUM([Item Amount])", "SectionAutoID='" & sSectionAutoID & "'")
                    drTotal("VAT Effective Amount") = dtSubGroupItemList.Compute("SUM([VAT Effective Amount])", "SectionAutoID='" & sSectionAutoID & "'")
                    drTotal("Service Tax Effective Amount") = dtSubGroupItemList.Compute("SUM([Service Tax Effective Amount])", "SectionAutoID='" & sSectionAutoID & "'")
                    drTotal("VAT") = dtSubGroupItemList.Compute("SUM([VAT])", "SectionAutoID='" & sSectionAutoID & "'")
                    drTotal("Service TAX") = dtSubGroupItemList.Compute("SUM([Service TAX])", "SectionAutoID='" & sSectionAutoID & "'")
                    drTotal("Service Charges") = dtSubGroupItemList.Compute("SUM([Service Charges])", "SectionAutoID='" & sSectionAutoID & "'")
                    drTotal("Discount") = dtSubGroupItemList.Compute("SUM([Discount])", "SectionAutoID='" & sSectionAutoID & "'")
                    drTotal("Gross Amount") = dtSubGroupItemList.Compute("SUM([Gross Amount])", "SectionAutoID='" & sSectionAutoID & "'")

                    dtaDayWiseSubGroupItemList.Rows.Add(drTotal)
                End If

                ' ImportRow copies the detail row with its values into the output table after any
                ' subtotal, so a subtotal always comes before the next section's rows.
                dtaDayWiseSubGroupItemList.ImportRow(drRow)

                sSectionAutoID = drRow("SectionAutoID").ToString
                sSectionTitle = drRow("Section Title").ToString
            Next

            ' The last section is never followed by a change of ID, so its subtotal is added here
            ' after the loop.
            Dim drTotal2 As DataRow = dtaDayWiseSubGroupItemList.NewRow
            drTotal2("Section Title") = sSectionTitle + " Total"
            drTotal2("ItemSubGroupID") = -99
            drTotal2("Item Amount") = dtSubGroupItemList.Compute("SUM([Item Amount])", "SectionAutoID='" & sSectionAutoID & "'")
            drTotal2("VAT Effective Amount") = dtSubGroupItemList.Compute("SUM([VAT Effective Amount])", "SectionAutoID='" & sSectionAutoID & "'")
            drTotal2("Service Tax Effective Amount") = dtSubGroupItemList.Compute("SUM([Service Tax Effective Amount])", "SectionAutoID='" & sSectionAutoID & "'")
            drTotal2("VAT") = dtSubGroupItemList.Compute("SUM([VAT])", "SectionAutoID='" & sSectionAutoID & "'")
            drTotal2("Service TAX") = dtSubGroupItemList.Compute("SUM([Service TAX])", "SectionAutoID='" & sSectionAutoID & "'")
            drTotal2("Service Charges") = dtSubGroupItemList.Compute("SUM([Service Charges])", "SectionAutoID='" & sSectionAutoID & "'")
            drTotal2("Discount") = dtSubGroupItemList.Compute("SUM([Discount])", "SectionAutoID='" & sSectionAutoID & "'")
            drTotal2("Gross Amount") = dtSubGroupItemList.Compute("SUM([Gross Amount])", "SectionAutoID='" & sSectionAutoID & "'")

            dtaDayWiseSubGroupItemList.Rows.Add(drTotal2)
            Dim drGrandTotaldtaDayWiseSubGroupItemList As DataRow = dtaDayWiseSubGroupItemList.NewRow
            drGrandTotaldtaDayWiseSubGroupItemList("Section Title") = "Total"

            ' Summing only the -99 subtotal rows gives the grand total without counting detail
            ' rows twice. With subtotals of 300 and 200, Item Amount becomes 500.
            drGrandTotaldtaDayWiseSubGroupItemList("Item Amount") = dtaDayWiseSubGroupItemList.Compute("SUM([Item Amount])", "ItemSubGroupID=-99")
            drGrandTotaldtaDayWiseSubGroupItemList("VAT Effective Amount") = dtaDayWiseSubGroupItemList.Compute("SUM([VAT Effective Amount])", "ItemSubGroupID=-99")
            ' Zero-sum columns are removed from the output table, so the subtotal rows lose those
            ' columns as well.
            If drGrandTotaldtaDayWiseSubGroupItemList("VAT Effective Amount") = 0 Then dtaDayWiseSubGroupItemList.Columns.Remove("VAT Effective Amount")
            drGrandTotaldtaDayWiseSubGroupItemList("Service Tax Effective Amount") = dtaDayWiseSubGroupItemList.Compute("SUM([Service Tax Effective Amount])", "ItemSubGroupID=-99")
            If drGrandTotaldtaDayWiseSubGroupItemList("Service Tax Effective Amount") = 0 Then dtaDayWiseSubGroupItemList.Columns.Remove("Service Tax Effective Amount")
            drGrandTotaldtaDayWiseSubGroupItemList("VAT") = dtaDayWiseSubGroupItemList.Compute("SUM([VAT])", "ItemSubGroupID=-99")
            If drGrandTotaldtaDayWiseSubGroupItemList("VAT") = 0 Then dtaDayWiseSubGroupItemList.Columns.Remove("VAT")
            drGrandTotaldtaDayWiseSubGroupItemList("Service TAX") = dtaDayWiseSubGroupItemList.Compute("SUM([Service TAX])", "ItemSubGroupID=-99")
            If drGrandTotaldtaDayWiseSubGroupItemList("Service TAX") = 0 Then dtaDayWiseSubGroupItemList.Columns.Remove("Service TAX")
            drGrandTotaldtaDayWiseSubGroupItemList("Service Charges") = dtaDayWiseSubGroupItemList.Compute("SUM([Service Charges])", "ItemSubGroupID=-99")
            If drGrandTotaldtaDayWiseSubGroupItemList("Service Charges") = 0 Then dtaDayWiseSubGroupItemList.Columns.Remove("Service Charges")
            drGrandTotaldtaDayWiseSubGroupItemList("Discount") = dtaDayWiseSubGroupItemList.Compute("SUM([Discount])", "ItemSubGroupID=-99")
            If drGrandTotaldtaDayWiseSubGroupItemList("Discount") = 0 Then dtaDayWiseSubGroupItemList.Columns.Remove("Discount")
            drGrandTotaldtaDayWiseSubGroupItemList("Gross Amount") = dtaDayWiseSubGroupItemList.Compute("SUM([Gross Amount])", "ItemSubGroupID=-99")

            dtaDayWiseSubGroupItemList.Rows.Add(drGrandTotaldtaDayWiseSubGroupItemList)

            ' The ID columns are removed only now because the -99 filter above still needs
            ' ItemSubGroupID.
            If dtaDayWiseSubGroupItemList.Columns.Contains("SectionAutoID") = True Then dtaDayWiseSubGroupItemList.Columns.Remove("SectionAutoID")
            If dtaDayWiseSubGroupItemList.Columns.Contains("ItemSubGroupID") = True Then dtaDayWiseSubGroupItemList.Columns.Remove("ItemSubGroupID")

        Catch exp As Exception
            ' ShowError receives the VB Err object, not exp. Execution then continues to the final
            ' Return.
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
        ' After an error, this returns whatever the output table holds at that point. That is an
        ' empty table if the failure happened before the clone step.
        Return dtaDayWiseSubGroupItemList

    End Function

    ''' <summary>
    ''' The flag only chooses between two stored queries. Sorting, totals and column pruning are the
    ''' same for both.
    ''' </summary>
    Public Function GenerateTaxCollectionReport(ByVal bShowSectionMergeTaxCollection As Boolean) As DataTable
        Dim dtTaxCollection As New DataTable
        Try

            If bShowSectionMergeTaxCollection = True Then
                _MySQL = LiveLineD20.DLLObjects.LoadQuery.GetQuery(flgPOS20.REP_analReportSectionMergeTaxCollection)
            Else
                _MySQL = LiveLineD20.DLLObjects.LoadQuery.GetQuery(flgPOS20.REP_analReportTaxCollection)
            End If
            _MySQL = ReplaceVariable(_MySQL)
            dtTaxCollection = LiveLineD20.DLLObjects.DB.ExecuteQuery(_MySQL)

            ' Setting the sort alone leaves Rows unordered. ToTable makes the sorted order part of
            ' the returned table, so the total row added below lands after the rate rows.
            dtTaxCollection.DefaultView.Sort = "Tax Title,Tax Percentage"
            dtTaxCollection = dtTaxCollection.DefaultView.ToTable

            ' A total row is added only when there are at least two rate rows, since a single row
            ' would just repeat itself. The total row leaves Tax Title and Tax Percentage empty.
            If dtTaxCollection.Rows.Count > 1 Then
                Dim drTotal As DataRow = dtTaxCollection.NewRow
                drTotal("Item Amount") = dtTaxCollection.Compute("SUM([Item Amount])", "")
                drTotal("Tax Amount") = dtTaxCollection.Compute("SUM([Tax Amount])", "")
                drTotal("Discount") = dtTaxCollection.Compute("SUM([Discount])", "")
                ' Discount is summed before the zero check, so the total row holds it until the
                ' column is removed. Item Amount and Tax Amount are always kept.
                If drTotal("Discount") = 0 Then dtTaxCollection.Columns.Remove("Discount")

                dtTaxCollection.Rows.Add(drTotal)
            End If

        Catch exp As Exception
            ' As in the sub-group report, the error is shown and the table built so far is still
            ' returned.
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
        Return dtTaxCollection
    End Function

End Class
