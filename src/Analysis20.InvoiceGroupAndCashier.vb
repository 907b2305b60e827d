' Builds the report tables for collections by invoice group, per-invoice item details and cashier
' settlements. Each method fetches a numbered query text with DLLObjects.LoadQuery.GetQuery,
' replaces its own placeholder tokens, passes the text through ReplaceVariable and runs it with
' DLLObjects.DB.ExecuteQuery. Most of the work then happens in memory: DataTable.Compute sums the
' columns, a total row is appended, and payment or charge columns whose total is zero are dropped.
' The class field _MySQL holds the query text between these steps, so each call overwrites it. Any
' exception goes to ShowError, and the table as built up to that point is returned.
Imports System.Data
Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions

Partial Public Class Analysis20

    ''' <summary>
    ''' DayWise = True gives one row per invoice date, with amounts summed from invoice-level rows.
    ''' False gives the rows of query 38 unchanged. Either way, a total row is added when more than
    ''' one row comes back.
    ''' </summary>
    Public Function GenerateInvoiceGroupWiseCollectionReport(ByVal iInvoiceGroupID As Integer, ByVal DayWise As Boolean) As DataTable
        Dim dtCollection As New DataTable
        Try
            If DayWise Then
                ' Query 28 supplies the detail rows (dt) that are summed below. Query 118 supplies
                ' the day rows whose amount columns get overwritten.
                _MySQL = DLLObjects.LoadQuery.GetQuery(28)

                ' Both query texts get the same two tokens replaced: settled invoices only, and
                ' the requested invoice group.
                _MySQL = _MySQL.Replace("varIsSettled", "AND IsSettled=1")
                _MySQL = _MySQL.Replace("varInvoiceGroup", " AND tblInvoice30.InvoiceGroupID=" & iInvoiceGroupID & "")

                ' ReplaceVariable runs after this method's own tokens have been replaced.
                _MySQL = ReplaceVariable(_MySQL)

                Dim dt As DataTable
                dt = DLLObjects.DB.ExecuteQuery(_MySQL)

                _MySQL = DLLObjects.LoadQuery.GetQuery(118)

                _MySQL = _MySQL.Replace("varIsSettled", "AND IsSettled=1")
                _MySQL = _MySQL.Replace("varInvoiceGroup", "AND tblInvoice30.InvoiceGroupID=" & iInvoiceGroupID & "")

                _MySQL = ReplaceVariable(_MySQL)

                ' Only the day rows and their Invoice Date values are used from this result. Every
                ' listed amount column is recomputed from dt in the loop below.
                dtCollection = DLLObjects.DB.ExecuteQuery(_MySQL)

                For Each dr As DataRow In dtCollection.Rows
                    With dr
                        ' Each sum filters dt by the day row's Invoice Date rendered as text, so
                        ' the date must format the same way in both tables. For example, two dt
                        ' rows on one date with Invoice Amount 100 and 250 set that day's Invoice
                        ' Amount to 350. A date with no matching dt rows gets DBNull.
                        .Item("Invoice Amount") = dt.Compute("SUM([Invoice Amount])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("VAT") = dt.Compute("SUM([VAT])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Service Tax") = dt.Compute("SUM([Service Tax])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Service Charges") = dt.Compute("SUM([Service Charges])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Discount") = dt.Compute("SUM([Discount])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Net Amount") = dt.Compute("SUM([Net Amount])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Cash") = dt.Compute("SUM([Cash])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Credit Card") = dt.Compute("SUM([Credit Card])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Room Service") = dt.Compute("SUM([Room Service])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Membership") = dt.Compute("SUM([Membership])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Coupon") = dt.Compute("SUM([Coupon])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Credit Only") = dt.Compute("SUM([Credit Only])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Complementary") = dt.Compute("SUM([Complementary])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Other") = dt.Compute("SUM([Other])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Tip") = dt.Compute("SUM([Tip])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")
                        .Item("Guest Count") = dt.Compute("SUM([Guest Count])", "[Invoice Date]='" & dr.Item("Invoice Date").ToString & "'")

                    End With
                Next
                ' The group ID is only a filter key and is not shown in the report. The check
                ' further down covers the other branch.
                dtCollection.Columns.Remove("InvoiceGroupID")
            Else
                _MySQL = DLLObjects.LoadQuery.GetQuery(38)
                ' The token spelled "vatInvoiceGroupID" is the one query 38 uses here. The integer
                ' is converted to text for the replace.
                _MySQL = _MySQL.Replace("vatInvoiceGroupID", iInvoiceGroupID)

                _MySQL = ReplaceVariable(_MySQL)

                dtCollection = DLLObjects.DB.ExecuteQuery(_MySQL)
            End If

            ' Removed only when present. In the day-wise branch it has already been taken out
            ' above.
            If dtCollection.Columns.Contains("InvoiceGroupID") Then dtCollection.Columns.Remove("InvoiceGroupID")

            ' With zero rows or one row, no total row is added and no column is dropped. A single
            ' row already equals its own total.
            If dtCollection.Rows.Count > 1 Then
                Dim drSum As DataRow
                drSum = dtCollection.NewRow
                ' The blank Invoice Date marks this row as the grand total.
                drSum.Item("Invoice Date") = ""
                drSum.Item("Invoice Amount") = dtCollection.Compute("SUM([Invoice Amount])", "")
                drSum.Item("VAT") = dtCollection.Compute("SUM([VAT])", "")
                ' A zero total means the column has no value on any row, so the column is removed
                ' to keep the report narrow. Invoice Amount and Net Amount are never removed.
                If drSum.Item("VAT") = 0 Then
                    dtCollection.Columns.Remove("VAT")
                End If
                ' Column lookup by name ignores case, so "Service TAX" finds the "Service Tax"
                ' column.
                drSum.Item("Service TAX") = dtCollection.Compute("SUM([Service TAX])", "")
                If drSum.Item("Service TAX") = 0 Then
                    dtCollection.Columns.Remove("Service TAX")
                End If
                drSum.Item("Service Charges") = dtCollection.Compute("SUM([Service Charges])", "")
                If drSum.Item("Service Charges") = 0 Then
                    dtCollection.Columns.Remove("Service Charges")
                End If
                drSum.Item("Discount") = dtCollection.Compute("SUM([Discount])", "")
                If drSum.Item("Discount") = 0 Then
                    dtCollection.Columns.Remove("Discount")
                End If
                drSum.Item("Net Amount") = dtCollection.Compute("SUM([Net Amount])", "")
                drSum.Item("Cash") = dtCollection.Compute("SUM([Cash])", "")
                If drSum.Item("Cash") = 0 Then
                    dtCollection.Columns.Remove("Cash")
                End If
                drSum.Item("Credit Card") = dtCollection.Compute("SUM([Credit Card])", "")
                If drSum.Item("Credit Card") = 0 Then
                    dtCollection.Columns.Remove("Credit Card")
                End If
                drSum.Item("Room Service") = dtCollection.Compute("SUM([Room Service])", "")
                If drSum.Item("Room Service") = 0 Then
                    dtCollection.Columns.Remove("Room Service")
                End If
                drSum.Item("Membership") = dtCollection.Compute("SUM([Membership])", "")
                If drSum.Item("Membership") = 0 Then
                    dtCollection.Columns.Remove("Membership")
                End If
                drSum.Item("Coupon") = dtCollection.Compute("SUM([Coupon])", "")
                If drSum.Item("Coupon") = 0 Then
                    dtCollection.Columns.Remove("Coupon")
                End If
                drSum.Item("Credit Only") = dtCollection.Compute("SUM([Credit Only])", "")
                If drSum.Item("Credit Only") = 0 Then
                    dtCollection.Columns.Remove("Credit Only")
                End If
                drSum.Item("Complementary") = dtCollection.Compute("SUM([Complementary])", "")
                If drSum.Item("Complementary") = 0 Then
                    dtCollection.Columns.Remove("Complementary")
                End If
                drSum.Item("Other") = dtCollection.Compute("SUM([Other])", "")
                If drSum.Item("Other") = 0 Then
                    dtCollection.Columns.Remove("Other")
                End If
                drSum.Item("Tip") = dtCollection.Compute("SUM([Tip])", "")
                If drSum.Item("Tip") = 0 Then
                    dtCollection.Columns.Remove("Tip")
                End If
                drSum.Item("Guest Count") = dtCollection.Compute("SUM([Guest Count])", "")
                If drSum.Item("Guest Count") = 0 Then
                    dtCollection.Columns.Remove("Guest Count")
                End If

                ' Only some query results carry this column. It is summed but never dropped for
                ' being zero.
                If dtCollection.Columns.Contains("Total Paid Amount") Then
                    drSum.Item("Total Paid Amount") = dtCollection.Compute("SUM([Total Paid Amount])", "")
                End If
                ' The total row is added last, so none of the Compute calls above include it.
                dtCollection.Rows.Add(drSum)
            End If

        Catch ex As Exception
            ' The caller receives dtCollection as it stands, which may be empty or only partly
            ' totalled.
            ShowError(Err)
        End Try
        Return dtCollection
    End Function

    ''' <summary>
    ''' Lays out query 39's item rows as one block per invoice. The first row of each block carries
    ''' the invoice's summed amounts and its first item. Each further item gets a row holding only
    ''' Quantity and Full Item Name. Every block ends with a blank row, and a grand total row is
    ''' appended at the end.
    ''' </summary>
    Public Function GenerateCollectionWithItemDetails() As DataTable
        Dim dtCollection As New DataTable
        Dim dtCollectionReport As New DataTable
        Dim DTst1 As DataTable = New DataTable
        Dim DRst1 As DataRow = Nothing
        Try
            _MySQL = DLLObjects.LoadQuery.GetQuery(39)

            _MySQL = ReplaceVariable(_MySQL)
            dtCollection = DLLObjects.DB.ExecuteQuery(_MySQL)

            ' Both clones copy only the schema. dtCollectionReport then receives a copy of every
            ' row and is used for the per-invoice Select. DTst1 is filled with the laid-out rows
            ' and is what gets returned.
            dtCollectionReport = dtCollection.Clone
            DTst1 = dtCollection.Clone

            For Each dr As DataRow In dtCollection.Rows
                dtCollectionReport.ImportRow(dr)
            Next

            ' sTemp holds the last invoice number laid out. Rows of one invoice must arrive one
            ' after another for that invoice to be laid out only once.
            Dim sTemp As String = Nothing
            For Each dr As DataRow In dtCollection.Rows
                Dim bFirst As Boolean
                ' Any further row of the invoice just handled is skipped, because the whole
                ' invoice was already written out when its first row was reached.
                If dr.Item("Invoice Number").ToString = sTemp Then

                Else
                    DRst1 = DTst1.NewRow
                    DRst1.Item("Check In Date Time") = dr.Item("Check In Date Time").ToString
                    DRst1.Item("Invoice Number") = dr.Item("Invoice Number").ToString
                    DRst1.Item("Group Title") = dr.Item("Group Title").ToString
                    ' Each invoice-level amount is the sum over all item rows with this invoice
                    ' number. For example, item rows with Item Amount 40 and 60 give 100 on the
                    ' header row.
                    DRst1.Item("Item Amount") = dtCollection.Compute("SUM([Item Amount])", "[Invoice Number]='" & dr.Item("Invoice Number") & "'")
                    DRst1.Item("VAT") = dtCollection.Compute("SUM(VAT)", "[Invoice Number]='" & dr.Item("Invoice Number") & "'")
                    DRst1.Item("Service Tax") = dtCollection.Compute("SUM([Service Tax])", "[Invoice Number]='" & dr.Item("Invoice Number") & "'")
                    DRst1.Item("Service Charges") = dtCollection.Compute("SUM([Service Charges])", "[Invoice Number]='" & dr.Item("Invoice Number") & "'")
                    DRst1.Item("Discount") = dtCollection.Compute("SUM(Discount)", "[Invoice Number]='" & dr.Item("Invoice Number") & "'")
                    DRst1.Item("Net Amount") = dtCollection.Compute("SUM([Net Amount])", "[Invoice Number]='" & dr.Item("Invoice Number") & "'")
                    bFirst = True
                    ' The Select also returns the current row, so it always yields at least one
                    ' item. The first item is written into the header row built above (bFirst).
                    ' Later items get fresh rows.
                    For Each drSub As DataRow In dtCollectionReport.Select("[Invoice Number]='" & dr.Item("Invoice Number") & "'")
                        If Not bFirst Then DRst1 = DTst1.NewRow
                        DRst1.Item("Quantity") = drSub.Item("Quantity").ToString
                        DRst1.Item("Full Item Name") = drSub.Item("Full Item Name").ToString
                        DTst1.Rows.Add(DRst1)
                        bFirst = False
                    Next
                    ' This empty row separates invoice blocks in the output.
                    DRst1 = DTst1.NewRow
                    DTst1.Rows.Add(DRst1)
                    sTemp = dr.Item("Invoice Number").ToString
                End If
            Next

            ' Every invoice adds at least an item row and a blank row. So any non-empty result
            ' gets the total row, and an empty one does not.
            If DTst1.Rows.Count > 1 Then
                Dim drSum As DataRow
                drSum = DTst1.NewRow
                ' Totals come from the original item rows in dtCollection, not from DTst1. That
                ' way, the blank separator rows and the item-only rows do not affect the sums.
                drSum.Item("Item Amount") = dtCollection.Compute("SUM([Item Amount])", "")
                drSum.Item("VAT") = dtCollection.Compute("SUM(VAT)", "")
                If drSum.Item("VAT") = 0 Then
                    DTst1.Columns.Remove("VAT")
                End If
                drSum.Item("Service Tax") = dtCollection.Compute("SUM([Service Tax])", "")
                If drSum.Item("Service Tax") = 0 Then
                    DTst1.Columns.Remove("Service Tax")
                End If
                drSum.Item("Service Charges") = dtCollection.Compute("SUM([Service Charges])", "")

                If drSum.Item("Service Charges") = 0 Then
                    DTst1.Columns.Remove("Service Charges")
                End If
                drSum.Item("Discount") = dtCollection.Compute("SUM(Discount)", "")
                If drSum.Item("Discount") = 0 Then
                    DTst1.Columns.Remove("Discount")
                End If
                drSum.Item("Net Amount") = dtCollection.Compute("SUM([Net Amount])", "")
                ' The grand total row has no Invoice Number, which sets it apart from the header
                ' rows.
                DTst1.Rows.Add(drSum)
            End If
        Catch ex As Exception
            ' On failure, DTst1 is returned with whatever rows were added before the error.
            ShowError(Err)
        End Try
        Return DTst1
    End Function

    ''' <summary>
    ''' Lists settlements from query 41, optionally limited to one user. A total row is appended
    ''' when there are two or more rows.
    ''' </summary>
    Public Function GenerateCashier(ByVal sUserAutoID As String) As DataTable
        Dim dt As New DataTable
        Try
            _MySQL = DLLObjects.LoadQuery.GetQuery(41)
            ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string.
            ' So both Nothing and "" take the no-filter branch.
            If sUserAutoID <> Nothing Then
                ' Single quotes in the user ID are doubled so the value stays inside its SQL
                ' string literal.
                _MySQL = _MySQL.Replace("varUserCondition", "AND tblSettlement30.UserAutoID='" & sUserAutoID.Replace("'", "''") & "'")
            Else
                ' The token becomes a blank, leaving the query unfiltered by user.
                _MySQL = _MySQL.Replace("varUserCondition", " ")
            End If
            _MySQL = ReplaceVariable(_MySQL)
            dt = DLLObjects.DB.ExecuteQuery(_MySQL)
            ' Amount is always kept. Each payment mode and Guest Count is dropped when its total
            ' is zero. For example, with no tips on any row, the Tip column disappears.
            If dt.Rows.Count > 1 Then
                Dim drSum As DataRow
                drSum = dt.NewRow
                drSum.Item("Amount") = dt.Compute("SUM(Amount)", "")
                drSum.Item("Cash") = dt.Compute("SUM(Cash)", "")
                If drSum.Item("Cash") = 0 Then dt.Columns.Remove("Cash")
                drSum.Item("Credit Card") = dt.Compute("SUM([Credit Card])", "")
                If drSum.Item("Credit Card") = 0 Then dt.Columns.Remove("Credit Card")
                drSum.Item("Room Service") = dt.Compute("SUM([Room Service])", "")
                If drSum.Item("Room Service") = 0 Then dt.Columns.Remove("Room Service")
                drSum.Item("Membership") = dt.Compute("SUM(Membership)", "")
                If drSum.Item("Membership") = 0 Then dt.Columns.Remove("Membership")
                drSum.Item("Coupon") = dt.Compute("SUM(Coupon)", "")
                If drSum.Item("Coupon") = 0 Then dt.Columns.Remove("Coupon")
                drSum.Item("Credit Only") = dt.Compute("SUM([Credit Only])", "")
                If drSum.Item("Credit Only") = 0 Then dt.Columns.Remove("Credit Only")
                drSum.Item("Complementary") = dt.Compute("SUM(Complementary)", "")
                If drSum.Item("Complementary") = 0 Then dt.Columns.Remove("Complementary")
                drSum.Item("Other") = dt.Compute("SUM(Other)", "")
                If drSum.Item("Other") = 0 Then dt.Columns.Remove("Other")
                drSum.Item("Tip") = dt.Compute("SUM(Tip)", "")
                If drSum.Item("Tip") = 0 Then dt.Columns.Remove("Tip")
                drSum.Item("Guest Count") = dt.Compute("SUM([Guest Count])", "")
                If drSum.Item("Guest Count") = 0 Then dt.Columns.Remove("Guest Count")
                ' The total row is added after every sum has been computed, so it is not counted
                ' in them.
                dt.Rows.Add(drSum)
            End If
        Catch ex As Exception
            ' On error, dt is returned as it was at the point of failure.
            ShowError(Err)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Runs query 53 with only ReplaceVariable applied and totals it the same way as
    ''' GenerateCashier.
    ''' </summary>
    Public Function GenerateCashierSummary() As DataTable
        Dim dt As New DataTable
        Try
            _MySQL = DLLObjects.LoadQuery.GetQuery(53)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DLLObjects.DB.ExecuteQuery(_MySQL)
            ' Unlike the other reports, a total row is added even when the query returns a single
            ' row. Zero rows still get no total row.
            If dt.Rows.Count > 0 Then
                Dim drSum As DataRow
                drSum = dt.NewRow
                drSum.Item("Amount") = dt.Compute("SUM(Amount)", "")
                drSum.Item("Cash") = dt.Compute("SUM(Cash)", "")
                ' Same rule as GenerateCashier: payment columns and Guest Count whose total is
                ' zero are removed, and Amount stays.
                If drSum.Item("Cash") = 0 Then dt.Columns.Remove("Cash")
                drSum.Item("Credit Card") = dt.Compute("SUM([Credit Card])", "")
                If drSum.Item("Credit Card") = 0 Then dt.Columns.Remove("Credit Card")
                drSum.Item("Room Service") = dt.Compute("SUM([Room Service])", "")
                If drSum.Item("Room Service") = 0 Then dt.Columns.Remove("Room Service")
                drSum.Item("Membership") = dt.Compute("SUM(Membership)", "")
                If drSum.Item("Membership") = 0 Then dt.Columns.Remove("Membership")
                drSum.Item("Coupon") = dt.Compute("SUM(Coupon)", "")
                If drSum.Item("Coupon") = 0 Then dt.Columns.Remove("Coupon")
                drSum.Item("Credit Only") = dt.Compute("SUM([Credit Only])", "")
                If drSum.Item("Credit Only") = 0 Then dt.Columns.Remove("Credit Only")
                drSum.Item("Complementary") = dt.Compute("SUM(Complementary)", "")
                If drSum.Item("Complementary") = 0 Then dt.Columns.Remove("Complementary")
                drSum.Item("Other") = dt.Compute("SUM(Other)", "")
                If drSum.Item("Other") = 0 Then dt.Columns.Remove("Other")
                drSum.Item("Tip") = dt.Compute("SUM(Tip)", "")
                If drSum.Item("Tip") = 0 Then dt.Columns.Remove("Tip")
                drSum.Item("Guest Count") = dt.Compute("SUM([Guest Count])", "")
                If drSum.Item("Guest Count") = 0 Then dt.Columns.Remove("Guest Count")
                dt.Rows.Add(drSum)
            End If
        Catch ex As Exception
            ' Errors are reported through ShowError, and dt is returned as it stands.
            ShowError(Err)
        End Try
        Return dt
    End Function

End Class
