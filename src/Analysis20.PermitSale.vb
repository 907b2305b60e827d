Imports LiveLineD20
Imports AppEnums

Partial Public Class Analysis20

    Public Structure AnalysisParameters
        Dim UserAutoID As String
        Dim AuthenticationSignature As String
        Dim TodaysDate As Date
        Dim FromDate As String
        Dim ToDate As String
        Dim SectionAutoIDs As String
        Dim GroupCaption As String
        Dim GroupTypeID As PromptSeparator
    End Structure

    Public Structure ReturnParameters
        Dim StartDateString As String
        Dim LastDateString As String
        Dim TotalBusinessDays As Integer
        Dim InvoiceValue As Double
        Dim VATValue As Double
        Dim SaleTaxValue As Double
        Dim ServiceChargesValue As Double
        Dim DiscountValue As Double
        Dim NetValue As Double
        Dim RoundingDifference As Double
        Dim NCComplementryValue As Double
        Dim TodaysBusiness As DataTable
        Dim AverageBusiness As DataTable
        Dim TotalBusinessBetween As DataTable
        Dim TodaysSaleTotal As Double
        Dim AverageSaleTotal As Double
        Dim SalesVariation As Short
    End Structure

    Public Function GeneratePermitSaleSummaryReport(ByVal PriceListTitleID As Integer) As DataTable

        Dim dt As New DataTable
        Try
            Dim dtPermitItems, dtData, dtFinalData As DataTable
            Dim iSerial As Integer
            Dim dr, drFinal, drPermitItem As DataRow
            Dim sPriceListCondition As String = Nothing

            dt.Columns.Add("GroupAutoID")
            dt.Columns.Add("Serial No.")
            dt.Columns.Add("Credit Memo Number")
            dt.Columns.Add("Date")

            If PriceListTitleID <> 999 Then
                sPriceListCondition = " AND PriceListTitleID=" & PriceListTitleID & ""
            End If


            _MySQL = LoadQuery.GetQuery(134)
            _MySQL = _MySQL.Replace("varMonth", CDate(_AnalysisParameters.ToDate).Month)
            _MySQL = _MySQL.Replace("varYear", CDate(_AnalysisParameters.ToDate).Year)
            _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            _MySQL = _MySQL.Replace("varItemSubGroupID", objSetting.GlobalSetting.PermitRequiredGroupID)
            _MySQL = _MySQL.Replace("varPriceListCondition", sPriceListCondition)
            dtPermitItems = DB.ExecuteQuery(_MySQL)
            If dtPermitItems.Rows.Count = 0 Then
                Return dt
            End If
            For Each drPermitItem In dtPermitItems.Rows
                dt.Columns.Add(drPermitItem("FullItemName"), System.Type.GetType("System.Double"))
            Next
            dt.Columns.Add("Total Brands", System.Type.GetType("System.Double"))
            dt.Columns.Add("Basic Amount", System.Type.GetType("System.Double"))
            dt.Columns.Add("Discount", System.Type.GetType("System.Double"))
            dt.Columns.Add("VAT", System.Type.GetType("System.Double"))
            dt.Columns.Add("Service Tax", System.Type.GetType("System.Double"))
            dt.Columns.Add("Service Charge", System.Type.GetType("System.Double"))
            dt.Columns.Add("Total", System.Type.GetType("System.Double"))

            _MySQL = LoadQuery.GetQuery(135)
            _MySQL = _MySQL.Replace("varMonth", CDate(_AnalysisParameters.ToDate).Month)
            _MySQL = _MySQL.Replace("varYear", CDate(_AnalysisParameters.ToDate).Year)
            _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            _MySQL = _MySQL.Replace("varItemSubGroupID", objSetting.GlobalSetting.PermitRequiredGroupID)
            _MySQL = _MySQL.Replace("varPriceListCondition", sPriceListCondition)
            dtFinalData = DB.ExecuteQuery(_MySQL)

            _MySQL = LoadQuery.GetQuery(136)
            _MySQL = _MySQL.Replace("varMonth", CDate(_AnalysisParameters.ToDate).Month)
            _MySQL = _MySQL.Replace("varYear", CDate(_AnalysisParameters.ToDate).Year)
            _MySQL = _MySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            _MySQL = _MySQL.Replace("varItemSubGroupID", objSetting.GlobalSetting.PermitRequiredGroupID)
            _MySQL = _MySQL.Replace("varPriceListCondition", sPriceListCondition)
            dtData = DB.ExecuteQuery(_MySQL)
            iSerial = 1

            For Each drFinal In dtData.Rows
                dr = dt.NewRow
                With dr
                    .Item("GroupAutoID") = drFinal("GroupAutoID")
                    .Item("Serial No.") = iSerial
                    .Item("Credit Memo Number") = drFinal("InvoiceNumber")
                    .Item("Date") = drFinal("CheckInDateTime")
                    .Item("Total Brands") = drFinal("ItemQuantity")
                    .Item("Basic Amount") = drFinal("ItemAmount")
                    .Item("Discount") = drFinal("DiscountAmount")
                    .Item("VAT") = drFinal("VATAmount")
                    .Item("Service Tax") = drFinal("ServiceTaxAmount")
                    .Item("Service Charge") = drFinal("ServiceChargeAmount")
                    .Item("Total") = ((drFinal("ItemAmount") - drFinal("DiscountAmount")) + drFinal("VATAmount") + drFinal("ServiceTaxAmount") + drFinal("ServiceChargeAmount"))
                End With
                dt.Rows.Add(dr)
                iSerial += 1
            Next

            For Each dcColumn As DataColumn In dt.Columns
                If dcColumn.ColumnName <> "GroupAutoID" And dcColumn.ColumnName <> "Serial No." And dcColumn.ColumnName <> "Credit Memo Number" And dcColumn.ColumnName <> "Date" Then
                    Dim dataQuery() As DataRow = dtFinalData.Select("FullItemName='" & dcColumn.ColumnName.ToString.Replace("'", "''") & "'")
                    If dataQuery.Length > 0 Then
                        For Each drColumn As DataRow In dataQuery
                            Dim drTotal() As DataRow = dt.Select("GroupAutoID='" & drColumn("GroupAutoID") & "'")
                            If drTotal.Length > 0 Then
                                If dcColumn.ColumnName.ToString = drColumn("FullItemName") Then
                                    drTotal(0)(dcColumn.ColumnName) = Val(drTotal(0)(dcColumn.ColumnName).ToString) + drColumn("ItemQuantity")
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            Dim drFinalTotal As DataRow
            drFinalTotal = dt.NewRow
            For Each dcColumnTotal As DataColumn In dt.Columns
                If dcColumnTotal.ColumnName <> "GroupAutoID" And dcColumnTotal.ColumnName <> "Serial No." And dcColumnTotal.ColumnName <> "Credit Memo Number" And dcColumnTotal.ColumnName <> "Date" Then
                    drFinalTotal(dcColumnTotal.ColumnName) = Val(dt.Compute("SUM([" & dcColumnTotal.ColumnName & "])", "").ToString)
                End If
            Next
            dt.Rows.Add(drFinalTotal)
            dt.Columns.Remove("GroupAutoID")

        Catch ex As Exception
            ShowError(Err())
        End Try

        Return dt

    End Function

    Public Function GenerateFormFlr1AReport() As DataTable
        Dim dt As New DataTable
        Try
            Dim dtItems, dtSectionAutoID As DataTable
            _MySQL = "SELECT ItemMAutoID,ItemName FROM tblItemM WHERE IsDeleted=0 AND ItemGroupID IN(18,19)"
            dtItems = DB.ExecuteQuery(_MySQL)
            _MySQL = "SELECT DISTINCT LocationAutoID FROM tblSection WHERE SectionAutoID IN('" & _AnalysisParameters.SectionAutoIDs & "') AND IsDeleted=0"
            dtSectionAutoID = DB.ExecuteQuery(_MySQL)
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function

End Class
