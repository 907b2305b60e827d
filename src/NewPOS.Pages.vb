' Fills fixed sets of form labels from paged DataTables raised by the sale-point view
' (_SalePointView) and the item view (_ItemView), and handles the invoice toolbar, favourite setup
' and custom-item actions. Each page handler takes rows off the front of the table it receives,
' one row per label, and clears any labels left once the rows run out. A group page then asks
' _ItemView for the matching item or favourite page, and label images are swapped through
' ReplaceLabelImage so replaced bitmaps are disposed. The invoice handlers bind the invoice grid,
' restore the selected row and summarise the last invoice when a session is freed.
Imports System.IO
Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions
Partial Public Class NewPOS
    Inherits Form


#Region "Page Setups and Controls - 15 Sale Point, 24 Ingridient Groups, Up, Down, Previous and Next for Sub Item"

    ''' <summary>
    ''' Every label takes the front row of SalePointPage, which is then removed, so the caller's
    ''' table is consumed; e.g. a page of 3 rows fills the first 3 labels and blanks the rest. The
    ''' label whose Tag matches the current session is then highlighted.
    ''' </summary>
    Private Sub SalePointView_ShowPage(ByVal SalePointPage As DataTable) Handles _SalePointView.ShowPage
        'Clear the SalePoint Tag and Text in Labels - Required! 
        'Because: If the next pages not available then all labels will get unnecessary Tag and Text.  
        For Each RunLabel As Label In MySalePointCollection
            If SalePointPage.Rows.Count > 0 Then
                Dim MySalePointObject As New SalePoint(SalePointPage.Rows(0))
                ' A status with no Case here leaves the label's previous image in place; only
                ' NOT_AVAILABLE clears it.
                Select Case MySalePointObject.SalePointStatusID
                    Case SalePointView.SalePointStatus.BLOCK
                        RunLabel.Image = BLOCKED_SALE_POINT
                    Case SalePointView.SalePointStatus.EDITED
                        RunLabel.Image = EDITED_SALE_POINT
                    Case SalePointView.SalePointStatus.OCCUPIED
                        RunLabel.Image = OCCUPIED_SALE_POINT
                    Case SalePointView.SalePointStatus.RESERVED
                        RunLabel.Image = RESERVED_SALE_POINT
                    Case SalePointView.SalePointStatus.FREE
                        RunLabel.Image = OPEN_SALE_POINT
                    Case SalePointView.SalePointStatus.NOT_AVAILABLE
                        RunLabel.Image = Nothing

                End Select
                RunLabel.Text = MySalePointObject.SalePointAlias
                RunLabel.Tag = MySalePointObject.SessionAutoID
                ' Removing row 0 moves the next row to the front for the next label.
                SalePointPage.Rows.Remove(SalePointPage.Rows(0))
            Else
                RunLabel.Text = ""
                RunLabel.Tag = ""
                RunLabel.Image = Nothing
            End If
        Next
        ' The previously highlighted label is reset first, so at most one label keeps the selected
        ' colour after the repaint.
        If Not PreviosSalePointLabel Is Nothing Then PreviosSalePointLabel.ForeColor = Skin.MySkin.SubTitleColor
        For Each RunLabel As Label In MySalePointCollection
            ' Blank labels carry Tag "", so they do not match a current session with a
            ' SessionAutoID. The matching label is remembered so the next repaint can reset it.
            If RunLabel.Tag = _CurrentSalePoint.SessionAutoID Then
                RunLabel.ForeColor = lblSelectedSalePoint.ForeColor
                PreviosSalePointLabel = RunLabel
            End If
        Next
    End Sub


    ''' <summary>
    ''' The staff list is keyed by ContactManagerAutoID and shown by ContactTitle; the session and
    ''' tooltip change only when the dialog returns a value.
    ''' </summary>
    Private Sub SelectSalePerson(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim SalePerson As New ShowChoice("Select Sale Person", ShowChoice.FORM_MODE.ENTRY_FORM, objBuffer.GetStaffMembers, "ContactManagerAutoID", "ContactTitle", True, True, Nothing, False)
        SalePerson.ShowDialog()
        If SalePerson.GetResults.ReturnType = MyReturnType.VALUE_RETURNED Then
            _SalePointView.SetSalePerson(_CurrentSalePoint.SessionAutoID, SalePerson.GetResults.ReturnValue)
            ttBalloon.SetToolTip(picSalePerson, SalePerson.GetResults.ReturnTitle + vbNewLine + "Assign Sale Person [Ctrl + W]")
        End If
    End Sub

#End Region

#Region "Invoice Details Top Buttons"

    ''' <summary>
    ''' Runs only for sale points that are neither BLOCK nor RESERVED. If the delivery dialog yields
    ''' a ParcelTagAutoID other than Nothing, the guest name is stored with a guest count of 1 and
    ''' the sale point is opened.
    ''' </summary>
    Private Sub HomeDelivery(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If _CurrentSalePoint.SalePointStatusID <> SalePointView.SalePointStatus.BLOCK And _CurrentSalePoint.SalePointStatusID <> SalePointView.SalePointStatus.RESERVED Then
                Dim HD As New HomeDelivery(_CurrentSalePoint.SessionAutoID, _CurrentSalePoint.SalePointTitle)
                HD.ShowDialog()
                Dim TheDeliveryOrder As HomeDelivery.MyResults = HD.GetResult()
                If TheDeliveryOrder.ParcelTagAutoID <> Nothing Then
                    _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, TheDeliveryOrder.GuestName, "", 1)
                    _SalePointView.OpenSalePoint(_CurrentSalePoint.SessionAutoID)

                End If
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Acts as a toggle: a FREE sale point is reserved with its current guest name, count,
    ''' reference and alias, and a RESERVED one is freed; each needs confirmation, and any other
    ''' status does nothing.
    ''' </summary>
    Private Sub Reservation(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Select Case _CurrentSalePoint.SalePointStatusID
                Case SalePointView.SalePointStatus.FREE
                    Dim IF_CONFIRM_DIALOG As New MessageBox2("Do you want to Reserve the Sale Point '" & _CurrentSalePoint.SalePointTitle & "'?", "Reservation", MessageBox2.MessageIcons.QuestionMark, bBeep, , , False)
                    IF_CONFIRM_DIALOG.ShowDialog()
                    If IF_CONFIRM_DIALOG.GetResults = MyReturnType.VALUE_RETURNED Then
                        _SalePointView.ReserveSalePoint(_CurrentSalePoint.SessionAutoID, _CurrentSalePoint.GuestName, _CurrentSalePoint.GuestCount, _CurrentSalePoint.GuestReferenceAutoID, _CurrentSalePoint.SalePointAlias)
                    End If
                Case SalePointView.SalePointStatus.RESERVED
                    Dim IF_CONFIRM_DIALOG As New MessageBox2("Do you want to Open the Sale Point '" & _CurrentSalePoint.SalePointTitle & "'?", "Reservation", MessageBox2.MessageIcons.QuestionMark, bBeep, , , False)
                    IF_CONFIRM_DIALOG.ShowDialog()
                    If IF_CONFIRM_DIALOG.GetResults = MyReturnType.VALUE_RETURNED Then
                        _SalePointView.FreeSalePoint(_CurrentSalePoint.SessionAutoID, True)
                    End If
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' The quantity and delete-ticket controls are disabled while the invoice is in GROUP_INVOICE
    ''' view and enabled in the other view; SelectItemQuantity is then rerun to refresh the quantity
    ''' display for the new view.
    ''' </summary>
    Private Sub GroupUngroup(ByVal sender As Object, ByVal e As System.EventArgs)
        _Invoice30.GroupUngroupInvoice()
        If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then
            lblDecreaseQuantity.Enabled = False
            lblIncreaseQuantity.Enabled = False
            lblMenuItemQuantity.Enabled = False
            lblDeleteOrderTicket.Enabled = False
        Else
            lblDecreaseQuantity.Enabled = True
            lblIncreaseQuantity.Enabled = True
            lblMenuItemQuantity.Enabled = True
            lblDeleteOrderTicket.Enabled = True
        End If
        Call SelectItemQuantity(Nothing, Nothing)
    End Sub

