Option Explicit On
Option Infer Off
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects
Partial Public Class Analysis20
    Public Const _PromptUnAvailableValue As Integer = 1000
    Private _MySQL As String = Nothing
    Private _AnalysisParameters As AnalysisParameters
    Private _ReturnParameters As ReturnParameters
    Private _SQLCondition As String
    Private _TodaysSQLCondition As String

    Public Sub New(ByVal MyAnalysisParameters As AnalysisParameters)
        _AnalysisParameters = MyAnalysisParameters
    End Sub
    Public Function DoAnalysis() As ReturnParameters
        _ReturnParameters = New ReturnParameters
        Try
            _SQLCondition = "( tblInvoice30.IsDeleted=0 AND SectionAutoID IN ('" & _AnalysisParameters.SectionAutoIDs & "') AND CheckInDateTime BETWEEN #" & _AnalysisParameters.FromDate & "# AND #" & _AnalysisParameters.ToDate & "# )"
            'Values which are to be reset at each save.
            _TodaysSQLCondition = "( tblInvoice30.IsDeleted=0 AND SectionAutoID IN ('" & _AnalysisParameters.SectionAutoIDs & "') AND CheckInDateTime BETWEEN #" & Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & " 00:00:00# AND #" & _AnalysisParameters.ToDate & "# )"
            SetDateRangeAndWorkingDays()
            SetCalculatedSummary()
            SetTodaysBusiness()
            SetTotalBusinessBetween()
            SetAverageBusiness()
            CalculateBusinessPercentage()
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return _ReturnParameters
    End Function
    Private Sub SetDateRangeAndWorkingDays()
        Dim Row As DataRow
        Dim DT As DataTable
        Dim SQL As String
        Try
            SQL = LoadQuery.GetQuery(6)
            SQL = SQL & _SQLCondition
            DT = DB.ExecuteQuery(SQL)
            Row = DT.Rows(0)
            If Not IsDBNull(Row("StartDate")) Then
                _ReturnParameters.StartDateString = CStr(Row("StartDate"))
            End If
            If Not IsDBNull(Row("UpToDate")) Then
                _ReturnParameters.LastDateString = CStr(Row("UpToDate"))
            End If
            _ReturnParameters.TotalBusinessDays = CInt(Row("TotalBusinessDays"))
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub SetCalculatedSummary()
        Dim Row As DataRow
        Dim SQL As String
        Dim DT, DT2 As DataTable
        Try
            SQL = LoadQuery.GetQuery(194)
            SQL = SQL.Replace("varInvoiceTypeID", CInt(AppEnums.InvoiceTypeID.STANDARD) & "," & CInt(AppEnums.InvoiceTypeID.COMPLEMENTRY) & "," & CInt(AppEnums.InvoiceTypeID.PACKAGE))
            SQL = SQL.Replace("varInvoiceStatusID", CInt(AppEnums.InvoiceStatusID.BILLED))
            SQL = SQL.Replace("varSQLCondition", _SQLCondition)
            DT = DB.ExecuteQuery(SQL)
            Row = DT.Rows(0)

            SQL = LoadQuery.GetQuery(195)
            SQL = SQL.Replace("varSettlementTypeID", CInt(AppEnums.SettlementTypeID.COMPLEMENTARY) & ", " & CInt(AppEnums.SettlementTypeID.STANDARD) & ", " & CInt(AppEnums.SettlementTypeID.ROOM_SERVICE))
            SQL = SQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            SQL = SQL.Replace("varToDate", _AnalysisParameters.ToDate)
            SQL = SQL.Replace("varSectionAutoIDs", "'" & _AnalysisParameters.SectionAutoIDs & "'")
            DT2 = DB.ExecuteQuery(SQL)

            _ReturnParameters.InvoiceValue = CDbl(Row("InvoiceValue"))
            _ReturnParameters.VATValue = CDbl(Row("VATValue"))
            _ReturnParameters.SaleTaxValue = CDbl(Row("SaleTaxValue"))
            _ReturnParameters.ServiceChargesValue = CDbl(Row("ServiceChargesValue"))
            _ReturnParameters.DiscountValue = CDbl(Row("DiscountValue"))
            _ReturnParameters.NetValue = CDbl(DT2.Rows(0)("NetPaidAmount"))
            _ReturnParameters.RoundingDifference = CDbl(Row("NetValue") - DT2.Rows(0)("NetPaidAmount"))

            SQL = LoadQuery.GetQuery(196)
            SQL = SQL.Replace("varInvoiceTypeID", CInt(AppEnums.InvoiceTypeID.NON_CHARGEABLE) & "," & CInt(AppEnums.InvoiceTypeID.COMPLEMENTRY))
            SQL = SQL.Replace("varInvoiceStatusID", CInt(AppEnums.InvoiceStatusID.BILLED))
            SQL = SQL.Replace("varSQLCondition", _SQLCondition)
            DT = DB.ExecuteQuery(SQL)
            Row = DT.Rows(0)
            _ReturnParameters.NCComplementryValue = CDbl(Row("NCComplementryValue"))
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Function GenerateSaleTable() As DataTable
        Dim MyGroupDT, DT As DataTable
        Dim SQL As String
        Dim Row As DataRow
        DT = New DataTable
        Try
            SQL = LoadQuery.GetQuery(5)
            SQL = SQL.Replace("varPromptSeparator", CStr(_AnalysisParameters.GroupTypeID))
            SQL = SQL.Replace("varGroupID", _AnalysisParameters.GroupCaption)
            SQL = SQL.Replace("varCondition", _SQLCondition)
            MyGroupDT = DB.ExecuteQuery(SQL)
            For Each Row In MyGroupDT.Rows
                DT.Columns.Add(CStr(Row("GroupID")), System.Type.GetType("System.Double"))
            Next
            DT.Columns.Add("Sale Total", System.Type.GetType("System.Double"))
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return DT
    End Function
    Private Sub SetTodaysBusiness()
        Dim DT, DTUnSettled, DTSettled As DataTable
        Dim SQL As String
        Dim DR1, DR2, DR3 As DataRow
        Dim DC As DataColumn
        Try
            DT = GenerateSaleTable()
            SQL = LoadQuery.GetQuery(4)
            SQL = SQL.Replace("varGroupCondition", _AnalysisParameters.GroupCaption)
            SQL = SQL.Replace("varInvoiceStatusID", CInt(AppEnums.InvoiceStatusID.BILLED))
            SQL = SQL.Replace("varCondition", _TodaysSQLCondition)
            DTSettled = DB.ExecuteQuery(SQL)

            SQL = LoadQuery.GetQuery(4)
            SQL = SQL.Replace("varGroupCondition", _AnalysisParameters.GroupCaption)
            SQL = SQL.Replace("varInvoiceStatusID", CInt(AppEnums.InvoiceStatusID.OPEN) & "," & CInt(AppEnums.InvoiceStatusID.EDIT_OPEN))
            SQL = SQL.Replace("varCondition", _TodaysSQLCondition)
            DTUnSettled = DB.ExecuteQuery(SQL)

            DR1 = DT.NewRow()
            DR2 = DT.NewRow()
            DR3 = DT.NewRow()
            For Each DC In DT.Columns
                DR1(DC.ColumnName) = Val(DTSettled.Compute("SUM(SaleAmount)", "GroupID=" & Val(DC.ColumnName)).ToString())
                DR2(DC.ColumnName) = Val(DTUnSettled.Compute("SUM(SaleAmount)", "GroupID=" & Val(DC.ColumnName)).ToString())
                DR3(DC.ColumnName) = DR1(DC.ColumnName) + DR2(DC.ColumnName)
                If Not DC.ColumnName = "Sale Total" Then
                    DC.ColumnName = LiveLineD20.DLLObjects.Prompts.GetTag(CLng(Val(DC.ColumnName)), CLng(_AnalysisParameters.GroupTypeID)).ToString()
                End If
            Next

            DR1("Sale Total") = Val(DTSettled.Compute("SUM(SaleAmount)", "SaleAmount<>0").ToString())
            DT.Rows.Add(DR1)
            DR2("Sale Total") = Val(DTUnSettled.Compute("SUM(SaleAmount)", "SaleAmount<>0").ToString())
            DT.Rows.Add(DR2)
            DR3("Sale Total") = DR1("Sale Total") + DR2("Sale Total")
            DT.Rows.Add(DR3)
            _ReturnParameters.TodaysSaleTotal = CDbl(DR3("Sale Total"))
            _ReturnParameters.TodaysBusiness = DT
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub SetTotalBusinessBetween()
        Dim DT, MyTable As DataTable
        Dim SQL As String
        Dim Row, TempDataRow As DataRow
        Dim Column, ITemColumn As DataColumn
        Dim TotalSaleValue As Double
        Try
            MyTable = GenerateSaleTable()
            SQL = LoadQuery.GetQuery(4)
            SQL = SQL.Replace("varInvoiceStatusID", CInt(AppEnums.InvoiceStatusID.BILLED))
            SQL = SQL.Replace("varGroupCondition", _AnalysisParameters.GroupCaption)
            SQL = SQL.Replace("varCondition", _SQLCondition)
            DT = DB.ExecuteQuery(SQL)
            TempDataRow = MyTable.NewRow()
            TotalSaleValue = 0.0
            For Each Row In DT.Rows
                For Each ITemColumn In MyTable.Columns
                    If Row("GroupID").ToString = ITemColumn.ColumnName.ToString Then
                        TempDataRow(Row("GroupID").ToString) = Row("SaleAmount")
                    End If
                Next
                TotalSaleValue = TotalSaleValue + Val(Row("SaleAmount"))
            Next
            TempDataRow("Sale Total") = TotalSaleValue
            MyTable.Rows.Add(TempDataRow)

            For Each Column In MyTable.Columns
                If IsDBNull(MyTable.Rows(0)(Column.ColumnName.ToString())) Then
                    MyTable.Rows(0)(Column.ColumnName.ToString()) = 0
                End If
            Next

            _ReturnParameters.TotalBusinessBetween = MyTable
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub SetAverageBusiness()
        Dim MyTable As DataTable
        Dim TempDataRow As DataRow
        Dim Column As DataColumn
        Dim TotalSaleValue As Double
        Dim ATotalBusinessBetween As DataTable
        Try
            MyTable = GenerateSaleTable()
            TempDataRow = MyTable.NewRow()
            TotalSaleValue = 0.0
            ATotalBusinessBetween = _ReturnParameters.TotalBusinessBetween
            For Each Row As DataRow In ATotalBusinessBetween.Rows
                For Each Column In MyTable.Columns
                    If Not _ReturnParameters.TotalBusinessDays = 0 Then
                        TempDataRow(Column.ColumnName.ToString()) = Math.Round(Row(Column.ColumnName.ToString()) / _ReturnParameters.TotalBusinessDays, 2)
                    End If
                Next
                TotalSaleValue = TotalSaleValue + Val(Row("Sale Total"))
            Next
            If Not _ReturnParameters.TotalBusinessDays = 0 Then
                TempDataRow("Sale Total") = Math.Round(CDbl(TotalSaleValue / _ReturnParameters.TotalBusinessDays), 2)
            Else
                TempDataRow("Sale Total") = 0
            End If
            MyTable.Rows.Add(TempDataRow)
            _ReturnParameters.AverageSaleTotal = CDbl(TempDataRow("Sale Total"))
            _ReturnParameters.AverageBusiness = MyTable
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub CalculateBusinessPercentage()
        Try
            If _ReturnParameters.TodaysSaleTotal = 0.0 Then
                _ReturnParameters.SalesVariation = 0
                Exit Sub
            End If
            If _ReturnParameters.TodaysSaleTotal = 0.0 And _ReturnParameters.AverageSaleTotal > 0.0 Then
                _ReturnParameters.SalesVariation = -100
                Exit Sub
            End If
            If _ReturnParameters.AverageSaleTotal = 0.0 Then
                If _ReturnParameters.TodaysSaleTotal = 0.0 Then
                    _ReturnParameters.SalesVariation = 0
                Else
                    _ReturnParameters.SalesVariation = 100
                End If
                Exit Sub
            End If

            Dim Temp As Double = _ReturnParameters.AverageSaleTotal - _ReturnParameters.TodaysSaleTotal
            Select Case Temp
                Case 0.0
                    _ReturnParameters.SalesVariation = 100
                Case Is < 0.0
                    _ReturnParameters.SalesVariation = 101
                Case Else
                    _ReturnParameters.SalesVariation = CShort(Math.Round(_ReturnParameters.TodaysSaleTotal * 100.0 / _ReturnParameters.AverageSaleTotal))
            End Select
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Public Function GenerateCategoryWiseSales(ByVal iCategoryID As Integer, ByVal iGroupID As Integer, ByVal iSubGroupID As Integer, ByVal sMenuItemAutoID As String, ByVal iPriceList As Integer, ByVal sSalePersonAutoID As String, ByVal sNonChargeableID As String, ByVal bDateWise As Boolean) As DataTable
        Dim MyDataTable As New DataTable

        Dim MySQL As String = Nothing
        Dim MyDataSet As New DataSet
        Dim DR, DR1 As DataRow
        Try
            If bDateWise Then
                _MySQL = LoadQuery.GetQuery(21)
            Else
                _MySQL = LoadQuery.GetQuery(11)
            End If
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            If _AnalysisParameters.SectionAutoIDs <> Nothing Then
                _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            Else
                _MySQL = _MySQL.Replace("varSectionAutoID", " ")
            End If

            If iCategoryID <> _PromptUnAvailableValue Then
                _MySQL = _MySQL.Replace("varCategoryID", " AND ItemCategoryID =" & iCategoryID)
            Else
                _MySQL = _MySQL.Replace("varCategoryID", "")
            End If

            If iGroupID <> _PromptUnAvailableValue Then
                _MySQL = _MySQL.Replace("varGroupID", " AND ItemGroupID =" & iGroupID)
            Else
                _MySQL = _MySQL.Replace("varGroupID", "")
            End If

            If iSubGroupID <> _PromptUnAvailableValue Then
                _MySQL = _MySQL.Replace("varSubGroupID", " AND ItemSubGroupID =" & iSubGroupID)
            Else
                _MySQL = _MySQL.Replace("varSubGroupID", "")
            End If

            If sMenuItemAutoID <> Nothing Then
                _MySQL = _MySQL.Replace("varMenuItemAutoID", " AND ItemAutoID ='" & sMenuItemAutoID.Replace("'", "''") & "'")
            Else
                _MySQL = _MySQL.Replace("varMenuItemAutoID", "")
            End If

            If iPriceList <> _PromptUnAvailableValue Then
                _MySQL = _MySQL.Replace("vatPriceListTitleID", " AND PriceListTitleID =" & iPriceList)
            Else
                _MySQL = _MySQL.Replace("vatPriceListTitleID", "")
            End If

            If sSalePersonAutoID <> Nothing Then
                _MySQL = _MySQL.Replace("varSalePersonAutoID", " AND SalePersonAutoID ='" & sSalePersonAutoID.Replace("'", "''") & "'")
            Else
                _MySQL = _MySQL.Replace("varSalePersonAutoID", "")
            End If

            If sNonChargeableID <> Nothing Then
                _MySQL = _MySQL.Replace("varNonChargeable", " AND InvoiceTypeID NOT IN(" & sNonChargeableID & ")")
            Else
                _MySQL = _MySQL.Replace("varNonChargeable", "")
            End If

            MyDataTable = DB.ExecuteQuery(_MySQL)

            For Each DR1 In MyDataTable.Rows
                Try
                    If DR1("InvoiceTypeID") = AppEnums.InvoiceTypeID.COMPLEMENTRY Then
                        DR1("Amount") = 0
                    End If
                Catch ex As Exception
                End Try
            Next
            If MyDataTable.Columns.Contains("InvoiceTypeID") Then
                MyDataTable.Columns.Remove("InvoiceTypeID")
            End If

            If MyDataTable.Rows.Count > 1 Then
                DR = MyDataTable.NewRow
                If Not bDateWise Then
                    DR("Amount") = MyDataTable.Compute("SUM(Amount)", "")
                    DR("Sale Valuation") = MyDataTable.Compute("SUM([Sale Valuation])", "")
                End If
                DR("VAT") = MyDataTable.Compute("SUM(VAT)", "")
                If DR("VAT") = 0 Then
                    MyDataTable.Columns.Remove("VAT")
                End If

                DR("Service Tax") = MyDataTable.Compute("SUM([Service Tax])", "")
                If DR("Service Tax") = 0 Then
                    MyDataTable.Columns.Remove("Service Tax")
                End If

                DR("Service Charges") = MyDataTable.Compute("SUM([Service Charges])", "")
                If DR("Service Charges") = 0 Then
                    MyDataTable.Columns.Remove("Service Charges")
                End If

                DR("Discount") = MyDataTable.Compute("SUM(Discount)", "")
                If DR("Discount") = 0 Then
                    MyDataTable.Columns.Remove("Discount")
                End If

                DR("Net Amount") = MyDataTable.Compute("SUM([Net Amount])", "")
                MyDataTable.Rows.Add(DR)
            End If
        Catch ex As Exception
            ShowError(Err())
        End Try

        Return MyDataTable
    End Function
End Class
