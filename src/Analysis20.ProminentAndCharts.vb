' Builds the data behind the prominent, creditor, chart and daily business reports. Each method
' loads a stored SQL template by numeric ID, fills its placeholder tokens from
' _AnalysisParameters, runs it through DB and returns the result: a table for the reports and
' charts, or a rendered report string for the daily summary. Every method overwrites the shared
' _MySQL field and reads _AnalysisParameters, so the parameters must be set before a call. Errors
' go to ShowError, and the method then returns whatever it holds at that point. The daily summary
' runs a chain of queries and merges their totals into one report.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

Partial Public Class Analysis20


    ''' <summary>
    ''' Loads template 51 and fills its placeholders through ReplaceVariable, then may append a
    ''' totals row and drop payment columns that sum to zero, so the output shows only the payment
    ''' types actually used.
    ''' </summary>
    Public Function GenerateProminentReport() As DataTable
        Dim dt As New DataTable
        Try
            _MySQL = LoadQuery.GetQuery(51)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)
            ' The totals row is added only when there are two or more rows. With zero or one row
            ' the table is returned as queried, with no summary line. Example: two bills of 100
            ' and 50 in Total Bill give a totals row of 150.
            If dt.Rows.Count > 1 Then
                Dim dr As DataRow = dt.NewRow
                dr("Total Bill") = dt.Compute("SUM([Total Bill])", "")
                dr("Cash Amount") = dt.Compute("SUM([Cash Amount])", "")
                ' After its sum is stored, any payment column totalling zero is removed from the
                ' table. Total Bill is never removed, so it always stays as the anchor column.
                If dr("Cash Amount") = 0 Then dt.Columns.Remove("Cash Amount")
                dr("Credit Card") = dt.Compute("SUM([Credit Card])", "")
                If dr("Credit Card") = 0 Then dt.Columns.Remove("Credit Card")
                dr("Room Service") = dt.Compute("SUM([Room Service])", "")
                If dr("Room Service") = 0 Then dt.Columns.Remove("Room Service")
                dr("Membership Card") = dt.Compute("SUM([Membership Card])", "")
                If dr("Membership Card") = 0 Then dt.Columns.Remove("Membership Card")
                dr("Coupon") = dt.Compute("SUM([Coupon])", "")
                If dr("Coupon") = 0 Then dt.Columns.Remove("Coupon")
                dr("Credit Only") = dt.Compute("SUM([Credit Only])", "")
                If dr("Credit Only") = 0 Then dt.Columns.Remove("Credit Only")
                dr("Other Amount") = dt.Compute("SUM([Other Amount])", "")
                If dr("Other Amount") = 0 Then dt.Columns.Remove("Other Amount")
                dt.Rows.Add(dr)
            End If
        Catch ex As Exception
            ' On failure the method still returns dt, which is either the empty new table or the
            ' query result that was loaded before the error.
            ShowError(Err)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Works like the prominent report, using template 52, but it keeps every payment column even
    ''' when its total is zero. Its totals row covers only the six non-cash payment columns.
    ''' </summary>
    Public Function GenerateCreditorReport() As DataTable
        Dim dt As New DataTable
        Try
            _MySQL = LoadQuery.GetQuery(52)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)
            If dt.Rows.Count > 1 Then
                Dim dr As DataRow = dt.NewRow
                dr("Credit Card") = dt.Compute("SUM([Credit Card])", "")
                dr("Room Service") = dt.Compute("SUM([Room Service])", "")
                dr("Membership Card") = dt.Compute("SUM([Membership Card])", "")
                dr("Coupon") = dt.Compute("SUM([Coupon])", "")
                dr("Credit Only") = dt.Compute("SUM([Credit Only])", "")
                dr("Other Amount") = dt.Compute("SUM([Other Amount])", "")
                dt.Rows.Add(dr)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Replaces the date, section and status tokens directly rather than through ReplaceVariable.
    ''' The invoice status is fixed at 1.
    ''' </summary>
    Public Function GenerateBarGraph() As DataTable
        Dim dt As New DataTable
        Try
            _MySQL = LoadQuery.GetQuery(198)
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            dt = DB.ExecuteQuery(_MySQL)
        Catch ex As Exception
            ShowError(Err)
        End Try
        ' Assigning to the function name sets the return value, so the table is returned even
        ' after an error is reported.
        GenerateBarGraph = dt
    End Function

    Public Function GenerateGroupPieChart() As DataTable
        Dim dt As New DataTable
        Try
            ' Same token scheme as the bar graph, plus a prompt separator token fixed at 2002. The
            ' sub-group chart uses 2033 instead.
            _MySQL = LoadQuery.GetQuery(199)
            _MySQL = _MySQL.Replace("varPromptSeparator", CStr(2002))
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            dt = DB.ExecuteQuery(_MySQL)
        Catch ex As Exception
            ShowError(Err)
        End Try
        GenerateGroupPieChart = dt
    End Function

    Public Function GenerateSubGroupPieChart() As DataTable
        Dim dt As New DataTable
        Try
            _MySQL = LoadQuery.GetQuery(200)
            _MySQL = _MySQL.Replace("varPromptSeparator", CStr(2033))
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            dt = DB.ExecuteQuery(_MySQL)
        Catch ex As Exception
            ShowError(Err)
        End Try
        GenerateSubGroupPieChart = dt
    End Function

    Public Function GenerateInvoiceGroupPieChart() As DataTable
        Dim dt As New DataTable
        Try
            ' Uses the same date, section and status substitution as the bar graph, with template
            ' 201 and no separator token.
            _MySQL = LoadQuery.GetQuery(201)
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            dt = DB.ExecuteQuery(_MySQL)
        Catch ex As Exception
            ShowError(Err)
        End Try
        GenerateInvoiceGroupPieChart = dt
    End Function
    ''' <summary>
    ''' Builds the daily business summary for the day in ToDate and returns the rendered report
    ''' string. A non-empty UserAutoID limits every query to that user. SaleVariation is inserted
    ''' verbatim into varTodaysStat. The method returns Nothing if there are no sales rows or if
    ''' anything fails.
    ''' </summary>
    Public Function GenerateTodaysBusinessReport(Optional ByVal UserAutoID As String = Nothing, Optional ByVal SaleVariation As String = Nothing) As String
        Dim str As String = Nothing
        Try
            _MySQL = LoadQuery.GetQuery(114)

            ' CDate must be able to parse ToDate. An unparseable date throws, is reported, and
            ' leaves the result as Nothing.
            _MySQL = _MySQL.Replace("varToDate", Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy"))

            _MySQL = _MySQL.Replace("varSectionCondition", _AnalysisParameters.SectionAutoIDs)
            ' For strings, comparing with Nothing treats an empty string as Nothing, so an empty
            ' ID also means no user filter. Single quotes are doubled so the ID stays inside the
            ' SQL literal.
            If UserAutoID <> Nothing Then _MySQL = _MySQL.Replace("varUserCondition", " AND tblInvoice30.UserAutoID='" & UserAutoID.Replace("'", "''") & "'") Else _MySQL = _MySQL.Replace("varUserCondition", "")
            Dim dt As DataTable = DB.ExecuteQuery(_MySQL)
            ' Without first-query rows there is nothing to report, so the method exits early with
            ' Nothing.
            If dt.Rows.Count = 0 Then Return str


            ' Template 115 returns the settlement amounts for the day, one column per payment
            ' type. The loop below turns these into rows.
            _MySQL = LoadQuery.GetQuery(115)

            _MySQL = _MySQL.Replace("varToDate", Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy"))

            _MySQL = _MySQL.Replace("varSectionCondition", _AnalysisParameters.SectionAutoIDs)
            If UserAutoID <> Nothing Then _MySQL = _MySQL.Replace("varUserCondition", " AND tblSettlement30.UserAutoID='" & UserAutoID.Replace("'", "''") & "'") Else _MySQL = _MySQL.Replace("varUserCondition", "")
            Dim dtReciveAmt As DataTable = DB.ExecuteQuery(_MySQL)

            Dim dtRec As New DataTable
            Dim TotalPaidAmt As Double = 0
            dtRec.Columns.Add("Type")
            dtRec.Columns.Add("Amount", Type.GetType("System.Double"))
            ' Each settlement row fans out into one Type/Amount row for every payment column above
            ' zero, and each such amount is added to TotalPaidAmt. Val over ToString turns DBNull
            ' into 0, so null columns are skipped. Example: PaidCashAmount 500 and PaidCreditCard
            ' 300 give two rows and TotalPaidAmt 800.
            For Each drAMt As DataRow In dtReciveAmt.Rows
                If Val(drAMt("PaidCashAmount").ToString) > 0 Then
                    Dim dr As DataRow = dtRec.NewRow
                    dr("Type") = "Cash"
                    dr("Amount") = drAMt("PaidCashAmount")
                    dtRec.Rows.Add(dr)
                    TotalPaidAmt = TotalPaidAmt + drAMt("PaidCashAmount")
                End If

                If Val(drAMt("PaidCreditCard").ToString) > 0 Then
                    Dim dr As DataRow = dtRec.NewRow
                    dr("Type") = "Credit Card"
                    dr("Amount") = drAMt("PaidCreditCard")
                    dtRec.Rows.Add(dr)
                    TotalPaidAmt = TotalPaidAmt + drAMt("PaidCreditCard")
                End If

                If Val(drAMt("PaidRoomService").ToString) > 0 Then
                    Dim dr As DataRow = dtRec.NewRow
                    dr("Type") = "Room Service"
                    dr("Amount") = drAMt("PaidRoomService")
                    dtRec.Rows.Add(dr)
                    TotalPaidAmt = TotalPaidAmt + drAMt("PaidRoomService")
                End If

                If Val(drAMt("PaidMembershipCard").ToString) > 0 Then
                    Dim dr As DataRow = dtRec.NewRow
                    dr("Type") = "Membership Card"
                    dr("Amount") = drAMt("PaidMembershipCard")
                    dtRec.Rows.Add(dr)
                    TotalPaidAmt = TotalPaidAmt + drAMt("PaidMembershipCard")
                End If

                If Val(drAMt("PaidCoupon").ToString) > 0 Then
                    Dim dr As DataRow = dtRec.NewRow
                    dr("Type") = "Coupon"
                    dr("Amount") = drAMt("PaidCoupon")
                    dtRec.Rows.Add(dr)
                    TotalPaidAmt = TotalPaidAmt + drAMt("PaidCoupon")
                End If

                If Val(drAMt("PaidCreditOnly").ToString) > 0 Then
                    Dim dr As DataRow = dtRec.NewRow
                    dr("Type") = "Credit Only"
                    dr("Amount") = drAMt("PaidCreditOnly")
                    dtRec.Rows.Add(dr)
                    TotalPaidAmt = TotalPaidAmt + drAMt("PaidCreditOnly")
                End If

                If Val(drAMt("PaidOtherAmount").ToString) > 0 Then
                    Dim dr As DataRow = dtRec.NewRow
                    dr("Type") = "Other Amount"
                    dr("Amount") = drAMt("PaidOtherAmount")
                    dtRec.Rows.Add(dr)
                    TotalPaidAmt = TotalPaidAmt + drAMt("PaidOtherAmount")
                End If
            Next

            _MySQL = LoadQuery.GetQuery(202)
            ' The date is formatted by FormatText into the form this template expects, so this and
            ' the next three queries cover only the ToDate day. Invoice types 99, 1 and 2 are
            ' passed as one comma-separated list.
            _MySQL = _MySQL.Replace("varDate", LiveLine20Functions.FormatText(_AnalysisParameters.ToDate, FormatType.DateAutoIDSalesMaster, 0))
            _MySQL = _MySQL.Replace("varInvoiceTypeID", CStr(99) & "," & CStr(1) & "," & CStr(2))
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            _MySQL = _MySQL.Replace("varSectionAutoIDs", _AnalysisParameters.SectionAutoIDs)
            If UserAutoID <> Nothing Then _MySQL = _MySQL.Replace("varUserCondition", " AND tblInvoice30.UserAutoID='" & UserAutoID.Replace("'", "''") & "'") Else _MySQL = _MySQL.Replace("varUserCondition", "")
            Dim dtInvoice As DataTable = DB.ExecuteQuery(_MySQL)

            ' Val over ToString makes the DBNull sum of an empty table come out as 0.
            Dim TotalNetAmount As Double = Val(dtInvoice.Compute("SUM(ItemNetAmount)", "").ToString)

            ' The invoice count is the number of rows returned, and it later divides the net
            ' amount for the per-invoice average.
            Dim InvoiceTotal As Double = CDbl(dtInvoice.Rows.Count.ToString)

            _MySQL = LoadQuery.GetQuery(203)
            _MySQL = _MySQL.Replace("varDate", LiveLine20Functions.FormatText(_AnalysisParameters.ToDate, FormatType.DateAutoIDSalesMaster, 0))
            _MySQL = _MySQL.Replace("varInvoiceTypeID", CStr(1))
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            _MySQL = _MySQL.Replace("varSectionAutoIDs", _AnalysisParameters.SectionAutoIDs)
            If UserAutoID <> Nothing Then _MySQL = _MySQL.Replace("varUserCondition", " AND tblInvoice30.UserAutoID='" & UserAutoID.Replace("'", "''") & "'") Else _MySQL = _MySQL.Replace("varUserCondition", "")
            Dim dtInvoiceNC As DataTable = DB.ExecuteQuery(_MySQL)

            Dim TotalNCCharges As Double = 0
            ' Only the first row's NCAmount is read. When there are no rows the total stays 0.
            If dtInvoiceNC.Rows.Count > 0 Then TotalNCCharges = dtInvoiceNC.Rows(0)("NCAmount")

            _MySQL = LoadQuery.GetQuery(204)
            _MySQL = _MySQL.Replace("varDate", LiveLine20Functions.FormatText(_AnalysisParameters.ToDate, FormatType.DateAutoIDSalesMaster, 0))
            _MySQL = _MySQL.Replace("varInvoiceTypeID", CStr(2))
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            _MySQL = _MySQL.Replace("varSectionAutoIDs", _AnalysisParameters.SectionAutoIDs)
            If UserAutoID <> Nothing Then _MySQL = _MySQL.Replace("varUserCondition", " AND tblInvoice30.UserAutoID='" & UserAutoID.Replace("'", "''") & "'") Else _MySQL = _MySQL.Replace("varUserCondition", "")
            Dim dtInvoiceComp As DataTable = DB.ExecuteQuery(_MySQL)

            Dim TotalCompAmout As Double = 0
            ' The comp total follows the same rule: the first row only, or 0 when empty.
            If dtInvoiceComp.Rows.Count > 0 Then TotalCompAmout = dtInvoiceComp.Rows(0)("CompAmount")

            _MySQL = LoadQuery.GetQuery(205)
            _MySQL = _MySQL.Replace("varDate", LiveLine20Functions.FormatText(_AnalysisParameters.ToDate, FormatType.DateAutoIDSalesMaster, 0))
            _MySQL = _MySQL.Replace("varSettlementTypeID", CStr(99))
            _MySQL = _MySQL.Replace("varSectionAutoIDs", _AnalysisParameters.SectionAutoIDs)
            If UserAutoID <> Nothing Then _MySQL = _MySQL.Replace("varUserCondition", " AND tblSettlement30.UserAutoID='" & UserAutoID.Replace("'", "''") & "'") Else _MySQL = _MySQL.Replace("varUserCondition", "")
            ' Template 205 supplies the PAX figure from settlements of type 99. It is read later
            ' from the first row only.
            Dim dtPax As DataTable = DB.ExecuteQuery(_MySQL)

            ' Unlike the queries above, this one covers the full FromDate to ToDate range, and it
            ' supplies AvgSale for the varMonthAvg placeholder.
            _MySQL = LoadQuery.GetQuery(206)
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = _MySQL.Replace("varInvoiceTypeID", CStr(99))
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            _MySQL = _MySQL.Replace("varSectionAutoIDs", _AnalysisParameters.SectionAutoIDs)
            If UserAutoID <> Nothing Then _MySQL = _MySQL.Replace("varUserCondition", " AND tblInvoice30.UserAutoID='" & UserAutoID.Replace("'", "''") & "'") Else _MySQL = _MySQL.Replace("varUserCondition", "")
            Dim dtAvgSale As DataTable = DB.ExecuteQuery(_MySQL)
            Dim AvgMonthSale As Double = 0
            If dtAvgSale.Rows.Count > 0 Then AvgMonthSale = dtAvgSale.Rows(0)("AvgSale")


            ' The first-query table and the payment breakdown are passed together to report 10.
            ' The placeholders are then replaced in the generated text.
            Dim ds As New DataSet
            ds.Tables.Add(dt)
            ds.Tables.Add(dtRec)
            MyReport.Generate(10L, ds.Tables, DLLObjects.CurrentUser.OrganizationID, DLLObjects.CurrentUser.LocationID)
            MyReport.ReplaceString("VAROUTLETNAME", objSetting.GlobalSetting.OutletTitle)
            MyReport.ReplaceString("varDate", Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy"))
            MyReport.ReplaceString("varInvoiceTotal", InvoiceTotal)
            ' Total sale is the sum of the Amount column from the first query. The custom pattern
            ' groups the digits and keeps two decimals.
            MyReport.ReplaceString("varTotalsale", Format(dt.Compute("SUM(Amount)", ""), "##,##,##,##0.00"))
            MyReport.ReplaceString("varNCCharges", Format(TotalNCCharges, "##,##,##,##0.00"))
            MyReport.ReplaceString("varComp", Format(TotalCompAmout, "##,##,##,##0.00"))
            ' The invoice sums are formatted only when invoice rows exist. Otherwise fixed "0.00"
            ' strings are used, so DBNull sums are never formatted.
            If dtInvoice.Rows.Count > 0 Then
                MyReport.ReplaceString("varDisc", Format(dtInvoice.Compute("SUM(DiscountAmount)", ""), "##,##,##,##0.00"))
                MyReport.ReplaceString("varVAT", Format(dtInvoice.Compute("SUM(VATAmount)", ""), "##,##,##,##0.00"))
                MyReport.ReplaceString("varSt", Format(dtInvoice.Compute("SUM(ServiceTaxAmount)", ""), "##,##,##,##0.00"))
                MyReport.ReplaceString("varSc", Format(dtInvoice.Compute("SUM(ServiceChargeAmount)", ""), "##,##,##,##0.00"))
                MyReport.ReplaceString("varNetAmount", Format(TotalNetAmount, "##,##,##,##0.00"))
            Else
                MyReport.ReplaceString("varDisc", "0.00")
                MyReport.ReplaceString("varVAT", "0.00")
                MyReport.ReplaceString("varSt", "0.00")
                MyReport.ReplaceString("varSc", "0.00")
                MyReport.ReplaceString("varNetAmount", "0.00")
            End If
            MyReport.ReplaceString("varReceivedAmt", Format(TotalPaidAmt, "##,##,##,##0.00"))

            ' The difference is absolute, so its sign is lost. Paid 800 against net 850 and paid
            ' 900 against net 850 both show 50.00.
            MyReport.ReplaceString("varDiff", Format(Math.Abs(TotalPaidAmt - TotalNetAmount), "##,##,##,##0.00"))
            Dim Pax As Double = 0
            If dtPax.Rows.Count > 0 Then
                Pax = Val(dtPax.Rows(0)("PAX").ToString)
                MyReport.ReplaceString("varPax", Pax)
            Else
                MyReport.ReplaceString("varPax", "0")
            End If

            ' The average per cover is guarded against zero PAX. Example: a total sale of 1200
            ' with PAX 4 gives 300.00.
            If Pax > 0 Then
                MyReport.ReplaceString("varApc", Format(dt.Compute("SUM(Amount)", "") / Pax, "##,##,##,##,#0.00"))
            Else
                MyReport.ReplaceString("varApc", "0.00")
            End If


            ' The average invoice value is rounded to two places before formatting. Example: a net
            ' amount of 850 over 3 invoices gives 283.33.
            If InvoiceTotal > 0 Then
                MyReport.ReplaceString("avgInv", Format(Math.Round(TotalNetAmount / InvoiceTotal, 2), "##,##,##,##0.00"))
            Else
                MyReport.ReplaceString("avgInv", "0.00")
            End If
            MyReport.ReplaceString("varTodaysStat", SaleVariation)
            MyReport.ReplaceString("varMonthAvg", Format(AvgMonthSale, "##,##,##,##0.00"))
            ' When filtered by user, the subtitle shows the title of DLLObjects.CurrentUser rather
            ' than a title looked up from UserAutoID.
            If UserAutoID <> Nothing Then MyReport.ReplaceString("varSubTitle", DLLObjects.CurrentUser.UserTitle.ToString) Else MyReport.ReplaceString("varSubTitle", "All Cashiers")


            ' The finished report text is returned only if every step above succeeded. Otherwise
            ' str stays Nothing.
            str = MyReport.GetReportString
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return str
    End Function

End Class
