Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports System.Data.SqlClient

Partial Public Class Analysis20

#Region "UnSettled Cashier Summary"
    Public Function GenerateUnSettledCashierSummary() As DataTable
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow
        Try
            _MySQL = LoadQuery.GetQuery(42)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)

            If dt.Rows.Count > 1 Then
                dr = dt.NewRow
                dr("Amount") = dt.Compute("SUM(Amount)", "")
                dr("Cash") = dt.Compute("SUM(Cash)", "")
                If dr("Cash") = 0 Then
                    dt.Columns.Remove("Cash")
                End If
                dr("Credit Card") = dt.Compute("SUM([Credit Card])", "")
                If dr("Credit Card") = 0 Then
                    dt.Columns.Remove("Credit Card")
                End If
                dr("Room Service") = dt.Compute("SUM([Room Service])", "")
                If dr("Room Service") = 0 Then
                    dt.Columns.Remove("Room Service")
                End If
                dr("Membership") = dt.Compute("SUM(Membership)", "")
                If dr("Membership") = 0 Then
                    dt.Columns.Remove("Membership")
                End If
                dr("Coupon") = dt.Compute("SUM(Coupon)", "")
                If dr("Coupon") = 0 Then
                    dt.Columns.Remove("Coupon")
                End If
                dr("Credit Only") = dt.Compute("SUM([Credit Only])", "")
                If dr("Credit Only") = 0 Then
                    dt.Columns.Remove("Credit Only")
                End If
                dr("Complementary") = dt.Compute("SUM(Complementary)", "")
                If dr("Complementary") = 0 Then
                    dt.Columns.Remove("Complementary")
                End If
                dr("Other") = dt.Compute("SUM(Other)", "")
                If dr("Other") = 0 Then
                    dt.Columns.Remove("Other")
                End If
                dr("Tip") = dt.Compute("SUM(Tip)", "")
                If dr("Tip") = 0 Then
                    dt.Columns.Remove("Tip")
                End If
                dr("Guest Count") = dt.Compute("SUM([Guest Count])", "")
                If dr("Guest Count") = 0 Then
                    dt.Columns.Remove("Guest Count")
                End If
                dt.Rows.Add(dr)
            End If

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function
#End Region

#Region "Order Ticket Item Summary"
    Public Function GenerateOrderTicketItemSummary(sInvoiceTypeID As String) As DataTable
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow
        Try
            If sInvoiceTypeID = Nothing Then
                _MySQL = LoadQuery.GetQuery(140)
            Else
                _MySQL = LoadQuery.GetQuery(139)
                _MySQL = _MySQL.Replace("varInvoiceTypeID", sInvoiceTypeID)
            End If
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)

            If dt.Rows.Count > 1 Then
                dr = dt.NewRow
                dr("Item Quantity") = Val(dt.Compute("SUM([Item Quantity])", "").ToString)
                dr("Amount") = Val(dt.Compute("SUM(Amount)", "").ToString)
                dr("Net Amount") = Val(dt.Compute("SUM([Net Amount])", "").ToString)
                dt.Rows.Add(dr)
            End If

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function
#End Region

#Region "Order Ticket"
    Public Function GenerateOrderTicket(sInvoiceTypeID As String) As DataTable
        Dim dt As DataTable = New DataTable
        Dim dr, drTotal As DataRow
        Try
            If sInvoiceTypeID = Nothing Then
                _MySQL = LoadQuery.GetQuery(133)
            Else
                _MySQL = LoadQuery.GetQuery(43)
                _MySQL = _MySQL.Replace("varInvoiceType", " AND InvoiceTypeID IN(" & sInvoiceTypeID & ") AND InvoiceStatusID=1")
            End If
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)

            If sInvoiceTypeID = Nothing Then
                dt.Columns.Add("Cancelled")
                For Each dr In dt.Rows
                    Select Case dr("OTStatusID")
                        Case AppEnums.KOTStatusID.OPEN
                            dr("Cancelled") = "Open"
                        Case AppEnums.KOTStatusID.ORDER_TICKET_PRINTED
                            dr("Cancelled") = "Order Ticket Printed"
                        Case AppEnums.KOTStatusID.PREPARATION_ACCEPTED
                            dr("Cancelled") = "Preparation Accepted"
                        Case AppEnums.KOTStatusID.PREPARED
                            dr("Cancelled") = "Prepared"
                        Case AppEnums.KOTStatusID.SERVED
                            dr("Cancelled") = "Served"
                        Case AppEnums.KOTStatusID.BILLED
                            dr("Cancelled") = "Billed"
                    End Select
                Next
            End If
            dt.Columns.Remove("OTStatusID")
            If dt.Rows.Count > 1 Then
                drTotal = dt.NewRow
                drTotal("Check In Date") = ""
                drTotal("Updated Date") = ""
                drTotal("Item Quantity") = dt.Compute("SUM([Item Quantity])", "")
                drTotal("Unit Price") = dt.Compute("SUM([Unit Price])", "")
                drTotal("Amount") = dt.Compute("SUM(Amount)", "")
                drTotal("Net Amount") = dt.Compute("SUM([Net Amount])", "")
                dt.Rows.Add(drTotal)
            End If

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function
#End Region

