' Builds two report tables from stored query templates. The item-wise report fills filter tokens
' in two templates, runs both, copies quantities per invoice type from the detailed result into
' the matching summary rows by full item name, and then appends a totals row. The collection
' report either sums detail figures into rows grouped by invoice group and day, or runs a single
' query. It then appends a totals row and drops amount columns whose total is zero. Both methods
' overwrite the class field _MySQL on every call, so they should not run at the same time.
Imports LiveLineD20
Imports LiveLineD2XA

Partial Public Class Analysis20

    ''' <summary>
    ''' Each numeric filter equal to _PromptUnAvailableValue means no filter. A string filter that
    ''' is Nothing, or empty (VB treats the two as equal here), also means no filter. Errors are
    ''' reported and do not propagate, and the table is returned as far as it was built.
    ''' </summary>
    Function GenerateItemWiseSales(ByVal iCategoryID As Integer, ByVal iGroupID As Integer, ByVal iSubGroupID As Integer, ByVal sMenuItemAutoID As String, ByVal iPriceList As Integer, ByVal sSalePersonAutoID As String) As DataTable
        Dim dt As DataTable = New DataTable
        Try
            Dim dtDetailed As DataTable, foundRows() As DataRow, dr As DataRow
            Dim _MySQLDetailed As String
            ' Queries 150 and 151 get identical filter clauses, so the detail rows cover the same
            ' items as the summary rows. If the two disagreed, quantities would be copied for the
            ' wrong set.
            _MySQL = LoadQuery.GetQuery(150)
            _MySQLDetailed = LoadQuery.GetQuery(151)

            _MySQL = ReplaceVariable(_MySQL)
            _MySQLDetailed = ReplaceVariable(_MySQLDetailed)

            If iCategoryID <> _PromptUnAvailableValue Then
                ' With iCategoryID = 5 the token becomes " AND ItemCategoryID =5". Without a
                ' filter the token is removed, so the template still parses. The leading space
                ' keeps the clause apart from the text before it.
                _MySQL = _MySQL.Replace("varCategoryID", " AND ItemCategoryID =" & iCategoryID)
                _MySQLDetailed = _MySQLDetailed.Replace("varCategoryID", " AND ItemCategoryID =" & iCategoryID)
            Else
                _MySQL = _MySQL.Replace("varCategoryID", "")
                _MySQLDetailed = _MySQLDetailed.Replace("varCategoryID", "")
            End If

            If iGroupID <> _PromptUnAvailableValue Then
                _MySQL = _MySQL.Replace("varGroupID", " AND ItemGroupID =" & iGroupID)
                _MySQLDetailed = _MySQLDetailed.Replace("varGroupID", " AND ItemGroupID =" & iGroupID)
            Else
                _MySQL = _MySQL.Replace("varGroupID", "")
                _MySQLDetailed = _MySQLDetailed.Replace("varGroupID", "")
            End If

            If iSubGroupID <> _PromptUnAvailableValue Then
                _MySQL = _MySQL.Replace("varSubGroupID", " AND ItemSubGroupID =" & iSubGroupID)
                _MySQLDetailed = _MySQLDetailed.Replace("varSubGroupID", " AND ItemSubGroupID =" & iSubGroupID)
            Else
                _MySQL = _MySQL.Replace("varSubGroupID", "")
                _MySQLDetailed = _MySQLDetailed.Replace("varSubGroupID", "")
            End If

            If sMenuItemAutoID <> Nothing Then
                ' Single quotes are doubled, so an ID such as A'B is written as 'A''B' and stays
                ' inside the SQL literal.
                _MySQL = _MySQL.Replace("varMenuItemAutoID", " AND ItemAutoID ='" & sMenuItemAutoID.Replace("'", "''") & "'")
                _MySQLDetailed = _MySQLDetailed.Replace("varMenuItemAutoID", " AND ItemAutoID ='" & sMenuItemAutoID.Replace("'", "''") & "'")
            Else
                _MySQL = _MySQL.Replace("varMenuItemAutoID", "")
                _MySQLDetailed = _MySQLDetailed.Replace("varMenuItemAutoID", "")
            End If

            If iPriceList <> _PromptUnAvailableValue Then
                ' The token is spelled vatPriceListTitleID, and the templates must contain it with
                ' exactly that spelling for the price list filter to apply.
                _MySQL = _MySQL.Replace("vatPriceListTitleID", " AND PriceListTitleID =" & iPriceList)
                _MySQLDetailed = _MySQLDetailed.Replace("vatPriceListTitleID", " AND PriceListTitleID =" & iPriceList)
            Else
                _MySQL = _MySQL.Replace("vatPriceListTitleID", "")
                _MySQLDetailed = _MySQLDetailed.Replace("vatPriceListTitleID", "")
            End If

            If sSalePersonAutoID <> Nothing Then
                ' Quoting works the same way as for the menu item filter above.
                _MySQL = _MySQL.Replace("varSalePersonAutoID", " AND SalePersonAutoID ='" & sSalePersonAutoID.Replace("'", "''") & "'")
                _MySQLDetailed = _MySQLDetailed.Replace("varSalePersonAutoID", " AND SalePersonAutoID ='" & sSalePersonAutoID.Replace("'", "''") & "'")
            Else
                _MySQL = _MySQL.Replace("varSalePersonAutoID", "")
                _MySQLDetailed = _MySQLDetailed.Replace("varSalePersonAutoID", "")
            End If

            ' dt is the summary that is returned. dtDetailed is used only as a lookup source for
            ' the three quantity columns.
            dt = DB.ExecuteQuery(_MySQL)
            dtDetailed = DB.ExecuteQuery(_MySQLDetailed)

            foundRows = Nothing

            For Each dr In dt.Rows
                'Chargeable Qty
                foundRows = dtDetailed.Select("InvoiceTypeID=" & AppEnums.InvoiceTypeID.STANDARD & " AND [Full Item Name]='" & dr("Full Item Name").ToString.Replace("'", "''") & "'")
                If foundRows.Length > 0 Then
                    dr("Chargeable Quantity") = foundRows(0)("Item Quantity")
                End If

                'Complementary Qty
                foundRows = dtDetailed.Select("InvoiceTypeID=" & AppEnums.InvoiceTypeID.COMPLEMENTRY & " AND [Full Item Name]='" & dr("Full Item Name").ToString.Replace("'", "''") & "'")
                If foundRows.Length > 0 Then
                    dr("Complementary Quantity") = foundRows(0)("Item Quantity")
                End If

                'Non Chargeable
                foundRows = dtDetailed.Select("InvoiceTypeID=" & AppEnums.InvoiceTypeID.NON_CHARGEABLE & " AND [Full Item Name]='" & dr("Full Item Name").ToString.Replace("'", "''") & "'")
                If foundRows.Length > 0 Then
                    dr("Non Chargeable Quantity") = foundRows(0)("Item Quantity")
                End If
            Next

            ' A totals row is added only when there are two or more item rows, because a single
            ' row needs no total. The name columns in the footer stay empty.
            If dt.Rows.Count > 1 Then
                Dim drFooter As DataRow = dt.NewRow
                ' Compute returns DBNull when every value is null. ToString gives an empty string
                ' and Val turns it into 0, so such a column counts as zero and is dropped.
                drFooter("Chargeable Quantity") = Val(dt.Compute("SUM([Chargeable Quantity])", "").ToString)
                ' Removing the column also removes it from the detached drFooter, so the later
                ' assignments must only touch columns that still exist. For example, sums of 12
                ' chargeable and 0 complementary keep Chargeable Quantity and drop Complementary
                ' Quantity. Total Quantity is never dropped.
                If drFooter("Chargeable Quantity") = 0 Then dt.Columns.Remove("Chargeable Quantity")
                drFooter("Complementary Quantity") = Val(dt.Compute("SUM([Complementary Quantity])", "").ToString)
                If drFooter("Complementary Quantity") = 0 Then dt.Columns.Remove("Complementary Quantity")
                drFooter("Non Chargeable Quantity") = Val(dt.Compute("SUM([Non Chargeable Quantity])", "").ToString)
                If drFooter("Non Chargeable Quantity") = 0 Then dt.Columns.Remove("Non Chargeable Quantity")
                drFooter("Total Quantity") = Val(dt.Compute("SUM([Total Quantity])", "").ToString)
                dt.Rows.Add(drFooter)
            End If

        Catch ex As Exception
            ' The error is shown through the Err object. dt is still returned, possibly empty or
            ' half filled.
            LiveLine20Functions.ShowError(Err)
        End Try
        Return dt
    End Function

#Region "Day Wise Amount"
    ''' <summary>
    ''' sSettlementType is placed unquoted into " AND &lt;value&gt; &gt;0", so it must be a column
    ''' or expression valid in each template. The flag selects between per-day grouped rows and a
    ''' single query.
    ''' </summary>
    Function GenerateCollectionReport(ByVal bShowCollectionSummaryDayWise As Boolean, ByVal sSettlementType As String) As DataTable
        Dim dtr As DataTable = New DataTable
        Try
            If bShowCollectionSummaryDayWise = True Then
                Dim _dtCollectionSummary As DataTable
                Dim SummaryString As String
                Dim dr As DataRow

                ' Query 28 supplies the detail rows that are summed below. Query 118 supplies one
                ' row per invoice group and date, and those rows receive the sums.
                _MySQL = LoadQuery.GetQuery(28)
                _MySQL = _MySQL.Replace("varIsSettled", " AND " & (sSettlementType) & " >0")
                _MySQL = _MySQL.Replace("varInvoiceGroup", "")
                _MySQL = ReplaceVariable(_MySQL)
                _dtCollectionSummary = DB.ExecuteQuery(_MySQL)


                _MySQL = LoadQuery.GetQuery(118)
                _MySQL = _MySQL.Replace("varIsSettled", " AND " & (sSettlementType) & " >0")
                _MySQL = _MySQL.Replace("varInvoiceGroup", "")
                _MySQL = ReplaceVariable(_MySQL)
                dtr = DB.ExecuteQuery(_MySQL)

                For Each dr In dtr.Rows
                    With dr
                        'Invoice,Service charges and Tax Total amounts
                        SummaryString = "InvoiceGroupID=" & dr("InvoiceGroupID") & " AND [Invoice Date]='" & dr("Invoice Date").ToString & "'"
                        .Item("Invoice Amount") = _dtCollectionSummary.Compute("SUM([Invoice Amount])", SummaryString)
                        .Item("VAT") = _dtCollectionSummary.Compute("SUM([VAT])", SummaryString)
                        .Item("Service Tax") = _dtCollectionSummary.Compute("SUM([Service Tax])", SummaryString)
                        .Item("Service Charges") = _dtCollectionSummary.Compute("SUM([Service Charges])", SummaryString)
                        .Item("Discount") = _dtCollectionSummary.Compute("SUM([Discount])", SummaryString)
                        .Item("Net Amount") = _dtCollectionSummary.Compute("SUM([Net Amount])", SummaryString)
                        .Item("Cash") = _dtCollectionSummary.Compute("SUM([Cash])", SummaryString)
                        .Item("Credit Card") = _dtCollectionSummary.Compute("SUM([Credit Card])", SummaryString)
                        .Item("Room Service") = _dtCollectionSummary.Compute("SUM([Room Service])", SummaryString)
                        .Item("Membership") = _dtCollectionSummary.Compute("SUM([Membership])", SummaryString)
                        .Item("Coupon") = _dtCollectionSummary.Compute("SUM([Coupon])", SummaryString)
                        .Item("Credit Only") = _dtCollectionSummary.Compute("SUM([Credit Only])", SummaryString)
                        .Item("Complementary") = _dtCollectionSummary.Compute("SUM([Complementary])", SummaryString)
                        .Item("Other") = _dtCollectionSummary.Compute("SUM([Other])", SummaryString)
                        .Item("Tip") = _dtCollectionSummary.Compute("SUM([Tip])", SummaryString)
                        .Item("Guest Count") = _dtCollectionSummary.Compute("SUM([Guest Count])", SummaryString)
                    End With
                Next
                ' InvoiceGroupID is needed only for the matching above, so it is removed before
                ' the table is shown or totalled.
                dtr.Columns.Remove("InvoiceGroupID")
            Else
                ' This branch does not clear a varInvoiceGroup token, and it returns query 24's
                ' rows as they are.
                _MySQL = LoadQuery.GetQuery(24)
                _MySQL = _MySQL.Replace("varIsSettled", " AND " & (sSettlementType) & " >0")
                _MySQL = ReplaceVariable(_MySQL)
                dtr = DB.ExecuteQuery(_MySQL)
            End If

            ' The totals row is added only for two or more rows. Invoice Date is set to an empty
            ' string so the label cell is blank. Invoice Amount and Net Amount are always kept,
            ' while every other amount column is dropped when its total is 0, for example a VAT
            ' total of 0 removes the VAT column.
            If dtr.Rows.Count > 1 Then
                Dim drNew As DataRow
                drNew = dtr.NewRow
                drNew("Invoice Date") = ""
                drNew("Invoice Amount") = dtr.Compute("SUM([Invoice Amount])", "")

                drNew("VAT") = dtr.Compute("SUM([VAT])", "")
                If drNew("VAT") = 0 Then dtr.Columns.Remove("VAT")

                ' DataTable column lookup ignores case when the name is not ambiguous, so "Service
                ' TAX" finds the Service Tax column.
                drNew("Service TAX") = dtr.Compute("SUM([Service TAX])", "")
                If drNew("Service TAX") = 0 Then dtr.Columns.Remove("Service TAX")

                drNew("Service Charges") = dtr.Compute("SUM([Service Charges])", "")
                If drNew("Service Charges") = 0 Then dtr.Columns.Remove("Service Charges")

                drNew("Discount") = dtr.Compute("SUM([Discount])", "")
                If drNew("Discount") = 0 Then dtr.Columns.Remove("Discount")

                drNew("Net Amount") = dtr.Compute("SUM([Net Amount])", "")

                drNew("Cash") = dtr.Compute("SUM([Cash])", "")
                If drNew("Cash") = 0 Then dtr.Columns.Remove("Cash")

                drNew("Credit Card") = dtr.Compute("SUM([Credit Card])", "")
                If drNew("Credit Card") = 0 Then dtr.Columns.Remove("Credit Card")

                drNew("Room Service") = dtr.Compute("SUM([Room Service])", "")
                If drNew("Room Service") = 0 Then dtr.Columns.Remove("Room Service")

                drNew("Membership") = dtr.Compute("SUM([Membership])", "")
                If drNew("Membership") = 0 Then dtr.Columns.Remove("Membership")

                drNew("Coupon") = dtr.Compute("SUM([Coupon])", "")
                If drNew("Coupon") = 0 Then dtr.Columns.Remove("Coupon")

                drNew("Credit Only") = dtr.Compute("SUM([Credit Only])", "")
                If drNew("Credit Only") = 0 Then dtr.Columns.Remove("Credit Only")

                drNew("Complementary") = dtr.Compute("SUM([Complementary])", "")
                If drNew("Complementary") = 0 Then dtr.Columns.Remove("Complementary")

                drNew("Other") = dtr.Compute("SUM([Other])", "")
                If drNew("Other") = 0 Then dtr.Columns.Remove("Other")

                drNew("Tip") = dtr.Compute("SUM([Tip])", "")
                If drNew("Tip") = 0 Then dtr.Columns.Remove("Tip")

                drNew("Guest Count") = dtr.Compute("SUM([Guest Count])", "")
                If drNew("Guest Count") = 0 Then dtr.Columns.Remove("Guest Count")

                ' The totals row is added after the zero columns have been removed, so it carries
                ' only the columns that remain.
                dtr.Rows.Add(drNew)

            End If
        Catch ex As Exception
            ' The error is shown, and dtr is returned in whatever state it reached.
            LiveLine20Functions.ShowError(Err)
        End Try
        Return dtr
    End Function
#End Region

End Class
