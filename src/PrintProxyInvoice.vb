' Builds one HTML document holding a printed invoice for every invoice group in a date range,
' optionally narrowed to one invoice number or invoice group, and sends it to a printer.
' PrintInvoice runs four queries that share one filter: item lines, settlement details, payment
' tenders and the list of groups to print. It also loads the permit list. For each group in that
' list it filters out that group's items and settlement rows and gets tax lines from GetTaxsTable.
' It fills a report template by placeholder replacement and appends the result. All groups are
' then printed in one job, through either browser printing or the configured printer.
Imports System.Text
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

Public Class PrintProxyInvoice

#Region ""

    ''' <summary>
    ''' Holds the SQL text of the query about to run; each query overwrites it, so it only ever
    ''' reflects the latest statement.
    ''' </summary>
    Private sMySQL As String

#End Region

#Region ""

    ''' <summary>
    ''' Dates are compared from midnight only, so any time part of the two arguments has no effect
    ''' on the range. Any exception inside the loop aborts the whole batch before anything is
    ''' printed.
    ''' </summary>
    Public Sub PrintInvoice(ByVal InvoiceFromDate As Date, ByVal InvoiceToDate As Date, Optional ByVal InvoiceNumber As String = Nothing, Optional ByVal InvoiceGroupID As Integer = -1)
        Try
            Dim dt, dtGroup, dtPayments, dtInvoiceGroup, dtResult, dtPermits As DataTable
            Dim invoiceGroupsCount As Integer
            Dim rGroup() As DataRow
            Dim listObj As LiveLineD20.Print40.PrinterDetails
            Dim InvoiceGroupTempletID As Integer
            Dim InvoiceFilter As String
            Dim sHTML As StringBuilder
            Dim objMsgBox As LiveLineD20.MessageBox2

            ' This filter is reused by all four queries, so items, settlements, payments and the
            ' invoice list cover the same invoices. The range runs from 00:00 of the first date up to,
            ' but not including, 00:00 of the day after the last date.
            InvoiceFilter = "tblInvoice30.IsDeleted=0 AND CheckInDateTime >= '" & Format(InvoiceFromDate, "dd MMM yyyy") & " 00:00' AND CheckInDateTime < '" & Format(InvoiceToDate.AddDays(1), "dd MMM yyyy") & " 00:00' AND InvoiceStatusID=1 AND InvoiceTypeID NOT IN(99)"
            ' In Visual Basic a string compared with Nothing is treated as empty, so an empty
            ' InvoiceNumber also leaves the filter unchanged; single quotes in the number are
            ' doubled to keep the SQL literal intact.
            If InvoiceNumber <> Nothing Then InvoiceFilter = InvoiceFilter & " AND InvoiceNumber='" & Replace(InvoiceNumber, "'", "''") & "'"
            If InvoiceGroupID <> -1 Then InvoiceFilter = InvoiceFilter & " AND InvoiceGroupID=" & InvoiceGroupID & ""

            'Query 1:
            sMySQL = "SELECT GroupAutoID,ItemCode,FullItemName,SUM(ItemQuantity) AS ItemQuantity," & _
                    "ItemPrice AS ItemPrice,SUM(ItemQuantity * ItemPrice) AS ItemAmount," & _
                    "SUM(ItemNetAmount+DiscountAmount) AS ItemNetAmount,SalePointTitle," & _
                    " MAX(VATPercentage) AS VATPercentage,SUM(VATAmount) AS VATAmount," & _
                    "MAX(ServiceTaxPercentage) AS ServiceTaxPercentage,SUM(ServiceTaxAmount) AS ServiceTaxAmount," & _
                    " MAX(ServiceChargesPercentage) AS ServiceChargesPercentage,SUM(ServiceChargeAmount) AS ServiceChargeAmount," & _
                    "MAX(DiscountPercentage) AS DiscountPercentage,SUM(DiscountAmount) AS DiscountAmount " & _
                    "FROM dbo.tblInvoice30 WHERE " & InvoiceFilter & " " & _
                    "GROUP BY ItemCode,FullItemName,SalePointTitle,ItemPrice,GroupAutoID ORDER BY FullItemName"
            ' Grouping includes ItemPrice, so the same item sold at two prices gives two lines.
            ' ItemNetAmount adds the discount back onto the net amount.
            dt = DLLObjects.DB.ExecuteQuery(sMySQL, True)
            ' With no item lines the wait indicator is hidden and a message is shown, and none of
            ' the later queries run.
            If dt.Rows.Count = 0 Then
                LiveLineD20.LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
                objMsgBox = New LiveLineD20.MessageBox2("Nothing to Print", "Print Invoice", LiveLineD20.MessageBox2.MessageIcons.Information, False, 5, Nothing, False)
                objMsgBox.ShowDialog()
                Exit Sub
            End If

            'Query 2:
            sMySQL = "SELECT GroupAutoID,InvoiceNumber,ISNULL(ReferenceAutoID,'') AS ReferenceAutoID," & _
                    "GuestName,CheckoutDateTime,SectionAutoID,InvoiceGroupID,NetPaidAmount,ISNULL(AllianceAutoID,'') AS AllianceAutoID " & _
                    "FROM tblSettlement30 WHERE tblSettlement30.IsDeleted=0 AND GroupAutoID IN (SELECT DISTINCT GroupAutoID FROM tblInvoice30 WHERE " & InvoiceFilter & ") "
            dtGroup = DLLObjects.DB.ExecuteQuery(sMySQL, True)

            'Query 3:
            sMySQL = "SELECT GroupAutoID,CheckoutDateTime,PaidCashAmount AS Cash,PaidCreditCard AS [Credit Card]," & _
                     "PaidRoomService AS [Room Service],PaidMembershipCard AS [Membership Card]," & _
                     "PaidCoupon AS Coupon,PaidComplementary AS Complementary,PaidOtherAmount AS Other " & _
                     "FROM tblSettlement30 WHERE tblSettlement30.IsDeleted=0 AND GroupAutoID IN(SELECT DISTINCT " & _
                     "GroupAutoID FROM tblInvoice30 WHERE " & InvoiceFilter & ")"
            dtPayments = DLLObjects.DB.ExecuteQuery(sMySQL, True)

            'Query 4:
            sMySQL = "SELECT DISTINCT GroupAutoID,CONVERT(VARCHAR,CheckInDateTime,106) AS CheckInDateTime,CONVERT(VARCHAR,CheckInDateTime,23) AS CheckInDay,InvoiceNumber " & _
                     "FROM tblInvoice30 " & _
                     "WHERE " & InvoiceFilter & " " & _
                     "AND InvoiceNumber<>'0' " & _
                     "AND GroupAutoID<>'0' " & _
                     "ORDER BY CheckInDay,InvoiceNumber"
            dtInvoiceGroup = DLLObjects.DB.ExecuteQuery(sMySQL, True)

            ' The whole permit table is read once and searched in memory for each group instead of
            ' being queried per invoice.
            dtPermits = DLLObjects.DB.ExecuteQuery("SELECT PermitHolderName,PermitNumber,ExpiryDate,PermitInformationAutoID FROM tblPermitInformation", True)

            ' Clone copies only the columns, so dtResult starts empty. Its column list drives the
            ' payment mode scan.
            dtResult = dtPayments.Clone
            ' Counts down once per printed group so the last invoice can be left without a page
            ' break.
            invoiceGroupsCount = dtInvoiceGroup.Rows.Count

            Dim dsInvoice As DataSet
            Dim dtItems, dtCurrentGroup As DataTable
            Dim dtTaxes As DataTable
            Dim CurrentRow As DataRow
            sHTML = New System.Text.StringBuilder
            ' If the loop never runs, this -1 reaches GetPrinter. Otherwise the template of the
            ' last group processed selects the printer.
            InvoiceGroupTempletID = -1
            For Each CurrentRow In dtInvoiceGroup.Rows
                dtItems = DLLObjects.DB.FilterDataTable(dt, "GroupAutoID='" & CurrentRow.Item("GroupAutoID") & "'", "")
                dtCurrentGroup = DLLObjects.DB.FilterDataTable(dtGroup, "GroupAutoID='" & CurrentRow.Item("GroupAutoID") & "'", "")

                dtTaxes = GetTaxsTable(dtItems)

                dsInvoice = New DataSet
                dsInvoice.Tables.Add(dtItems)
                dsInvoice.Tables.Add(dtTaxes)

                ' The group's first settlement row supplies the invoice group, and that group's
                ' template ID is read as a number. A group without a settlement row fails here and
                ' ends the whole print.
                InvoiceGroupTempletID = Val(objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", dtCurrentGroup.Rows(0).Item("InvoiceGroupID"), "InvoiceTempletID", True))
                ' The report is generated from the template with the items table and the tax
                ' table. Every ReplaceString call below fills a placeholder in that output.
                MyReport.Generate(InvoiceGroupTempletID, dsInvoice.Tables, DLLObjects.CurrentUser.OrganizationID, DLLObjects.CurrentUser.LocationID)

                Dim SectionTitle As String
                SectionTitle = objBuffer.GetCaption(objBuffer.GetSections, "SectionAutoID", dtCurrentGroup.Rows(0).Item("SectionAutoID").ToString, "SectionTitle", False)
                MyReport.ReplaceString("varOutletName", objSetting.GlobalSetting.OutletTitle)
                MyReport.ReplaceString("varOutletAddress", objSetting.GlobalSetting.OutletAddress)
                MyReport.ReplaceString("varFooter", objSetting.GlobalSetting.FooterNote)
                ' The table number comes from the first item line, so all of a group's lines are
                ' assumed to share one sale point.
                MyReport.ReplaceString("varTableNumber", dtItems.Rows(0).Item("SalePointTitle"))
                MyReport.ReplaceString("varSectionTitle", SectionTitle)
                MyReport.ReplaceString("varOTNumbers", "")
                MyReport.ReplaceString("varOTCount", "")
                MyReport.ReplaceString("varInvoiceGroup", objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", dtCurrentGroup.Rows(0).Item("InvoiceGroupID"), "InvoiceGroupTitle", True))
                ' A settlement invoice number of "0" prints as "NC" instead of the number.
                If dtCurrentGroup.Rows(0).Item("InvoiceNumber") = "0" Then
                    MyReport.ReplaceString("varInvoiceNumber", "NC")
                Else
                    MyReport.ReplaceString("varInvoiceNumber", dtCurrentGroup.Rows(0).Item("InvoiceNumber"))
                End If
                ' The format gives two decimals with grouping separators. For example 1234.5
                ' prints as 1,234.50 where the culture groups by thousands with a comma.
                MyReport.ReplaceString("varNetPayAmount", Format(Val(dtCurrentGroup.Rows(0).Item("NetPaidAmount")), "##,##,##,##0.00"))
                ' The invoice amount is the sum of quantity times price, before tax and discount.
                ' The net pay amount comes from the settlement row instead.
                MyReport.ReplaceString("varInvoiceAmount", Format(Val(dtItems.Compute("SUM(ItemAmount)", "")), "##,##,##,##0.00"))
                MyReport.ReplaceString("varCheckOutDate", Format(dtCurrentGroup.Rows(0).Item("CheckoutDateTime"), "dd MMM yyyy HH:mm"))
                MyReport.ReplaceString("varInvoiceDateWithoutTime", Format(dtCurrentGroup.Rows(0).Item("CheckoutDateTime"), "dd MMM yyyy"))
                MyReport.ReplaceString("varLicenseInfo", objSetting.GlobalSetting.LicenseInfo)

                Dim varInvoiceBg As String
                Dim varLogo As String
                Dim varSectionBg As String
                Dim varSectionLogo As String
                Dim rForPermit() As DataRow

                varInvoiceBg = Nothing
                varLogo = Nothing
                varSectionBg = Nothing
                varSectionLogo = Nothing
                varInvoiceBg = _MyPath & "invoicebg.jpg"
                varLogo = _MyPath & "logo.jpg"
                ' Section-specific image names embed the section title. A section titled Bar, for
                ' instance, gives invoicebg_Bar.jpg and logo_Bar.jpg under _MyPath.
                varSectionBg = _MyPath & "invoicebg_" & SectionTitle & ".jpg"
                varSectionLogo = _MyPath & "logo_" & SectionTitle & ".jpg"
                MyReport.ReplaceString("varInvoiceBg", varInvoiceBg)
                MyReport.ReplaceString("varLogo", varLogo)
                MyReport.ReplaceString("varSectionBg", varSectionBg)
                MyReport.ReplaceString("varSectionLogo", varSectionLogo)

                ' A non-empty reference ID is treated as a permit ID. A matching permit prints as
                ' holder name followed by the permit number in brackets, and no match prints an
                ' empty name.
                If dtCurrentGroup.Rows(0).Item("ReferenceAutoID") = Nothing Then
                    MyReport.ReplaceString("varGuestName", dtCurrentGroup.Rows(0).Item("GuestName").ToString)
                Else
                    rForPermit = dtPermits.Select("PermitInformationAutoID='" & dtCurrentGroup.Rows(0).Item("ReferenceAutoID").ToString & "'")
                    If rForPermit.Length > 0 Then
                        MyReport.ReplaceString("varGuestName", rForPermit(0).Item("PermitHolderName").ToString & " [" & rForPermit(0).Item("PermitNumber").ToString & "]")
                    Else
                        MyReport.ReplaceString("varGuestName", "")
                    End If
                End If
                MyReport.ReplaceString("varGuestName", "")
                ' When an alliance ID is present, the guest address is looked up in the member
                ' list by ContactManagerAutoID.
                If dtCurrentGroup.Rows(0).Item("AllianceAutoID") <> Nothing Then
                    Dim GuestAddress As String
                    GuestAddress = objBuffer.GetCaption(objBuffer.GetMembers, "ContactManagerAutoID", dtCurrentGroup.Rows(0).Item("AllianceAutoID").ToString, "Address", False)
                    MyReport.ReplaceString("varGuestAddress", GuestAddress)
                End If
                MyReport.ReplaceString("varGuestAddress", "")
                ' The discount line appears when any item row carries a discount. The amount
                ' shown is the sum over all rows.
                If Val(dtItems.Compute("SUM(DiscountAmount)", "")) = 0 Then
                    MyReport.ReplaceString("varXDiscountTitle", "")
                    MyReport.ReplaceString("varDiscount", "")
                Else
                    If dtItems.Rows(0).Item("DiscountPercentage") = 0 Then
                        MyReport.ReplaceString("varXDiscountTitle", "(-) Discount")
                    Else
                        MyReport.ReplaceString("varXDiscountTitle", "(-) Discount")
                    End If
                    MyReport.ReplaceString("varDiscount", Format(Val(dtItems.Compute("SUM(DiscountAmount)".ToString, "")), "##,##,##,##0.00"))
                End If
                MyReport.ReplaceString("varFooter", objSetting.GlobalSetting.FooterNote.ToString)
                MyReport.ReplaceString("varCashierName", CurrentUser.UserTitle)

                ' Takes the group's payment row and copies it into dtResult. Index 0 again
                ' requires a settlement row for the group.
                rGroup = dtPayments.Select("GroupAutoID='" & CurrentRow.Item("GroupAutoID") & "'")
                dtResult.ImportRow(rGroup(0))

                Dim dc As DataColumn
                ' Each tender column other than the two key columns is checked in query order,
                ' from Cash to Other. ReplaceString is called with the column name wherever the
                ' paid amount is above zero.
                For Each dc In dtResult.Columns
                    If dc.ColumnName.ToString <> "GroupAutoID" And dc.ColumnName.ToString <> "CheckoutDateTime" Then
                        If rGroup(0).Item(dc.ColumnName) > 0 Then
                            MyReport.ReplaceString("varPeymentMode", dc.ColumnName.ToString)
                        End If
                    End If
                Next

                dsInvoice.Tables.Clear()
                ' With three groups, the count drops to 2 and then 1 after the first two invoices,
                ' which get page breaks, and to 0 after the third, which gets none.
                invoiceGroupsCount -= 1

                If invoiceGroupsCount <> 0 Then
                    MyReport.ReplaceString("<!--NewPage-->", "<DIV style=""page-break-after:always""></DIV>")
                Else
                    MyReport.ReplaceString("<!--NewPage-->", "")
                End If
                ' The filled report text is appended, so the printed document is the invoices
                ' joined in the order of query 4.
                sHTML.Append(MyReport.GetReportString)

                dsInvoice.Tables.Clear()
            Next

            ' The printer is chosen by the local machine's MAC address, the invoice print group
            ' and the template ID.
            listObj = MyPrint40.GetPrinter(License.Info.LocalMACAddress, LiveLineD20.clsPrinterSettings.PRINT_GROUP.Invoice, InvoiceGroupTempletID, True)
            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(sHTML.ToString, True)
            Else
                MyPrint40.Print(sHTML.ToString, listObj, 1, True)
            End If

        Catch ex As Exception
            ' The wait indicator is hidden before the error is shown, as in the empty-result path.
            LiveLineD20.LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Combines a group's item lines into one row per tax title with the total amount for that
    ''' title. Rows are ordered VAT first, then service tax, then service charge.
    ''' </summary>
    Private Function GetTaxsTable(ByVal InvoiceTable As DataTable) As DataTable
        Dim dtTaxes As New DataTable
        Dim drTaxSearch() As DataRow
        Dim dRow As DataRow

        Try
            dRow = dtTaxes.NewRow

            dtTaxes.Columns.Add("TaxTitle", Type.GetType("System.String"))
            dtTaxes.Columns.Add("TaxValue", Type.GetType("System.Double"))
            dtTaxes.Columns.Add("MyOrder", Type.GetType("System.Int32"))

            ' Each item row can add to up to three titles. For example, VAT rows of 10 and 4.5 at
            ' 5 percent merge into one "5 % VAT" row of 14.5, while a 12 percent row starts its
            ' own title. Zero or negative amounts add nothing.
            For Each CPR As DataRow In InvoiceTable.Rows
                If Val(CPR.Item("VATAmount")) > 0 Then
                    drTaxSearch = dtTaxes.Select("TaxTitle='" & CPR.Item("VATPercentage") & " % VAT'")
                    If drTaxSearch.Length > 0 Then
                        drTaxSearch(0).Item("TaxValue") = Val(drTaxSearch(0).Item("TaxValue")) + CPR.Item("VATAmount")
                    Else
                        dRow = dtTaxes.NewRow
                        dRow.Item("TaxTitle") = CPR.Item("VATPercentage") & " % VAT"
                        dRow.Item("TaxValue") = Val(CPR.Item("VATAmount"))
                        dRow.Item("MyOrder") = 0
                        dtTaxes.Rows.Add(dRow)
                    End If
                End If

                If Val(CPR.Item("ServiceTaxAmount")) > 0 Then
                    drTaxSearch = dtTaxes.Select("TaxTitle='" & CPR.Item("ServiceTaxPercentage") & " % S.T.'")
                    If drTaxSearch.Length > 0 Then
                        drTaxSearch(0).Item("TaxValue") = Val(drTaxSearch(0).Item("TaxValue")) + CPR.Item("ServiceTaxAmount")
                    Else
                        dRow = dtTaxes.NewRow
                        dRow.Item("TaxTitle") = CPR.Item("ServiceTaxPercentage") & " % S.T."
                        dRow.Item("TaxValue") = Val(CPR.Item("ServiceTaxAmount"))
                        dRow.Item("MyOrder") = 1
                        dtTaxes.Rows.Add(dRow)
                    End If
                End If

                If Val(CPR.Item("ServiceChargeAmount")) > 0 Then
                    ' Service charge rows all share one title taken from the prompt text, so
                    ' different service charge percentages merge into a single line.
                    drTaxSearch = dtTaxes.Select("TaxTitle='" & DLLObjects.Prompts.GetTag(, 2050) & "'")
                    If drTaxSearch.Length > 0 Then
                        drTaxSearch(0).Item("TaxValue") = Val(drTaxSearch(0).Item("TaxValue")) + CPR.Item("ServiceChargeAmount")
                    Else
                        dRow = dtTaxes.NewRow
                        dRow.Item("TaxTitle") = DLLObjects.Prompts.GetTag(, 2050)
                        dRow.Item("TaxValue") = Val(CPR.Item("ServiceChargeAmount"))
                        dRow.Item("MyOrder") = 2
                        dtTaxes.Rows.Add(dRow)
                    End If
                End If
            Next
            ' Sorting the view does not reorder the table's own rows. ToTable builds a new table
            ' in MyOrder order, and that new table is the one returned.
            dtTaxes.DefaultView.Sort = "MyOrder ASC"
            dtTaxes = dtTaxes.DefaultView.ToTable

        Catch ex As Exception
            ' After an error the table built so far is still returned, so the invoice can print
            ' with partial tax lines.
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try

        Return dtTaxes

    End Function

#End Region

End Class