#Region "Deleted Order Ticket"
    Public Function GenerateDeletedOrderTicket() As DataTable
        Dim dt As DataTable = New DataTable
        Try
            _MySQL = LoadQuery.GetQuery(44)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function
#End Region

#Region "Guest Chart"
    Public Function GenerateSectionWiseGuest(sAnalysisType As String) As DataTable
        Dim dt As DataTable = New DataTable
        Try
            Select Case sAnalysisType
                Case "Section Wise"
                    _MySQL = LoadQuery.GetQuery(48)
                Case "Time Slab"
                Case "Settlement Type"
            End Select
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)
        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function
#End Region

#Region "APC Analysis"
    Public Function GenerateAPCAnalysis() As DataTable
        Dim dt As DataTable = New DataTable
        Dim dtAPC As DataTable
        Dim dr, drTotal As DataRow
        Dim iPax As Integer
        Try
            _MySQL = LoadQuery.GetQuery(46)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)

            _MySQL = LoadQuery.GetQuery(119)
            _MySQL = ReplaceVariable(_MySQL)
            dtAPC = DB.ExecuteQuery(_MySQL)

            For Each dr In dt.Rows
                iPax = dtAPC.Select("PromptValue=" & dr("PromptValue") & "")(0)("PAX")
                dr("PAX") = iPax
                If iPax = 0 Then
                    dr("Avg VAT") = 0 : dr("Avg Service Tax") = 0 : dr("Avg Service Charge") = 0 : dr("Avg Discount") = 0 : dr("APC") = 0
                    Continue For
                End If
                dr("Avg VAT") = Math.Round(dr("VAT") / iPax, 2)
                dr("Avg Service Tax") = Math.Round(dr("Service TAX") / iPax, 2)
                dr("Avg Service Charge") = Math.Round(dr("Service Charge") / iPax, 2)
                dr("Avg Discount") = Math.Round(dr("Discount") / iPax, 2)
                dr("APC") = Math.Round((dr("Net Amount") / iPax), 2)
            Next
            dt.Columns.Remove("PromptValue")
            If dt.Rows.Count > 1 Then
                drTotal = dt.NewRow
                drTotal("PAX") = dt.Compute("SUM([PAX])", "")
                drTotal("Invoice Amount") = dt.Compute("SUM([Invoice Amount])", "")
                drTotal("VAT") = dt.Compute("SUM([VAT])", "")
                If drTotal("VAT") = 0 Then dt.Columns.Remove("VAT")
                drTotal("Service TAX") = dt.Compute("SUM([Service TAX])", "")
                If drTotal("Service TAX") = 0 Then dt.Columns.Remove("Service TAX")
                drTotal("Service Charge") = dt.Compute("SUM([Service Charge])", "")
                If drTotal("Service Charge") = 0 Then dt.Columns.Remove("Service Charge")
                drTotal("Discount") = dt.Compute("SUM([Discount])", "")
                If drTotal("Discount") = 0 Then dt.Columns.Remove("Discount")
                drTotal("Net Amount") = dt.Compute("SUM([Net Amount])", "")
                drTotal("Avg VAT") = dt.Compute("SUM([Avg VAT])", "")
                If drTotal("Avg VAT") = 0 Then dt.Columns.Remove("Avg VAT")
                drTotal("Avg Service Tax") = dt.Compute("SUM([Avg Service Tax])", "")
                If drTotal("Avg Service Tax") = 0 Then dt.Columns.Remove("Avg Service Tax")
                drTotal("Avg Service Charge") = dt.Compute("SUM([Avg Service Charge])", "")
                If drTotal("Avg Service Charge") = 0 Then dt.Columns.Remove("Avg Service Charge")
                drTotal("Avg Discount") = dt.Compute("SUM([Avg Discount])", "")
                If drTotal("Avg Discount") = 0 Then dt.Columns.Remove("Avg Discount")
                drTotal("APC") = If(drTotal("PAX") = 0, 0, drTotal("Net Amount") / drTotal("PAX"))
                dt.Rows.Add(drTotal)
            End If


        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function
