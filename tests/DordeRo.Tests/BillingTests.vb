Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' Billing a table as the touch POS does it: Invoice30 built from the settings, a table of the seeded
''' section opened through SalePointView, lines added from Items20, then Invoice30.PrintInvoice.
''' </summary>
<Collection("Database")>
Public Class BillingTests

    ''' <summary>
    ''' The engine under test. It is declared WithEvents so that its FreeSession event reaches the
    ''' handler below. Each StartPOS replaces it, and the Handles clause then follows the new
    ''' instance.
    ''' </summary>
    Private WithEvents _Invoice30 As Invoice30
    Private _SalePointView As SalePointView

    ' As NewPOS does: the engine's FreeSession frees the table.
    Private Sub _Invoice30_FreeSession(ByVal SessionAutoID As String) Handles _Invoice30.FreeSession
        ' This is what returns a billed table to FREE, which the first test asserts. Without this
        ' handler the table would stay occupied and could not be reopened by a later pass, such as
        ' T5 in the rounding loop.
        _SalePointView.FreeSalePoint(SessionAutoID)
    End Sub

    ''' <summary>Signs in, applies the setting changes and builds the engine as the POS does.</summary>
    Private Sub StartPOS(Optional ByVal RoundTypeID As Integer = 2, Optional ByVal RoundingDigits As Integer = 0, Optional ByVal VATOnDiscountedAmount As Integer = -1, Optional ByVal Strategy As AppEnums.InvoiceStrategies = AppEnums.InvoiceStrategies.SECTIONWISE)
        ' The settings live on the shared DefaultModule.objSetting, so values written here carry
        ' into every later test until StartPOS runs again. The defaults of round type 2 with no
        ' digits are what take 670.95 down to 670 in the first test.
        TestDatabase.SignInAsAdministrator()
        With DefaultModule.objSetting.GlobalSetting
            .InvoiceNumberStrategyID = Strategy
            .NetAmountRoundTypeID = RoundTypeID : .NetAmountRoundingDigits = RoundingDigits : .VATOnDiscountedAmount = VATOnDiscountedAmount
            ' These are the header and footer texts of the printed invoice. "Test Outlet" is
            ' searched for in the first test's printed file.
            .OutletTitle = "Test Outlet" : .OutletAddress = "1 Main Road" : .FooterNote = "Thank you" : .LicenseInfo = "VAT 123"
            ' Service tax, service charge and tax digits are passed as the settings already hold
            ' them. Only the VAT flag, the rounding and the strategy come from the arguments.
            _Invoice30 = New Invoice30(DefaultModule.objSetting.LocalSetting.DefaultItemQuantity, .VATOnDiscountedAmount, .ServiceTaxOnDiscountedAmount, .ServiceChargeOnDiscountedAmount, Invoice30.SortItemViewBy.INSERTION_DATE_TIME, .TaxAmountRoundingDigits, .NetAmountRoundingDigits, .NetAmountRoundTypeID, .InvoiceNumberStrategyID)
        End With
        ' This is set to 0 on every start, so that no earlier value reaches printing.
        DefaultModule.objSetting.LocalSetting.BrowserPrinting = 0
        ' The room service test turns Setting10 on, and resetting it here keeps that out of every
        ' test that starts after it.
        _Enivornment.Setting7 = False : _Enivornment.Setting8 = False : _Enivornment.Setting10 = False
        _SalePointView = New SalePointView(20, License.Info.LocalMACAddress)
    End Sub

    ''' <summary>Opens the table, adds the items (ItemDAutoIDs) and returns the table's sale point.</summary>
    Private Function OrderAt(ByVal SalePointTitle As String, ByVal ParamArray ItemDAutoIDs() As String) As SalePoint
        ' The sale point is found by title within section S-1. Taking (0) of an empty match throws
        ' IndexOutOfRangeException, so the title must exist in the seeded data.
        Dim SessionAutoID As String = _SalePointView.GetSalePoints("S-1").Select("SalePointTitle='" & SalePointTitle & "'")(0)("SessionAutoID")
        _SalePointView.OpenSalePoint(SessionAutoID)
        ' The sale point is read again after OpenSalePoint, so the object loaded into the engine
        ' carries whatever opening changed.
        Dim MySalePoint As SalePoint = _SalePointView.GetSalePoint(SessionAutoID)
        _Invoice30.Load(MySalePoint)
        Dim MyItems As New Items20(20, 20, False)
        For Each ItemDAutoID As String In ItemDAutoIDs
            ' Each ID adds a line credited to the table's sale person. With no IDs the table is
            ' still opened and loaded, but it has no lines.
            _Invoice30.AddInvoiceRow(MyItems.GetItemDetails(ItemDAutoID), MySalePoint.SalePersonAutoID)
        Next
        Return MySalePoint
    End Function

    ''' <summary>Bills the table with its section's auto-settlement and print count; returns the net amount.</summary>
    Private Function Bill(ByVal MySalePoint As SalePoint, Optional ByVal SkipPrinting As Boolean = False) As Double
        ' The section is read from the database at each bill, so a change to its auto-settlement
        ' type made before billing, as in the cash test, takes effect.
        Dim MySection As New Section(MySalePoint.SectionAutoID)
        ' GetInvoiceDetails passes the engine's current lines, including any discount from
        ' RecalculateInvoice. The Double returned is the net amount that the tests compare.
        Return _Invoice30.PrintInvoice(_Invoice30.GetInvoiceDetails, MySalePoint, AppEnums.InvoiceTypeID.STANDARD, SkipPrinting, MySection.AutoSettelmentTypeID, Nothing, MySection.InvoicePrintCount, "")
    End Function

    Private Function Settlement(ByVal SessionAutoID As String) As DataRow
        ' Rows(0) throws when the session has no settlement. The partly numbered group test
        ' therefore counts rows instead of calling this.
        Return DB.Query("SELECT * FROM tblSettlement30 WHERE SessionAutoID=@p0", SessionAutoID).Rows(0)
    End Function

    <Fact>
    Public Sub ABilledTableGetsTheNextNumberAndIsPrintedSettledAndFreed()
        StartPOS()
        Dim NextNumber As String = New InvoiceNumbePolicy(AppEnums.InvoiceStrategies.SECTIONWISE).GetInvoiceNumber(1, "S-1", DB.GetDateTime)
        Dim T1 As SalePoint = OrderAt("T1", "ID-1", "ID-2", "ID-3", "ID-4")
        ' A 10 percent discount is applied across all four lines before billing.
        _Invoice30.RecalculateInvoice(10, AppEnums.PrecentageAmountModeID.PERCENTAGE, 0, False, False)
        ' 710 less 10% is 639, with 5% VAT 670.95, rounded down to whole rupees.
        Assert.Equal(670.0, Bill(T1))
        ' All four lines of the table are expected as BILLED under one invoice number, hence the
        ' count of 4.
        Dim Lines As DataTable = DB.Query("SELECT InvoiceNumber FROM tblInvoice30 WHERE SessionAutoID=@p0 AND InvoiceStatusID=@p1", T1.SessionAutoID, CInt(AppEnums.InvoiceStatusID.BILLED))
        Assert.Equal(4, Lines.Select("InvoiceNumber='" & NextNumber & "'").Length)
        Assert.Equal(670.0, CDbl(Settlement(T1.SessionAutoID)("NetPaidAmount")))
        ' The settlement row is written but left unsettled, because S-1's auto-settlement type is
        ' read from the section as it stands.
        Assert.Equal(0, CInt(Settlement(T1.SessionAutoID)("IsSettled")))
        Assert.Equal(CInt(SalePointView.SalePointStatus.FREE), CInt(DB.Scalar("SELECT SalePointStatusID FROM tblSession WHERE SalePointTitle='T1'")))
        Dim Invoice As String = IO.File.ReadAllText(DefaultModule.MyPrint40.LastPrintedFile)
        ' "31.95" is the 5% VAT on the discounted 639, and "670.00" is the rounded net.
        For Each Text As String In {"Test Outlet", "Table: T1", "Invoice: " & NextNumber, "Dal Makhani", "(-) Discount", "31.95", "670.00"}
            Assert.Contains(Text, Invoice)
        Next
        ' The next table billed takes the next number of the series.
        Dim T2 As SalePoint = OrderAt("T2", "ID-5")
        Bill(T2, True)
        ' The number is "R" followed by a four-digit counter. For example, "R0007" gives
        ' Val("0007") = 7, then 8, then "R0008".
        Assert.Equal("R" & (Val(NextNumber.Substring(1)) + 1).ToString("0000"), Settlement(T2.SessionAutoID)("InvoiceNumber"))
    End Sub

    <Fact>
    Public Sub ATableWithAGroupThatGetsNoNumberIsNotBilledInPart()
        StartPOS(Strategy:=AppEnums.InvoiceStrategies.GROUPWISE)
        ' Invoice group 2 has no series of its own.
        DB.Run("UPDATE tblItemD SET InvoiceGroupID=2 WHERE ItemDAutoID='ID-5'")
        Dim T2 As SalePoint = Nothing
        Try
            T2 = OrderAt("T2", "ID-1", "ID-5")
            ' A net of 0 and no settlement row show that the whole table was left unbilled, not
            ' only its group-2 line.
            Assert.Equal(0.0, Bill(T2, True))
            Assert.Equal(0, CInt(DB.Scalar("SELECT COUNT(*) FROM tblSettlement30 WHERE SessionAutoID=@p0", T2.SessionAutoID)))
        Finally
            DB.Run("UPDATE tblItemD SET InvoiceGroupID=1 WHERE ItemDAutoID='ID-5'")
            ' In a single-line If, the statement after the colon is also conditional. So when
            ' OrderAt failed and T2 is Nothing, only the item is restored.
            If T2 IsNot Nothing Then DB.Run("DELETE FROM tblInvoice30 WHERE SessionAutoID=@p0", T2.SessionAutoID) : _SalePointView.FreeSalePoint(T2.SessionAutoID)
        End Try
    End Sub

    <Fact>
    Public Sub AnAutoSettledSectionsInvoiceIsSettledAsCash()
        StartPOS()
        ' This is written before OrderAt and Bill because Bill reads the section afresh.
        DB.Run("UPDATE tblSection SET AutoSettelmentTypeID=@p0 WHERE SectionAutoID='S-1'", CInt(AppEnums.AutoSettlementType.CASH))
        Try
            Dim T3 As SalePoint = OrderAt("T3", "ID-6")
            Dim Amount As Double = Bill(T3, True)
            Dim Row As DataRow = Settlement(T3.SessionAutoID)
            Assert.Equal(1, CInt(Row("IsSettled")))
            ' An auto-cash section settles at once, with the full net amount booked as cash.
            Assert.Equal(Amount, CDbl(Row("PaidCashAmount")))
        Finally
            ' Resetting to 0 keeps S-1 billing unsettled for the other tests.
            DB.Run("UPDATE tblSection SET AutoSettelmentTypeID=0 WHERE SectionAutoID='S-1'")
        End Try
    End Sub

    <Fact>
    Public Sub AReprintRegeneratesTheSameInvoice()
        StartPOS()
        ' Printing is not skipped here, so LastPrintedFile holds this bill.
        Bill(OrderAt("T4", "ID-1", "ID-5"))
        Dim Printed As String = IO.File.ReadAllText(DefaultModule.MyPrint40.LastPrintedFile)
        ' The first row of the last invoice's details gives the GroupAutoID that identifies the
        ' bill just made.
        Dim GroupAutoID As String = _Invoice30.GetLastInvoiceDetails.Rows(0)("GroupAutoID")
        ' This overload returns the regenerated text, which must match the printed file exactly.
        Assert.Equal(Printed, _Invoice30.PrintInvoice(GroupAutoID, 1, False, True))
        ' PrintLastInvoices writes a new file, and the file is read again to compare it.
        _Invoice30.PrintLastInvoices()
        Assert.Equal(Printed, IO.File.ReadAllText(DefaultModule.MyPrint40.LastPrintedFile))
    End Sub

    <Fact>
    Public Sub ARoomServiceBillIsPostedToTheHotelAndAClubGuestsBillToTheClub()
        StartPOS()
        DefaultModule.objSetting.GlobalSetting.DwellInnDatabase = "DwellInn"
        _Enivornment.Setting10 = True
        Dim SessionAutoID As String = OrderAt("T6", "ID-1").SessionAutoID
        _SalePointView.SetGuestDetails(SessionAutoID, "Club Guest", "CLUB-MEMBER-1", 2)
        Dim Booking As New DataTable
        Booking.Columns.Add("BookingMAutoID") : Booking.Columns.Add("BookingAutoID") : Booking.Columns.Add("BookingDetails")
        Booking.Rows.Add("BM-1", "BD-1", "Room 101")
        ' The booking DataRow is the extra argument here. Auto-settlement 0 and a print count of 1
        ' are passed directly instead of being read from a Section.
        Dim Amount As Double = _Invoice30.PrintInvoice(_Invoice30.GetInvoiceDetails, _SalePointView.GetSalePoint(SessionAutoID), AppEnums.InvoiceTypeID.STANDARD, True, 0, Nothing, 1, "", Booking.Rows(0))
        Dim Row As DataRow = Settlement(SessionAutoID)
        Assert.Equal(CInt(AppEnums.SettlementTypeID.ROOM_SERVICE), CInt(Row("SettlementTypeID")))
        ' The hotel row is keyed by the settlement's GroupAutoID and must not be marked deleted.
        Assert.Equal(Amount, CDbl(DB.Scalar("SELECT TransactionAmount FROM DwellInn.SL_BillingDetails WHERE TransactionReferenceAutoID=@p0 AND IsDeleted=0", Row("GroupAutoID"))))
        Assert.Equal(Amount, CDbl(DB.Scalar("SELECT BillAmount FROM DordeRoClub.tblClubPurchase WHERE ClubPurchaseAutoID=@p0 AND ClubMemberAutoID='CLUB-MEMBER-1'", Row("GroupAutoID"))))
    End Sub

    <Fact>
    Public Sub VATAndServiceTaxAreOnTheDiscountedAmountWhenTheSettingSaysSo()
        ' Any nonzero value counts as on for the assertion below, so -1 and 0 cover both cases.
        For Each OnDiscounted As Integer In {-1, 0}
            StartPOS(VATOnDiscountedAmount:=OnDiscounted)
            Dim Item As ItemD = New Items20(20, 20, False).GetItemDetails("ID-1")
            ' The service tax is set on the object only, so the percentage applies to this
            ' in-memory line.
            Item.ServiceTaxPrecentage = 10
            ' A free table's (empty) lines, with one line added in memory only.
            _Invoice30.Load(_SalePointView.GetSalePoint(_SalePointView.GetSalePoints("S-1").Select("SalePointTitle='T6'")(0)("SessionAutoID")))
            _Invoice30.AddInvoiceRow(Item, Nothing, 1, False)
            _Invoice30.RecalculateInvoice(20, AppEnums.PrecentageAmountModeID.PERCENTAGE, 0, False, False)
            Dim Row As DataRow = _Invoice30.GetInvoiceDetails.Rows(0)
            ' 250 less 20% is 200. Service tax follows its own setting, which stays on.
            Assert.Equal(If(OnDiscounted <> 0, 10.0, 12.5), CDbl(Row("VATAmount")))
            ' 10% of the discounted 200 is 20. StartPOS passes ServiceTaxOnDiscountedAmount
            ' unchanged.
            Assert.Equal(20.0, CDbl(Row("ServiceTaxAmount")))
        Next
    End Sub

    <Fact>
    Public Sub TheNetAmountIsRoundedByTheSettingsTypeAndDigits()
        ' 250 less 10% is 225, with 5% VAT 236.25.
        For Each Rule As Double() In {New Double() {LiveLine20Functions.RoundType.RoundToNearestHundred, 1, 236.2}, New Double() {LiveLine20Functions.RoundType.DollarRoundOff, 0, 237}, New Double() {LiveLine20Functions.RoundType.RoundNormally, 1, 236.3}}
            ' The enum and the digits sit in a Double array, hence CInt.
            StartPOS(CInt(Rule(0)), CInt(Rule(1)))
            ' The first test shows that billing frees the table, so each pass reopens T5.
            Dim T5 As SalePoint = OrderAt("T5", "ID-1")
            _Invoice30.RecalculateInvoice(10, AppEnums.PrecentageAmountModeID.PERCENTAGE, 0, False, False)
            Assert.Equal(Rule(2), Bill(T5, True))
        Next
    End Sub

    <Fact>
    Public Sub ASectionSeriesRestartsByItsResetPolicy()
        TestDatabase.SignInAsAdministrator()
        ' The section starts at 1 with prefix "S". The expected numbers below carry three digits.
        DB.Run("INSERT INTO tblSection (SectionAutoID,SectionTitle,InvoicePrefix,InvoiceStartNumber,InvoiceNumberFormat,IsDeleted) VALUES ('S-T','Series test','S',1,3,0)")
        Try
            ' Noon is used so that one hour earlier still falls on the same date.
            Dim Today As Date = DB.GetDateTime.Date.AddHours(12)
            ' There are four prior invoices: now, one hour earlier, yesterday and two years ago.
            For Each CheckIn As Date In {Today, Today.AddHours(-1), Today.AddDays(-1), Today.AddYears(-2)}
                DB.Run("INSERT INTO tblInvoice30 (InvoiceAutoID,GroupAutoID,SectionAutoID,InvoiceNumber,CheckInDateTime) VALUES (@p0,@p0,'S-T','X',@p1)", Guid.NewGuid.ToString, CheckIn)
            Next
            ' NEVER counts all 4, giving S005. DAILY counts today's 2, giving S003.
            ' AS_ON_PERTICULAR_DATE counts from yesterday, 3, giving S004. MONTHLY counts 3, or 2
            ' on the first of the month.
            Dim Expected As New Dictionary(Of AppEnums.INVOICE_RESET_POLICY, String) From {
                {AppEnums.INVOICE_RESET_POLICY.NEVER, "S005"}, {AppEnums.INVOICE_RESET_POLICY.DAILY, "S003"},
                {AppEnums.INVOICE_RESET_POLICY.AS_ON_PERTICULAR_DATE, "S004"}, {AppEnums.INVOICE_RESET_POLICY.MONTHLY, If(Today.Day > 1, "S004", "S003")}}
            For Each Policy As AppEnums.INVOICE_RESET_POLICY In Expected.Keys
                DB.Run("UPDATE tblSection SET InvoiceResetTypeID=@p0,InvoiceStartDate=@p1 WHERE SectionAutoID='S-T'", CInt(Policy), Today.AddDays(-1))
                ' The buffer is refreshed after each update, so the number is computed from the
                ' changed section.
                DefaultModule.objBuffer.Refresh()
                Assert.Equal(Expected(Policy), New InvoiceNumbePolicy(AppEnums.InvoiceStrategies.SECTIONWISE).GetInvoiceNumber(1, "S-T", Today))
            Next
        Finally
            DB.Run("DELETE FROM tblInvoice30 WHERE SectionAutoID='S-T'")
            DB.Run("DELETE FROM tblSection WHERE SectionAutoID='S-T'")
            ' A last refresh keeps S-T out of the buffer for later tests.
            DefaultModule.objBuffer.Refresh()
        End Try
    End Sub

End Class
