Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions


Partial Public Class Analysis20

#Region "Group Collection"

    Public Function GenerateCollection(ByVal bDiscountedAmount As Boolean, ByVal bRoundedAmount As Boolean) As DataTable
        Dim dt As New DataTable
        Try
            Dim dtUnits As DataTable
            _MySQL = LoadQuery.GetQuery(122)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)
            dt.Columns.Remove("Rounding Diff")
            dt.Columns.Add("Rounding Diff", GetType(Double))

            Dim dr As DataRow
            Dim drPaidAmount() As DataRow

            If bDiscountedAmount = True Then
                drPaidAmount = dt.Select("Discount=0")
                For Each dr In drPaidAmount
                    dt.Rows.Remove(dr)
                Next
            End If

            _MySQL = LoadQuery.GetQuery(197)
            _MySQL = _MySQL.Replace("varSettlementTypeID", CStr(99) & "," & CStr(1) & "," & CStr(2))
            _MySQL = ReplaceVariable(_MySQL)
            dtUnits = DB.ExecuteQuery(_MySQL)

            Dim drUnit As DataRow
            Dim drUnitS() As DataRow
            For Each drow As DataRow In dt.Rows
                drUnitS = dtUnits.Select("GroupAutoID='" & drow("GroupAutoID").ToString() & "'")
                For Each drUnit In drUnitS
                    drow("Rounding Diff") = Math.Round(drow("Net Amount") - drUnit("NetPaidAmount"), 2)
                    drow("Net Amount") = drUnit("NetPaidAmount")
                Next
            Next

            If bRoundedAmount = True Then
                Dim drAmount() As DataRow
                drAmount = dt.Select("[Rounding Diff]=0")
                For Each dr In drAmount
                    dt.Rows.Remove(dr)
                Next
            End If

            If dt.Rows.Count > 1 Then
                Dim dr2 As DataRow = dt.NewRow
                With dr2
                    .Item("Basic Amount") = dt.Compute("SUM([Basic Amount])", "")
                    .Item("VAT") = dt.Compute("SUM([VAT])", "")
                    If .Item("VAT") = 0 Then
                        dt.Columns.Remove("VAT")
                    End If
                    .Item("ST") = dt.Compute("SUM([ST])", "")
                    If .Item("ST") = 0 Then
                        dt.Columns.Remove("ST")
                    End If
                    .Item("SC") = dt.Compute("SUM([SC])", "")
                    If .Item("SC") = 0 Then
                        dt.Columns.Remove("SC")
                    End If
                    .Item("Discount") = dt.Compute("SUM([Discount])", "")
                    If .Item("Discount") = 0 Then
                        dt.Columns.Remove("Discount")
                    End If
                    .Item("Net Amount") = dt.Compute("SUM([Net Amount])", "")
                    .Item("Rounding Diff") = dt.Compute("SUM([Rounding Diff])", "")
                    If IsDBNull(.Item("Rounding Diff")) OrElse .Item("Rounding Diff") = 0 Then
                        dt.Columns.Remove("Rounding Diff")
                    End If
                End With
                dt.Rows.Add(dr2)
            End If

            dt.Columns.Remove("GroupAutoID")
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return dt
    End Function

    Public Function GenerateGroupCollectionReport(ByVal bShowDayWiseSectionGroup As Boolean, ByVal bShowDayWiseGroup As Boolean) As DataTable
        Dim dt As New DataTable
        Try
            Dim iQuery As Integer = 30
            Dim iGrouping As Integer = 129
            If bShowDayWiseGroup = True And bShowDayWiseSectionGroup = False Then
                iQuery = 31
                iGrouping = 130
            End If

            If bShowDayWiseSectionGroup = True And bShowDayWiseGroup = False Then
                iQuery = 32
                iGrouping = 131
            End If

            If bShowDayWiseGroup = True And bShowDayWiseSectionGroup = True Then
                iQuery = 116
                iGrouping = 132
            End If

            _MySQL = LoadQuery.GetQuery(iQuery)
            _MySQL = ReplaceVariable(_MySQL)
            dt = DB.ExecuteQuery(_MySQL)

            _MySQL = LoadQuery.GetQuery(iGrouping)
            _MySQL = ReplaceVariable(_MySQL)
            _MySQL = _MySQL.Replace("varPromptSeparator", CStr(2002))
            _MySQL = _MySQL.Replace("varGroupID", "ItemGroupID")

            Dim dtCategory As DataTable = DB.ExecuteQuery(_MySQL)

            If bShowDayWiseGroup = True And bShowDayWiseSectionGroup = False Then
                Dim drowS() As DataRow
                For Each drow As DataRow In dt.Rows
                    drowS = dtCategory.Select("SectionAutoID='" & drow("SectionAutoID").ToString() & "' AND ItemGroupID=" & drow("ItemGroupID") & " AND  [Date]='" & drow("Date") & "' AND [VAT Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("VAT Effective Amount") = drowS(0)("VAT Effective Amount")
                    End If

                    drowS = dtCategory.Select("SectionAutoID='" & drow("SectionAutoID").ToString() & "' AND ItemGroupID=" & drow("ItemGroupID") & " AND  [Date]='" & drow("Date") & "' AND [Service Tax Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("Service Tax Effective Amount") = drowS(0)("Service Tax Effective Amount")
                    End If
                Next
            End If

            If bShowDayWiseSectionGroup = True And bShowDayWiseGroup = False Then
                Dim drowS() As DataRow
                For Each drow As DataRow In dt.Rows
                    drowS = dtCategory.Select("ItemGroupID=" & drow("ItemGroupID") & " AND [VAT Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("VAT Effective Amount") = drowS(0)("VAT Effective Amount")
                    End If

                    drowS = dtCategory.Select("ItemGroupID=" & drow("ItemGroupID") & " AND [Service Tax Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("Service Tax Effective Amount") = drowS(0)("Service Tax Effective Amount")
                    End If
                Next
            End If

            If bShowDayWiseGroup = True And bShowDayWiseSectionGroup = True Then
                Dim drowS() As DataRow
                For Each drow As DataRow In dt.Rows
                    drowS = dtCategory.Select("ItemGroupID=" & drow("ItemGroupID") & " AND  [Date]='" & drow("Date") & "' AND [VAT Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("VAT Effective Amount") = drowS(0)("VAT Effective Amount")
                    End If

                    drowS = dtCategory.Select("ItemGroupID=" & drow("ItemGroupID") & " AND [Date]='" & drow("Date") & "' AND [Service Tax Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("Service Tax Effective Amount") = drowS(0)("Service Tax Effective Amount")
                    End If
                Next
            End If

            If bShowDayWiseGroup = False And bShowDayWiseSectionGroup = False Then
                Dim drowS() As DataRow
                For Each drow As DataRow In dt.Rows
                    drowS = dtCategory.Select("SectionAutoID='" & drow("SectionAutoID").ToString() & "' AND ItemGroupID=" & drow("ItemGroupID") & " AND [VAT Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("VAT Effective Amount") = drowS(0)("VAT Effective Amount")
                    End If

                    drowS = dtCategory.Select("SectionAutoID='" & drow("SectionAutoID").ToString() & "' AND ItemGroupID=" & drow("ItemGroupID") & " AND [Service Tax Effective Amount]>0")
                    If drowS.Length > 0 Then
                        drow("Service Tax Effective Amount") = drowS(0)("Service Tax Effective Amount")
                    End If
                Next
            End If

            If dt.Columns.Contains("SectionAutoID") Then
                dt.Columns.Remove("SectionAutoID")
            End If

            If dt.Columns.Contains("ItemGroupID") Then
                dt.Columns.Remove("ItemGroupID")
            End If

            If dt.Rows.Count > 1 Then
                Dim dr As DataRow = dt.NewRow()
                With dr
                    .Item("Item Amount") = dt.Compute("SUM([Item Amount])", "")
                    .Item("VAT Effective Amount") = dt.Compute("SUM([VAT Effective Amount])", "")
                    If .Item("VAT Effective Amount") = 0 Then
                        dt.Columns.Remove("VAT Effective Amount")
                    End If
                    .Item("Service Tax Effective Amount") = dt.Compute("SUM([Service Tax Effective Amount])", "")
                    If .Item("Service Tax Effective Amount") = 0 Then
                        dt.Columns.Remove("Service Tax Effective Amount")
                    End If
                    .Item("VAT") = dt.Compute("SUM([VAT])", "")
                    If .Item("VAT") = 0 Then
                        dt.Columns.Remove("VAT")
                    End If
                    .Item("Service TAX") = dt.Compute("SUM([Service TAX])", "")
                    If .Item("Service TAX") = 0 Then
                        dt.Columns.Remove("Service TAX")
                    End If
                    .Item("Service Charges") = dt.Compute("SUM([Service Charges])", "")
                    If .Item("Service Charges") = 0 Then
                        dt.Columns.Remove("Service Charges")
                    End If
                    .Item("Discount") = dt.Compute("SUM([Discount])", "")
                    If .Item("Discount") = 0 Then
                        dt.Columns.Remove("Discount")
                    End If
                    .Item("Gross Amount") = dt.Compute("SUM([Gross Amount])", "")
                End With
                dt.Rows.Add(dr)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return dt
    End Function

#End Region

    Private Function ReplaceVariable(ByVal sMySQL As String) As String
        Try

            sMySQL = sMySQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            sMySQL = sMySQL.Replace("varToDate", _AnalysisParameters.ToDate)
            If _AnalysisParameters.SectionAutoIDs <> Nothing Then
                sMySQL = sMySQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            Else
                sMySQL = sMySQL.Replace("varSectionAutoID", " ")
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return sMySQL
    End Function

End Class