#End Region

#Region "Pax Analysis"

    Public Function GeneratePaxAnalysisInvoiceType() As DataTable
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow
        Try
            _MySQL = LoadQuery.GetQuery(47)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)
            If dt.Rows.Count > 1 Then
                dr = dt.NewRow
                dr("PAX") = dt.Compute("SUM([PAX])", "")
                dr("Invoice Count") = dt.Compute("SUM([Invoice Count])", "")
                dr("Amount") = dt.Compute("SUM([Amount])", "")
                dt.Rows.Add(dr)
            End If

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function

    Private Function GetPaxAnalysisColumn()

        Dim dtColumn As DataTable = New DataTable
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow

        Try

            _MySQL = LoadQuery.GetQuery(55)
            dt = DB.ExecuteQuery(_MySQL)

            dtColumn.Columns.Add("SectionAutoID")
            dtColumn.Columns.Add("Section Title")
            dtColumn.Columns.Add("PAX")

            For Each dr In DB.ExecuteQuery(_MySQL).Rows
                dtColumn.Columns.Add(dr("SlabValue"), Type.GetType("System.Double"))
            Next

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dtColumn
    End Function

    Public Function GeneratePaxAnalysisTimeSlab() As DataTable
        Dim dtPaxAnalysis As DataTable = New DataTable
        Dim dt, dtTmpAgent As DataTable
        Dim dr, dr1, dr2 As DataRow
        Dim dc, dc1 As DataColumn
        Try

            dtPaxAnalysis = GetPaxAnalysisColumn()

            _MySQL = LoadQuery.GetQuery(56)
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            dt = DB.ExecuteQuery(_MySQL)


            _MySQL = LoadQuery.GetQuery(57)
            _MySQL = _MySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            _MySQL = _MySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            dtTmpAgent = DB.ExecuteQuery(_MySQL)

            For Each dr In dt.Rows
                If Val(dr("PAX").ToString) > 0 Then
                    dr1 = dtPaxAnalysis.NewRow
                    dr1("SectionAutoID") = dr("SectionAutoID").ToString
                    dr1("Section Title") = dr("Section Title").ToString
                    dr1("PAX") = dr("PAX").ToString
                    dtPaxAnalysis.Rows.Add(dr1)
                End If
            Next


            For Each dr2 In dtPaxAnalysis.Rows
                For Each dc In dtPaxAnalysis.Columns
                    If dc.ColumnName <> "SectionAutoID" And dc.ColumnName <> "Section Title" And dc.ColumnName <> "PAX" Then
                        dr2(dc.ColumnName) = Val(dtTmpAgent.Compute("SUM([PAX Count])", "TimeSlabID=" & CInt(dc.ColumnName) & " AND SectionAutoID='" & dr2("SectionAutoID").ToString & "'").ToString)
                    End If
                Next
            Next
            dtPaxAnalysis.Columns.Remove("SectionAutoID")

            For Each dc1 In dtPaxAnalysis.Columns
                If dc1.ColumnName <> "Section Title" And dc1.ColumnName <> "PAX" Then
                    dc1.ColumnName = Prompts.GetTag(CLng(Val(dc1.ColumnName)), 2015L).ToString
                End If
            Next

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dtPaxAnalysis
    End Function

    Public Function GenerateIndividualProminantReport(sAllienceAutoID As String) As DataTable
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow
        Try
            _MySQL = LoadQuery.GetQuery(50)
            _MySQL = _MySQL.Replace("varAllienceAutoID", sAllienceAutoID)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)
            If dt.Rows.Count > 1 Then
                dr = dt.NewRow
                dr("Cash Amount") = dt.Compute("SUM([Cash Amount])", "")
                dr("Credit Card") = dt.Compute("SUM([Credit Card])", "")
                dr("Room Service") = dt.Compute("SUM([Room Service])", "")
                dr("Membership Card") = dt.Compute("SUM([Membership Card])", "")
                dr("Coupon") = dt.Compute("SUM([Coupon])", "")
                dr("Credit Only") = dt.Compute("SUM([Credit Only])", "")
                dr("Other Amount") = dt.Compute("SUM([Other Amount])", "")
                dt.Rows.Add(dr)
            End If

        Catch ex As Exception
            ShowError(Err())
        End Try
        Return dt
    End Function

#End Region


End Class
