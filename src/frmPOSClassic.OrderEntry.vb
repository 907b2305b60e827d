Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

''' <summary>
''' The keyboard order entry of the classic POS: item code or name, quantity, unit price and
''' discount, then Enter to add; the invoice amount, custom items, item transfer and the sale
''' point alias; and the handlers of POS2Invoice30's events.
''' </summary>
Partial Public Class frmPOSClassic
    Inherits System.Windows.Forms.Form

#Region "Invoice amount"

    Private Sub InvoiceAmountDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNetPay.Click
        ' Switches between the two total views before the label is redrawn.
        _Invoice30.ChangeInvoiceAmountView()
        ShowInvoiceAmount()
    End Sub

    Private Sub ShowInvoiceAmount()
        Select Case _Invoice30.InvoiceAmountViewType
            Case POS2Invoice30.InvoiceAmountView.NET_AMOUNT_INCLUDING_TAXES
                lblNetPay.Text = FormatText(_Invoice30.GetInvoiceTotalIncludingTaxes, FormatType.FTDecimal, 2)
                ttPOS.SetToolTip(lblNetPay, "Invoice Amount Including Taxes and Other Charges")
            Case POS2Invoice30.InvoiceAmountView.NET_AMOUNT
                lblNetPay.Text = FormatText(_Invoice30.GetInvoicesTotal, FormatType.FTDecimal, 2)
                ttPOS.SetToolTip(lblNetPay, "Invoice Amount")
        End Select
    End Sub

    ''' <summary>
    ''' Raised by POS2Invoice30 after each change: rebinds the grid, tints each line with its order
    ''' ticket status colour and selects the given line, or the last one.
    ''' </summary>
    Private Sub _Invoice30_ShowInvoiceDetails(ByVal InvoiceView As DataTable, ByVal SelectedItemAutoID As String) Handles _Invoice30.ShowInvoiceDetails
        dgvInvoiceDetails.DataSource = InvoiceView
        ShowInvoiceAmount()
        If _SalePointView IsNot Nothing Then Me.Text = "DordeRo [" & CurrentUser.UserTitle & "@" & _MachineName & "] " & _SalePointView.GetActiveSalePointCount(Nothing)
        If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
        For Each row As DataGridViewRow In dgvInvoiceDetails.Rows
            If row.Cells("colOTStatusColor").Value.ToString <> Nothing Then row.DefaultCellStyle.BackColor = ColorTranslator.FromHtml(row.Cells("colOTStatusColor").Value.ToString)
        Next
        Dim RowIndex As Integer = dgvInvoiceDetails.Rows.Count - 1
        If SelectedItemAutoID <> Nothing Then
            For Each row As DataGridViewRow In dgvInvoiceDetails.Rows
                If row.Cells("colInvoiceAutoID").Value.ToString = SelectedItemAutoID Then RowIndex = row.Index : Exit For
            Next
        End If
        dgvInvoiceDetails.CurrentCell = dgvInvoiceDetails.Item("colFullItemName", RowIndex)
        dgvInvoiceDetails.CurrentRow.Selected = True
    End Sub

    ''' <summary>
    ''' A billed or emptied session frees its sale point, and the last invoice is shown in the
    ''' footer.
    ''' </summary>
    Private Sub _Invoice30_FreeSession(ByVal SessionAutoID As String) Handles _Invoice30.FreeSession
        _SalePointView.FreeSalePoint(SessionAutoID)
        If _Invoice30.GetLastInvoiceDetails().Rows.Count = 0 Then Exit Sub
        lblLastInvoiceDetails.Text = "Last Invoice: " + FormatText(_Invoice30.GetLastInvoiceDetails().Compute("SUM(InvoiceAmount)", ""), FormatType.Money, 2)
        lblLastInvoiceDetails.Tag = _Invoice30.GetLastInvoiceDetails().Rows(0).Item("SessionAutoID")
    End Sub

#End Region

#Region "Sale point"

    Private Sub ChangeSalePointAlias(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSelectedSalePoint.Click
        Dim frmSingleLine As New SingleLineInput("Sale Point Title", lblSelectedSalePoint.Text, 50)
        frmSingleLine.ShowDialog()
        ' A blank entry or a cancelled dialog keeps the old title. The Tag holds the SessionAutoID
        ' set in LoadSalePoint.
        If frmSingleLine.GetResult <> Nothing Then _SalePointView.SetSalePointTitle(lblSelectedSalePoint.Tag, frmSingleLine.GetResult)
    End Sub

    ''' <summary>
    ''' Moves the current line (or its whole printed ticket) to the chosen sale point, then shows
    ''' what is left of this one.
    ''' </summary>
    Private Sub ItemTransfer(ByVal SessionAutoID As String)
        Dim InvoiceAutoID As String = dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString
        If Not _Invoice30.TransferItem(SessionAutoID, InvoiceAutoID, _SalePointView) Then Exit Sub
        _SalePointView.GetPage(POS2SalePointView.PageType.SAME_PAGE, Nothing)
        _Invoice30.Load(_CurrentSalePoint)
    End Sub

#End Region

#Region "Order entry"

    ''' <summary>
    ''' Enter on the item code: a "$…$" string is a barcode-row command for DoProcess; anything else
    ''' is looked up as an item code or name.
    ''' </summary>
    Private Sub ItemCodeKeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemCode.KeyDown
        Try
            If e.KeyCode <> Keys.Enter Then Exit Sub
            e.SuppressKeyPress = True
            Dim Code As String = txtItemCode.Text.Trim
            If Code = Nothing Then Exit Sub
            If Code.StartsWith("$") And Code.EndsWith("$") Then
                txtItemCode.Text = Nothing
                DoProcess(Code)
                Exit Sub
            End If
            LoadItems(Code)
            ' With AddItemOnEnter a single match is added at once; otherwise the quantity follows.
            If cmbMenuItem.Items.Count = 1 And objSetting.GlobalSetting.AddItemOnEnter Then AddItemToInvoiceManually(cmbMenuItem.SelectedValue)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the item list with the items of the current price list whose code is the text, or
    ''' whose name starts with its first word and holds a word starting with each later one.
    ''' </summary>
    Private Sub LoadItems(ByVal sCondition As String)
        Try
            Dim sMySearchCondition As String = Nothing
            Dim iCntr As Integer = 0
            For Each sPart As String In sCondition.Split(" ")
                If sPart = Nothing Then Continue For
                If iCntr = 0 Then
                    sMySearchCondition = "FullItemName LIKE '" + Replace(sPart, "'", "''") + "*'"
                Else
                    sMySearchCondition = sMySearchCondition + " AND FullItemName LIKE '* " + Replace(sPart, "'", "''") + "*'"
                End If
                iCntr = iCntr + 1
            Next
            sMySearchCondition = "(" & sMySearchCondition & ") OR ItemCode='" & Replace(sCondition, "'", "''") & "'"
            Dim dtItems As DataTable = DB.FilterDataTable(_ItemView.GetCurrentPriceListItems, sMySearchCondition, "FullItemName")
            ' An exact code goes first, so Enter takes it.
            Dim Exact() As DataRow = dtItems.Select("ItemCode='" & Replace(sCondition, "'", "''") & "'")
            If Exact.Length > 0 Then dtItems = DB.FilterDataTable(dtItems, "ItemCode='" & Replace(sCondition, "'", "''") & "'", "FullItemName")
            cmbMenuItem.DataSource = dtItems
            cmbMenuItem.ValueMember = "ItemDAutoID"
            cmbMenuItem.DisplayMember = "FullItemName"
            If dtItems.Rows.Count = 0 Then
                txtItemCode.SelectAll()
                Exit Sub
            End If
            cmbMenuItem.SelectedIndex = 0
            ShowItemDetails()
            If dtItems.Rows.Count = 1 Then
                txtItemQuantity.Focus()
            Else
                cmbMenuItem.Focus()
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the chosen item's code and price. The price box opens only for an item that allows
    ''' price editing, and the discount box only for one that takes a discount.
    ''' </summary>
    Private Sub ShowItemDetails()
        If cmbMenuItem.SelectedValue Is Nothing Then Exit Sub
        Dim Item As POS2ItemD = _ItemView.GetItemDetails(cmbMenuItem.SelectedValue.ToString)
        If Item.ItemDAutoID = Nothing Then Exit Sub
        txtItemCode.Text = Item.ItemCode
        txtUnitPrice.Text = Item.Amount.ToString
        txtUnitPrice.Enabled = Item.AllowPriceEditing
        txtDiscount.Enabled = Item.DiscountApplicable
        If Not Item.DiscountApplicable Then txtDiscount.Text = Nothing
    End Sub

    Private Sub MenuItemDropDownKeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbMenuItem.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.SuppressKeyPress = True
        ShowItemDetails()
        txtItemQuantity.Focus()
    End Sub

    Private Sub MenuItemLostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMenuItem.LostFocus
        ShowItemDetails()
    End Sub

    ''' <summary>
    ''' Enter on the quantity moves on to the price or the discount where the item allows them, or
    ''' adds the item.
    ''' </summary>
    Private Sub ItemQuantityKeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemQuantity.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.SuppressKeyPress = True
        If txtUnitPrice.Enabled Then
            txtUnitPrice.Focus()
        ElseIf txtDiscount.Enabled Then
            txtDiscount.Focus()
        Else
            AddItemToInvoiceManually(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the keypad plus and minus, which the form handles as quantity keys, out of the text.
    ''' </summary>
    Private Sub MenuItemKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbMenuItem.KeyPress, txtItemCode.KeyPress
        If e.KeyChar = "+" Or e.KeyChar = "-" Then e.Handled = True
    End Sub

    Private Sub EntryGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemCode.GotFocus, txtItemQuantity.GotFocus, txtUnitPrice.GotFocus, txtDiscount.GotFocus
        Dim TB As TextBox = sender
        TB.BackColor = Color.Yellow
        TB.SelectAll()
    End Sub

    Private Sub EntryLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemCode.LostFocus, txtItemQuantity.LostFocus, txtUnitPrice.LostFocus, txtDiscount.LostFocus
        Dim TB As TextBox = sender
        TB.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Adds the item (the given ItemDAutoID, or the one chosen in the list) to the current sale
    ''' point with the quantity, price and discount typed. The typed price counts only for an item
    ''' that allows price editing, and the discount only for one that takes a discount; the
    ''' discount is a percentage or an amount as lblPercent shows.
    ''' </summary>
    Private Sub AddItemToInvoiceManually(ByVal ItemDAutoID As String)
        Try
            If _CurrentSalePoint Is Nothing Then Exit Sub
            If ItemDAutoID = Nothing And cmbMenuItem.SelectedValue IsNot Nothing Then ItemDAutoID = cmbMenuItem.SelectedValue.ToString
            If ItemDAutoID = Nothing Then
                txtItemCode.Focus()
                Exit Sub
            End If
            Dim Item As POS2ItemD = _ItemView.GetItemDetails(ItemDAutoID)
            If Item.ItemDAutoID = Nothing Then Exit Sub
            Select Case _CurrentSalePoint.SalePointStatusID
                Case POS2SalePointView.SalePointStatus.BLOCK, POS2SalePointView.SalePointStatus.RESERVED, POS2SalePointView.SalePointStatus.NOT_AVAILABLE
                    Exit Sub
                Case POS2SalePointView.SalePointStatus.FREE
                    _SalePointView.OpenSalePoint(_CurrentSalePoint.SessionAutoID)
                    _CurrentSalePoint = _SalePointView.GetSalePoint(_CurrentSalePoint.SessionAutoID)
            End Select

            Dim Quantity As Double = Val(txtItemQuantity.Text)
            If Quantity <= 0 Then Quantity = 1
            Dim Price As Double = Item.Amount
            If Item.AllowPriceEditing And txtUnitPrice.Text.Trim <> Nothing Then Price = Val(txtUnitPrice.Text)
            Dim Discount As Double = 0
            If Item.DiscountApplicable Then Discount = Val(txtDiscount.Text)

            _Invoice30.AddInvoiceRow(Item, _CurrentSalePoint.SalePersonAutoID, Price, Quantity, Discount, Val(lblPercent.Tag))

            ' The entry is cleared for the next item.
            txtItemCode.Text = Nothing
            cmbMenuItem.DataSource = Nothing
            cmbMenuItem.Text = Nothing
            txtItemQuantity.Text = Nothing
            txtUnitPrice.Text = Nothing
            txtUnitPrice.Enabled = False
            txtDiscount.Text = Nothing
            txtDiscount.Enabled = False
            txtItemCode.Focus()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' An open-price item typed in by the user, under the POS_ADD_CUSTOM_ITEM right.
    ''' </summary>
    Private Sub AddCustomItem()
        Try
            If _CurrentSalePoint Is Nothing Then Exit Sub
            If CheckAccessRight(AppEnums.AccessRights.POS_ADD_CUSTOM_ITEM, False) = False Then Exit Sub
            Dim frmCustomItem As New AddCustomItems
            frmCustomItem.ShowDialog()
            If frmCustomItem.GetResults.ReturnType <> MyReturnType.VALUE_RETURNED Then Exit Sub
            Dim r As AddCustomItems.MyResults = frmCustomItem.GetResults
            ' Custom items share the fixed -1001 for their item, category, group and code.
            Dim Item As New POS2ItemD With {
                .FullItemName = r.ItemName, .ItemName = r.ItemName, .ItemMAutoID = Guid.NewGuid().ToString(),
                .InvoiceGroupID = r.InvoiceGroup, .ItemCategoryID = -1001, .ItemGroupID = -1001, .ItemSubGroupID = -1001,
                .ItemDAutoID = "-1001", .ItemCode = "-1001", .SubItem = "...", .DiscountApplicable = r.DiscountApplicable,
                .AllowPriceEditing = True, .VATPercentage = r.VAT, .ServiceTaxPrecentage = r.ServiceTax,
                .ServiceChargesPercentage = r.ServiceCharges, .FoodCost = r.ItemPrice, .Amount = r.ItemPrice}
            If _CurrentSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.FREE Then
                _SalePointView.OpenSalePoint(_CurrentSalePoint.SessionAutoID)
                _CurrentSalePoint = _SalePointView.GetSalePoint(_CurrentSalePoint.SessionAutoID)
            End If
            _Invoice30.AddInvoiceRow(Item, _CurrentSalePoint.SalePersonAutoID, r.ItemPrice)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

End Class
