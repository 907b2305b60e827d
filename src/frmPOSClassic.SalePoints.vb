' Handles keyboard shortcuts for the classic point-of-sale form and manages sale points: choosing
' one, paging through the sale point labels, reacting to section changes, home delivery and
' reservation. KeyOperations turns key chords into calls on the form's other handlers, which lets
' one routine serve both mouse and keyboard. LoadSalePoint is the single place that sets
' _CurrentSalePoint and loads it into _Invoice30. Most other handlers read that state, so a sale
' point must be loaded before they run. SelectSalePoint and SalePointView_ShowPage share
' PreviosSalePointLabel so that only one sale point label is highlighted at a time.
#Region "Imports"
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.SqlControlD20
Imports LiveLineD20.FontD20
Imports LiveLineD20.Unauthorized
Imports LiveLineD20.POS2Engine
Imports System.io
Imports System.Data.SqlClient
Imports System.CodeDom.Compiler
Imports LiveLineD20.CRMEngine
Imports LiveLineD20.POSInvoiceLite
Imports System.Net.Mail
Imports LiveLineD20.FiscalInterface

#End Region

Partial Public Class frmPOSClassic
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "KeyOperations"
    ''' <summary>
    ''' Form-wide KeyDown dispatcher. Select Case checks the cases in order and runs only the first
    ''' match, so a chord listed earlier hides any later case that would also match it.
    ''' </summary>
    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Dim bControl As Boolean = e.Control
            Dim bShift As Boolean = e.Shift
            Dim bALT As Boolean = e.Alt
            Dim bCTRL_SHIFT As Boolean = False
            Dim bCTRL_ALT As Boolean = False

            ' bCTRL_SHIFT and bCTRL_ALT only require both keys to be down, so extra modifiers are
            ' allowed. The "e.Modifiers = Keys.Control" tests below need Control alone.
            If bControl And bShift Then bCTRL_SHIFT = True
            If bControl And bALT Then bCTRL_ALT = True

            ' Each case computes "Boolean And key". True converts to -1, so it yields the key
            ' code. False yields 0, which a real key code never equals.
            Select Case e.KeyCode
                ' Worked example: for Ctrl+Q the test is True, and -1 And Keys.Q (81) gives 81,
                ' which matches KeyCode. For Ctrl+Shift+Q the test is False, the value is 0 and
                ' there is no match, so that chord reaches QuickLogin instead.
                Case (e.Modifiers = Keys.Control) And Keys.Q 'Close
                    Me.Close()
                Case (bCTRL_SHIFT And Keys.I) 'Add Menu Item
                    Dim dt = _ItemView.GetItems
                    ' The first matching section row is used. If no row matches, s(0) throws and
                    ' the Catch below shows the error.
                    Dim s = DefaultModule.objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
                    Dim oSec As New Section(s(0))
                    Dim f As New ItemList(dt, oSec.PriceListID)
                    f.ShowDialog()
                Case (bCTRL_SHIFT And Keys.Q) 'Quick Item Login
                    QuickLogin()
                Case (bCTRL_SHIFT And Keys.K) 'Print Last Order
                    ' The item entry fields are cleared before reprinting, so half-typed input is
                    ' not left behind after the print.
                    txtItemCode.Text = Nothing
                    cmbMenuItem.Text = Nothing
                    txtItemQuantity.Text = Nothing
                    _Invoice30.PrintLastOrderTicket()
                Case (bCTRL_SHIFT And Keys.C) 'Sesh Close
                    Dim f As New CheckOut
                    f.ShowDialog()
                Case (bCTRL_SHIFT And Keys.P) 'PrintLastClosedInvoice
                    txtItemCode.Text = Nothing
                    cmbMenuItem.Text = Nothing
                    txtItemQuantity.Text = Nothing
                    _Invoice30.PrintLastInvoices()
                Case (bCTRL_ALT And Keys.K) 'Print Current Session Ticket
                    ' This guard and the RowCount guards below are needed because with no invoice
                    ' rows CurrentCell is Nothing. Reading its RowIndex would then throw.
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    _Invoice30.PrintOTCheck(_CurrentSalePoint.SessionAutoID)
                Case (bCTRL_ALT And Keys.A)
                    InvoiceAmountDetails(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.E 'Edit Item Price
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    ' Builds a synthetic cell event on the current row so ChangeContains runs as
                    ' if column 4 had been clicked. The cases below use columns 3, 2 and 6 in the
                    ' same way.
                    Dim ev As New DataGridViewCellEventArgs(4, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, ev)
                Case (e.Modifiers = Keys.Control) And Keys.L 'Item Level Discount
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    Dim ev As New DataGridViewCellEventArgs(3, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, ev)
                Case (e.Modifiers = Keys.Control) And Keys.T 'Timely Service
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    Dim ev As New DataGridViewCellEventArgs(2, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, ev)
                Case (e.Modifiers = Keys.Control) And Keys.D 'Apply Discount
                    SetDiscountOnInvoice(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.G 'Group Ungroup
                    GroupUngroup(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.P 'Print 
                    PrintInvoice(lblPrint, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.K 'Print 
                    OrderTicket(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.X 'Send Cancel Order Ticket
                    CancelOrderTicket(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.M
                    SelectMember(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.F12
                    LoadSubMenu(lblSetting, Nothing)
                ' Operator precedence puts comparison before And, so this parses like the cases
                ' above. These digit chords match but have empty bodies, so they do nothing and
                ' never reach a later case.
                Case (e.Modifiers = Keys.Control And Keys.D1), (e.Modifiers = Keys.Control And Keys.NumPad1)
                Case (e.Modifiers = Keys.Control And Keys.D2), (e.Modifiers = Keys.Control And Keys.NumPad2)
                Case (e.Modifiers = Keys.Control And Keys.D3), (e.Modifiers = Keys.Control And Keys.NumPad3)
                Case (e.Modifiers = Keys.Control And Keys.D4), (e.Modifiers = Keys.Control And Keys.NumPad4)
                Case (e.Modifiers = Keys.Control And Keys.D5), (e.Modifiers = Keys.Control And Keys.NumPad5)
                Case (e.Modifiers = Keys.Control And Keys.D6), (e.Modifiers = Keys.Control And Keys.NumPad6)
                Case (e.Modifiers = Keys.Control And Keys.D7), (e.Modifiers = Keys.Control And Keys.NumPad7)
                Case (e.Modifiers = Keys.Control And Keys.D7), (e.Modifiers = Keys.Control And Keys.NumPad7)
                Case (e.Modifiers = Keys.Control And Keys.D8), (e.Modifiers = Keys.Control And Keys.NumPad8)
                Case (e.Modifiers = Keys.Control And Keys.D9), (e.Modifiers = Keys.Control And Keys.NumPad9)
                ' A range case: with Alt alone held, any key from A through O falls here and does
                ' nothing. Alt+PageDown is outside the range and still reaches RemoteDesktop.
                Case (e.Modifiers = Keys.Alt And Keys.A) To (e.Modifiers = Keys.Alt And Keys.O)
                Case (e.Modifiers = Keys.Control And Keys.N) 'AddCustomItem
                    AddCustomItem()
                Case (e.Modifiers = Keys.Control And Keys.F) ' Find Menu Items
                    FindItems(Nothing)
                Case (e.Modifiers = Keys.Control And Keys.F2)
                    SelectGuest(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control And Keys.A)
                    ItemWiseSorting(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control And Keys.S) ' Open Cash Out Payment Mode
                    PaymentSettelment(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control And Keys.Enter) 'Save Customer Details
                    cmdSaveDetails_Click(Nothing, Nothing)
                Case (bCTRL_SHIFT And Keys.D)
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    Dim ev As New DataGridViewCellEventArgs(6, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, ev)
                ' KeyCode carries no modifier bits, so bare-key cases such as F3 also fire with
                ' Shift or Alt held. Ctrl+F2 never gets this far because the Ctrl+F2 case comes
                ' first.
                Case Keys.F3
                    txtItemCode.Focus()
                Case Keys.Scroll
                    InvoiceAmountDetails(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control And Keys.I)
                    LoadSubMenu(lblItemManegment, Nothing)
                Case (e.Modifiers = Keys.Control And Keys.Insert)
                    If lblAddSalePoint.Enabled Then AddSalePoint(Nothing, Nothing)
                Case (e.Modifiers = Keys.Alt And Keys.PageDown)
                    RemoteDesktop()
                Case Keys.PageUp 'Show Next Sale Point Page
                    NextSalePointPage(Nothing, Nothing)
                ' For Left and Right, nothing happens whether or not an entry field has focus. The
                ' effect is that Left and Right are kept from every later case.
                Case Keys.Right
                    If cmbMenuItem.Focused Then Exit Sub
                    If txtItemCode.Focused Then Exit Sub
                    If txtItemQuantity.Focused Then Exit Sub
                Case Keys.Left
                    If cmbMenuItem.Focused Then Exit Sub
                    If txtItemCode.Focused Then Exit Sub
                    If txtItemQuantity.Focused Then Exit Sub
                Case Keys.Up, Keys.Down 'Change Item Selection
                    If cmbMenuItem.Focused Then Exit Sub
                    ' Focus() is already called inside the test itself. The call in the body runs
                    ' only if that first attempt returned False.
                    If dgvInvoiceDetails.Focus = False Then
                        dgvInvoiceDetails.Focus()
                    End If
                Case Keys.Subtract
                    If lblDecreaseQuantity.Enabled Then QuantityChange(lblDecreaseQuantity, Nothing)
                Case Keys.Add
                    If lblIncreaseQuantity.Enabled Then QuantityChange(lblIncreaseQuantity, Nothing)
                Case Keys.F2 'Change Sale Point
                    ChangeSalePoints()
                Case Keys.F4 'ChangeAlias
                    ChangeSalePointAlias(Nothing, Nothing)
                Case Keys.F5 'Refresh Sale Points
                    POSRefresh(_MachineID, True)
                Case Keys.F6 'Item Transfer
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    ' The transfer target list is built from all sale points, showing
                    ' SalePointAlias and returning the chosen SessionAutoID to ItemTransfer.
                    If CheckAccessRight(AppEnums.AccessRights.POS_ITEM_TRANSFER, False, False) = False Then Exit Sub
                    Dim a As New LiveLineD20.ShowChoice("Transfer Item to", LiveLineD20.ShowChoice.FORM_MODE.Selection_Choice, _SalePointView.GetSalePoints(Nothing), "SessionAutoID", "SalePointAlias", True, True, Nothing, False)
                    a.ShowDialog()
                    If a.GetResults.ReturnType = MyReturnType.Yes Then ItemTransfer(a.GetResults.ReturnValue)
                Case Keys.F8 'Change Price List
                    ChanegPriceList(Nothing, Nothing)
                Case Keys.F11 'Last Day Sale
                    LoadSubMenu(lblAnalysis, Nothing)
                Case Keys.F12
                Case Keys.Home
                    ShowHideIcons(Nothing, Nothing)
            End Select
        Catch
            ' Any exception from a shortcut is reported through ShowError instead of escaping the
            ' key handler.
            ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Sale Point Management"

    ''' <summary>
    ''' Loads Next Sale Point Page
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NextSalePointPage(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSalePointPageDown.Click
        ' Requests the next page from the sale point view. The labels are refilled in
        ' SalePointView_ShowPage whenever the view raises ShowPage.
        _SalePointView.GetPage(POS2SalePointView.PageType.NEXT_PAGE, Nothing)
    End Sub

    ''' <summary>
    ''' Selects Sale Point.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectSalePoint(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender must be one of the sale point labels. Its Tag holds the SessionAutoID written
        ' by SalePointView_ShowPage.
        Dim LabelTag As Label = CType(sender, Label)
        ' Blank labels carry an empty-string Tag, and Visual Basic treats "" as equal to Nothing,
        ' so clicking an empty slot does nothing.
        If LabelTag.Tag = Nothing Then Exit Sub
        Dim oSalePoint As POS2SalePoint = _SalePointView.GetSalePoint(LabelTag.Tag)
        LoadSalePoint(oSalePoint)
        ShowInvoiceAmount()
        ' Removes the highlight from the label chosen last time before highlighting the clicked
        ' one. The remembered label is then updated so the next selection can undo this one.
        If PreviosSalePointLabel Is Nothing = False Then PreviosSalePointLabel.ForeColor = LiveLineD20.DLLObjects.Skin.MySkin.SubTitleColor
        LabelTag.ForeColor = lblSelectedSalePoint.ForeColor
        PreviosSalePointLabel = LabelTag
    End Sub

    ''' <summary>
    ''' Enabled only for dynamic sale point sections (see ChangeSection). The Ctrl+Insert shortcut
    ''' checks the same Enabled flag.
    ''' </summary>
    Private Sub AddSalePoint(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAddSalePoint.Click
        _SalePointView.AddSalePoint()
    End Sub

    Private Sub ChangeSalePoints()
        ' The current alias is passed as the preselected choice. The dialog returns a
        ' SessionAutoID, not an alias.
        Dim s As New LiveLineD20.ShowChoice("Select Sale Point", LiveLineD20.ShowChoice.FORM_MODE.Selection_Choice, _SalePointView.GetSalePoints(Nothing), "SessionAutoID", "SalePointAlias", True, True, lblSelectedSalePoint.Text, False)
        s.ShowDialog()
        ' The sale point view does the selection. Focus returns to item code entry whether or not
        ' the dialog was confirmed.
        If s.GetResults.ReturnType = MyReturnType.Yes Then _SalePointView.SelectSalePoint(s.GetResults.ReturnValue)
        txtItemCode.Focus()
    End Sub

    ''' <summary>
    ''' Runs when the view reports a section change. It updates which section-specific actions are
    ''' enabled, records the section, and loads the sale point that comes with the status.
    ''' </summary>
    Private Sub _SalePointView_ChangeSection(ByVal SectionStatus As POS2SalePointView.SectionStatus) Handles _SalePointView.ChangeSection
        If SectionStatus.SalePointType = POS2SalePointView.SalePointType.DYNAMICE_SALE_POINT Then
            lblAddSalePoint.Enabled = True
        Else
            lblAddSalePoint.Enabled = False
        End If
        If SectionStatus.SectionType = AppEnums.SectionType.HOME_DELIVERY Then
            picHomeDelivery.Enabled = True
        Else
            picHomeDelivery.Enabled = False
        End If
        lblSelectedSection.Tag = SectionStatus.SectionAutoID
        lblSelectedSection.Text = SectionStatus.SectionTitle
        ' b records whether a different session is arriving. It must be worked out before
        ' LoadSalePoint, which overwrites _CurrentSalePoint.
        Dim b As Boolean = True
        If _CurrentSalePoint Is Nothing = False Then
            If _CurrentSalePoint.SessionAutoID.Equals(SectionStatus.SalePoint.SessionAutoID) Then b = False
        End If
        ' The sale point is always reloaded, even when it is the same session, so the invoice and
        ' header labels stay current.
        LoadSalePoint(SectionStatus.SalePoint)
        If b Then
            ' The price list is reset to the section default only for a new session. Reselecting
            ' the same session keeps a price list chosen with F8.
            _ItemView.SetPriceList = SectionStatus.SectionDefaultPriceListID
            ttBalloon.SetToolTip(lblPriceList, _ItemView.GetPriceListTitle(SectionStatus.SectionDefaultPriceListID) & vbNewLine & "Change Price List [F8]")
        End If
    End Sub

    Private Sub LoadSalePoint(ByVal SalePoint As POS2SalePoint)

        ' The only place the current sale point is assigned. The invoice is loaded from it right
        ' away, so later invoice actions work on this session.
        _CurrentSalePoint = SalePoint
        _Invoice30.Load(_CurrentSalePoint)
        ' Expects at least one section row with this SectionAutoID. If there is none, Sections(0)
        ' throws to the caller.
        Dim Sections = DefaultModule.objBuffer.GetSections.Select("SectionAutoID='" & SalePoint.SectionAutoID & "'")
        Dim oSection As New Section(Sections(0))
        ' The section's service-charge exemption is copied onto the invoice each time a sale point
        ' loads, so it follows the sale point's own section.
        _Invoice30.SkipServiceCharge = oSection.SkipServiceCharge

        lblSelectedSalePoint.Text = _CurrentSalePoint.SalePointAlias
        lblSelectedSalePoint.Tag = _CurrentSalePoint.SessionAutoID
        ' Shows day, abbreviated month name, four-digit year and 24-hour time. The tags keep the
        ' session and guest IDs behind the visible text.
        lblCheckInDateTime.Text = Format(_CurrentSalePoint.SessionDateTime, "dd MMM yyyy HH:mm")
        lblGuestName.Text = _CurrentSalePoint.GuestName
        lblGuestName.Tag = _CurrentSalePoint.GuestReferenceAutoID
    End Sub

    Private Sub SalePointView_ShowPage(ByVal SalePointPage As System.Data.DataTable) Handles _SalePointView.ShowPage
        ' Fills the fixed label collection from the front of the page table. Each filled label
        ' removes row 0, so the passed DataTable is emptied as it is consumed.
        For Each lb As Label In MySalePointCollection
            ' Worked example: a page of 3 rows with 5 labels fills the first 3 labels and blanks
            ' the last 2. If there are more rows than labels, the extra rows stay in the table.
            If SalePointPage.Rows.Count > 0 Then
                Dim oSalePoint As New POS2SalePoint(SalePointPage.Rows(0))
                ' A status not listed here leaves the label's previous image in place.
                ' NOT_AVAILABLE explicitly removes the image.
                Select Case oSalePoint.SalePointStatusID
                    Case POS2SalePointView.SalePointStatus.BLOCK
                        lb.Image = BLOCKED_SALE_POINT
                    Case POS2SalePointView.SalePointStatus.EDITED
                        lb.Image = EDITED_SALE_POINT
                    Case POS2SalePointView.SalePointStatus.OCCUPIED
                        lb.Image = OCCUPIED_SALE_POINT
                    Case POS2SalePointView.SalePointStatus.RESERVED
                        lb.Image = RESERVED_SALE_POINT
                    Case POS2SalePointView.SalePointStatus.FREE
                        lb.Image = OPEN_SALE_POINT
                    Case POS2SalePointView.SalePointStatus.NOT_AVAILABLE
                        lb.Image = Nothing
                End Select
                lb.Text = oSalePoint.SalePointAlias
                lb.Tag = oSalePoint.SessionAutoID
                SalePointPage.Rows.Remove(SalePointPage.Rows(0))
            Else
                ' An empty Tag marks a blank slot, which SelectSalePoint ignores.
                lb.Text = ""
                lb.Tag = ""
                lb.Image = Nothing
            End If
        Next
        ' The label slots may now show different sale points, so the old highlight is cleared and
        ' then reapplied by matching Tag against the current session. This requires
        ' _CurrentSalePoint to be set.
        If PreviosSalePointLabel Is Nothing = False Then PreviosSalePointLabel.ForeColor = LiveLineD20.DLLObjects.Skin.MySkin.SubTitleColor
        For Each l As Label In MySalePointCollection
            ' If the current session is not on this page, no label is highlighted and
            ' PreviosSalePointLabel still points at the label highlighted before.
            If l.Tag = _CurrentSalePoint.SessionAutoID Then
                l.ForeColor = lblSelectedSalePoint.ForeColor
                PreviosSalePointLabel = l
            End If
        Next
    End Sub

    ''' <summary>
    ''' Home Delivery. Status set to Editted.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HomeDelivery(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHomeDelivery.Click
        Try
            ' Home delivery is refused for blocked or reserved sale points. All other statuses
            ' open the dialog.
            If _CurrentSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.BLOCK Or _CurrentSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.RESERVED Then Exit Sub
            Dim f As New HomeDelivery(_CurrentSalePoint.SessionAutoID, _CurrentSalePoint.SalePointTitle)
            f.ShowDialog()
            Dim r As HomeDelivery.MyResults = f.GetResult
            ' Only a result with a parcel tag counts as a booked delivery. The guest name from the
            ' dialog is then stored on the session and the sale point is opened.
            If r.ParcelTagAutoID <> Nothing Then
                _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, r.GuestName, "", 1)
                _SalePointView.OpenSalePoint(_CurrentSalePoint.SessionAutoID)
            End If
        Catch
            ShowError(Err)
        End Try
    End Sub

    Private Sub Reservation(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Toggles reservation: a free sale point can be reserved and a reserved one can be
            ' freed, each after a yes/no confirmation. Any other status does nothing.
            Select Case (_CurrentSalePoint.SalePointStatusID)
                Case POS2SalePointView.SalePointStatus.FREE
                    Dim f As New LiveLineD20.MessageBox2("Do you want to Reserve the Sale Point '" & _CurrentSalePoint.SalePointTitle & "'?", "Reservation", LiveLineD20.MessageBox2.MessageIcons.Yes_No_Option, DefaultModule.bBeep, 10, Nothing, False)
                    f.ShowDialog()
                    If (f.GetResults = MyReturnType.Yes) Then
                        _SalePointView.ReserveSalePoint(_CurrentSalePoint.SessionAutoID, _CurrentSalePoint.GuestName, _CurrentSalePoint.GuestCount, _CurrentSalePoint.GuestReferenceAutoID, _CurrentSalePoint.SalePointAlias)
                    End If
                ' Reserving reuses the session's existing guest name, count, reference and alias,
                ' so no new guest details are collected here.
                Case POS2SalePointView.SalePointStatus.RESERVED
                    Dim f As New LiveLineD20.MessageBox2("Do you want to Open the Sale Point '" & _CurrentSalePoint.SalePointTitle & "'?", "Reservation", LiveLineD20.MessageBox2.MessageIcons.Yes_No_Option, DefaultModule.bBeep, 10, Nothing, False)
                    f.ShowDialog()
                    If (f.GetResults = MyReturnType.Yes) Then _SalePointView.FreeSalePoint(_CurrentSalePoint.SessionAutoID, True)
            End Select
        Catch
            ShowError(Err)
        End Try
    End Sub

    Private Sub GroupUngroup(ByVal sender As Object, ByVal e As System.EventArgs) Handles picGroupUngroup.Click
        ' Shared by the picture click and the Ctrl+G shortcut. The invoice object does the
        ' grouping itself.
        _Invoice30.GroupUngroupInvoice()
    End Sub
#End Region

#Region "DESIGNER CODE"

#Region "Sale Point Theme"

#End Region

#Region "Item Setting"
#End Region

#End Region

#Region "Quantity Change"
#End Region


End Class
