' Exercises the classic POS screen for section S-1 through its handlers: item lookup by code or
' name, quantity and discount entry, order tickets, and billing. Billing goes through
' InvoiceSummary, or straight through quick print. Each test starts from empty session, invoice
' and settlement tables. Because of that, single-row reads and counts see only its own rows.
' Global and local settings changed by a test are saved first and restored in Finally. Any modal
' dialog opened during billing is handled by WhileDialogsOf inside that call.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The classic POS (frmPOSClassic) on the seed's section S-1: keyboard order entry and KOT, the
''' bill through InvoiceSummary and POS2Invoice30, and the rules they rest on.
''' </summary>
<Collection("Database")>
Public Class POSClassicTests

    ''' <summary>A fresh sale point table and the classic screen of section S-1 on it.</summary>
    Private Function OpenClassicPOS() As frmPOSClassic
        TestDatabase.SignInAsAdministrator()
        ' Clearing these three tables makes Rows(0) and COUNT(*) in every test refer only to the
        ' rows that test wrote.
        DB.Run("DELETE FROM tblSession") : DB.Run("DELETE FROM tblInvoice30") : DB.Run("DELETE FROM tblSettlement30")
        Dim frm As New frmPOSClassic("S-1")
        frm.Show()
        Return frm
    End Function

    ''' <summary>Runs Action with the cash drawer form off and quick print as given, then puts both back.</summary>
    Private Sub WithQuickPrint(ByVal QuickPrint As Integer, ByVal Action As Action)
        ' Both values are kept as Object, so they go back with their original types. Finally
        ' restores them even when the action throws.
        Dim Saved() As Object = {_Enivornment.Setting6, objSetting.LocalSetting.QuickPrint}
        _Enivornment.Setting6 = True
        objSetting.LocalSetting.QuickPrint = QuickPrint
        Try
            Action()
        Finally
            _Enivornment.Setting6 = Saved(0)
            objSetting.LocalSetting.QuickPrint = Saved(1)
        End Try
    End Sub

    Private Function Scalar(ByVal SQL As String, ParamArray Values() As Object) As String
        ' Results are turned into strings so that tests compare them with string literals.
        Return DB.Scalar(SQL, Values).ToString
    End Function

    <Fact>
    Public Sub OrderEntryTakesAPriceOnlyWhereTheItemAllowsItAndTheKOTNumbersTheLines()
        ' Price editing is enabled for IM-2 only for this test. The Finally below turns it off
        ' again.
        DB.Run("UPDATE tblItemM SET AllowPriceEditing=1 WHERE ItemMAutoID='IM-2'")
        Try
            Using frm As frmPOSClassic = OpenClassicPOS()
                Dim txtUnitPrice As TextBox = Member(frm, "txtUnitPrice")
                ' Paneer Tikka does not allow price editing: a typed price is ignored.
                Invoke(frm, "LoadItems", "101")
                ' Item code 101 disallows price editing, so the box is disabled. The 999 typed
                ' next is ignored, and the line keeps the item's price of 250.
                Assert.False(txtUnitPrice.Enabled)
                txtUnitPrice.Text = "999"
                Invoke(frm, "AddItemToInvoiceManually", New Object() {Nothing})
                ' Veg Spring Roll, found by name, does.
                Invoke(frm, "LoadItems", "veg spr")
                Assert.True(txtUnitPrice.Enabled)
                ' Price 150 with quantity 2 gives the ItemAmount of 300 checked below.
                txtUnitPrice.Text = "150"
                CType(Member(frm, "txtItemQuantity"), TextBox).Text = "2"
                Invoke(frm, "AddItemToInvoiceManually", New Object() {Nothing})
                Assert.Equal("250", Scalar("SELECT ItemPrice FROM tblInvoice30 WHERE ItemDAutoID='ID-1'"))
                Assert.Equal("300", Scalar("SELECT ItemAmount FROM tblInvoice30 WHERE ItemDAutoID='ID-2'"))
                ' Adding a line puts table T1 in status 1.
                Assert.Equal("1", Scalar("SELECT SalePointStatusID FROM tblSession WHERE SalePointTitle='T1'"))

                Invoke(frm, "OrderTicket", Nothing, Nothing)
                ' After the ticket, every line has OTStatusID 1 and a non-zero ticket number.
                Assert.Equal("0", Scalar("SELECT COUNT(*) FROM tblInvoice30 WHERE OTStatusID<>1 OR OTNumber=0"))

                ' A half portion prints on the next ticket without an error.
                Invoke(frm, "LoadItems", "101")
                CType(Member(frm, "txtItemQuantity"), TextBox).Text = "0.5"
                Invoke(frm, "AddItemToInvoiceManually", New Object() {Nothing})
                ' A quantity of 0.5 must not make printing raise a message that mentions
                ' ItemQuantity.
                Assert.DoesNotContain("ItemQuantity", Messages(Sub() Invoke(frm, "OrderTicket", Nothing, Nothing)))
            End Using
        Finally
            DB.Run("UPDATE tblItemM SET AllowPriceEditing=0 WHERE ItemMAutoID='IM-2'")
        End Try
    End Sub

    <Fact>
    Public Sub TenPercentAndTheSameSumAsAnAmountGiveTheSameNet()
        Using frm As frmPOSClassic = OpenClassicPOS()
            Dim Invoice As POS2Invoice30 = Member(frm, "_Invoice30")
            Dim Item As POS2ItemD = CType(Member(frm, "_ItemView"), POS2Items20).GetItemDetails("ID-1")
            ' 250 × 2 = 500 gross. 10% of 500 is 50, so the percentage line and the 50-amount line
            ' on the next row end with the same net.
            Invoice.AddInvoiceRow(Item, "", 250, 2, 10, AppEnums.PrecentageAmountModeID.PERCENTAGE, False)
            Invoice.AddInvoiceRow(Item, "", 250, 2, 50, AppEnums.PrecentageAmountModeID.AMOUNT, False)
            Dim Rows As DataRowCollection = Invoice.GetInvoiceDetails.Rows
            Assert.Equal(50.0, CDbl(Rows(0)("DiscountAmount")))
            Assert.Equal(CDbl(Rows(0)("ItemNetAmount")), CDbl(Rows(1)("ItemNetAmount")))
        End Using
    End Sub

    <Fact>
    Public Sub ABillThroughInvoiceSummaryWritesTheInvoiceAndItsSettlement()
        Using frm As frmPOSClassic = OpenClassicPOS()
            ' Lines are added here by detail id, without an item lookup first. The lines total 340
            ' before the discount.
            Invoke(frm, "AddItemToInvoiceManually", "ID-1")
            Invoke(frm, "AddItemToInvoiceManually", "ID-5")
            If objSetting.GlobalSetting.FooterNote Is Nothing Then objSetting.GlobalSetting.FooterNote = ""
            ' The cashier gives 10% on the group and prints it as a standard bill.
            WithQuickPrint(0, Sub() WhileDialogsOf(Of InvoiceSummary)(
                Sub(Summary)
                    Dim Grid As DataGridView = Member(Summary, "dgvPrint")
                    Grid.CurrentCell = Grid.Item("DiscountPercentage", 0)
                    Grid.CurrentCell.Value = 10
                    Invoke(Summary, "ApplyDiscount", Nothing, Nothing)
                    Invoke(Summary, "DoInvoiceCalculation")
                    Invoke(Summary, "SettleInvoices", Member(Summary, "lblStandardPrinting"), Nothing)
                End Sub,
                Sub() Invoke(frm, "PrintInvoice", Member(frm, "lblPrint"), Nothing)))
        End Using
        ' 340 less 10% (34); the settlement is the lines' net rounded to the rupee.
        Dim Invoice As DataTable = DB.Query("SELECT InvoiceNumber, SUM(ItemNetAmount) AS Net, SUM(DiscountAmount) AS Discount FROM tblInvoice30 WHERE InvoiceStatusID=1 GROUP BY InvoiceNumber")
        ' Grouping billed lines by invoice number gives one row, so both lines went on one
        ' invoice.
        Assert.Equal(1, Invoice.Rows.Count)
        Assert.Equal(34.0, CDbl(Invoice.Rows(0)("Discount")))
        Dim Settlement As DataTable = DB.Query("SELECT InvoiceNumber, NetPaidAmount, SettlementTypeID FROM tblSettlement30")
        Assert.Equal(Invoice.Rows(0)("InvoiceNumber").ToString, Settlement.Rows(0)("InvoiceNumber").ToString)
        Assert.NotEqual("0", Settlement.Rows(0)("InvoiceNumber").ToString)
        ' NetPaidAmount equals the lines' summed net after Math.Round.
        Assert.Equal(Math.Round(CDbl(Invoice.Rows(0)("Net"))), CDbl(Settlement.Rows(0)("NetPaidAmount")))
        Assert.Equal(CInt(AppEnums.SettlementTypeID.STANDARD), CInt(Settlement.Rows(0)("SettlementTypeID")))
        ' Billing frees table T1 back to status 0.
        Assert.Equal("0", Scalar("SELECT SalePointStatusID FROM tblSession WHERE SalePointTitle='T1'"))
    End Sub

    <Fact>
    Public Sub ADiscountedLineKeepsItsDiscountWhenItsQuantityGrowsAndTheBillIsTheLinesSum()
        Using frm As frmPOSClassic = OpenClassicPOS()
            ' Dal Makhani (220) with 10%, then keypad + makes it two.
            Invoke(frm, "LoadItems", "103")
            CType(Member(frm, "txtDiscount"), TextBox).Text = "10"
            Invoke(frm, "AddItemToInvoiceManually", New Object() {Nothing})
            ' The Plus leaves the line at quantity 2 with its 10% kept.
            Invoke(frm, "QuantityChange", Member(frm, "lblIncreaseQuantity"), Nothing)
            ' Quick print (where line discounts are given) bills the lines as they stand.
            WithQuickPrint(1, Sub() Invoke(frm, "PrintInvoice", Member(frm, "lblPrint"), Nothing))
        End Using
        Dim Line As DataRow = DB.Query("SELECT ItemQuantity, DiscountAmount, VATAmount, ItemNetAmount FROM tblInvoice30 WHERE InvoiceStatusID=1").Rows(0)
        Assert.Equal(2.0, CDbl(Line("ItemQuantity")))
        ' 220 × 2 = 440, and 10% of 440 is 44, so the discount was recomputed for the new
        ' quantity.
        Assert.Equal(44.0, CDbl(Line("DiscountAmount")))
        ' The bill is the line's net, rounded to the rupee as the settings say.
        Assert.InRange(CDbl(Scalar("SELECT NetPaidAmount FROM tblSettlement30")), CDbl(Line("ItemNetAmount")) - 1, CDbl(Line("ItemNetAmount")) + 1)
        ' Net = 440 − 44 + VAT. The 2 is the number of decimal places compared.
        Assert.Equal(440 - 44 + CDbl(Line("VATAmount")), CDbl(Line("ItemNetAmount")), 2)
    End Sub

    <Fact>
    Public Sub ATakeAwaySectionKeepsItsDefaultTableOnceBilled()
        TestDatabase.SignInAsAdministrator()
        DB.Run("DELETE FROM tblSession") : DB.Run("DELETE FROM tblInvoice30") : DB.Run("DELETE FROM tblSettlement30")
        ' A take-away section with character 'W'. When it opens, its default table is W1, as the
        ' next assertion checks.
        DB.Run("INSERT INTO tblSection (SectionAutoID, SectionTitle, SectionTypeID, SectionOrder, SectionCharacter, InvoicePrintCount) VALUES ('S-TA', 'Take Away', @p0, 2, 'W', 1)", CInt(AppEnums.SectionType.TAKE_AWAY))
        objBuffer.Refresh()
        Try
            Using frm As New frmPOSClassic("S-TA")
                frm.Show()
                Assert.Equal("W1", CType(Member(frm, "_CurrentSalePoint"), POS2SalePoint).SalePointTitle)
                Invoke(frm, "AddItemToInvoiceManually", "ID-1")
                WithQuickPrint(1, Sub() Invoke(frm, "PrintInvoice", Member(frm, "lblPrint"), Nothing))
            End Using
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM tblInvoice30 WHERE InvoiceStatusID=1"))
            ' After billing, the W1 session row still exists, back in status 0.
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM tblSession WHERE SectionAutoID='S-TA' AND SalePointTitle='W1' AND SalePointStatusID=0"))
        Finally
            ' The test's section and its sessions are removed, and the buffer is refreshed, so
            ' other tests do not see S-TA.
            DB.Run("DELETE FROM tblSection WHERE SectionAutoID='S-TA'")
            DB.Run("DELETE FROM tblSession WHERE SectionAutoID='S-TA'")
            objBuffer.Refresh()
        End Try
    End Sub

    <Fact>
    Public Sub ANonChargeableBillNeedsANarration()
        Using frm As frmPOSClassic = OpenClassicPOS()
            Invoke(frm, "AddItemToInvoiceManually", "ID-1")
            Dim Invoice As POS2Invoice30 = Member(frm, "_Invoice30")
            ' No narration (the note box is left empty or cancelled): the summary prints nothing.
            Assert.False(New NoteInputBox("Narration [Non Chargeable]", Nothing, Nothing).Accept("  "))
            _Enivornment.Setting9 = False
            Using Summary As New InvoiceSummary(Invoice.GetInvoiceDetails, True, True, True, "", "", 1, LiveLine20Functions.RoundType.RoundNormally, 0, 2, False)
                Summary.Show()
                ' Settling as non-chargeable without a narration closes the summary with
                ' RETURN_CLOSE.
                Invoke(Summary, "SettleInvoices", Member(Summary, "lblNonChargeable"), Nothing)
                Assert.Equal(InvoiceSummary.MyScreenReturnType.RETURN_CLOSE, Summary.GetResults.ReturnType)
            End Using
            ' With one, the bill is saved as non-chargeable.
            Dim Note As New NoteInputBox("Narration [Non Chargeable]", Nothing, Nothing)
            Assert.True(Note.Accept("Staff meal"))
            ' The invoice is billed directly as non-chargeable, with the accepted note passed as
            ' its narration.
            Invoice.PrintInvoice(Invoice.GetInvoiceDetails, Member(frm, "_CurrentSalePoint"), AppEnums.InvoiceTypeID.NON_CHARGEABLE, True, AppEnums.AutoSettlementType.DO_NOT_SETTLE, Nothing, 0, Note.GetResults.ReturnValue)
        End Using
        Dim Settlement As DataTable = DB.Query("SELECT SettlementTypeID, Narration, NetPaidAmount FROM tblSettlement30")
        Assert.Equal(CInt(AppEnums.SettlementTypeID.NON_CHARGEABLE), CInt(Settlement.Rows(0)("SettlementTypeID")))
        Assert.Equal("Staff meal", Settlement.Rows(0)("Narration").ToString)
        ' A non-chargeable settlement records its type and narration, with zero paid.
        Assert.Equal(0.0, CDbl(Settlement.Rows(0)("NetPaidAmount")))
    End Sub

    <Fact>
    Public Sub APermitControlledItemNeedsAPermit()
        Using frm As frmPOSClassic = OpenClassicPOS()
            Invoke(frm, "AddItemToInvoiceManually", "ID-1")
            ' Both permit settings are saved and restored in Finally. Group 1 is marked as needing
            ' a permit, which covers the ID-1 line added above.
            Dim Saved() As Object = {objSetting.GlobalSetting.CheckPermit, objSetting.GlobalSetting.PermitRequiredGroupID}
            objSetting.GlobalSetting.CheckPermit = 1
            objSetting.GlobalSetting.PermitRequiredGroupID = "1"
            Try
                ' The permit dialog is closed without a permit: the bill is refused.
                WithQuickPrint(1, Sub() WhileDialogsOf(Of ManagePermitInformation)(Sub(Permit) Permit.Close(),
                                                                                  Sub() Invoke(frm, "PrintInvoice", Member(frm, "lblPrint"), Nothing)))
            Finally
                objSetting.GlobalSetting.CheckPermit = Saved(0)
                objSetting.GlobalSetting.PermitRequiredGroupID = Saved(1)
            End Try
        End Using
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM tblSettlement30"))
        ' With the bill refused, no settlement exists and the line keeps InvoiceStatusID 0,
        ' unbilled.
        Assert.Equal("0", Scalar("SELECT InvoiceStatusID FROM tblInvoice30"))
    End Sub

End Class
