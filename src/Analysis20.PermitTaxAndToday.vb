Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects
Imports DordeRo.DefaultModule
Partial Public Class Analysis20


#Region "Local Variables"
#End Region


#Region "Generate Permit Summary Report"
    Public Function GeneratePermitSummaryReport() As String
        Dim ReportString As String = Nothing
        Dim ds As DataSet
        Dim dtAll As DataTable
        Dim dtFiltered As DataTable
        Dim dtPermitHolder As DataTable
        Dim dtPermits As DataTable
        Dim InvoiceNumber As String
        Dim drResult As DataRow
        Dim drItems As DataRow()
        Dim drItem As DataRow
        Dim drInvoiceItem As DataRow

        Try
            'Get Report data from query
            _MySQL = LoadQuery.GetQuery(120)
            _MySQL = _MySQL.Replace("varItemSubGroupID", objSetting.GlobalSetting.PermitRequiredGroupID)
            _MySQL = _MySQL.Replace("varFromDate", Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & " 00:00:00")
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = ReplaceVariable(_MySQL)
            dtAll = DB.ExecuteQuery(_MySQL)
            If dtAll.Rows.Count = 0 Then Return ReportString
            dtFiltered = dtAll.Clone

            'Get Item Transaction from query
            For Each drResult In dtAll.Rows
                dtFiltered.ImportRow(drResult)
            Next drResult

            'Create Permit Information
            dtPermitHolder = New DataTable
            dtPermitHolder.Columns.Add("PermitInformation")
            InvoiceNumber = Nothing
            For Each drResult In dtAll.Rows
                If InvoiceNumber = drResult("InvoiceNumber").ToString Then Continue For

                'Add header line
                drItem = dtPermitHolder.NewRow
                If IsDBNull(drResult("ExpiryDate")) = True Then
                    drItem("PermitInformation") = drResult("PermitHolderName").ToString & "&nbsp" & drResult("PermitNumber").ToString & "&nbsp&nbsp"
                Else
                    drItem("PermitInformation") = drResult("PermitHolderName").ToString & "&nbsp" & drResult("PermitNumber").ToString & "&nbsp&nbsp" & "&nbsp&nbsp" & drResult("ExpiryDate")
                End If
                dtPermitHolder.Rows.Add(drItem)

                'Add Item List
                drItem = dtPermitHolder.NewRow
                drItems = dtFiltered.Select("InvoiceNumber='" & drResult("InvoiceNumber").ToString.Replace("'", "''") & "'")
                drItem("PermitInformation") = drItems(0)("InvoiceNumber") & "&nbsp" & drItems(0)("InvoiceDate")
                dtPermitHolder.Rows.Add(drItem)
                For Each drInvoiceItem In drItems
                    drItem = dtPermitHolder.NewRow
                    drItem("PermitInformation") = "&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp&nbsp" & drInvoiceItem("ItemQuantity") & "&nbsp" & drInvoiceItem("FullItemName")
                    dtPermitHolder.Rows.Add(drItem)
                Next
                InvoiceNumber = drResult("InvoiceNumber").ToString
            Next drResult

            'Get Permit from query
            _MySQL = LoadQuery.GetQuery(121)
            _MySQL = _MySQL.Replace("varItemGroupID", objSetting.GlobalSetting.PermitRequiredGroupID)
            _MySQL = _MySQL.Replace("varFromDate", Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & " 00:00:00")
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = ReplaceVariable(_MySQL)
            dtPermits = DB.ExecuteQuery(_MySQL)

            'Generate report
            ds = New DataSet
            ds.Tables.Add(dtPermitHolder)
            ds.Tables.Add(dtPermits)
            MyReport.Generate(12, ds.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("varFromDate", Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy"))
            MyReport.ReplaceString("varToDate", Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy"))
            MyReport.ReplaceString("varTotalAmount", Format(Val(dtPermits.Compute("SUM(ItemAmount)", "").ToString), "##,##,##,##0.00"))
            ReportString = MyReport.GetReportString

        Catch ex As Exception
            Call ShowError(Err)
        End Try
        Return ReportString
    End Function
#End Region


#Region "Generate Tax Report"
    Public Function GenerateTaxReport(ByVal TaxTitle As String, ByVal TaxPercentage As String, ByVal TaxField As String, ByVal bTaxOnDiscountedAmount As Boolean) As DataTable
        Dim dtReport As New DataTable
        Dim drResult As DataRow
        Dim drItem As DataRow

        Try
            'Get data from query
            _MySQL = LoadQuery.GetQuery(123)
            _MySQL = ReplaceVariable(_MySQL)
            _MySQL = _MySQL.Replace("varTitle", TaxTitle)
            _MySQL = _MySQL.Replace("varVATPercentage", TaxPercentage)
            _MySQL = _MySQL.Replace("varTaxField", TaxField)
            dtReport = DB.ExecuteQuery(_MySQL)

            'Calculate effective Amount
            For Each drResult In dtReport.Rows
                If bTaxOnDiscountedAmount = True Then
                    drResult("Effective Amount") = drResult("Item Amount") - drResult("Discount")
                Else
                    drResult("Effective Amount") = drResult("Item Amount")
                End If
            Next drResult

            'Calculate grand total
            If dtReport.Rows.Count > 1 Then
                drItem = dtReport.NewRow
                With drItem
                    .Item("Item Amount") = dtReport.Compute("SUM([Item Amount])", "")
                    .Item("Discount") = dtReport.Compute("SUM(Discount)", "")
                    .Item("Effective Amount") = dtReport.Compute("SUM([Effective Amount])", "")
                    .Item("Tax Amount") = dtReport.Compute("SUM([Tax Amount])", "")
                End With
                dtReport.Rows.Add(drItem)
            End If

        Catch ex As Exception
            Call ShowError(Err)
        End Try
        Return dtReport
    End Function
#End Region


#Region "Generating Today's Stat Report"
    Public Function GenerateTodaysReport(ByVal ReportID As AppEnums.ReportID, Optional ByVal SaleVariation As String = Nothing) As String
        Dim ReportString As String = Nothing
        Dim drResult As DataRow
        Dim ds As DataSet
        Dim dtApc As DataTable
        Dim dtMonth As DataTable
        Dim dtCheckin As DataTable
        Dim dtOnline As DataTable
        Dim dtReport As DataTable
        Dim dtSettlement As DataTable
        Dim dtTodaysSettlement As DataTable
        Dim dtPaymentType As DataTable
        Dim dtUnsettled As DataTable

        Try
            Dim TodaysDate As String
            Dim varSectionCondition As String
            Dim varUserCondition As String
            Dim dcColumn As DataColumn
            Dim drItem As DataRow

            TodaysDate = _AnalysisParameters.ToDate.Substring(0, 11)

            'Create report conditions
            varSectionCondition = Nothing
            If _AnalysisParameters.SectionAutoIDs <> Nothing Then varSectionCondition = " AND tblSettlement30.SectionAutoID IN ('" & _AnalysisParameters.SectionAutoIDs & "')"
            varUserCondition = Nothing
            If CBool(_AnalysisParameters.AuthenticationSignature = Nothing) = True Then
                If CBool(_AnalysisParameters.UserAutoID = Nothing) = False Then varUserCondition = " AND tblSettlement30.UserAutoID='" & _AnalysisParameters.UserAutoID.Replace("'", "''") & "'"
            Else
                varUserCondition = " AND tblSettlement30.AuthenticationSignature='" & _AnalysisParameters.AuthenticationSignature.Replace("'", "''") & "'"
            End If

            'Getting Settlements after last restore
            _MySQL = LoadQuery.GetQuery(115)
            _MySQL = _MySQL.Replace("varToDate", TodaysDate)
            _MySQL = _MySQL.Replace("varSectionCondition", varSectionCondition)
            _MySQL = _MySQL.Replace("varUserCondition", varUserCondition)
            dtSettlement = DB.ExecuteQuery(_MySQL)

            'Get paid Amount
            dtPaymentType = New DataTable
            dtPaymentType.Columns.Add("PaymentType")
            dtPaymentType.Columns.Add("Amount", Type.GetType("System.Double"))
            drResult = dtSettlement.Rows(0)
            For Each dcColumn In dtSettlement.Columns
                If Val(drResult(dcColumn.ColumnName).ToString) > 0 Then
                    drItem = dtPaymentType.NewRow
                    drItem("PaymentType") = dcColumn.ColumnName
                    drItem("Amount") = drResult(dcColumn.ColumnName)
                    dtPaymentType.Rows.Add(drItem)
                End If
            Next dcColumn

            'Getting invoices after last restore
            _MySQL = LoadQuery.GetQuery(207)
            _MySQL = _MySQL.Replace("varCheckInDateTime", TodaysDate)
            _MySQL = _MySQL.Replace("varInvoiceTypeID", CStr(99) & "," & CStr(1) & "," & CStr(2))
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            _MySQL = _MySQL.Replace("varSectionCondition", varSectionCondition)
            _MySQL = _MySQL.Replace("varUserCondition", varUserCondition)
            dtCheckin = DB.ExecuteQuery(_MySQL)

            'Return if no Sale found
            If CBool(dtCheckin.Rows.Count = Nothing) = True Then Return ReportString
            Dim TotalAmount As Double = Val(dtCheckin.Compute("SUM(ItemNetAmount)", "").ToString)
            Dim TotalFullAmount As Double = Val(dtCheckin.Compute("SUM(ItemAmount)", "").ToString)
            Dim TotalInvoice As Integer = dtCheckin.Rows.Count
            Dim NoOfSale As Double = TotalInvoice.ToString

            'Getting No Checkin Amount
            _MySQL = LoadQuery.GetQuery(208)
            _MySQL = _MySQL.Replace("varCheckInDateTime", TodaysDate)
            _MySQL = _MySQL.Replace("varInvoiceTypeID", CStr(1) & "," & CStr(2))
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            _MySQL = _MySQL.Replace("varSectionCondition", varSectionCondition)
            _MySQL = _MySQL.Replace("varUserCondition", varUserCondition)
            dtOnline = DB.ExecuteQuery(_MySQL)

            'getting Today's Settlement
            Dim NetPaid As Double = dtOnline.Rows(0)("NCAmount")
            _MySQL = LoadQuery.GetQuery(209)
            _MySQL = _MySQL.Replace("varInvoiceDate", TodaysDate)
            _MySQL = _MySQL.Replace("varSettlementTypeID", CStr(99))
            _MySQL = _MySQL.Replace("varSectionCondition", varSectionCondition)
            _MySQL = _MySQL.Replace("varUserCondition", varUserCondition)
            dtTodaysSettlement = DB.ExecuteQuery(_MySQL)

            'Getting PAX
            Dim PAX As Integer = dtTodaysSettlement.Rows(0)("PAX")
            Dim TotalPaidAmount As Double = Val(dtTodaysSettlement.Rows(0)("NetPaidAmount").ToString)

            'Getting this month's Average
            _MySQL = LoadQuery.GetQuery(210)
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            _MySQL = _MySQL.Replace("varInvoiceTypeID", CStr(99) & "," & CStr(1) & "," & CStr(2))
            _MySQL = _MySQL.Replace("varInvoiceStatusID", CStr(1))
            _MySQL = _MySQL.Replace("varSectionCondition", varSectionCondition)
            _MySQL = _MySQL.Replace("varUserCondition", varUserCondition)
            dtMonth = DB.ExecuteQuery(_MySQL)
            Dim AvgSalePerDay As Double = dtMonth.Rows(0)("AvgSalePerDay")

            'Getting count of unsattled invoice and unsettled amount
            _MySQL = LoadQuery.GetQuery(211)
            _MySQL = _MySQL.Replace("varSectionCondition", varSectionCondition)
            _MySQL = _MySQL.Replace("varUserCondition", varUserCondition)
            dtUnsettled = DB.ExecuteQuery(_MySQL)
            Dim UnsettleCount As Integer = dtUnsettled.Rows(0)("UnsettleCount")
            Dim UnsettledAmount As Double = dtUnsettled.Rows(0)("UnsettleAmount")

            'Create Dataset
            ds = New DataSet
            dtApc = New DataTable

            'Get apc
            If CBool(_AnalysisParameters.UserAutoID = Nothing) = True Then
                _MySQL = LoadQuery.GetQuery(114)
                _MySQL = _MySQL.Replace("varSectionCondition", "'" & _AnalysisParameters.SectionAutoIDs & "'")
                _MySQL = _MySQL.Replace("varToDate", TodaysDate)
                dtApc = DB.ExecuteQuery(_MySQL)
            End If

            'Get Report data
            _MySQL = LoadQuery.GetQuery(214)
            _MySQL = _MySQL.Replace("varToDate", TodaysDate)
            _MySQL = _MySQL.Replace("varUserCondition", varUserCondition)
            dtReport = DB.ExecuteQuery(_MySQL)

            'Generate Report
            If CBool(ReportID = AppEnums.ReportID.TODAYS_BUSINESS_REPORT) = True Then
                ds.Tables.Add(dtReport)
                ds.Tables.Add(dtApc)
                ds.Tables.Add(dtPaymentType)
            End If
            If CBool(ReportID = AppEnums.ReportID.TODAYS_CASHIER_REPORT) = True Then
                ds.Tables.Add(dtReport)
                ds.Tables.Add(dtPaymentType)
            End If

            MyReport.Generate(ReportID, ds.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("VAROUTLETNAME", objSetting.GlobalSetting.OutletTitle)
            MyReport.ReplaceString("varDate", TodaysDate)
            MyReport.ReplaceString("varTotalInvoice", NoOfSale)
            MyReport.ReplaceString("varUnsetteledInvoices", UnsettleCount)
            MyReport.ReplaceString("varUnsettledAmount", FormatText(UnsettledAmount, FormatType.Amount, 2))
            MyReport.ReplaceString("varVAT", FormatText(Val(dtCheckin.Compute("SUM(VATAmount)", "").ToString), FormatType.Amount, 2))
            MyReport.ReplaceString("varST", FormatText(Val(dtCheckin.Compute("SUM(ServiceTaxAmount)", "").ToString), FormatType.Amount, 2))
            MyReport.ReplaceString("varSC", FormatText(Val(dtCheckin.Compute("SUM(ServiceChargeAmount)", "").ToString), FormatType.Amount, 2))
            Dim roundingDiff As Double = FormatText(TotalPaidAmount - TotalAmount, FormatType.Amount, 2)
            MyReport.ReplaceString("varNetAmount", FormatText(TotalAmount + roundingDiff, FormatType.Amount, 2))
            MyReport.ReplaceString("varDiscount", FormatText(Val(dtCheckin.Compute("SUM(DiscountAmount)", "").ToString), FormatType.Amount, 2))
            MyReport.ReplaceString("varRoundingDiff", roundingDiff)
            MyReport.ReplaceString("varTotalsale", FormatText(TotalFullAmount, FormatType.Amount, 2))
            MyReport.ReplaceString("varNCCharges", FormatText(NetPaid, FormatType.Amount, 2))
            If CBool(_AnalysisParameters.UserAutoID = Nothing) = True Then
                MyReport.ReplaceString("avgInv", FormatText(Math.Round(TotalAmount / NoOfSale, 2), FormatType.Amount, 2))
                MyReport.ReplaceString("varMonthAvg", FormatText(AvgSalePerDay, FormatType.Amount, 2))
                MyReport.ReplaceString("varPax", PAX)
                MyReport.ReplaceString("varTodaysStat", SaleVariation)
                MyReport.ReplaceString("varApc", FormatText(If(PAX = 0, 0.0, Math.Round(Val(dtApc.Compute("SUM(ClubAmount)", "").ToString) / PAX, 2)), FormatType.Amount, 2))
                MyReport.ReplaceString("varSubTitle", "All Cashiers")
            Else
                MyReport.ReplaceString("varSubTitle", CurrentUser.UserTitle.ToString)
            End If
            ReportString = MyReport.GetReportString

        Catch ex As Exception
            Call ShowError(Err)
        End Try
        Return ReportString
    End Function
#End Region

End Class
