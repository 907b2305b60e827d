' Drives the touch POS the way a user would, but through its handlers called by name instead of
' clicks. A test opens a table tile, orders through group and item tiles, and issues or cancels
' order tickets. It then checks the rows in tblInvoice30, tblSession, tblSettlement30 and
' tblParcelTag. OpenPOS sets the machine's local settings and printer mapping before the start-up
' form is built, so the form picks them up when it loads. Shared switches such as HeadlessAnswer,
' the counter printer and Setting6 are changed inside Try blocks and put back in Finally, so later
' tests start from the same state.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The touch POS opened from the start (StartUpID POS), driven through its tiles and handlers, with
''' its Invoice30, SalePointView and Items20 writing tblInvoice30 and tblSession. Order tickets go to
''' a printer mapped to "$DO_NOT_PRINT$", so no print job leaves the test.
''' </summary>
<Collection("Database")>
Public Class NewPOSTests

    Private Function OpenPOS() As NewPOS
        TestDatabase.SignInAsAdministrator()
        Dim MAC As String = License.Info.LocalMACAddress
        ' REPLACE keeps one mapping row per machine and print group when this runs for every test.
        ' Order tickets for print group 2021 on this MAC go to the no-print name.
        DB.Run("REPLACE INTO ST_PrinterSettings (MachineID, PrintGroupID, PrinterName) VALUES (@p0, 2021, '$DO_NOT_PRINT$')", MAC)
        With DefaultModule.objSetting.LocalSetting
            .SettingLAutoID = MAC
            .StartUpID = Settings.StartUp.POS
            .POSModeID = AppEnums.POSMODE.POS
            .DefaultItemQuantity = 1
        End With
        ' The local settings above must already be set here. StartUpForm picks the form from
        ' StartUpID, and IsType fails the test if the form is not a NewPOS.
        Dim frm As NewPOS = Assert.IsType(Of NewPOS)(DefaultModule.StartUpForm())
        ' The form is shown so that its load logic builds the tile collections and the grid before
        ' any handler is called.
        frm.Show()
        Return frm
    End Function

    Private Function Tile(ByVal frm As NewPOS, ByVal CollectionName As String, ByVal Key As String) As Label
        ' A tile matches on either its Tag (an id) or its visible Text (a title). The first match
        ' in collection order wins.
        For Each MyLabel As Label In CType(Member(frm, CollectionName), Collection)
            If CStr(MyLabel.Tag) = Key Or MyLabel.Text = Key Then Return MyLabel
        Next
        Throw New Xunit.Sdk.XunitException("No tile " & Key & " in " & CollectionName)
    End Function

    ''' <summary>Opens a table by its tile.</summary>
    Private Function SelectTable(ByVal frm As NewPOS, ByVal Title As String) As String
        ' The tile is passed as the sender, as a click would pass it. The handler then sets
        ' _CurrentSalePoint, whose session id identifies the table's rows.
        Invoke(frm, "SelectSalePoint", Tile(frm, "MySalePointCollection", Title), EventArgs.Empty)
        Return CType(Member(frm, "_CurrentSalePoint"), SalePoint).SessionAutoID
    End Function

    ''' <summary>A group tile, then the item's tile.</summary>
    Private Sub Order(ByVal frm As NewPOS, ByVal ItemGroupID As Integer, ByVal ItemMAutoID As String)
        Invoke(frm, "SelectItems", Tile(frm, "MyGroupCollection", ItemGroupID.ToString), EventArgs.Empty)
        ' MyItemCollection is searched only after SelectItems has run, so the lookup sees the
        ' tiles that the group selection left there.
        Invoke(frm, "SelectSubItem", Tile(frm, "MyItemCollection", ItemMAutoID), EventArgs.Empty)
    End Sub

    Private Sub SelectLine(ByVal frm As NewPOS, ByVal FullItemName As String)
        Dim dgv As DataGridView = Member(frm, "dgvInvoiceDetails")
        For Each Row As DataGridViewRow In dgv.Rows
            ' There is no exit from the loop, so when several lines share the name, the last one
            ' becomes the current cell.
            If Row.Cells("colFullItemName").Value.ToString = FullItemName Then dgv.CurrentCell = Row.Cells("colFullItemName")
        Next
    End Sub

    Private Function Lines(ByVal SessionAutoID As String) As DataTable
        ' Deleted lines are included, so tests can see a cancelled or reduced line next to its
        ' live one.
        Return DB.Query("SELECT FullItemName, ItemQuantity, CounterID, OTNumber, OTStatusID, IsDeleted FROM tblInvoice30 WHERE SessionAutoID=@p0", SessionAutoID)
    End Function

    Private Function TableStatus(ByVal Title As String) As Integer
        Return CInt(DB.Scalar("SELECT SalePointStatusID FROM tblSession WHERE SalePointTitle=@p0", Title))
    End Function

    <Fact>
    Public Sub OrderLinesFromGroupAndItemTilesGoToTheTableAndOccupyIt()
        Using frm As NewPOS = OpenPOS()
            Dim Session As String = SelectTable(frm, "T3")
            Order(frm, 1, "IM-1")
            Order(frm, 2, "IM-5")
            Dim dt As DataTable = Lines(Session)
            ' Sorting by name makes the comparison independent of insert order.
            Assert.Equal({"Fresh Lime Soda", "Paneer Tikka"}, dt.Select("", "FullItemName").Select(Function(r) r("FullItemName").ToString))
            Assert.Equal(CInt(SalePointView.SalePointStatus.OCCUPIED), TableStatus("T3"))
        End Using
    End Sub

    <Fact>
    Public Sub AnOrderTicketGroupsLinesByCounterAndACancelledLineIsDeletedWithItsTicket()
        Using frm As NewPOS = OpenPOS()
            Dim Session As String = SelectTable(frm, "T2")
            Order(frm, 1, "IM-1")
            Order(frm, 2, "IM-5")
            Order(frm, 1, "IM-3")
            ' Three lines on two counters. The ticket should give the two counter-1 lines one
            ' number and the counter-2 line another.
            Invoke(frm, "OrderTicket", Nothing, Nothing)
            Dim dt As DataTable = Lines(Session)
            Dim Kitchen() As DataRow = dt.Select("CounterID=1"), Bar() As DataRow = dt.Select("CounterID=2")
            Assert.Equal(2, Kitchen.Length)
            Assert.Equal(Kitchen(0)("OTNumber"), Kitchen(1)("OTNumber"))
            Assert.NotEqual(Kitchen(0)("OTNumber"), Bar(0)("OTNumber"))
            Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(CInt(AppEnums.KOTStatusID.ORDER_TICKET_PRINTED), CInt(r("OTStatusID"))))

            ' Cancelled-ticket printing is turned on for every section. The buffer refresh makes
            ' the form read the new flag.
            DB.Run("UPDATE tblSection SET PrintOrderCanceledTicket=1")
            DefaultModule.objBuffer.Refresh()
            ' The output folder may not exist before the first print, so it counts as zero files.
            Dim Printed As Integer = If(Directory.Exists(Print40.OutputFolder), Directory.GetFiles(Print40.OutputFolder).Length, 0)
            SelectLine(frm, "Fresh Lime Soda")
            ' The cancel asks for confirmation. Yes answers it without a window, and Finally
            ' restores NO so other tests are not answered Yes.
            MessageBox2.HeadlessAnswer = MyReturnType.Yes
            Try
                Invoke(frm, "CancelOrderTicket", Nothing, Nothing)
            Finally
                MessageBox2.HeadlessAnswer = MyReturnType.NO
            End Try
            ' The cancelled line stays in the table with IsDeleted = 1 rather than being removed.
            Assert.Equal(1, CInt(Lines(Session).Select("FullItemName='Fresh Lime Soda'")(0)("IsDeleted")))
            Dim Files() As String = Directory.GetFiles(Print40.OutputFolder)
            Assert.Equal(Printed + 1, Files.Length)
            ' The newest file by write time is the cancel ticket, and it must name the cancelled
            ' item.
            Assert.Contains("Fresh Lime Soda", File.ReadAllText(Files.OrderBy(Function(f) File.GetLastWriteTime(f)).Last))
        End Using
    End Sub

    <Fact>
    Public Sub ACustomItemPrintsOnAnOrderTicketOfItsOwn()
        Using frm As NewPOS = OpenPOS()
            Dim Session As String = SelectTable(frm, "T5")
            Order(frm, 1, "IM-1")
            ' Ctrl+N: the custom item dialog is filled inside its modal loop.
            WhileDialogsOf(Of AddCustomItems)(
                Sub(Custom)
                    CType(Member(Custom, "txtItemName"), TextBox).Text = "Aloo Tikki"
                    CType(Member(Custom, "txtItemPrice"), TextBox).Text = "75"
                    Invoke(Custom, "AddItem", Nothing, Nothing)
                End Sub,
                Sub() Invoke(frm, "KeyOperations", frm, New KeyEventArgs(Keys.Control Or Keys.N)))
            ' Messages returns whatever message text the call raised. An empty string means the
            ' custom item went to a ticket without an error.
            Assert.Equal("", Messages(Sub() Invoke(frm, "OrderTicket", Nothing, Nothing)))
            Dim dt As DataTable = Lines(Session)
            ' Paneer Tikka is the IM-1 line ordered above. The custom line must carry a different
            ' ticket number from it.
            Assert.NotEqual(dt.Select("FullItemName='Aloo Tikki'")(0)("OTNumber"), dt.Select("FullItemName='Paneer Tikka'")(0)("OTNumber"))
        End Using
    End Sub

    <Fact>
    Public Sub ACounterMappedToAPrinterPrintsThereAndTheOthersOnTheGroupsPrinter()
        Using frm As NewPOS = OpenPOS()
            Dim MAC As String = License.Info.LocalMACAddress
            ' Counter 2's order tickets are mapped to a named printer for this machine. Finally
            ' maps it back to empty so other tests print to the group's printer.
            PrinterSetting.SetPrinter(MAC, clsPrinterSettings.PRINT_GROUP.PRNGROUP_ORDER_TICKET, "BAR-PRINTER", 2)
            Try
                SelectTable(frm, "T5")
                ' The kitchen ticket goes to the group's "$DO_NOT_PRINT$"; the bar ticket to BAR's printer, which is
                ' not installed, so printing it fails.
                Order(frm, 1, "IM-2")
                ' Only the counter-1 line is pending here, so this ticket goes to the group's
                ' no-print mapping and raises no message.
                Assert.Equal("", Messages(Sub() Invoke(frm, "OrderTicket", Nothing, Nothing)))
                Order(frm, 2, "IM-6")
                ' Only the new counter-2 line is pending, so this ticket goes to BAR-PRINTER, and
                ' the failed print surfaces as a message starting with "Error".
                Assert.StartsWith("Error", Messages(Sub() Invoke(frm, "OrderTicket", Nothing, Nothing)))
            Finally
                PrinterSetting.SetPrinter(MAC, clsPrinterSettings.PRINT_GROUP.PRNGROUP_ORDER_TICKET, "", 2)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub QuantityStaysAboveZeroAndAPrintedLineIsOnlyReducedWithTheCutRecorded()
        Using frm As NewPOS = OpenPOS()
            Dim Session As String = SelectTable(frm, "T4")
            Order(frm, 1, "IM-2")
            Dim Minus As Label = Member(frm, "lblDecreaseQuantity"), Plus As Label = Member(frm, "lblIncreaseQuantity")
            ' Minus at quantity 1 leaves the line at 1, because quantity never drops to zero this
            ' way.
            Invoke(frm, "QuantityChange", Minus, EventArgs.Empty)
            Assert.Equal(1.0, CDbl(Lines(Session).Rows(0)("ItemQuantity")))
            Invoke(frm, "QuantityChange", Plus, EventArgs.Empty)
            Invoke(frm, "OrderTicket", Nothing, Nothing)
            Invoke(frm, "QuantityChange", Plus, EventArgs.Empty)
            ' The first row is still 2 after the Plus that follows the ticket, so the printed line
            ' did not grow.
            Assert.Equal(2.0, CDbl(Lines(Session).Rows(0)("ItemQuantity")))
            Invoke(frm, "QuantityChange", Minus, EventArgs.Empty)
            ' Minus on the printed line of 2 leaves two rows: the live line at 1 and a deleted row
            ' of 1 that records the cut.
            Dim dt As DataTable = Lines(Session)
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal(1.0, CDbl(dt.Select("IsDeleted=0")(0)("ItemQuantity")))
            Assert.Equal(1.0, CDbl(dt.Select("IsDeleted=1")(0)("ItemQuantity")))
        End Using
    End Sub

    <Fact>
    Public Sub ATableTransferMovesTheLinesAndFreesTheSourceTable()
        Using frm As NewPOS = OpenPOS()
            ' The destination's session id is read from the sale point list before any table is
            ' selected. TableTransfer takes that id, not a tile.
            Dim Destination As String = CType(Member(frm, "_SalePointView"), SalePointView).GetSalePoints.Select("SalePointTitle='T1'")(0)("SessionAutoID").ToString
            Dim Source As String = SelectTable(frm, "T6")
            Order(frm, 1, "IM-4")
            Order(frm, 2, "IM-6")
            Invoke(frm, "TableTransfer", Destination)
            ' All lines move, so the source session has no rows at all, not even deleted ones.
            Assert.Equal(0, Lines(Source).Rows.Count)
            Assert.Equal(2, Lines(Destination).Rows.Count)
            Assert.Equal(CInt(SalePointView.SalePointStatus.FREE), TableStatus("T6"))
            Assert.Equal(CInt(SalePointView.SalePointStatus.OCCUPIED), TableStatus("T1"))
            ' After the transfer the form is working on the destination table.
            Assert.Equal(Destination, CType(Member(frm, "_CurrentSalePoint"), SalePoint).SessionAutoID)
        End Using
    End Sub

    <Fact>
    Public Sub HomeDeliveryKeepsTheOrdersDeliveryDetailsInTheParcelTag()
        TestDatabase.SignInAsAdministrator()
        Using frm As New HomeDelivery("SESSION-HD", "H1")
            CType(Member(frm, "txtName"), TextBox).Text = "Asha"
            CType(Member(frm, "txtPhone"), TextBox).Text = "98100"
            ' SaveDetails writes a parcel tag. GetResult then hands back its id, which the query
            ' uses to find the saved row.
            Invoke(frm, "SaveDetails", frm, EventArgs.Empty)
            Dim Tag As HomeDelivery.MyResults = frm.GetResult
            Assert.Equal("Asha", Tag.GuestName)
            Dim dt As DataTable = DB.Query("SELECT Name, Phone, SessionAutoID FROM tblParcelTag WHERE ParcelTagAutoID=@p0 AND IsDeleted=0", Tag.ParcelTagAutoID)
            Assert.Equal("98100", dt.Rows(0)("Phone"))
            Assert.Equal("SESSION-HD", dt.Rows(0)("SessionAutoID"))
        End Using
    End Sub

    <Fact>
    Public Sub CtrlBBillsTheTableThroughThePreBillReviewWithItsDiscount()
        Using frm As NewPOS = OpenPOS()
            Dim Session As String = SelectTable(frm, "T6")
            Order(frm, 1, "IM-1")
            Order(frm, 2, "IM-5")
            ' Setting6 is saved here and put back in the Finally below, so the change does not
            ' outlive this test.
            Dim Saved As Boolean = _Enivornment.Setting6
            _Enivornment.Setting6 = True
            ' The footer note is given an empty string when unset, so billing code that reads it
            ' gets text instead of Nothing.
            If objSetting.GlobalSetting.FooterNote Is Nothing Then objSetting.GlobalSetting.FooterNote = ""
            ' The review shows inside PrintInvoice's modal loop: 10% on the group, printed standard.
            Using tmr As New Timer With {.Interval = 100}
                ' Ctrl+B blocks inside the summary's modal loop, so the review is driven from a
                ' timer, whose ticks run on the UI thread while that loop pumps messages. Each
                ' tick returns early until a visible InvoiceSummary has rows in its grid. The
                ' timer then stops, so the actions run once.
                AddHandler tmr.Tick, Sub()
                                         Dim Summary As InvoiceSummary = Application.OpenForms.OfType(Of InvoiceSummary).FirstOrDefault(Function(f) f.Visible)
                                         If Summary Is Nothing Then Exit Sub
                                         Dim Grid As DataGridView = Member(Summary, "dgvPrint")
                                         If Grid.Rows.Count = 0 Then Exit Sub
                                         tmr.Stop()
                                         Try
                                             Grid.CurrentCell = Grid.Item("DiscountPercentage", 0)
                                             Grid.CurrentCell.Value = 10
                                             Invoke(Summary, "ApplyDiscount", Nothing, Nothing)
                                             Invoke(Summary, "DoInvoiceCalculation")
                                             Invoke(Summary, "SettleInvoices", Member(Summary, "lblStandardPrinting"), Nothing)
                                         Finally
                                             ' Closing the summary, if settling left it open, ends
                                             ' the modal loop so KeyOperations returns even when
                                             ' an action above throws.
                                             If Summary.Visible Then Summary.Close()
                                         End Try
                                     End Sub
                tmr.Start()
                Try
                    Invoke(frm, "KeyOperations", frm, New KeyEventArgs(Keys.Control Or Keys.B))
                Finally
                    _Enivornment.Setting6 = Saved
                End Try
            End Using
            ' 340 less 10%: the lines are billed with the discount and the table is free.
            Assert.Equal(34.0, CDbl(DB.Scalar("SELECT SUM(DiscountAmount) FROM tblInvoice30 WHERE SessionAutoID=@p0 AND InvoiceStatusID=1", Session)))
            ' A single settlement row means the whole table was billed as one invoice.
            Assert.Equal(1, CInt(DB.Scalar("SELECT COUNT(*) FROM tblSettlement30 WHERE SessionAutoID=@p0", Session)))
            Assert.Equal(CInt(SalePointView.SalePointStatus.FREE), TableStatus("T6"))
        End Using
    End Sub

End Class