#End Region

#Region "Item Setup - 15 Menu Item, 24 Menu Categories, Up, Down, Previous and Next"


#Region "Variable Settings"

    ''' <summary>
    ''' _ItemView does the paging and answers through its ShowGroupPage event.
    ''' </summary>
    Private Sub PreviousGroup(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIGNUp.Click
        _ItemView.GetGroupPage(Items20.PageType.PREVIOUS_PAGE)
    End Sub


    Private Sub NextGroup(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIGNDown.Click
        _ItemView.GetGroupPage(Items20.PageType.NEXT_PAGE)
    End Sub

#End Region

    ''' <summary>
    ''' Group labels are filled from the front of PageTable, each tagged with its ItemGroupID, and
    ''' then the item area is reloaded for the new groups.
    ''' </summary>
    Private Sub _ItemView_ShowGroupPage(ByVal PageTable As DataTable) Handles _ItemView.ShowGroupPage
        ' The Up button shows a group image that is disposed below.
        lblNavigateUp.Image = Nothing
        For Each RunLabel As Label In MyGroupCollection
            If PageTable.Rows.Count > 0 Then
                Dim DR As DataRow = PageTable.Rows(0)
                ' The image name is "G" plus the group id padded to two digits, e.g. ItemGroupID 7
                ' gives _MyPath & "G07.png".
                Dim ImagePath As String = _MyPath & "G" & Format(DR.Item("ItemGroupID"), "00") & ".png"
                If File.Exists(ImagePath) Then
                    ReplaceLabelImage(RunLabel, Image.FromFile(ImagePath))
                Else
                    ' Groups without an image file fall back to the resource image, so a filled
                    ' group label always has an image and stays clickable in SelectItems.
                    ReplaceLabelImage(RunLabel, My.Resources.Tamato)
                End If
                RunLabel.Tag = DR.Item("ItemGroupID")
                ttPOS.SetToolTip(RunLabel, DR.Item("ItemGroup"))
                PageTable.Rows.Remove(DR)
            Else
                ReplaceLabelImage(RunLabel, Nothing)
                RunLabel.Tag = Nothing
                ttPOS.SetToolTip(RunLabel, Nothing)
            End If
        Next

        ' If favourites are showing they are reloaded; otherwise the category of the first group
        ' label on the new page is shown.
        Select Case _ItemView.GetItemPageStatus().PageLevel
            Case Items20.ItemPageLevels.FAVOURITE_ITEM
                _ItemView.GetItemPage(Items20.ItemPageLevels.FAVOURITE_ITEM, "")
            Case Else
                ' The collection is 1-based, as GetPositionofItem also shows; when the page had no
                ' rows this Tag is Nothing.
                _ItemView.GetItemPage(Items20.ItemPageLevels.ITEM_CATEGORY, MyGroupCollection(1).Tag)
        End Select

        ' The Up button shows the same Image object as the first group label, not a copy.
        lblNavigateUp.Image = MyGroupCollection(1).Image

    End Sub


    ''' <summary>
    ''' Labels with no image are empty group slots and are ignored, as is any click while _ItemView
    ''' is in SETTING_MODE.
    ''' </summary>
    Private Sub SelectItems(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim SelectedIngridientGroup As Label = sender
        If SelectedIngridientGroup.Image Is Nothing Then Exit Sub
        If _ItemView.ClassMode = Items20.MyClassMode.SETTING_MODE Then
            Exit Sub
        End If
        _ItemView.GetItemPage(Items20.ItemPageLevels.ITEM_CATEGORY, SelectedIngridientGroup.Tag)
        lblNavigateUp.Image = SelectedIngridientGroup.Image
    End Sub


    ''' <summary>
    ''' In ACTION_MODE the label Tag holds an ItemReferenceID: from the category level it opens the
    ''' ITEM level, from any other level the SUB_ITEM level. In SETTING_MODE the click instead picks
    ''' an item from the current price list and stores it as a favourite at this label's 1-based
    ''' position.
    ''' </summary>
    Private Sub SelectSubItem(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ItemLocation As Label = sender
        Select Case _ItemView.ClassMode
            Case Items20.MyClassMode.ACTION_MODE
                If ItemLocation.Tag <> Nothing Then
                    If _ItemView.GetItemPageStatus.PageLevel = Items20.ItemPageLevels.ITEM_CATEGORY Then
                        _ItemView.GetItemPage(Items20.ItemPageLevels.ITEM, ItemLocation.Tag)
                    Else
                        _ItemView.GetItemPage(Items20.ItemPageLevels.SUB_ITEM, ItemLocation.Tag)
                    End If
                End If
            Case Items20.MyClassMode.SETTING_MODE
                Dim FavoriteItem As New ShowChoice("Select Item", ShowChoice.FORM_MODE.ENTRY_FORM, _ItemView.GetCurrentPriceListItems, "ItemDAutoID", "FullItemName", True, True)
                FavoriteItem.ShowDialog()
                ' Any ReturnType other than Nothing is accepted here, not only VALUE_RETURNED.
                If FavoriteItem.GetResults.ReturnType <> Nothing Then _ItemView.UpdateFavouriteItem(FavoriteItem.GetResults.ReturnTitle, FavoriteItem.GetResults.ReturnValue, GetPositionofItem(sender))
        End Select
    End Sub

    ''' <summary>
    ''' An item label shows its picture when _MyPath &amp; ItemReferenceID &amp; ".png" exists (e.g.
    ''' id 123 gives "123.png") and has no text; otherwise its title is drawn over the shared
    ''' MENU_ITEM_BG. Labels beyond the rows are reset to the background with no Tag or tooltip.
    ''' </summary>
    Private Sub _ItemView_ShowItemPage(ByVal PageTable As DataTable) Handles _ItemView.ShowItemPage
        For Each RunLabel As Label In MyItemCollection
            If PageTable.Rows.Count > 0 Then
                Dim DR As DataRow = PageTable.Rows(0)
                Dim ImagePath As String = _MyPath & DR.Item("ItemReferenceID") & ".png"
                If File.Exists(ImagePath) Then
                    ReplaceLabelImage(RunLabel, Image.FromFile(ImagePath))
                    RunLabel.Text = Nothing
                Else
                    RunLabel.Text = DR.Item("ItemTitle")
                    ReplaceLabelImage(RunLabel, MENU_ITEM_BG)
                End If
                ttPOS.SetToolTip(RunLabel, DR.Item("ItemTitle"))
                RunLabel.Tag = DR.Item("ItemReferenceID")
                PageTable.Rows.Remove(DR)
            Else
                RunLabel.Tag = Nothing
                RunLabel.Text = Nothing
                ReplaceLabelImage(RunLabel, MENU_ITEM_BG)
                ttPOS.SetToolTip(RunLabel, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the item labels the same way as _ItemView_ShowItemPage, but labels left over here only
    ''' lose their Tag and Text; their image and tooltip are left unchanged.
    ''' </summary>
    Private Sub _ItemView_ShowFavouritePage(ByVal PageTable As DataTable) Handles _ItemView.ShowFavouritePage

        For Each RunLabel As Label In MyItemCollection
            If PageTable.Rows.Count > 0 Then
                Dim DR As DataRow = PageTable.Rows(0)
                Dim ImagePath As String = _MyPath & DR.Item("ItemReferenceID") & ".png"
                If File.Exists(ImagePath) Then
                    ReplaceLabelImage(RunLabel, Image.FromFile(ImagePath))
                    RunLabel.Text = Nothing
                Else
                    RunLabel.Text = DR.Item("ItemTitle")
                    ReplaceLabelImage(RunLabel, MENU_ITEM_BG)
                End If
                ttPOS.SetToolTip(RunLabel, DR.Item("ItemTitle"))
                RunLabel.Tag = DR.Item("ItemReferenceID")
                PageTable.Rows.Remove(DR)
            Else
                RunLabel.Tag = Nothing
                RunLabel.Text = Nothing
            End If
        Next
    End Sub


    ''' <summary>
    ''' The new image is assigned before the old one is disposed, so the label never shows a
    ''' disposed bitmap. The old image is kept when it is Nothing, the same object, or the shared
    ''' MENU_ITEM_BG, which other labels may still be showing.
    ''' </summary>
    Private Sub ReplaceLabelImage(ByVal TheLabel As Label, ByVal NewImage As Image)
        Dim OldImage As Image = TheLabel.Image
        TheLabel.Image = NewImage
        If OldImage IsNot Nothing AndAlso OldImage IsNot NewImage AndAlso OldImage IsNot MENU_ITEM_BG Then OldImage.Dispose()
    End Sub


    ''' <summary>
    ''' Item paging, like the Up move below, is done by _ItemView.
    ''' </summary>
    Private Sub NavigatePreviousItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNavigatePrevious.Click
        _ItemView.GetItemPage(Items20.PageType.PREVIOUS_PAGE)
    End Sub


    Private Sub NavigateNextItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNavigateNext.Click
        _ItemView.GetItemPage(Items20.PageType.NEXT_PAGE)
    End Sub


    Private Sub NavigateUpItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNavigateUp.Click
        _ItemView.GetItemPage(Items20.PageType.UP_PAGE)
    End Sub

    ''' <summary>
    ''' In SETTING_MODE this button ends favourite setup through ChangeItemClassMode; otherwise it
    ''' opens the favourite page and puts its own image on the Up button.
    ''' </summary>
    Private Sub ShowFavoriteItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFavoriteItems.Click
        If _ItemView.ClassMode = Items20.MyClassMode.SETTING_MODE Then
            Call ChangeItemClassMode()
        Else
            _ItemView.GetItemPage(Items20.ItemPageLevels.FAVOURITE_ITEM, "")
            lblNavigateUp.Image = lblFavoriteItems.Image
        End If
    End Sub

    ''' <summary>
    ''' Entering setting mode needs the POS_MANAGE_FAVORITE_ITEM right, but leaving it does not. In
    ''' both cases the mode flips only when the message box returns VALUE_RETURNED.
    ''' </summary>
    Private Sub ChangeItemClassMode()
        Dim Message As String = Nothing
        Try
            If _ItemView.ClassMode = Items20.MyClassMode.SETTING_MODE Then
                Message = "Favorite Item Configured."
            Else
                If CheckAccessRight(AppEnums.AccessRights.POS_MANAGE_FAVORITE_ITEM, True) = False Then Exit Sub
                Message = "Do you want to Configure Favorite Items?"
            End If
            Dim ConfigureFavoriteItem As New MessageBox2(Message, "Manage Favorite Items", MessageBox2.MessageIcons.QuestionMark, bBeep)
            ConfigureFavoriteItem.ShowDialog()
            If ConfigureFavoriteItem.GetResults = MyReturnType.VALUE_RETURNED Then
                _ItemView.ChangeClassMode()
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the label, e.g. 3 for the third item label; if none matches,
    ''' the function ends without Return and gives 0.
    ''' </summary>
    Private Function GetPositionofItem(ByVal MyLabel As Object) As Int16
        For ItemCount As Int16 = 1 To MyItemCollection.Count
            If MyItemCollection(ItemCount).Equals(MyLabel) Then
                Return ItemCount
            End If
        Next
    End Function

    ''' <summary>
    ''' Needs the POS_ADD_CUSTOM_ITEM right. The dialog's name, invoice group, taxes, charges and
    ''' price become an ItemD with placeholder ids of -1001, and the price is used for both FoodCost
    ''' and Amount.
    ''' </summary>
    Private Sub AddCustomItem()
        Dim AddCustomItems As AddCustomItems

        Try

            If CheckAccessRight(AppEnums.AccessRights.POS_ADD_CUSTOM_ITEM, False) = False Then Exit Sub
            AddCustomItems = New AddCustomItems
            AddCustomItems.ShowDialog()
            If AddCustomItems.GetResults.ReturnType = MyReturnType.VALUE_RETURNED Then
                'Prepare for Add Items.
                Dim ThisRowItem As New ItemD With { _
                    .FullItemName = AddCustomItems.GetResults.ItemName, _
                    .ItemMAutoID = Guid.NewGuid().ToString(), _
                    .ItemName = AddCustomItems.GetResults.ItemName, _
                    .CounterID = 0, _
                    .InvoiceGroupID = AddCustomItems.GetResults.InvoiceGroup, _
                    .ItemCategoryID = -1001, _
                    .ItemGroupID = -1001, _
                    .ItemSubGroupID = -1001, _
                    .ItemTypeID = 0, _
                    .DiscountApplicable = AddCustomItems.GetResults.DiscountApplicable, _
                    .AllowPriceEditing = -1, _
                    .VATPercentage = AddCustomItems.GetResults.VAT, _
                    .ServiceTaxPrecentage = AddCustomItems.GetResults.ServiceTax, _
                    .ServiceChargesPercentage = AddCustomItems.GetResults.ServiceCharges, _
                    .FlavorTitles = Nothing, _
                    .ItemDAutoID = "-1001", _
                    .ItemCode = "-1001", _
                    .PriceListTitleID = 0, _
                    .SubItemID = 0, _
                    .SubItem = "...", _
                    .FoodCost = AddCustomItems.GetResults.ItemPrice, _
                    .Amount = AddCustomItems.GetResults.ItemPrice, _
                    .ApplicablePurchaseUnitPrice = 0, _
                    .MEID = 0, _
                    .IsFavorite = 0}


                ' A fresh Guid is set as ItemMAutoID on every call, so two custom items with the
                ' same name still differ there. The item goes through the same handler used for
                ' menu items.
                Call _ItemView_AddItemToInvoice(ThisRowItem)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Invoice Details"

#Region "Variable Settings"

#End Region

    ''' <summary>
    ''' The sale point is freed first. The rest runs only when last-invoice rows exist: the label
    ''' shows their total, and its tooltip gets one line per invoice group.
    ''' </summary>
    Private Sub _Invoice30_FreeSession(ByVal SessionAutoID As String) Handles _Invoice30.FreeSession
        _SalePointView.FreeSalePoint(SessionAutoID)
        If _Invoice30.GetLastInvoiceDetails().Rows.Count = 0 Then Exit Sub
        lblLastInvoiceDetails.Text = "Last Invoice: " + FormatText(_Invoice30.GetLastInvoiceDetails().Compute("SUM(InvoiceAmount)", ""), FormatType.Money, 2)
        lblLastInvoiceDetails.Tag = _Invoice30.GetLastInvoiceDetails().Rows(0).Item("SessionAutoID")
        Dim LastInvoiceDetails As String = Nothing
        Dim FoodItemGroup As Integer = -1
        ' Rows are sorted by InvoiceGroupID and FoodItemGroup holds the previous group, so only
        ' the first row of each group adds a line. For example, groups 1, 1, 2 give two lines, and
        ' group 1's line sums both of its rows.
        For Each DR As DataRow In _Invoice30.GetLastInvoiceDetails.Select("", "InvoiceGroupID")
            If Val(DR.Item("InvoiceGroupID")) = FoodItemGroup Then Continue For
            LastInvoiceDetails = LastInvoiceDetails & vbNewLine & objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", DR.Item("InvoiceGroupID"), "InvoiceGroupTitle") & " : " & DR.Item("InvoiceNumber") & " : " & LiveLine20Functions.FormatText(_Invoice30.GetLastInvoiceDetails().Compute("SUM(InvoiceAmount)", "InvoiceGroupID=" & Val(DR.Item("InvoiceGroupID")) & ""), FormatType.Money, 2)
            FoodItemGroup = Val(DR.Item("InvoiceGroupID"))
        Next
        ' Each line is prefixed by a newline, so Trim removes the leading one.
        ttBalloon.SetToolTip(lblLastInvoiceDetails, LastInvoiceDetails.Trim)
    End Sub

    ''' <summary>
    ''' Binds the invoice view to the grid, refreshes totals and counts, colours each row from its
    ''' colOTStatusColor HTML value, and reselects a row: the last row when SelectedItemAutoID is
    ''' Nothing, otherwise the row with that colInvoiceAutoID.
    ''' </summary>
    Private Sub _Invoice30_ShowInvoiceDetails1(ByVal InvoiceView As System.Data.DataTable, ByVal SelectedItemAutoID As String) Handles _Invoice30.ShowInvoiceDetails
        dgvInvoiceDetails.DataSource = InvoiceView
        Call ShowInvoiceAmount()
        ' Shows the row count and total quantity, e.g. three rows with quantities 1, 2 and 1 give
        ' "[ 3 - 4 ]".
        lblParticulars.Text = "PARTICULARS  [ " & dgvInvoiceDetails.RowCount.ToString & " - " & Val(InvoiceView.Compute("SUM(ItemQuantity)", "").ToString).ToString & " ]"

        Me.Text = "DordeRo [" & CurrentUser.UserTitle & "@" & _MachineName & "] " & _SalePointView.GetActiveSalePointCount
        lblLayoutView.Text = _SalePointView.GetActiveSalePointCount
        ' With no rows, the quantity display is reset to 1 and the colouring, selection and
        ' SelectItemQuantity steps are skipped.
        If dgvInvoiceDetails.RowCount = 0 Then
            lblMenuItemQuantity.Text = 1
            Exit Sub
        End If
        For Each row As DataGridViewRow In dgvInvoiceDetails.Rows
            row.DefaultCellStyle.BackColor = ColorTranslator.FromHtml(row.Cells("colOTStatusColor").Value.ToString)
        Next
        If SelectedItemAutoID = Nothing Then
            Me.dgvInvoiceDetails.CurrentCell = Me.dgvInvoiceDetails("colFullItemName", dgvInvoiceDetails.Rows.Count - 1)
            Me.dgvInvoiceDetails.CurrentRow.Selected = True
        Else
            For Each row As DataGridViewRow In dgvInvoiceDetails.Rows
                If row.Cells("colInvoiceAutoID").Value = SelectedItemAutoID Then
                    Me.dgvInvoiceDetails.CurrentCell = Me.dgvInvoiceDetails("colFullItemName", row.Index)
                    Me.dgvInvoiceDetails.CurrentRow.Selected = True
                    Exit For
                End If
            Next
        End If
        ' Runs after the selection is set, so it works with the newly selected row.
        Call SelectItemQuantity(Nothing, Nothing)
    End Sub

#End Region

End Class
