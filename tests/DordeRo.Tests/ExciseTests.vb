' Builds a month of sales and whisky stock movements straight into the tables, then checks the
' sale, order-ticket, excise, permit, menu-engineering and batch-reprint outputs against
' hand-counted figures. WriteMarch empties the sales and stock tables and rewrites the whole
' scenario through AddLine and AddStock, so every test starts from the same rows whatever the
' order. Dispose runs after each test and removes the whisky item and resets food costs. Screens
' are run through Export, which fails the test on any standard-error output and then reads the
' exported CSV or the last printed file. Period builds the report parameters that the screens
' share.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The sale, order-ticket, excise and permit reports and the batch invoice reprint, on rows the
''' tests write: March 2025 in section S-1 (location PS), whisky (club group 3, the permit group;
''' item group 2, imported in Environment\LocalandImportedGroup.SETTINGS) beside food.
''' </summary>
<Collection("Database")>
Public Class ExciseTests
    Implements IDisposable

    ''' <summary>Writes one order line; billed lines of a new bill also get its settlement.</summary>
    Private Sub AddLine(ByVal GroupAutoID As String, ByVal Number As String, ByVal LineDate As Date, ByVal Item As String, ByVal Quantity As Double, ByVal Price As Double,
                        Optional ByVal Deleted As Integer = 0, Optional ByVal OTStatusID As Integer = 6, Optional ByVal PermitAutoID As String = Nothing)
        ' Whisky lines get item group 2, subgroup 3 and item IM-W; every other item gets groups 1
        ' and 1 and item IM-1. WriteMarch makes group 3 the permit-required group.
        Dim Whisky As Boolean = (Item = "Whisky")
        ' The line figures use a fixed 5 percent VAT. Amount is quantity × price, VAT is 5 percent
        ' of that, and net is 105 percent. For example, 4 whisky at 100 give 400, 20 and 420.
        ' CheckInDateTime and UpdateDateTime both take the line date.
        DB.Run("INSERT INTO tblInvoice30 (InvoiceAutoID,GroupAutoID,CheckInDateTime,UpdateDateTime,SalePointTitle,InvoiceNumber,SectionAutoID,InvoiceStatusID,InvoiceTypeID,InvoiceGroupID," &
               "ItemGroupID,ItemSubGroupID,ItemAutoID,SubItemID,FullItemName,ItemQuantity,ItemPrice,ItemAmount,VATPercentage,VATAmount,ItemNetAmount,OTNumber,OTStatusID,IsDeleted,UserAutoID) " &
               "VALUES (@p0,@p1,@p2,@p2,'T1',@p3,'S-1',1,0,1,@p4,@p5,@p6,0,@p7,@p8,@p9,@p10,5,@p11,@p12,1,@p13,@p14,'ADMIN')",
               Guid.NewGuid.ToString, GroupAutoID, LineDate, Number, If(Whisky, 2, 1), If(Whisky, 3, 1), If(Whisky, "IM-W", "IM-1"), Item, Quantity, Price,
               Quantity * Price, Quantity * Price * 0.05, Quantity * Price * 1.05, OTStatusID, Deleted)
        ' Only the first line of a group creates its settlement, so the permit reference must be
        ' passed on that first line. For P1 this is the 4-whisky line; a PermitAutoID on any later
        ' line of the group is never stored.
        If CInt(DB.Scalar("SELECT COUNT(*) FROM tblSettlement30 WHERE GroupAutoID=@p0", GroupAutoID)) > 0 Then Exit Sub
        ' The settlement reuses the group key as its own key. It always has 2 guests, and its
        ' invoice, payment and checkout times are all the line's date.
        DB.Run("INSERT INTO tblSettlement30 (SettlementAutoID,GroupAutoID,ReferenceAutoID,InvoiceNumber,InvoiceDate,PaymentDate,CheckoutDateTime,InvoiceGroupID,NetPaidAmount,PaidCashAmount," &
               "IsSettled,GuestCount,SectionAutoID,UserAutoID,SalePointTitle) VALUES (@p0,@p0,@p1,@p2,@p3,@p3,@p3,1,0,0,1,2,'S-1','ADMIN','T1')", GroupAutoID, PermitAutoID, Number, LineDate)
    End Sub

    ''' <summary>A stock movement: a purchase (Type -1, -2 for an invoice-only reference) or a stock transaction of that type.</summary>
    Private Sub AddStock(ByVal MovementDate As Date, ByVal TypeID As Integer, ByVal Quantity As Double, Optional ByVal Source As String = Nothing, Optional ByVal Destination As String = Nothing)
        Dim MAutoID As String = Guid.NewGuid.ToString
        ' A negative type means a purchase: -2 stores ReferenceTypeID 2 and -1 stores 0. Any other
        ' type is written as a stock transaction with that type, source and destination. Every
        ' movement is of whisky IM-W, subitem 0.
        If TypeID < 0 Then
            DB.Run("INSERT INTO tblPurchaseM (PurchaseMAutoID,PurchaseDate,StoreAutoID,ReferenceTypeID) VALUES (@p0,@p1,'PS',@p2)", MAutoID, MovementDate, If(TypeID = -2, 2, 0))
            DB.Run("INSERT INTO tblPurchaseD (PurchaseDAutoID,PurchaseMAutoID,ItemMAutoID,SubItemID,ItemGroupID,ItemSubGroupID,ApplicableQuantity) VALUES (@p0,@p1,'IM-W',0,2,3,@p2)", Guid.NewGuid.ToString, MAutoID, Quantity)
        Else
            DB.Run("INSERT INTO tblStockTransactionM (StockTransactionMAutoID,TransactionDateTime,TransactionTypeID,SourceAutoID,DestinationAutoID) VALUES (@p0,@p1,@p2,@p3,@p4)", MAutoID, MovementDate, TypeID, Source, Destination)
            DB.Run("INSERT INTO tblStockTransactionD (StockTransactionDAutoID,StockTransactionMAutoID,ItemMAutoID,SubItemID,ItemGroupID,ItemSubGroupID,TransactionQuantity) VALUES (@p0,@p1,'IM-W',0,2,3,@p2)", Guid.NewGuid.ToString, MAutoID, Quantity)
        End If
    End Sub

    ''' <summary>
    ''' Whisky: 10 in stock at the start; bought 6 (5th) and 2 (10th), 100 on an invoice-only
    ''' reference; 3 in (6th), 2 out (7th), 1 broken (10th). Sold: P1 on the 10th, 4 whisky under
    ''' Mr Permit's permit and 1 paneer tikka, with 1 whisky cancelled after its ticket printed and
    ''' 2 paneer deleted before; P2 on the 12th, 5 whisky without a permit.
    ''' </summary>
    Private Sub WriteMarch()
        TestDatabase.SignInAsAdministrator()
        ' Makes group 3 permit-required, so the permit reports pick up the whisky lines.
        DefaultModule.objSetting.GlobalSetting.PermitRequiredGroupID = "3"
        ' Empties these tables completely, not just earlier test rows, so the report totals
        ' contain nothing but this scenario.
        For Each Table As String In New String() {"tblInvoice30", "tblSettlement30", "tblStockLevel", "tblPurchaseM", "tblPurchaseD", "tblStockTransactionM", "tblStockTransactionD"}
            DB.Run("DELETE FROM " & Table)
        Next
        ' The item, detail and permit rows are deleted before they are inserted, so a rerun does
        ' not collide with their fixed keys.
        DB.Run("DELETE FROM tblItemM WHERE ItemMAutoID='IM-W'")
        DB.Run("DELETE FROM tblItemD WHERE ItemDAutoID='ID-W'")
        DB.Run("DELETE FROM tblPermitInformation WHERE PermitInformationAutoID='PI-1'")
        DB.Run("INSERT INTO tblItemM (ItemMAutoID,ItemName,ItemCategoryID,ItemGroupID,ItemSubGroupID,ItemTypeID) VALUES ('IM-W','Whisky',3,2,3,0)")
        DB.Run("INSERT INTO tblItemD (ItemDAutoID,ItemMAutoID,SubItemID,PriceListTitleID,ItemCode,FullItemName,Amount,InvoiceGroupID) VALUES ('ID-W','IM-W',0,1,'301','Whisky',100,1)")
        DB.Run("INSERT INTO tblPermitInformation (PermitInformationAutoID,PermitNumber,PermitHolderName) VALUES ('PI-1','PN-7','Mr Permit')")
        ' Location PS opens with 10 whisky, the starting figure of every balance asserted below.
        DB.Run("INSERT INTO tblStockLevel (DepartmentAutoID,ItemMAutoID,SubItemID,OpeningBalance) VALUES ('PS','IM-W',0,10)")
        AddStock(#3/5/2025 10:00:00 AM#, -1, 6)
        AddStock(#3/10/2025 10:00:00 AM#, -1, 2)
        ' This 100 sits on an invoice-only reference. The asserted balances of 17 and 14 leave it
        ' out, so the reports must skip ReferenceTypeID 2.
        AddStock(#3/10/2025 10:00:00 AM#, -2, 100)
        AddStock(#3/6/2025 10:00:00 AM#, 1, 3, "STORE", "PS")
        AddStock(#3/7/2025 10:00:00 AM#, 1, 2, "PS", "STORE")
        ' The asserts below count this single unit out of PS as a breakage.
        AddStock(#3/10/2025 11:00:00 PM#, 52, 1, "PS")
        AddLine("G-P1", "F1", #3/10/2025 8:00:00 PM#, "Whisky", 4, 100, PermitAutoID:="PI-1")
        AddLine("G-P1", "F1", #3/10/2025 8:00:00 PM#, "Paneer Tikka", 1, 250)
        ' A cancelled line is written as deleted, with the order-ticket status it had when the
        ' ticket was printed.
        AddLine("G-P1", "F1", #3/10/2025 8:05:00 PM#, "Whisky", 1, 100, Deleted:=1, OTStatusID:=1)
        ' Deleted with order-ticket status 0: removed before its ticket printed. It still appears
        ' in the deleted-ticket export.
        AddLine("G-P1", "F1", #3/10/2025 8:06:00 PM#, "Paneer Tikka", 2, 250, Deleted:=1, OTStatusID:=0)
        AddLine("G-P2", "F2", #3/12/2025 9:00:00 PM#, "Whisky", 5, 100)
    End Sub

    ''' <summary>
    ''' Plain date text is given the first and last second of the day, so both end days are covered
    ''' in full.
    ''' </summary>
    Private Function Period(ByVal FromDate As String, ByVal ToDate As String) As Analysis20.AnalysisParameters
        Dim Parameters As New Analysis20.AnalysisParameters
        Parameters.FromDate = FromDate & " 00:00:00"
        Parameters.ToDate = ToDate & " 23:59:59"
        Parameters.SectionAutoIDs = "S-1"
        Parameters.GroupCaption = "ItemGroupID"
        Parameters.GroupTypeID = AppEnums.PromptSeparator.ITEM_GROUP
        Return Parameters
    End Function

    ''' <summary>Runs a screen's export (or print) and returns the file's lines and the error output.</summary>
    Private Function Export(ByVal frm As Form, ByVal Choice As String, ByVal FileName As String, Optional ByVal Handler As String = "ExportToCSV") As String()
        ' The current error writer is kept so the Finally block can restore it even if the handler
        ' throws.
        Dim Saved As TextWriter = Console.Error
        Dim Errors As New StringWriter
        ' An old export is deleted first, so a stale file from an earlier run cannot satisfy the
        ' read below.
        If FileName IsNot Nothing AndAlso File.Exists(FileName) Then File.Delete(FileName)
        Console.SetError(Errors)
        Try
            frm.Show()
            CType(Member(frm, Choice), RadioButton).Checked = True
            Invoke(frm, Handler, Nothing, Nothing)
        Finally
            Console.SetError(Saved)
            ' The form is disposed here, so each call needs a newly built form.
            frm.Dispose()
        End Try
        Assert.Equal("", Errors.ToString)
        ' With no file name the output came from printing, so whichever printer recorded a last
        ' file is read.
        If FileName Is Nothing Then FileName = If(MyPrint40.LastPrintedFile, MyBrowserPrint10.LastPrintedFile)
        Return File.ReadAllLines(FileName)
    End Function

    Private Function Exported(ByVal Title As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Exported", Title & ".CSV")
    End Function

    ''' <summary>The whisky item leaves the menu and the food costs are 0 again after each test.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Resets the food cost of every detail row, since the menu-engineering test overwrites
        ' them.
        DB.Run("UPDATE tblItemD SET FoodCost=0")
        DB.Run("DELETE FROM tblItemM WHERE ItemMAutoID='IM-W'")
        DB.Run("DELETE FROM tblItemD WHERE ItemDAutoID='ID-W'")
    End Sub

    <Fact>
    Public Sub SaleReportsTotalItemsInvoiceGroupsAndSectionGuests()
        WriteMarch()
        Dim Lines() As String = Export(New SaleReports(Period("01 Mar 2025", "31 Mar 2025")), "rbItemWiseSale", Exported("Item Wise Sale"))
        ' Whisky 4 + 5 chargeable; the cancelled and deleted lines are not sold.
        Assert.Contains("Whisky,9,9", Lines)
        Assert.Contains("Paneer Tikka,1,1", Lines)
        Lines = Export(New SaleReports(Period("01 Mar 2025", "31 Mar 2025")), "rbInvoiceGroupWiseSale", Exported("Invoice Group Wise Sale"))
        ' Every line sits in invoice group 1, so FOOD is 400 whisky + 500 whisky + 250 paneer =
        ' 1150.
        Assert.Contains("FOOD,1150", Lines)
        Lines = Export(New SaleReports(Period("01 Mar 2025", "31 Mar 2025")), "rbSectionWiseGuest", Exported("Section Wise Guests"))
        ' The two settlements carry 2 guests each, which gives the 4.
        Assert.Contains("Restaurant,4,2,0", Lines)
    End Sub

    <Fact>
    Public Sub CancelledOrderTicketsAreCountedApart()
        WriteMarch()
        Dim Analysis As New Analysis20(Period("10 Mar 2025", "10 Mar 2025"))
        ' The last row holds the day's total quantity of 5: the 4 chargeable whisky and the 1
        ' paneer.
        Dim Billed As DataTable = Analysis.GenerateOrderTicket("0,1,2,3")
        Assert.Equal(5.0, CDbl(Billed.Rows(Billed.Rows.Count - 1)("Item Quantity")))
        ' Nothing selects the cancelled tickets, and only the whisky line cancelled after printing
        ' qualifies.
        Dim Cancelled As DataTable = Analysis.GenerateOrderTicket(Nothing)
        Assert.Equal(1, Cancelled.Rows.Count)
        Assert.Equal("Order Ticket Printed", Cancelled.Rows(0)("Cancelled"))
        Assert.Equal(1.0, CDbl(Analysis.GenerateOrderTicketItemSummary(Nothing).Rows(0)("Item Quantity")))
        Assert.Equal(650.0, CDbl(Analysis.GenerateOrderTicketItemSummary("0").Compute("MAX(Amount)", "")))
        Dim Lines() As String = Export(New OrderTicketReports(Period("10 Mar 2025", "10 Mar 2025")), "rbDeletedOrderTicket", Exported("Deleted Order Tickets"))
        ' The paneer removed before printing appears as 2 × 250 = 500, while the cancelled whisky
        ' line stays out of this export.
        Assert.Contains(Lines, Function(l) l.Contains(",Paneer Tikka,2,250,500"))
        Assert.DoesNotContain(Lines, Function(l) l.Contains("Whisky"))
    End Sub

    <Fact>
    Public Sub ClosingBalanceIsOpeningPlusPurchasesAndTransfersInLessSalesAndTransfersOut()
        WriteMarch()
        Dim Excise As New ExciseReports("3", "S-1", #3/10/2025 11:59:59 PM#)
        ' Before the 10th: 10 + 6 + 3 - 2; to its end: + 2 bought - 1 broken - 4 sold.
        Assert.Equal(17.0, CDbl(Excise.GetItemsClosingBalance(#3/10/2025#, "3", "PS").Rows(0)("ClosingBalance")))
        ' The balance up to the start of the next day takes in the whole of the 10th: 17 + 2 − 1 −
        ' 4 = 14.
        Assert.Equal(14.0, CDbl(Excise.GetItemsClosingBalance(#3/11/2025#, "3", "PS").Rows(0)("ClosingBalance")))
        Assert.Equal(14.0, Excise.GetClosingBalance("IM-W", 0, "PS", #3/11/2025#))
        ' Writes the computed balance into tblStockLevel, which the next line reads back.
        Excise.UpdateClosingBalance("PS", "IM-W", 0)
        Assert.Equal(14.0, CDbl(DB.Scalar("SELECT ClosingBalance FROM tblStockLevel WHERE ItemMAutoID='IM-W'")))
        ' FLR-1A of the 10th through the screen: opening, receipts, sales, closing.
        Dim Lines() As String = Export(New ExciseReport("10 Mar 2025 23:59:59", "S-1"), "rbFLR1A", Exported("FLR-1A"))
        ' The row reads opening 17, received 2, sold 4, closing 14. The closing figure also
        ' deducts the broken unit: 17 + 2 − 4 − 1 = 14.
        Assert.Contains("1,Whisky,,17,2,4,14", Lines)
    End Sub

    <Fact>
    Public Sub ExciseFormsOfTheMonthCountTheWhisky()
        WriteMarch()
        Dim Excise As New ExciseReports("3", "S-1", #3/31/2025 11:59:59 PM#)
        ' The test runner's base directory has no closing separator, so the groups file is read again from the test's folder.
        Excise.GetType.GetField("sMyPath", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Excise, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Environment", "LocalandImportedGroup.SETTINGS"))
        ' Must run after the path field is set, so the imported-group list comes from the test's
        ' settings file.
        Invoke(Excise, "LoadLocalAndImportedGroups")
        Dim FLR3 As DataTable = Excise.GenerateFormFLR3()
        ' The row with Date '0' holds the opening stock of 10 for the imported regular column.
        Assert.Equal(10.0, CDbl(FLR3.Select("Date='0'")(0)("Received Imported REGULAR")))
        Assert.Equal(4.0, CDbl(FLR3.Select("Date='10'")(0)("Sold Imported REGULAR")))
        Assert.Equal(1.0, CDbl(FLR3.Select("Date='Less Breakages'")(0)("Sold Imported REGULAR")))
        ' The closing balance is the last day's: 10 + 11 received - 9 sold - 2 out - 1 broken.
        Assert.Equal(9.0, CDbl(FLR3.Select("Date='Closing Balance'")(0)("Sold Imported REGULAR")))
        Dim FLR4 As DataTable = Excise.GenerateFormFLR4()
        ' Val turns blank cells into 0, so every form row yields a figure in order.
        Dim Figures As Double() = FLR4.Rows.Cast(Of DataRow).Select(Function(r) Val(r("Imported REGULAR").ToString)).ToArray
        ' Opening 10, received 6 + 2 + 3, total, received since April (2024), sold 9, sold in February 0, sold since April 9, broken 1, closing 9.
        Assert.Equal(New Double() {10, 11, 21, 11, 9, 0, 9, 1, 9}, Figures)
        Dim FLR5 As DataTable = Excise.GenerateFormFLR5()
        ' The first FLR-5 row is the permit bill, with its 4 whisky; the third row holds the month
        ' total of 9.
        Assert.Equal("Mr Permit", FLR5.Rows(0)("Purchaser"))
        Assert.Equal(4.0, CDbl(FLR5.Rows(0)("Imported REGULAR")))
        Assert.Equal(9.0, CDbl(FLR5.Rows(2)("Imported REGULAR")))
    End Sub

    <Fact>
    Public Sub PermitReportsListOnlyThePermitGroups()
        WriteMarch()
        Dim Lines() As String = Export(New ExciseReport("31 Mar 2025 23:59:59", "S-1"), "rbPermitSaleSummary", Exported("Permit Sale Summary"))
        Assert.Contains("Serial No.,Credit Memo Number,Date,Whisky,Total Brands,Basic Amount,Discount,VAT,Service Tax,Service Charge,Total", Lines)
        ' All 9 whisky of both bills are counted: 900 basic, 5 percent VAT of 45, and 945 in
        ' total.
        Assert.Contains(",,,9,9,900,0,45,0,0,945", Lines)
        ' A Nothing file name plus the PrintReports handler makes Export read the printed HTML
        ' instead of a CSV.
        Lines = Export(New ExciseReport("10 Mar 2025 23:59:59", "S-1"), "rbPermitSummary", Nothing, "PrintReports")
        Dim Printed As String = String.Join(vbLf, Lines)
        Assert.Contains("Mr Permit&nbspPN-7", Printed)
        ' On the 10th only the permit bill's 4 whisky, totalling 400.00, appear; the food is left
        ' out.
        Assert.Contains("<td>Whisky</td><td class=""n"">4</td><td class=""n"">400.00</td>", Printed)
        Assert.DoesNotContain("Paneer", Printed)
    End Sub

    <Fact>
    Public Sub MenuEngineeringClassesTheMonthsItemsByQuantityAndContribution()
        WriteMarch()
        ' Item, quantity, price, food cost. Over the 7 items listed the average quantity is 23 / 7 and the
        ' average contribution (1500 + 360 + 200 + 10) / 7 = 295.71.
        For Each Line As Object() In {New Object() {"1", 10, 250, 100}, New Object() {"2", 2, 180, 0}, New Object() {"3", 10, 220, 200}, New Object() {"4", 1, 60, 50}}
            ' Keys are built from the first column, so "1" updates ID-1 and sells IM-1 on the same
            ' line.
            DB.Run("UPDATE tblItemD SET FoodCost=@p0 WHERE ItemDAutoID=@p1", Line(3), "ID-" & Line(0))
            ' Each sale is dated one hour into the database's current day, not into the scenario's
            ' month.
            DB.Run("INSERT INTO tblInvoice30 (InvoiceAutoID,CheckInDateTime,InvoiceStatusID,ItemAutoID,ItemDAutoID,ItemQuantity,ItemAmount) VALUES (@p0,@p1,1,@p2,@p3,@p4,@p5)",
                   Guid.NewGuid.ToString, DB.GetDateTime.Date.AddHours(1), "IM-" & Line(0), "ID-" & Line(0), Line(1), Line(1) * Line(2))
        Next
        Dim Lines() As String = Export(New MenuEngineering, "rbMenuEngineering", Exported("Menu Engineering"))
        ' Quantity 10 is above 23/7 ≈ 3.29, and contribution 10 × (250 − 100) = 1500 is above
        ' 295.71, giving Q1.
        Assert.Contains("Paneer Tikka,10,2500,Q1", Lines)
        ' Contribution 2 × 180 = 360 is above average, but quantity 2 is below it, giving Q2.
        Assert.Contains("Veg Spring Roll,2,360,Q2", Lines)
        ' Quantity 10 is above average, but contribution 10 × 20 = 200 is below it, giving Q3.
        Assert.Contains("Dal Makhani,10,2200,Q3", Lines)
        ' Quantity 1 and contribution 1 × 10 = 10 are both below average, giving Q4.
        Assert.Contains("Butter Naan,1,60,Q4", Lines)
        ' Whisky has no sales in this period, so it gets the UN class.
        Assert.Contains("Whisky,0,0,UN", Lines)
    End Sub

    <Fact>
    Public Sub ThePermitSearchFindsTheHolder()
        WriteMarch()
        Using frm As New ManagePermitInformation
            ' The search runs without the form being shown; the handler reads the search box
            ' directly.
            CType(Member(frm, "txtSearch"), TextBox).Text = "PN-7"
            Invoke(frm, "SetDataToGrid", Nothing, Nothing)
            Dim Found As DataTable = CType(Member(frm, "dgvSearchResult"), DataGridView).DataSource
            Assert.Equal("Mr Permit", Found.Rows(0)("PermitHolderName"))
        End Using
    End Sub

    <Fact>
    Public Sub BatchReprintPrintsEveryBilledInvoiceOfTheDates()
        WriteMarch()
        ' A saved outlet setting has a footer note (text, never Nothing).
        DefaultModule.objSetting.GlobalSetting.FooterNote = "Thank you"
        Dim Saved As TextWriter = Console.Error
        Dim Errors As New StringWriter
        Console.SetError(Errors)
        Try
            ' Reprints every billed invoice dated within the range, while standard error is
            ' captured.
            Call New PrintProxyInvoice().PrintInvoice(#3/1/2025#, #3/31/2025#)
        Finally
            Console.SetError(Saved)
        End Try
        Assert.Equal("", Errors.ToString)
        Dim Printed As String = File.ReadAllText(If(MyPrint40.LastPrintedFile, MyBrowserPrint10.LastPrintedFile))
        ' Both bill numbers in the printed output show that both days' invoices were reprinted.
        Assert.Contains("F1", Printed)
        Assert.Contains("F2", Printed)
    End Sub

End Class
