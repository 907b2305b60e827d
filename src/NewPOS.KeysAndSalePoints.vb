' Handles the point-of-sale form's keyboard shortcuts and its switching between sale points.
' KeyOperations maps key combinations to form actions and dialogs. The sale-point handlers route
' selection, paging, renaming and adding through the shared _SalePointView. When that view raises
' ChangeSection, the handler updates the section-dependent controls and calls LoadSalePoint, which
' stores _CurrentSalePoint, loads it into _Invoice30 and refreshes labels and tooltips. Several
' shortcuts later read _CurrentSalePoint, so a sale point must be loaded before they run. DelMe
' separately fills in missing sale point titles on settlement records from the matching invoice
' records.
Imports System.Text
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.Skin20
Imports LiveLineD20
Partial Public Class NewPOS
    Inherits System.Windows.Forms.Form

#Region "Property Declears"

    ''' <summary>
    ''' Item view that supplies the item table, group paging and the active price list. It is
    ''' declared WithEvents so its events can be bound with Handles clauses.
    ''' </summary>
    Private WithEvents _ItemView As Items20
    ''' <summary>
    ''' Invoice object for the current sale point. LoadSalePoint reloads it, and the print shortcuts
    ''' call it.
    ''' </summary>
    Private WithEvents _Invoice30 As Invoice30

#End Region

