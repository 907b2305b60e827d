' Integration tests, run against the shared test database, for the analysis figures, the
' collection, cashier, guest and graph reports, the dashboard form and the start-up choice. Each
' test signs in as administrator and clears tblInvoice30 and tblSettlement30. It then writes its
' own bills through AddBill, mostly the March set from WriteMarch. It checks the totals returned
' by Analysis20, or the files the forms export to the Exported folder or print to the Printed
' folder. March builds the period and section filter that both Analysis20 and the report forms
' take. The xUnit Collection attribute keeps these tests from running in parallel with other tests
' in the Database collection.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

''' <summary>
''' The dashboard figures and the collection, cashier, guest and graph reports, on bills the tests
''' write straight into tblInvoice30 / tblSettlement30 (one item line per bill).
''' </summary>
<Collection("Database")>
Public Class AnalysisTests

    ''' <summary>
    ''' These are settlement column names. AddBill splices the chosen one into its INSERT column
    ''' list as text, so PaidBy must be one of these fixed names.
    ''' </summary>
    Private Const Cash As String = "PaidCashAmount"
    Private Const Card As String = "PaidCreditCard"

    ''' <summary>Writes a bill of one item line and, when billed, its settlement.</summary>
    Private Sub AddBill(ByVal Number As String, ByVal BillDate As Date, ByVal Amount As Double, ByVal VAT As Double, ByVal Paid As Double,
                        Optional ByVal PaidBy As String = Cash, Optional ByVal TypeID As AppEnums.InvoiceTypeID = AppEnums.InvoiceTypeID.STANDARD,
                        Optional ByVal Discount As Double = 0, Optional ByVal SectionAutoID As String = "S-1", Optional ByVal StatusID As Integer = 1,
                        Optional ByVal GroupID As Integer = 1, Optional ByVal Guests As Integer = 2, Optional ByVal Settled As Integer = 1,
                        Optional ByVal TimeSlabID As Integer = 3, Optional ByVal AllianceAutoID As String = "")
        ' One GroupAutoID ties the invoice line to its settlement row. It is also the
        ' SettlementAutoID, because @p0 fills both columns there.
        Dim GroupAutoID As String = Guid.NewGuid.ToString
        Dim Price As Double = Amount
        ' Non-chargeable bills keep the price but lose the amounts (Invoice30.PrintInvoice).
        If TypeID = AppEnums.InvoiceTypeID.NON_CHARGEABLE Then Price = 250 : Amount = 0 : VAT = 0
        ' @p2 fills both CheckInDateTime and UpdateDateTime, and @p7 (GroupID) fills the invoice
        ' group and all three item levels, so a bill's GroupID is also its item group; the tests
        ' expect group 2 under BEVERAGES. ItemNetAmount is Amount + VAT - Discount, e.g. F1 gives
        ' 200 + 10 - 20 = 190.
        DB.Run("INSERT INTO tblInvoice30 (InvoiceAutoID,GroupAutoID,CheckInDateTime,UpdateDateTime,SalePointTitle,InvoiceNumber,SectionAutoID,InvoiceStatusID,InvoiceTypeID," &
               "InvoiceGroupID,ItemCategoryID,ItemGroupID,ItemSubGroupID,FullItemName,ItemQuantity,ItemPrice,ItemAmount,VATPercentage,VATAmount,DiscountAmount,ItemNetAmount,UserAutoID) " &
               "VALUES (@p0,@p1,@p2,@p2,'T1',@p3,@p4,@p5,@p6,@p7,@p7,@p7,@p7,@p8,1,@p9,@p10,5,@p11,@p12,@p13,'ADMIN')",
               Guid.NewGuid.ToString, GroupAutoID, BillDate, Number, SectionAutoID, StatusID, CInt(TypeID), GroupID, "Item " & GroupID, Price, Amount, VAT, Discount, Amount + VAT - Discount)
        ' Only billed lines (status 1) get a settlement row; the open order of status 0 stays
        ' without one.
        If StatusID <> 1 Then Exit Sub
        ' Standard bills are stored with settlement type 0 and other types with their own
        ' InvoiceTypeID, so the void bill keeps CInt(VOID).
        Dim SettlementTypeID As Integer = If(TypeID = AppEnums.InvoiceTypeID.STANDARD, 0, CInt(TypeID))
        ' Paid always goes to NetPaidAmount, but the PaidBy column gets it only when Settled = 1.
        ' F4 (80 + 4, unsettled) therefore has NetPaidAmount 84 and 0 cash.
        DB.Run("INSERT INTO tblSettlement30 (SettlementAutoID,GroupAutoID,InvoiceNumber,InvoiceDate,PaymentDate,InvoiceGroupID,NetPaidAmount," & PaidBy & ",SettlementTypeID," &
               "IsSettled,TimeSlabID,GuestCount,SectionAutoID,UserAutoID,AllianceAutoID,SalePointTitle) VALUES (@p0,@p0,@p1,@p2,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'ADMIN',@p11,'T1')",
               GroupAutoID, Number, BillDate, GroupID, Paid, If(Settled = 1, Paid, 0), SettlementTypeID, Settled, TimeSlabID, Guests, SectionAutoID, AllianceAutoID)
    End Sub

    ''' <summary>
    ''' March 2025 in section S-1: four chargeable bills (one still to settle, one on the last second
    ''' of the month), a non-chargeable and a void bill, an open order on the 31st; and two bills
    ''' that fall outside (1 April, section S-2).
    ''' </summary>
    Private Sub WriteMarch()
        ' Every bill is cleared first so totals never include bills from earlier tests. C-1 is
        ' deleted before it is inserted so the contact can be written again on each run.
        TestDatabase.SignInAsAdministrator()
        DB.Run("DELETE FROM tblInvoice30")
        DB.Run("DELETE FROM tblSettlement30")
        DB.Run("DELETE FROM ST_ContactManager WHERE ContactManagerAutoID='C-1'")
        DB.Run("INSERT INTO ST_ContactManager (ContactManagerAutoID,ContactTitle) VALUES ('C-1','Mr Guest')")
        ' For F1..F4 in S-1: items 200 + 100.4 + 50 + 80 = 430.4, VAT 21.52, paid 190 + 105 + 52.5
        ' + 84 = 431.5, guests 2 + 3 + 1 + 2 = 8. F1 and F4 both carry contact C-1.
        AddBill("F1", #3/10/2025 12:00:00 PM#, 200, 10, 190, Discount:=20, AllianceAutoID:="C-1")
        AddBill("F2", #3/31/2025 11:59:59 PM#, 100.4, 5.02, 105, Card, GroupID:=2, Guests:=3)
        AddBill("F3", #3/20/2025 1:00:00 PM#, 50, 2.5, 52.5, Guests:=1)
        AddBill("F4", #3/12/2025 9:00:00 PM#, 80, 4, 84, Settled:=0, TimeSlabID:=2, AllianceAutoID:="C-1")
        ' The non-chargeable bill is stored at price 250 with zero amounts (see AddBill). The void
        ' one keeps its amounts but has nothing paid.
        AddBill("0", #3/15/2025 1:00:00 PM#, 0, 0, 0, TypeID:=AppEnums.InvoiceTypeID.NON_CHARGEABLE, Guests:=1)
        AddBill("0", #3/15/2025 2:00:00 PM#, 300, 15, 0, TypeID:=AppEnums.InvoiceTypeID.VOID)
        ' With status 0 and no number this is an open order of 60 on the 31st, with no settlement
        ' row.
        AddBill("", #3/31/2025 8:00:00 PM#, 60, 3, 0, StatusID:=0)
        ' Midnight on 1 April is one second past March's ToDate, and F6 falls outside the S-1
        ' filter.
        AddBill("F5", #4/1/2025#, 1000, 50, 1050)
        AddBill("F6", #3/20/2025 1:00:00 PM#, 500, 25, 525, SectionAutoID:="S-2")
    End Sub

    Private Function March(Optional ByVal FromDate As String = "01 Mar 2025", Optional ByVal ToDate As String = "31 Mar 2025") As Analysis20.AnalysisParameters
        Dim Parameters As New Analysis20.AnalysisParameters
        ' Whole days are taken: ToDate ends at 23:59:59, which keeps F2 (31 Mar 23:59:59) in
        ' range.
        Parameters.FromDate = FromDate & " 00:00:00"
        Parameters.ToDate = ToDate & " 23:59:59"
        Parameters.SectionAutoIDs = "S-1"
        Parameters.GroupCaption = "ItemGroupID"
        Parameters.GroupTypeID = AppEnums.PromptSeparator.ITEM_GROUP
        Return Parameters
    End Function

    ''' <summary>
    ''' The last row is read as the report's totals line. Rounding to 2 places absorbs
    ''' floating-point noise from sums such as 200 + 100.4 + 50 + 80.
    ''' </summary>
    Private Function LastRow(ByVal Table As DataTable, ByVal Column As String) As Double
        Return Math.Round(CDbl(Table.Rows(Table.Rows.Count - 1)(Column)), 2)
    End Function

    <Fact>
    Public Sub DashboardFiguresAreTheBilledSalesOfThePeriodAndSections()
        WriteMarch()
        Dim Result As Analysis20.ReturnParameters = Nothing
        Assert.Equal("", Messages(Sub() Result = New Analysis20(March).DoAnalysis()))
        ' F1..F4: the last second of the 31st is in; 1 April, section S-2, non-chargeable and void are out.
        Assert.Equal(430.4, Math.Round(Result.InvoiceValue, 2))
        Assert.Equal(21.52, Math.Round(Result.VATValue, 2))
        Assert.Equal(20.0, Result.DiscountValue)
        Assert.Equal(431.5, Result.NetValue)
        ' 0.42 is the gap between the billed 430.4 + 21.52 - 20 = 431.92 and the 431.5 paid. 250
        ' is the non-chargeable bill's kept price. The 4 business days are the 10th, 12th, 20th
        ' and 31st.
        Assert.Equal(0.42, Math.Round(Result.RoundingDifference, 2))
        Assert.Equal(250.0, Result.NCComplementryValue)
        Assert.Equal(4, Result.TotalBusinessDays)
        ' Today's business (the 31st): billed, still open, together.
        Assert.Equal(100.4, Result.TodaysBusiness.Rows(0)("Sale Total"))
        Assert.Equal(60.0, Result.TodaysBusiness.Rows(1)("Sale Total"))
        Assert.Equal(160.4, Math.Round(Result.TodaysSaleTotal, 2))
        Assert.Equal(100.4, Result.TodaysBusiness.Rows(0)("BEVERAGES"))
        Assert.Equal(430.4, Math.Round(CDbl(Result.TotalBusinessBetween.Rows(0)("Sale Total")), 2))
    End Sub

    <Fact>
    Public Sub CollectionReportsTotalTheBills()
        WriteMarch()
        Dim Analysis As New Analysis20(March)
        Dim Log As String = Messages(
            Sub()
                ' Cash of 242.5 is F1's 190 plus F3's 52.5. F2 was paid by card, and F4's cash
                ' column is 0 because it is unsettled.
                Assert.Equal(242.5, LastRow(Analysis.GenerateCollectionReport(False, Cash), "Cash"))
                Assert.Equal(242.5, LastRow(Analysis.GenerateCollectionReport(True, Cash), "Cash"))
                Dim Group As DataTable = Analysis.GenerateGroupCollectionReport(False, False)
                Assert.Equal(430.4, LastRow(Group, "Item Amount"))
                ' The taxed amounts are net of F1's discount of 20, in the group and the clubbed report alike.
                Assert.Equal(410.4, LastRow(Group, "VAT Effective Amount"))
                Assert.Equal(410.4, LastRow(Analysis.GenerateSubGroupCollectionReport(False, False), "VAT Effective Amount"))
                Assert.Equal(410.4, LastRow(Analysis.GenerateGroupCollectionReport(True, True), "VAT Effective Amount"))
                ' The gross of 431.92 is 430.4 + 21.52 - 20, the sum of the four bills'
                ' ItemNetAmount values.
                Assert.Equal(431.92, LastRow(Analysis.GenerateSubGroupCollectionReport(False, False), "Gross Amount"))
                Assert.Equal(431.92, LastRow(Analysis.GenerateSubGroupCollectionReport(True, False), "Gross Amount"))
                Assert.Equal(21.52, LastRow(Analysis.GenerateTaxCollectionReport(True), "Tax Amount"))
                Assert.Equal(431.92, LastRow(Analysis.GenerateCollectionWithItemDetails(), "Net Amount"))
                ' Invoice group 1, settled bills: F1 and F3.
                Assert.Equal(242.5, LastRow(Analysis.GenerateInvoiceGroupWiseCollectionReport(1, False), "Net Amount"))
                Assert.Equal(242.5, LastRow(Analysis.GenerateInvoiceGroupWiseCollectionReport(1, True), "Net Amount"))
            End Sub)
        Assert.Equal("", Log)
    End Sub

    <Fact>
    Public Sub CollectionScreenExportsTheReportAndDropsAnEmptyOne()
        WriteMarch()
        ' The expected file name is built from the same caption the test gives rbGroupwiseReport
        ' below.
        Dim FileName As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Exported", "Groupwise Collection.CSV")
        ' The file is deleted first so that the later read and the final File.Exists check see
        ' only this test's export.
        If File.Exists(FileName) Then File.Delete(FileName)
        Using frm As New CollectionReports(March)
            frm.Show()
            CType(Member(frm, "rbGroupwiseReport"), RadioButton).Text = "Groupwise Collection"
            CType(Member(frm, "rbGroupwiseReport"), RadioButton).Checked = True
            Invoke(frm, "ExportToCSV", Nothing, Nothing)
        End Using
        Dim Lines() As String = File.ReadAllLines(FileName)
        ' Lines(2), the third line, is expected to carry the period, and the last line the 430.4
        ' item total.
        Assert.StartsWith("Between 01 Mar 2025 to 31 Mar 2025", Lines(2))
        Assert.Contains(",430.4,", Lines(Lines.Length - 1))
        ' A period without bills: nothing to choose for the bill statement, and the group report is dropped.
        File.Delete(FileName)
        Using frm As New CollectionReports(March("01 Jan 2025", "31 Jan 2025"))
            frm.Show()
            Assert.False(CType(Member(frm, "rbBillStatement"), RadioButton).Enabled)
            Invoke(frm, "ExportToCSV", Nothing, Nothing)
            Assert.False(CType(Member(frm, "rbGroupwiseReport"), RadioButton).Enabled)
        End Using
        Assert.False(File.Exists(FileName))
    End Sub

    <Fact>
    Public Sub CashierReportsTotalTheCashiersBills()
        WriteMarch()
        Dim Analysis As New Analysis20(March)
        Assert.Equal("", Messages(
            Sub()
                ' 347.5 is the three settled bills, 190 + 105 + 52.5. F4's 84 appears only in the
                ' unsettled summary, and a cashier with no bills gives an empty table.
                Assert.Equal(347.5, LastRow(Analysis.GenerateCashier("ADMIN"), "Amount"))
                Assert.Equal(0, Analysis.GenerateCashier("NOBODY").Rows.Count)
                Assert.Equal(347.5, LastRow(Analysis.GenerateCashierSummary(), "Amount"))
                Assert.Equal(84.0, LastRow(Analysis.GenerateUnSettledCashierSummary(), "Amount"))
            End Sub))
        ' The cashier's own report of the 31st is printed.
        Using frm As New CashierReports(March, "100%")
            frm.Show()
            Dim Log As String = Messages(Sub() Invoke(frm, "PrintReports", Nothing, Nothing))
            Assert.Equal("", Log)
        End Using
        ' Either printer may have written the report, so the Print40 file is taken when it is set,
        ' otherwise the browser one.
        Dim Printed As String = File.ReadAllText(If(MyPrint40.LastPrintedFile, MyBrowserPrint10.LastPrintedFile))
        Assert.Contains("Cashier's Report", Printed)
        ' The line checked is F2's 105 card payment on the 31st.
        Assert.Contains("PaidCreditCard</td><td class=""n"">105.00", Printed)
    End Sub

    <Fact>
    Public Sub GuestReportsCountTheGuestsAndTheirBills()
        WriteMarch()
        Dim Analysis As New Analysis20(March)
        Assert.Equal("", Messages(
            Sub()
                Dim APC As DataTable = Analysis.GenerateAPCAnalysis()
                ' F1..F4 carry 8 guests. The invoice-type count adds the non-chargeable bill's 1
                ' guest to reach 9; the void bill's 2 guests are not counted.
                Assert.Equal(8.0, LastRow(APC, "PAX"))
                Assert.Equal(431.5, LastRow(APC, "Net Amount"))
                Assert.Equal(9.0, LastRow(Analysis.GeneratePaxAnalysisInvoiceType(), "PAX"))
                Dim Slabs As DataTable = Analysis.GeneratePaxAnalysisTimeSlab()
                ' The time-slab report takes every section (the caller gives the dates only); a
                ' section's guests are spread over the slab columns after Section Title and PAX.
                Dim Restaurant As DataRow = Slabs.Select("[Section Title]='Restaurant'")(0)
                Assert.Equal(9.0, Val(Restaurant("PAX").ToString))
                Assert.Equal(9.0, Enumerable.Range(2, Slabs.Columns.Count - 2).Sum(Function(i) CDbl(Restaurant(i))))
                ' A 9 PM bill is in the evening slab (Invoice30.GetTimeSlabID gives it 2).
                Assert.Equal(2.0, CDbl(Restaurant("Evening")))
                ' 274 is F1's 190 plus F4's 84, the two bills with contact C-1. Only F1 was paid
                ' in cash (190), and F4 is the only unsettled bill (84).
                Assert.Equal(274.0, LastRow(Analysis.GenerateProminentReport(), "Total Bill"))
                Assert.Equal(190.0, LastRow(Analysis.GenerateIndividualProminantReport("C-1"), "Cash Amount"))
                Assert.Equal(84.0, LastRow(Analysis.GenerateCreditorReport(), "Total Bill"))
            End Sub))
    End Sub

    <Fact>
    Public Sub GraphShowsTheSalePerDayAndPerGroup()
        WriteMarch()
        Using frm As New GraphicalAnalysis
            frm.Show()
            CType(Member(frm, "lblFromDate"), Label).Text = "01 Mar 2025"
            CType(Member(frm, "lblToDate"), Label).Text = "31 Mar 2025"
            ' The test keeps this list reference and checks it again after each chart call.
            Dim Charts As List(Of KeyValuePair(Of String, DataTable)) = Member(frm, "_Charts")
            Invoke(frm, "ShowBarChart", Nothing, Nothing)
            ' There is one bar per business day (10th, 12th, 20th, 31st), and the bars sum to the
            ' 430.4 item total.
            Assert.Equal(4, Charts(0).Value.Rows.Count)
            Assert.Equal(430.4, Math.Round(CDbl(Charts(0).Value.Compute("SUM(Amount)", "")), 2))
            Invoke(frm, "ShowPieCharts", Nothing, Nothing)
            ' Two pie charts are expected; in the second, BEVERAGES holds F2's 100.4.
            Assert.Equal(2, Charts.Count)
            Assert.Equal("FOOD", Charts(0).Value.Rows(0)(0))
            Assert.Equal(100.4, Charts(1).Value.Select("[Club Group]='BEVERAGES'")(0)("Amount"))
            ' This forces a repaint with the loaded charts before the form is disposed.
            frm.Refresh()
        End Using
    End Sub

    <Fact>
    Public Sub DashboardShowsTodayAndPrintsTodaysBusiness()
        TestDatabase.SignInAsAdministrator()
        DB.Run("DELETE FROM tblInvoice30")
        DB.Run("DELETE FROM tblSettlement30")
        ' The bills are dated one and two hours past the database's current midnight, so both fall
        ' on its current day.
        Dim Today As Date = DB.GetDateTime.Date
        AddBill("F1", Today.AddHours(1), 200, 10, 210)
        AddBill("F2", Today.AddHours(2), 40, 2, 42, Card)
        Dim SaleReport As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Exported", "Sale Report.CSV")
        If File.Exists(SaleReport) Then File.Delete(SaleReport)
        Using frm As New AnalysisDashboard
            frm.Show()
            ' Item amounts are 200 + 40 = 240, and payments are 210 + 42 = 252.
            Assert.Equal(FormatText(240, FormatType.Amount, 2), CType(Member(frm, "lblInvoiceAmount"), Label).Text)
            Assert.Equal(FormatText(252, FormatType.Amount, 2), CType(Member(frm, "lblNetPayAmount"), Label).Text)
            Assert.Equal("", Messages(Sub() Invoke(frm, "lblTodaysBusinessDateCaption_Click", Nothing, Nothing)))
            ' ShowReports, given the invoice label as sender, is expected to write Sale
            ' Report.CSV, whose last line holds the 240 total.
            Invoke(frm, "ShowReports", Member(frm, "lblInvoiceAmount"), Nothing)
        End Using
        Dim Printed As String = File.ReadAllText(If(MyPrint40.LastPrintedFile, MyBrowserPrint10.LastPrintedFile))
        Assert.Contains("Today's Business", Printed)
        Assert.Contains(FormatText(252, FormatType.Amount, 2), Printed)
        Assert.Contains(",240,", File.ReadAllLines(SaleReport).Last)
    End Sub

    <Fact>
    Public Sub AnEmptyPeriodGivesNoResults()
        WriteMarch()
        Dim Result As Analysis20.ReturnParameters = New Analysis20(March("01 Jan 2025", "31 Jan 2025")).DoAnalysis()
        ' January has no bills, so each figure is zero. SaleReports' export is expected to report
        ' no results, and the sub-group report returns an empty table without any message.
        Assert.Equal(0.0, Result.InvoiceValue)
        Assert.Equal(0.0, Result.NetValue)
        Assert.Equal(0, Result.TotalBusinessDays)
        Using frm As New SaleReports(March("01 Jan 2025", "31 Jan 2025"))
            frm.Show()
            Assert.Contains("No results were found", Messages(Sub() Invoke(frm, "ExportToCSV", Nothing, Nothing)))
        End Using
        Dim SubGroups As DataTable = Nothing
        Assert.Equal("", Messages(Sub() SubGroups = New Analysis20(March("01 Jan 2025", "31 Jan 2025")).GenerateSubGroupCollectionReport(False, False)))
        Assert.Equal(0, SubGroups.Rows.Count)
    End Sub

    <Fact>
    Public Sub WithoutTheDashboardRightThePanelsStayHidden()
        TestDatabase.SignInAsAdministrator()
        ' Only ADMIN's dashboard right is removed. Finally puts it back, even when an assertion
        ' fails, so later tests that sign in as administrator still hold it.
        DB.Run("DELETE FROM ST_UP_UserRights WHERE UserInfoAutoID='ADMIN' AND AccessRightID=@p0", CInt(AppEnums.AccessRights.ANALYSIS_DASHBOARD))
        Try
            Using frm As New AnalysisDashboard
                frm.Show()
                Assert.False(CType(Member(frm, "pnlTodaysBusiness"), Panel).Visible)
                Assert.True(CType(Member(frm, "pnlFilter"), Panel).Visible)
            End Using
        Finally
            DB.Run("INSERT INTO ST_UP_UserRights (UserInfoAutoID,AccessRightID) VALUES ('ADMIN',@p0)", CInt(AppEnums.AccessRights.ANALYSIS_DASHBOARD))
        End Try
    End Sub

    <Fact>
    Public Sub StartUpTwoOpensTheDashboard()
        TestDatabase.SignInAsAdministrator()
        DefaultModule.objSetting.LocalSetting.SettingLAutoID = "THIS-MACHINE"
        ' StartUpForm is read once for each StartUpID, and each form it returns is disposed by its
        ' own Using.
        DefaultModule.objSetting.LocalSetting.StartUpID = Settings.StartUp.ANALYSIS
        Using frm As Form = DefaultModule.StartUpForm
            Assert.IsType(Of AnalysisDashboard)(frm)
        End Using
        DefaultModule.objSetting.LocalSetting.StartUpID = Settings.StartUp.CASHIER
        Using frm As Form = DefaultModule.StartUpForm
            Assert.IsType(Of PaymentSettlement)(frm)
        End Using
    End Sub

End Class
