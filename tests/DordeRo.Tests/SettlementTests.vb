Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>The cash counter (PaymentSettlement, Settlement30) and editing a billed invoice (frmEditInvoice).</summary>
<Collection("Database")>
Public Class SettlementTests
    Implements IDisposable

    ' The cashier answers Yes to every confirmation.
    Public Sub New()
        ' xUnit makes a new instance for each test and disposes it afterwards. The shared answer
        ' is therefore Yes only for the duration of one test.
        MessageBox2.HeadlessAnswer = MyReturnType.Yes
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This puts the shared answer back to NO for code that runs outside these tests.
        MessageBox2.HeadlessAnswer = MyReturnType.NO
    End Sub

    ''' <summary>A billed, unsettled bill of today: one line of two Paneer Tikka (net 525); its GroupAutoID.</summary>
    Private Function AddBill(ByVal InvoiceNumber As String, Optional ByVal IsSettled As Integer = 0) As String
        ' A fresh GUID makes each call a separate bill, and the session ID is derived from it.
        Dim GroupAutoID As String = Guid.NewGuid.ToString
        ' The server clock dates the bill, so it appears among today's bills at the counter.
        Dim MyNow As Date = CDate(DB.Scalar("SELECT NOW()"))
        ' The bill has one line: 2 at 250 is 500, 5% VAT is 25, and the net is 525. Its status is
        ' 1 and its type is 0.
        DB.Run("INSERT INTO tblInvoice30 (InvoiceAutoID,GroupAutoID,SessionAutoID,CheckInDateTime,UpdateDateTime,InsertionDateTime,SalePointTitle,InvoiceNumber,SectionAutoID," &
               "InvoiceStatusID,InvoiceTypeID,InvoiceGroupID,ItemCategoryID,ItemGroupID,ItemSubGroupID,ItemAutoID,ItemDAutoID,FullItemName,ItemCode,DiscountApplicable," &
               "ItemQuantity,ItemPrice,ItemAmount,VATPercentage,VATAmount,ItemNetAmount,CounterID,OTStatusID,OTTag,PriceListTitleID,UserAutoID,SalePersonAutoID,IsDeleted)" &
               " VALUES (@p0,@p1,@p2,@p3,@p3,@p3,'1',@p4,'S-1',1,0,1,1,1,1,'IM-1','ID-1','Paneer Tikka','101',1,2,250,500,5,25,525,1,6,'',1,'ADMIN','',0)",
               Guid.NewGuid.ToString, GroupAutoID, "SES-" & GroupAutoID, MyNow, InvoiceNumber)
        ' The settlement shares the bill's IDs. A settled bill records all 525 as cash, and an
        ' unsettled one records 0.
        Dim objSettlement As New Settlement30 With {.SettlementAutoID = "SET-" & GroupAutoID, .SessionAutoID = "SES-" & GroupAutoID, .GroupAutoID = GroupAutoID,
            .InvoiceNumber = InvoiceNumber, .InvoiceDate = MyNow, .SalePointTitle = "1", .SectionAutoID = "S-1", .InvoiceGroupID = 1, .GuestCount = 2,
            .NetPaidAmount = 525, .PaidCashAmount = If(IsSettled = 0, 0, 525), .IsSettled = IsSettled, .PaymentDate = MyNow, .SettlementDateTime = MyNow}
        objSettlement.Update()
        Return GroupAutoID
    End Function

    ''' <summary>The cash counter, open, with the bill's row chosen.</summary>
    Private Function OpenCounter(ByVal InvoiceNumber As String) As PaymentSettlement
        Dim frm As New PaymentSettlement
        frm.Show()
        ChooseRow(frm, InvoiceNumber)
        Return frm
    End Function

    ''' <summary>
    ''' Setting CurrentCell selects the bill's row. When the number is not listed, the test fails
    ''' with a message instead of acting on another row.
    ''' </summary>
    Private Sub ChooseRow(ByVal frm As PaymentSettlement, ByVal InvoiceNumber As String)
        Dim dgv As DataGridView = Member(frm, "dgvSearch")
        For Each dgvr As DataGridViewRow In dgv.Rows
            If dgvr.Cells("colInvoiceNumber").Value.ToString = InvoiceNumber Then dgv.CurrentCell = dgvr.Cells("colInvoiceNumber") : Exit Sub
        Next
        Throw New Xunit.Sdk.XunitException("Bill " & InvoiceNumber & " is not listed.")
    End Sub

    Private Function Settlement(ByVal GroupAutoID As String) As DataRow
        Return DB.Query("SELECT * FROM tblSettlement30 WHERE GroupAutoID=@p0", GroupAutoID).Rows(0)
    End Function

    <Fact>
    Public Sub TodaysBillIsListedAndSettledPartCashPartCard()
        TestDatabase.SignInAsAdministrator()
        Dim GroupAutoID As String = AddBill("T-101")
        AddBill("T-102")
        Using frm As PaymentSettlement = OpenCounter("T-101")
            Assert.Contains("Unsettled", CType(Member(frm, "lblResultFound"), Label).Text)
            Assert.Equal("525.00", CType(Member(frm, "lblCashAmount"), Label).Text)
            CType(Member(frm, "txtCreditCard"), TextBox).Text = "200"
            ' Moving 200 to card leaves 325 in cash.
            Assert.Equal("325.00", CType(Member(frm, "lblCashAmount"), Label).Text)
            CType(Member(frm, "txtNarration"), TextBox).Text = "Part card"
            Invoke(frm, "SettlePayment", frm, EventArgs.Empty)
        End Using
        Dim dr As DataRow = Settlement(GroupAutoID)
        Assert.Equal(1, CInt(dr("IsSettled")))
        Assert.Equal(325.0, CDbl(dr("PaidCashAmount")))
        Assert.Equal(200.0, CDbl(dr("PaidCreditCard")))
        Assert.Equal("ADMIN", dr("UserAutoID").ToString)
        ' The access log names the bill settled, not the row the reloaded list moves to.
        Assert.Equal("SET-" & GroupAutoID, DB.Scalar("SELECT RecordID FROM ST_AccessLog ORDER BY AccessLogAutoID DESC LIMIT 1").ToString)
    End Sub

    <Fact>
    Public Sub SettlingAndUnsettlingNeedTheirRights()
        TestDatabase.SignInAsAdministrator()
        Dim UnsettledGroup As String = AddBill("T-201")
        Dim SettledGroup As String = AddBill("T-202", 1)
        ' The clerk is inserted, or revived if already present, with a hashed password.
        DB.Run("INSERT INTO ST_UP_UserInfo20 (UserInfoAutoID,UserTitle,UserPassword,IsDeleted) VALUES ('CLERK','clerk',@p0,0) ON DUPLICATE KEY UPDATE IsDeleted=0", UserInfo20.HashPassword("clerk1"))
        DB.Run("DELETE FROM ST_UP_UserRights WHERE UserInfoAutoID='CLERK'")
        ' The clerk's rights are cleared, and then only SETTLEMENT_ACCESS is granted.
        DB.Run("INSERT IGNORE INTO ST_UP_UserRights (UserInfoAutoID,AccessRightID) VALUES ('CLERK',@p0)", CInt(AppEnums.AccessRights.SETTLEMENT_ACCESS))
        Login.SignIn("clerk", "clerk1")
        Using frm As PaymentSettlement = OpenCounter("T-201")
            ' Neither the settle nor the unsettle below takes effect. Holding SETTLEMENT_ACCESS
            ' alone does not permit either.
            Invoke(frm, "SettlePayment", frm, EventArgs.Empty)
            ChooseRow(frm, "T-202")
            Invoke(frm, "SettlePayment", frm, EventArgs.Empty)
        End Using
        Assert.Equal(0, CInt(Settlement(UnsettledGroup)("IsSettled")))
        Assert.Equal(1, CInt(Settlement(SettledGroup)("IsSettled")))
    End Sub

    <Fact>
    Public Sub CreditSettlementPostsAVoucherThatUnsettlingDeletes()
        TestDatabase.SignInAsAdministrator()
        Dim GroupAutoID As String = AddBill("T-301")
        Dim CustomerID As String = ContactsManager.SaveContact(Nothing, 1, "Credit Customer", "M-301", "")
        Using frm As PaymentSettlement = OpenCounter("T-301")
            CType(Member(frm, "txtCreditOnly"), TextBox).Text = "525"
            ' The customer's account ID goes into the label's Tag, which is where the credit
            ' voucher takes its account from.
            CType(Member(frm, "lblCustomerName"), Label).Tag = CustomerID
            CType(Member(frm, "txtNarration"), TextBox).Text = "On account"
            Invoke(frm, "SettlePayment", frm, EventArgs.Empty)
            Dim MySettlementID As String = Settlement(GroupAutoID)("SettlementAutoID").ToString
            ' The voucher is keyed by the settlement's SettlementAutoID.
            Dim dtVoucher As DataTable = DB.Query("SELECT AccountAutoID, Amount FROM AL_Voucher WHERE ControlReferenceID=@p0", MySettlementID)
            Assert.Equal(1, dtVoucher.Rows.Count)
            Assert.Equal(CustomerID, dtVoucher.Rows(0)("AccountAutoID").ToString)
            Assert.Equal(525.0, CDbl(dtVoucher.Rows(0)("Amount")))

            ' The row is chosen again after the list reloads. SettlePayment on a settled row
            ' unsettles it.
            ChooseRow(frm, "T-301")
            Invoke(frm, "SettlePayment", frm, EventArgs.Empty)
            Assert.Equal(0L, CLng(DB.Scalar("SELECT COUNT(*) FROM AL_Voucher WHERE ControlReferenceID=@p0", MySettlementID)))
        End Using
        Dim dr As DataRow = Settlement(GroupAutoID)
        Assert.Equal(0, CInt(dr("IsSettled")))
        Assert.Equal(0.0, CDbl(dr("PaidCreditOnly")))
    End Sub

    <Fact>
    Public Sub VoidNeedsANarrationAndCanBeUndone()
        TestDatabase.SignInAsAdministrator()
        Dim GroupAutoID As String = AddBill("T-401")
        Using frm As PaymentSettlement = OpenCounter("T-401")
            ' Without a narration the void is refused, and the settlement type stays 0.
            Invoke(frm, "SettleVoid", frm, EventArgs.Empty)
            Assert.Equal(0, CInt(Settlement(GroupAutoID)("SettlementTypeID")))
            CType(Member(frm, "txtNarration"), TextBox).Text = "Wrong table"
            ' An amount left in the credit box posts no voucher with the void.
            CType(Member(frm, "txtCreditOnly"), TextBox).Text = "100"
            Invoke(frm, "SettleVoid", frm, EventArgs.Empty)
            ' A void sets type 99 on both the settlement and the invoice lines.
            Assert.Equal(99, CInt(Settlement(GroupAutoID)("SettlementTypeID")))
            Assert.Equal(0L, CLng(DB.Scalar("SELECT COUNT(*) FROM AL_Voucher WHERE ControlReferenceID=@p0", Settlement(GroupAutoID)("SettlementAutoID"))))
            Assert.Equal("Wrong table", Settlement(GroupAutoID)("Narration").ToString)
            Assert.Equal(99, CInt(DB.Scalar("SELECT InvoiceTypeID FROM tblInvoice30 WHERE GroupAutoID=@p0", GroupAutoID)))
            ChooseRow(frm, "T-401")
            ' Voiding a voided row undoes it.
            Invoke(frm, "SettleVoid", frm, EventArgs.Empty)
        End Using
        Assert.Equal(0, CInt(Settlement(GroupAutoID)("SettlementTypeID")))
        Assert.Equal(0, CInt(Settlement(GroupAutoID)("IsSettled")))
    End Sub

    <Fact>
    Public Sub ASettledBillIsNotEditedAnUnsettledOnesQuantityIsSavedAndLogged()
        TestDatabase.SignInAsAdministrator()
        Dim SettledGroup As String = AddBill("T-501", 1)
        Using frm As PaymentSettlement = OpenCounter("T-501")
            ' A settled bill leaves at once; the editor would otherwise open as a dialog.
            Invoke(frm, "EditInvoice", frm, EventArgs.Empty)
        End Using

        Dim GroupAutoID As String = AddBill("T-502")
        ' The editor is opened directly on the unsettled bill's group.
        Using frm As New frmEditInvoice(GroupAutoID)
            frm.Show()
            ' Clicking increase raises the quantity from 2 to 3.
            Invoke(frm, "QuantityChange", Member(frm, "lblIncreaseQuantity"), EventArgs.Empty)
            Invoke(frm, "SaveInvoice", frm, EventArgs.Empty)
            Assert.Equal(LiveLineD20.DLLObjects.MyReturnType.Saved, frm.GetResult)
        End Using
        Assert.Equal(3.0, CDbl(DB.Scalar("SELECT ItemQuantity FROM tblInvoice30 WHERE GroupAutoID=@p0", GroupAutoID)))
        ' The settlement's net follows the recalculated lines to within 1.
        Assert.True(Math.Abs(CDbl(DB.Scalar("SELECT SUM(ItemNetAmount) FROM tblInvoice30 WHERE GroupAutoID=@p0", GroupAutoID)) - CDbl(Settlement(GroupAutoID)("NetPaidAmount"))) < 1)
        Assert.True(CDbl(Settlement(GroupAutoID)("NetPaidAmount")) > 525)
        ' The editor names the log as the base folder and the file name run together.
        Dim MyLog() As String = IO.File.ReadAllLines(AppDomain.CurrentDomain.BaseDirectory & "UpdationLog.CSV")
        Assert.StartsWith("""Invoice Number""", MyLog(0))
        Assert.StartsWith("""T-502"",", MyLog(MyLog.Length - 1))
        ' The settled bill keeps its quantity of 2, since it was never opened for editing.
        Assert.Equal(2.0, CDbl(DB.Scalar("SELECT ItemQuantity FROM tblInvoice30 WHERE GroupAutoID=@p0", SettledGroup)))

        ' Where the decimal separator is a comma, the line's fractional VAT is saved all the same.
        Dim CommaGroup As String = AddBill("T-503")
        ' The culture is saved and then restored in Finally, so that later tests keep their own
        ' separator.
        Dim MyCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using frm As New frmEditInvoice(CommaGroup)
                frm.Show()
                Invoke(frm, "QuantityChange", Member(frm, "lblIncreaseQuantity"), EventArgs.Empty)
                Invoke(frm, "SaveInvoice", frm, EventArgs.Empty)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = MyCulture
        End Try
        ' 3 at 250 is 750, and 5% of that is 37.5, even with a comma as the separator.
        Assert.Equal(37.5, CDbl(DB.Scalar("SELECT VATAmount FROM tblInvoice30 WHERE GroupAutoID=@p0", CommaGroup)))
    End Sub

End Class