#Region "KeyPress"


    ''' <summary>
    ''' Routes a key-down event to the matching POS action. Any exception raised by an action is
    ''' reported through ShowError instead of being passed up to the caller.
    ''' </summary>
    Private Sub KeyOperations(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            Dim bControl As Boolean = e.Control
            Dim bShift As Boolean = e.Shift
            Dim bAlt As Boolean = e.Alt
            Dim bIsShftPressed As Boolean = False
            Dim bIsAltPressed As Boolean = False

            ' The Shift group of shortcuts needs Ctrl+Shift and the Alt group needs Ctrl+Alt.
            ' These flags do not rule out a third modifier, unlike the e.Modifiers = Keys.Control
            ' tests, which need Ctrl alone.
            If bControl And bShift Then bIsShftPressed = True
            If bControl And bAlt Then bIsAltPressed = True

            ' Each Case value is a Boolean ANDed with a key code. When converted, True becomes -1
            ' (all bits set), so the expression yields that key code when the modifier test holds
            ' and 0 otherwise. For example, with only Ctrl held, Ctrl+Q gives Keys.Q and matches
            ' e.KeyCode, while a plain Q turns every such case into 0 and falls through. Cases are
            ' tried from the top, and the first match wins.
            Select Case e.KeyCode
                Case e.Modifiers = Keys.Control And Keys.Q
                    CloseForm(Nothing, Nothing)
                Case bIsShftPressed And Keys.I
                    Dim dtItem As DataTable = _ItemView.GetItems
                    ' Finds the current sale point's section in the buffered sections so the item
                    ' list opens with that section's price list. drCurrentSection(0) requires that
                    ' the section is present in the buffer.
                    Dim drCurrentSection() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
                    Dim dtSection As New Section(drCurrentSection(0))
                    Dim frmItemList As New ItemList(dtItem, dtSection.PriceListID)
                    frmItemList.ShowDialog()
                Case bIsShftPressed And Keys.Q
                    QuickLogin()
                Case bIsShftPressed And Keys.K
                    ' Clears the item entry fields before reprinting the last order ticket.
                    ' Ctrl+Shift+P does the same before reprinting the last invoices.
                    txtItemCode.Text = Nothing
                    cmbMenuItem.Text = Nothing
                    txtItemQuantity.Text = Nothing
                    _Invoice30.PrintLastOrderTicket()
                Case bIsShftPressed And Keys.C
                    Dim frmCheckOut As New CheckOut
                    frmCheckOut.ShowDialog()
                Case bIsShftPressed And Keys.P
                    txtItemCode.Text = Nothing
                    cmbMenuItem.Text = Nothing
                    txtItemQuantity.Text = Nothing
                    _Invoice30.PrintLastInvoices()
                Case bIsAltPressed And Keys.K
                    ' Prints the OT check for the current session, but only when the invoice grid
                    ' has lines.
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    _Invoice30.PrintOTCheck(_CurrentSalePoint.SessionAutoID)
                Case e.Modifiers = Keys.Control And Keys.E
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    ' Ctrl+E, Ctrl+L and Ctrl+T build a cell event on the current row in columns
                    ' 3, 2 and 1 respectively. Each passes it to ChangeContains, so the grid's
                    ' edit logic runs as if that cell had been chosen.
                    Dim e1 As New DataGridViewCellEventArgs(3, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, e1)
                Case e.Modifiers = Keys.Control And Keys.L
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    Dim e1 As New DataGridViewCellEventArgs(2, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, e1)
                Case e.Modifiers = Keys.Control And Keys.T
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    Dim e1 As New DataGridViewCellEventArgs(1, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, e1)
                Case e.Modifiers = Keys.Control And Keys.G
                    GroupUngroup(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.F
                    FindItems()
                Case e.Modifiers = Keys.Control And Keys.P
                    PrintInvoice(lblPrint, Nothing)
                Case e.Modifiers = Keys.Control And Keys.K
                    OrderTicket(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.X
                    CancelOrderTicket(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.R
                    Reservation(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.H
                    ' Home delivery here, and adding a sale point with Ctrl+Insert, work only
                    ' while lblAddSalePoint is enabled. The ChangeSection handler enables it only
                    ' for dynamic sale point sections.
                    If lblAddSalePoint.Enabled Then HomeDelivery(Nothing, Nothing)
                ' Ctrl+PageUp moves to the next item group and Ctrl+PageDown to the previous one.
                Case e.Modifiers = Keys.Control And Keys.PageUp
                    NextGroup(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.PageDown
                    PreviousGroup(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.F10
                    LoadSubMenu(lblManageSalePerson, Nothing)
                Case e.Modifiers = Keys.Control And Keys.F12
                    LoadSubMenu(lblSetting, Nothing)
                Case e.Modifiers = Keys.Control And Keys.D1, e.Modifiers = Keys.Control And Keys.NumPad1
                Case e.Modifiers = Keys.Control And Keys.D2, e.Modifiers = Keys.Control And Keys.NumPad2
                Case e.Modifiers = Keys.Control And Keys.D3, e.Modifiers = Keys.Control And Keys.NumPad3
                Case e.Modifiers = Keys.Control And Keys.D4, e.Modifiers = Keys.Control And Keys.NumPad4
                Case e.Modifiers = Keys.Control And Keys.D5, e.Modifiers = Keys.Control And Keys.NumPad5
                Case e.Modifiers = Keys.Control And Keys.D6, e.Modifiers = Keys.Control And Keys.NumPad6
                Case e.Modifiers = Keys.Control And Keys.D7, e.Modifiers = Keys.Control And Keys.NumPad7
                Case e.Modifiers = Keys.Control And Keys.D7, e.Modifiers = Keys.Control And Keys.NumPad7
                Case e.Modifiers = Keys.Control And Keys.D8, e.Modifiers = Keys.Control And Keys.NumPad8
                Case e.Modifiers = Keys.Control And Keys.D9, e.Modifiers = Keys.Control And Keys.NumPad9
                Case e.Modifiers = Keys.Alt And Keys.A To e.Modifiers = Keys.Alt And Keys.O
                Case e.Modifiers = Keys.Control And Keys.N
                    AddCustomItem()
                Case e.Modifiers = Keys.Control And Keys.A
                    ItemWiseSorting(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.W
                    SelectSalePerson(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.S
                    PaymentSettelment(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.B
                    PrintInvoice(Nothing, Nothing)
                Case Keys.F3
                    txtItemCode.Focus()
                Case Keys.Scroll
                    InvoiceAmountDetails(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.I
                    LoadSubMenu(lblItemManegment, Nothing)
                Case e.Modifiers = Keys.Control And Keys.F9
                    ManageFavoriteItems(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.Insert
                    If lblAddSalePoint.Enabled Then AddSalePoint(Nothing, Nothing)
                Case e.Modifiers = Keys.Alt And Keys.PageDown
                    RemoteDesktop()
                Case e.Modifiers = Keys.Control And Keys.F2
                    FloorLayoutView()
                Case Keys.PageUp
                    NextSalePointPage(Nothing, Nothing)
                Case Keys.PageDown
                    PreviousSalePointPage(Nothing, Nothing)
                ' Left and Right page through the items only when no entry control has focus, so
                ' the arrows can still move the caret inside those controls.
                Case Keys.Right
                    If cmbMenuItem.Focused Then Exit Sub
                    If txtItemCode.Focused Then Exit Sub
                    If txtItemQuantity.Focused Then Exit Sub
                    NavigateNextItems(Nothing, Nothing)
                Case Keys.Left
                    If cmbMenuItem.Focused Then Exit Sub
                    If txtItemCode.Focused Then Exit Sub
                    If txtItemQuantity.Focused Then Exit Sub
                    NavigatePreviousItems(Nothing, Nothing)
                Case Keys.Up, Keys.Down
                    If cmbMenuItem.Focused Then Exit Sub
                    ' Up and Down move focus to the invoice grid so the arrows change its selected
                    ' row. The menu combo keeps these keys for its own list.
                    If Not dgvInvoiceDetails.Focus Then dgvInvoiceDetails.Focus()
                Case Keys.Subtract
                    If lblDecreaseQuantity.Enabled Then QuantityChange(lblDecreaseQuantity, Nothing)
                Case Keys.Add
                    If lblIncreaseQuantity.Enabled Then QuantityChange(lblIncreaseQuantity, Nothing)
                Case Keys.F2
                    ChangeSalePoints()
                Case Keys.F4
                    ChangeSalePointAlias(Nothing, Nothing)
                Case Keys.F5
                    POSRefresh(_MachineID, True)
                Case Keys.F6
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    ' Item transfer needs grid lines and the POS_ITEM_TRANSFER right. The chooser
                    ' lists sale points keyed by SessionAutoID, and only a DATA result starts the
                    ' transfer, so dismissing the chooser does nothing.
                    If Not CheckAccessRight(AppEnums.AccessRights.POS_ITEM_TRANSFER, False, False) Then Exit Sub
                    Dim frmChoice As New LiveLineD20.ShowChoice("Transfer Item to", _
                                                                ShowChoice.FORM_MODE.ONLY_LIST, _
                                                                _SalePointView.GetSalePoints(Nothing), _
                                                                "SessionAutoID", _
                                                                "SalePointAlias", True, _
                                                                True, Nothing, False)
                    frmChoice.ShowDialog()
                    If frmChoice.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.DATA Then _
                        ItemTransfer(frmChoice.GetResults.ReturnValue)
                Case Keys.F7
                    If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
                    ' Table transfer follows the same steps as item transfer, but checks
                    ' POS_TABLE_TRANSFER and moves the whole current sale point to the chosen
                    ' session.
                    If Not CheckAccessRight(AppEnums.AccessRights.POS_TABLE_TRANSFER, False, False) Then Exit Sub
                    Dim frmChoice As New LiveLineD20.ShowChoice("Transfer '" & _CurrentSalePoint.SalePointAlias & "' to", _
                                                                ShowChoice.FORM_MODE.ONLY_LIST, _
                                                                _SalePointView.GetSalePoints(Nothing), _
                                                                "SessionAutoID", _
                                                                "SalePointAlias", True, _
                                                                True, Nothing, _
                                                                False)
                    frmChoice.ShowDialog()
                    If frmChoice.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.DATA Then _
                        TableTransfer(frmChoice.GetResults.ReturnValue)
                Case Keys.F8
                    ChanegPriceList(Nothing, Nothing)
                Case Keys.F9
                    ShowFavoriteItems(Nothing, Nothing)
                Case Keys.F10
                    SelectSection(Nothing, Nothing)
                Case Keys.F11
                    LoadSubMenu(lblAnalysis, Nothing)
                Case Keys.F12
                    OneDayReport()
                Case Keys.Home
                    ShowHideIcons(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub


    ''' <summary>
    ''' Fills in empty SalePointTitle values in tblSettlement30 by copying the title from
    ''' tblInvoice30 rows that have the same GroupAutoID. It exits at once when no undeleted
    ''' settlement is missing a title.
    ''' </summary>
    Private Sub DelMe()
        Dim sqr As String
        Dim dt As DataTable
        Try
            If DB.GetRowCount("tblSettlement30", "(SalePointTitle IS NULL OR SalePointTitle='') AND IsDeleted=0") = 0 Then Exit Sub
            ' Pairs each affected group with every distinct title on its undeleted invoices. If a
            ' group has more than one title, each title gets its own UPDATE, so the last row
            ' processed wins.
            sqr = "SELECT DISTINCT GroupAutoID,SalePointTitle FROM tblInvoice30 " & _
                    "WHERE IsDeleted=0 AND GroupAutoID IN " & _
                    "(SELECT DISTINCT GroupAutoID " & _
                    "FROM tblSettlement30 " & _
                    "WHERE (SalePointTitle IS NULL OR SalePointTitle='') " & _
                    "AND IsDeleted=0" & _
                    ")"
            dt = DB.ExecuteQuery(sqr)

            Dim sb As New StringBuilder
            For Each dr As DataRow In dt.Rows
                ' Single quotes in the values are doubled so they stay inside the SQL string
                ' literals. DoEvents keeps the form responsive between updates.
                sqr = "UPDATE tblSettlement30 SET SalePointTitle='" & dr("SalePointTitle").ToString.Replace("'", "''") & "' WHERE GroupAutoID='" & dr("GroupAutoID").ToString.Replace("'", "''") & "'"
                DB.Execute(sqr)
                Application.DoEvents()
            Next

            sqr = sb.ToString
            If sqr <> Nothing Then
                DB.Execute(sqr)
                Application.DoEvents()
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub


#End Region

#Region "Sale Point PageUp and Down"

    ''' <summary>
    ''' Source of the sale points used for paging, lookup, titles and adding. It is declared
    ''' WithEvents so its ChangeSection event can be handled in this class.
    ''' </summary>
    Private WithEvents _SalePointView As SalePointView
#Region "Sale Point Page Page Up and Down"

    ''' <summary>
    ''' The lblSalePointPageUp label and the PageDown key both request the previous page. The
    ''' lblSalePointPageDown label and the PageUp key request the next page.
    ''' </summary>
    Private Sub PreviousSalePointPage(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles lblSalePointPageUp.Click
        _SalePointView.GetPage(SalePointView.PageType.PREVIOUS_PAGE, Nothing)
    End Sub

    Private Sub NextSalePointPage(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles lblSalePointPageDown.Click
        _SalePointView.GetPage(SalePointView.PageType.NEXT_PAGE, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Loads the sale point whose key is stored in the clicked label's Tag. A label with no Tag is
    ''' an empty slot and is ignored.
    ''' </summary>
    Private Sub SelectSalePoint(ByVal sender As Object, _
                                ByVal e As System.EventArgs)

        Dim CurrentSalePoint As Label = sender
        If CurrentSalePoint.Tag = Nothing Then Exit Sub

        Dim SalePoint As SalePoint = _SalePointView.GetSalePoint(CurrentSalePoint.Tag)
        LoadSalePoint(SalePoint)
        ShowInvoiceAmount()
        ' Only one label stays highlighted. The label selected before is reset to the skin's
        ' subtitle colour, and this label is remembered in its place.
        If Not PreviosSalePointLabel Is Nothing Then PreviosSalePointLabel.ForeColor = MySkin.SubTitleColor
        CurrentSalePoint.ForeColor = lblSelectedSalePoint.ForeColor
        PreviosSalePointLabel = CurrentSalePoint
    End Sub

#Region "Change Sale point Alias"
    ''' <summary>
    ''' Lets the user rename the current sale point. The view is updated using the SessionAutoID
    ''' that LoadSalePoint stored in lblSelectedSalePoint.Tag.
    ''' </summary>
    Private Sub ChangeSalePointAlias(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles lblSelectedSalePoint.Click
        Dim frmSingleLine As New SingleLineInput("Sale Point Title", lblSelectedSalePoint.Text, 50)
        frmSingleLine.ShowDialog()
        ' VB treats an empty string as equal to Nothing, so a blank result leaves the title
        ' unchanged.
        If frmSingleLine.GetResult <> Nothing Then _
            _SalePointView.SetSalePointTitle(lblSelectedSalePoint.Tag, frmSingleLine.GetResult)
    End Sub
#End Region

#Region "Add Sale Point"
    Private Sub AddSalePoint(ByVal sender As Object, _
                               ByVal e As System.EventArgs) Handles lblAddSalePoint.Click
        _SalePointView.AddSalePoint()
    End Sub
#End Region

#End Region

#Region "Change Sale points"

    ''' <summary>
    ''' Opens a list of sale points keyed by SessionAutoID and shown by alias, with the current
    ''' alias passed to the chooser.
    ''' </summary>
    Private Sub ChangeSalePoints()

        Dim frmChoice As New LiveLineD20.ShowChoice("Select Sale Point", _
                                                    ShowChoice.FORM_MODE.ONLY_LIST, _
                                                    _SalePointView.GetSalePoints(Nothing), "SessionAutoID", _
                                                    "SalePointAlias", True, _
                                                    True, _
                                                    lblSelectedSalePoint.Text, _
                                                    False)
        frmChoice.ShowDialog()

        ' Only a DATA result selects a sale point. Focus returns to the item code box in either
        ' case.
        If frmChoice.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.DATA Then _
                        _SalePointView.SelectSalePoint(frmChoice.GetResults.ReturnValue)
        txtItemCode.Focus()
    End Sub

#End Region

#Region "Sale Point View Section Selection"

    ''' <summary>
    ''' Runs when the view reports a section or sale point change. It enables the add-sale-point
    ''' label only for dynamic sale points and the home delivery picture only for home delivery
    ''' sections.
    ''' </summary>
    Private Sub _SalePointView_ChangeSection(ByVal SectionStatus As SalePointView.SectionStatus) _
    Handles _SalePointView.ChangeSection
        If SectionStatus.SalePointType = SalePointView.SalePointType.DYNAMICE_SALE_POINT Then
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

        ' This check runs before LoadSalePoint because that call replaces _CurrentSalePoint.
        ' Staying on the same session skips resetting the price list and reloading the item page.
        Dim ReLoadItems As Boolean = True
        If Not _CurrentSalePoint Is Nothing Then
            If _CurrentSalePoint.SessionAutoID.Equals(SectionStatus.SalePoint.SessionAutoID) Then
                ReLoadItems = False
            End If
        End If

        LoadSalePoint(SectionStatus.SalePoint)


        If ReLoadItems Then
            ' Applies the section's default price list and redraws the current group page. The
            ' tooltip joins the text _ItemView returns for that price list ID with the F8 hint.
            _ItemView.SetPriceList = SectionStatus.SectionDefaultPriceListID
            _ItemView.GetGroupPage(Items20.PageType.SAME_PAGE)
            'Sectionwise Pricelist tooltip
            ttBalloon.SetToolTip(lblPriceList, _
                    _ItemView(SectionStatus.SectionDefaultPriceListID) & vbNewLine & _
                    "Change Price List [F8]")
        End If

    End Sub

#End Region

#Region "Sale Point Control Events"
    ''' <summary>
    ''' Makes the given sale point current and reloads the invoice for it. It then applies the
    ''' section's service charge setting and refreshes the sale point label, the check-in time and
    ''' the sale person tooltip.
    ''' </summary>
    Private Sub LoadSalePoint(ByVal SalePoint As SalePoint)
        _CurrentSalePoint = SalePoint
        _Invoice30.Load(_CurrentSalePoint)

        'Skip Service Charges
        Dim SelectQuery As String = "SectionAutoID='" & SalePoint.SectionAutoID & "'"
        ' The sale point's section must exist in the buffered sections, because drSection(0) is
        ' read without a length check.
        Dim drSection() As DataRow = objBuffer.GetSections.Select(SelectQuery)
        Dim dsSection As New Section(drSection(0))

        _Invoice30.SkipServiceCharge = dsSection.SkipServiceCharge

        'SalePoint
        lblSelectedSalePoint.Text = _CurrentSalePoint.SalePointAlias
        ' The Tag keeps the SessionAutoID so that renaming can find the sale point later.
        lblSelectedSalePoint.Tag = _CurrentSalePoint.SessionAutoID
        lblCheckInDateTime.Text = Format(_CurrentSalePoint.SessionDateTime, "dd MMM yyyy HH:mm")
        SelectQuery = "ContactManagerAutoID='" & _CurrentSalePoint.SalePersonAutoID & "'"
        Dim drStaff() As DataRow = objBuffer.GetStaffMembers.Select(SelectQuery)
        Dim SalePersonToolTip As String = Nothing
        ' If the sale person is not found or has no title, the tooltip shows only the Ctrl+W hint.
        ' Otherwise the name comes first, followed by the hint on a new line.
        If drStaff.Length > 0 Then SalePersonToolTip = drStaff(0)("ContactTitle").ToString
        If SalePersonToolTip <> Nothing Then
            SalePersonToolTip &= vbNewLine & _
                            "Assign Sale Person [Ctrl + W]"
        Else
            SalePersonToolTip = "Assign Sale Person [Ctrl + W]"
        End If

        ttBalloon.SetToolTip(picSalePerson, SalePersonToolTip)
    End Sub
#End Region

End Class
