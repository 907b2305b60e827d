' Starts the touch POS and handles its order, table, ticket, billing and refresh actions. FormLoad
' builds the table, group and item tiles first, because the item and table views are sized by
' those tile counts. It then creates the invoice and the views and draws the first page of tables;
' with no tables at all it opens ManageSection and closes. The handlers share _Invoice30 for the
' current table's lines, _ItemView for prices and items, _SalePointView for tables and
' _CurrentSalePoint for the table in use. Quantity edits funnel through SetItemQuantity, and the
' timer refreshes tables and prints pending tickets.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Imports DordeRo.AppEnums

''' <summary>
''' The start of the touch POS and the handlers its other parts call but do not hold: the tiles are
''' built and the three views created on Load, on the model of frmPOSClassic.Start.vb; the invoice
''' editing follows frmEditInvoice.vb and the ticket, refresh and billing code frmPOSClassicNew.vb.
''' </summary>
Partial Public Class NewPOS
    Inherits System.Windows.Forms.Form

#Region "Start"

    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The local MAC address identifies this terminal to the table view, here and on every
            ' refresh.
            _MachineID = License.Info.LocalMACAddress
            _MachineName = objSetting.LocalSetting.ComputerName

            ' Runs before the views are created, since their constructors take the tile collection
            ' counts it fills.
            InitializeEnvironment()

            ' Date and time come from the database server, not the local clock.
            _MyTodaysDate = DB.GetDateTime(0)
            lblCheckInDateTime.Text = Format(_MyTodaysDate, "dd MMM yyyy HH:mm")

            ' The invoice starts sorted by insertion time, and ItemWiseSorting toggles this later.
            _Invoice30 = New Invoice30(objSetting.LocalSetting.DefaultItemQuantity, objSetting.GlobalSetting.VATOnDiscountedAmount, objSetting.GlobalSetting.ServiceTaxOnDiscountedAmount, objSetting.GlobalSetting.ServiceChargeOnDiscountedAmount, Invoice30.SortItemViewBy.INSERTION_DATE_TIME, objSetting.GlobalSetting.TaxAmountRoundingDigits, objSetting.GlobalSetting.NetAmountRoundingDigits, objSetting.GlobalSetting.NetAmountRoundTypeID, objSetting.GlobalSetting.InvoiceNumberStrategyID)
            ' The item view exists before the first section is shown, because showing it sets the
            ' section's price list and draws the group tiles.
            _ItemView = New Items20(MyItemCollection.Count, MyGroupCollection.Count, objSetting.LocalSetting.ShowCategory)
            _SalePointView = New SalePointView(MySalePointCollection.Count, _MachineID)
            ' Without any table the POS cannot work. ManageSection opens, and the POS closes after
            ' it whatever was set up there.
            If _SalePointView.GetSalePoints(Nothing).Rows.Count = 0 Then
                Dim frm As New ManageSection
                frm.ShowDialog()
                Me.Close()
                Exit Sub
            End If
            ' Fills the table tiles from the current page.
            _SalePointView.GetPage(SalePointView.PageType.SAME_PAGE, Nothing)

            ' Marks start-up as complete; SetRefreshTimeInterval does nothing until this is set.
            _AutoRefresh = True
            ' The timer starts only after every step above has succeeded, and an exception leaves
            ' it stopped.
            tmrPOS.Start()
            txtItemCode.Focus()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Status pictures come from _MyPath when the files are there; otherwise a plain colour square
    ''' stands for each status. The tiles fill the space the designer leaves free in pnlTop,
    ''' pnlItemGroup and pnlItemMenu.
    ''' </summary>
    Private Sub InitializeEnvironment()
        ' The favourite items file is kept in the pictures folder too.
        Directory.CreateDirectory(_MyPath)
        ' Each status image falls back to a 40-pixel square of the given colour when its file is
        ' absent.
        OPEN_SALE_POINT = LoadPicture("OpenSalePoint.png", Color.LightGreen)
        OCCUPIED_SALE_POINT = LoadPicture("OccupiedSalePoint.png", Color.IndianRed)
        RESERVED_SALE_POINT = LoadPicture("ReservedSalePoint.png", Color.Gold)
        EDITED_SALE_POINT = LoadPicture("EditedSalePoint.png", Color.SkyBlue)
        BLOCKED_SALE_POINT = LoadPicture("BlockedSalePoint.png", Color.DimGray)
        ' With no file, MENU_ITEM_BG is left as it was.
        If File.Exists(_MyPath & "MenuItem.png") Then MENU_ITEM_BG = Image.FromFile(_MyPath & "MenuItem.png")

        Dim TileWidth As Integer = 60
        Dim Left As Integer = lblLayoutView.Width + lblSalePointPageUp.Width
        ' Table tiles fill pnlTop between the left buttons and the right-hand controls, 60 pixels
        ' each, truncated. A panel 800 wide with 80 on the left and 200 on the right gives 520 /
        ' 60 = 8.67, so 8 tiles. A negative count builds none.
        Dim Count As Integer = Int((pnlTop.Width - Left - lblSalePointPageDown.Width - lblAddSalePoint.Width - picLogo.Width) / TileWidth)
        MySalePointCollection = New Collection
        For I As Integer = 1 To Count
            ' Tiles are named lblSalePoint01, lblSalePoint02 and so on, laid left to right from
            ' the left offset at full panel height.
            Dim lblSalePoint As Label = NewTile(pnlTop, "lblSalePoint" & Format(I, "00"), New Point(Left + (I - 1) * TileWidth, 0), New Size(TileWidth, pnlTop.Height), AddressOf SelectSalePoint)
            lblSalePoint.Image = OPEN_SALE_POINT
            lblSalePoint.ImageAlign = ContentAlignment.TopCenter
            lblSalePoint.TextAlign = ContentAlignment.BottomCenter
            MySalePointCollection.Add(lblSalePoint)
        Next

        Dim TileHeight As Integer = 60
        Dim Top As Integer = lblIGNUp.Height
        ' Group tiles stack downward under the up button, full panel width, 60 pixels each, in the
        ' height left after the up, down and favourites labels.
        Count = Int((pnlItemGroup.Height - lblIGNUp.Height - lblIGNDown.Height - lblFavoriteItems.Height) / TileHeight)
        MyGroupCollection = New Collection
        For I As Integer = 1 To Count
            MyGroupCollection.Add(NewTile(pnlItemGroup, "lblItemGroup" & Format(I, "00"), New Point(0, Top + (I - 1) * TileHeight), New Size(pnlItemGroup.Width, TileHeight), AddressOf SelectItems))
        Next

        Dim Columns As Integer = 5, Rows As Integer = 3
        ' Item tiles form a fixed 5 by 3 grid of 15 tiles. Each is a truncated fifth of the width
        ' and third of the height, so a 503-pixel panel gives 100-pixel columns.
        Dim ItemSize As New Size(Int(pnlItemMenu.Width / Columns), Int(pnlItemMenu.Height / Rows))
        MyItemCollection = New Collection
        For Row As Integer = 0 To Rows - 1
            For Column As Integer = 0 To Columns - 1
                ' Numbered row by row from 01 to 15, and each item tile gets the favourites
                ' context menu.
                Dim lblItem As Label = NewTile(pnlItemMenu, "lblItem" & Format(Row * Columns + Column + 1, "00"), New Point(Column * ItemSize.Width, Row * ItemSize.Height), ItemSize, AddressOf SelectSubItem)
                lblItem.TextAlign = ContentAlignment.MiddleCenter
                lblItem.ContextMenuStrip = cmsFavorite
                MyItemCollection.Add(lblItem)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds one bordered, bold, clickable tile, wires its click to the given handler and adds it
    ''' to the parent. BringToFront keeps it above the panel's designer controls.
    ''' </summary>
    Private Function NewTile(ByVal Parent As Control, ByVal Name As String, ByVal Location As Point, ByVal Size As Size, ByVal Click As EventHandler) As Label
        Dim lblTile As New Label
        lblTile.Name = Name
        lblTile.Location = Location
        lblTile.Size = Size
        lblTile.BorderStyle = BorderStyle.FixedSingle
        ' A transparent back lets the panel background or tile image show through.
        lblTile.BackColor = Color.Transparent
        lblTile.Cursor = Cursors.Hand
        lblTile.ForeColor = Skin.MySkin.SubTitleColor
        lblTile.Font = New Font("Tahoma", 8.0!, FontStyle.Bold)
        AddHandler lblTile.Click, Click
        Parent.Controls.Add(lblTile)
        lblTile.BringToFront()
        Return lblTile
    End Function

    ''' <summary>
    ''' Returns the picture file from _MyPath if it exists, otherwise a new 40 by 40 bitmap cleared
    ''' to the given colour. The Using block disposes only the Graphics, and the bitmap is returned.
    ''' </summary>
    Private Function LoadPicture(ByVal FileName As String, ByVal Plain As Color) As Image
        If File.Exists(_MyPath & FileName) Then Return Image.FromFile(_MyPath & FileName)
        Dim Square As New Bitmap(40, 40)
        Using g As Graphics = Graphics.FromImage(Square)
            g.Clear(Plain)
        End Using
        Return Square
    End Function

#End Region

#Region "Keys, closing and icon bar"

    ''' <summary>
    ''' Every key press on the form is forwarded to KeyOperations.
    ''' </summary>
    Private Sub NewPOS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        KeyOperations(sender, e)
    End Sub

    Private Sub NewPOS_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' NewPOS_FormClosing decides whether closing goes ahead by setting e.Cancel, which is
        ' checked below.
        NewPOS_FormClosing(sender, e)
        ' A cancelled check-out keeps the screen, so the timer that CloseForm stopped runs again.
        If e.Cancel Then tmrPOS.Start()
    End Sub

    Private Sub lblShowHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowHide.Click
        ShowHideIcons(sender, e)
    End Sub

    ''' <summary>
    ''' Both labels share LoadSubMenu, which receives the clicked label as sender.
    ''' </summary>
    Private Sub OpenSubMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAnalysis.Click, lblManageSalePerson.Click
        LoadSubMenu(sender, e)
    End Sub

    Private Sub picSalePerson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSalePerson.Click
        SelectSalePerson(sender, e)
    End Sub

    Private Sub picHomeDelivery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHomeDelivery.Click
        HomeDelivery(sender, e)
    End Sub

    Private Sub picReservation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picReservation.Click
        Reservation(sender, e)
    End Sub

    Private Sub picGroupUngroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picGroupUngroup.Click
        GroupUngroup(sender, e)
    End Sub

    Private Sub cmbMenuItem_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMenuItem.SelectedIndexChanged
        cmbMenuItem_SelectedIndexChanged(sender, e)
    End Sub

#End Region

#Region "Order"

    ''' <summary>
    ''' A tile, a favourite, a search or a custom item adds the item to the current table. A free or reserved
    ''' table is opened first, so tblSession shows it occupied; a blocked one takes no order.
    ''' </summary>
    Private Sub _ItemView_AddItemToInvoice(ByVal _ItemD As ItemD) Handles _ItemView.AddItemToInvoice
        Try
            ' With no table selected there is nowhere to add the item.
            If _CurrentSalePoint Is Nothing Then Exit Sub
            If _CurrentSalePoint.SalePointStatusID = SalePointView.SalePointStatus.BLOCK Then Exit Sub
            ' The table is opened before the row is added, so the row lands on an occupied
            ' session.
            If _CurrentSalePoint.SalePointStatusID = SalePointView.SalePointStatus.FREE Or _CurrentSalePoint.SalePointStatusID = SalePointView.SalePointStatus.RESERVED Then
                _SalePointView.OpenSalePoint(_CurrentSalePoint.SessionAutoID)
            End If
            ' The new row is credited to the table's sale person.
            _Invoice30.AddInvoiceRow(_ItemD, _CurrentSalePoint.SalePersonAutoID)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub FindItems()
        ' The search lists the current price list's items by code and name and returns the chosen
        ' ItemDAutoID.
        Dim osConds As New ShowSearch("Item", _ItemView.GetCurrentPriceListItems, "Item Code", "Item Name", "ItemDAutoID", "ItemCode", "FullItemName")
        osConds.ShowDialog()
        If osConds.GetResults.ReturnType = MyReturnType.Retrieved Then
            ' The result goes through the same handler as a tile click, so the table-opening and
            ' blocked-table rules apply.
            _ItemView_AddItemToInvoice(_ItemView.GetItemDetails(osConds.GetResults.ReturnColumnID))
        End If
        ' Focus returns to the code box for the next entry, whether or not an item was picked.
        txtItemCode.Focus()
    End Sub

    Private Sub SelectItemQuantity(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvInvoiceDetails.SelectionChanged
        ' There is nothing to show without a selected or current row.
        If dgvInvoiceDetails.SelectedRows.Count = 0 Or dgvInvoiceDetails.CurrentRow Is Nothing Then Exit Sub
        ' In the group view the rows do not map to single invoice rows.
        If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then Exit Sub
        ' The label mirrors the current line's quantity and is the starting value EditOrderTicket
        ' offers.
        lblMenuItemQuantity.Text = dgvInvoiceDetails.Item("colItemQuantity", dgvInvoiceDetails.CurrentRow.Index).Value.ToString
    End Sub

    ''' <summary>
    ''' The rule every quantity change goes through. An open line takes any quantity above zero.
    ''' A line whose ticket has gone to the kitchen can only be reduced, and the cut is recorded as
    ''' a deleted-KOT row (with a cancellation ticket when the section prints them). Cancelled and
    ''' billed lines are left alone.
    ''' </summary>
    Private Function SetItemQuantity(ByVal InvoiceAutoID As String, ByVal NewQuantity As Double) As Boolean
        ' Zero or less is refused, so pressing decrease on a quantity of 1 asks for 0 and changes
        ' nothing.
        If NewQuantity <= 0 Then Return False
        Dim objInvoiceRowD As InvoiceRowD = _Invoice30.GetInvoiceRow(InvoiceAutoID)
        Dim OldQuantity As Double = objInvoiceRowD.ItemQuantity
        ' An unchanged quantity writes nothing and returns False.
        If NewQuantity = OldQuantity Then Return False
        Select Case CType(objInvoiceRowD.OTStatusID, KOTStatusID)
            Case KOTStatusID.OPEN
                _Invoice30.UpdateInvoiceRow(InvoiceAutoID, NewQuantity, Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, True, False)
            ' Every status numerically from printed to served takes this branch.
            Case KOTStatusID.ORDER_TICKET_PRINTED To KOTStatusID.SERVED
                ' An increase on a ticket already sent is refused.
                If NewQuantity > OldQuantity Then Return False
                ' Single quotes in the section ID are doubled so the Select filter stays one
                ' string literal. The section decides whether a cancellation ticket prints.
                Dim Sections() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & Replace(_Invoice30.SectionAutoID, "'", "''") & "'")
                Dim objSection As New Section(Sections(0))
                _Invoice30.UpdateInvoiceRow(InvoiceAutoID, NewQuantity, Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, True, False)
                ' Records the cut amount, so reducing 5 to 3 adds a deleted-KOT row for 2.
                _Invoice30.AddDeletedKOT(OldQuantity - NewQuantity, InvoiceAutoID, objSection.PrintOrderCanceledTicket)
            Case Else
                Return False
        End Select
        ' True means a change was written; the callers here ignore the result.
        Return True
    End Function

    ''' <summary>
    ''' Reads the hidden invoice row ID of the grid's current row. Each caller here checks for rows
    ''' or a current row first.
    ''' </summary>
    Private Function CurrentInvoiceAutoID() As String
        Return dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString
    End Function

    ''' <summary>
    ''' Handles both the increase and decrease labels, whose Tag gives the step.
    ''' </summary>
    Private Sub QuantityChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIncreaseQuantity.Click, lblDecreaseQuantity.Click
        Try
            If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
            ' The button's Tag is "+1" or "-1", added to the current line's quantity.
            Dim Quantity As Double = Val(dgvInvoiceDetails.Item("colItemQuantity", dgvInvoiceDetails.CurrentRow.Index).Value.ToString) + Val(CType(sender, Label).Tag)
            ' With a current quantity of 2 and Tag "-1" this asks for 1. A result of 0 is refused
            ' by SetItemQuantity.
            SetItemQuantity(CurrentInvoiceAutoID(), Quantity)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub EditOrderTicket(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenuItemQuantity.Click
        Try
            If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
            ' Grouped rows do not map to one invoice row, so the edit is skipped.
            If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then Exit Sub
            ' The dialog starts from the quantity mirrored in lblMenuItemQuantity.
            Dim objMsgBox As New NumericInputBox("Item Quantity", lblMenuItemQuantity.Text, Nothing)
            objMsgBox.ShowDialog()
            ' Only a SELECTED result applies, and SetItemQuantity checks the value.
            If objMsgBox.GetResults.ReturnType = MyReturnType.SELECTED Then SetItemQuantity(CurrentInvoiceAutoID(), objMsgBox.GetResults.ReturnValue)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' The column index minus one picks the edit: 1 the tag note, 2 the quantity, 3 the price
    ''' (the shortcuts and header labels pass these; a double click passes the clicked column).
    ''' </summary>
    Private Sub ChangeContains(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInvoiceDetails.CellContentDoubleClick
        Try
            If dgvInvoiceDetails.Rows.Count = 0 Then Exit Sub
            If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then Exit Sub
            Dim objInvoiceRowD As InvoiceRowD = _Invoice30.GetInvoiceRow(CurrentInvoiceAutoID())
            Dim objItemD As ItemD = _ItemView.GetItemDetails(objInvoiceRowD.ItemDAutoID)
            Dim OTStatusID As KOTStatusID = objInvoiceRowD.OTStatusID

            ' Any other column falls through with no edit.
            Select Case e.ColumnIndex - 1
                Case 0
                    ' A tag note can be changed only while the ticket is open.
                    If OTStatusID <> KOTStatusID.OPEN Then Exit Sub
                    ' The item's comma-separated flavour titles become the choice rows. Blank
                    ' entries are skipped, and each row carries the item ID as ResultID.
                    Dim dtItemFlavors As New DataTable
                    dtItemFlavors.Columns.Add("ResultID")
                    dtItemFlavors.Columns.Add("ResultTitle")
                    For Each sOneTitle As String In objItemD.FlavorTitles.ToString.Split(",")
                        If sOneTitle.Trim <> Nothing Then dtItemFlavors.Rows.Add(objItemD.ItemDAutoID, sOneTitle.Trim)
                    Next
                    ' The line's current tag is passed to the dialog.
                    Dim objChoice As New ShowChoice("Tag", ShowChoice.FORM_MODE.SENDDATASOURCE, dtItemFlavors, "ResultID", "ResultTitle", False, True, objInvoiceRowD.OTTag.ToString, False)
                    objChoice.ShowDialog()
                    If objChoice.GetResults.ReturnType <> MyReturnType.SELECTED Then Exit Sub
                    ' The chosen title, not its ID, is stored as the tag note.
                    _Invoice30.UpdateInvoiceRow(objInvoiceRowD.InvoiceAutoID, objChoice.GetResults.ReturnTitle, Invoice30.InvoiceRowUpdateType.UPDATE_ITEM_TAG_NOTE, True, False)
                Case 1
                    Dim objInput As New NumericInputBox("Item Quantity", objInvoiceRowD.ItemQuantity, Nothing)
                    objInput.ShowDialog()
                    If objInput.GetResults.ReturnType <> MyReturnType.SELECTED Then Exit Sub
                    ' Goes through SetItemQuantity so the ticket-status rules hold here too.
                    SetItemQuantity(objInvoiceRowD.InvoiceAutoID, objInput.GetResults.ReturnValue)
                Case 2
                    ' Only items that allow price editing, and only before the line is cancelled
                    ' or billed.
                    If objItemD.AllowPriceEditing = 0 Then Exit Sub
                    If OTStatusID > KOTStatusID.SERVED Then Exit Sub
                    Dim objInput As New NumericInputBox("Item Price", objInvoiceRowD.ItemPrice, Nothing)
                    objInput.ShowDialog()
                    If objInput.GetResults.ReturnType <> MyReturnType.SELECTED Then Exit Sub
                    ' An unchanged price writes nothing.
                    If objInput.GetResults.ReturnValue = objInvoiceRowD.ItemPrice Then Exit Sub
                    _Invoice30.UpdateInvoiceRow(objInvoiceRowD.InvoiceAutoID, objInput.GetResults.ReturnValue, Invoice30.InvoiceRowUpdateType.UPDATE_UNIT_PRICE, True, False)
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub lblItemPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItemPrice.Click
        If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
        ' Column index 3 selects the price case of ChangeContains for the current cell's row.
        ChangeContains(dgvInvoiceDetails, New DataGridViewCellEventArgs(3, dgvInvoiceDetails.CurrentCell.RowIndex))
    End Sub

    Private Sub lblItemQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItemQuantity.Click
        If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
        ' Column index 2 selects the quantity case.
        ChangeContains(dgvInvoiceDetails, New DataGridViewCellEventArgs(2, dgvInvoiceDetails.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Toggles between item name and insertion order; the environment keeps the choice for the
    ''' next invoice view.
    ''' </summary>
    Private Sub ItemWiseSorting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblParticulars.Click
        If dgvInvoiceDetails.RowCount = 0 Then Exit Sub
        If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then Exit Sub
        ' The opposite of the invoice's current order is written to the environment, and each
        ' tooltip names what the next click will do.
        If _Invoice30.GetSortItemViewBy = Invoice30.SortItemViewBy.FUll_ITEM_NAME Then
            _Enivornment.SortItemViewBy = Invoice30.SortItemViewBy.INSERTION_DATE_TIME
            ttPOS.SetToolTip(lblParticulars, "Sort By Alphabetically Item Name [Ctrl + A]")
        Else
            _Enivornment.SortItemViewBy = Invoice30.SortItemViewBy.FUll_ITEM_NAME
            ttPOS.SetToolTip(lblParticulars, "Sort By Order Ticket [Ctrl + A]")
        End If
        ' ChangeSortView applies the order just stored.
        _Invoice30.ChangeSortView()
    End Sub

    Private Sub InvoiceAmountDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNetPay.Click
        ' Flips between the net and tax-inclusive totals, then relabels.
        _Invoice30.ChangeInvoiceAmountView()
        ShowInvoiceAmount()
    End Sub

    Private Sub ShowInvoiceAmount()
        ' Both views show two decimals; any other view type leaves the label as it is.
        Select Case _Invoice30.InvoiceAmountViewType
            Case Invoice30.InvoiceAmountView.NET_AMOUNT_INCLUDING_TAXES
                lblNetPay.Text = FormatText(_Invoice30.GetInvoiceTotalIncludingTaxes, FormatType.FTDecimal, 2)
                ttPOS.SetToolTip(lblNetPay, "Invoice Amount Including Taxes and Other Charges")
            Case Invoice30.InvoiceAmountView.NET_AMOUNT
                lblNetPay.Text = FormatText(_Invoice30.GetInvoicesTotal, FormatType.FTDecimal, 2)
                ttPOS.SetToolTip(lblNetPay, "Invoice Amount")
        End Select
    End Sub

    Private Sub ChanegPriceList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriceList.Click
        Try
            Dim objChoice As New ShowChoice("Select Price List", ShowChoice.FORM_MODE.SINGLE_SELECTION, _ItemView.GetPriceLists, "PriceListTitleID", "PriceListTitle")
            objChoice.ShowDialog()
            ' Only items added from now on take the new prices.
            If objChoice.GetResults.ReturnType = MyReturnType.Retrieved Then
                ' ReturnValue is the PriceListTitleID of the choice.
                _ItemView.SetPriceList = objChoice.GetResults.ReturnValue
                ' Redraws the current group page so the tiles follow the new list.
                _ItemView.GetGroupPage(Items20.PageType.SAME_PAGE)
                ' The tooltip keeps the chosen list's title above the shortcut hint.
                ttBalloon.SetToolTip(lblPriceList, objChoice.GetResults.ReturnTitle & vbNewLine & "Change Price List [F8]")
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub ManageFavoriteItems(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmManageFavorite.Click
        ChangeItemClassMode()
    End Sub

#End Region

#Region "Tables"

    Private Sub SelectSection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSelectedSection.Click
        Try
            ' The list leaves out the section already shown, whose ID is in
            ' lblSelectedSection.Tag, and is ordered by SectionOrder.
            Dim DT As DataTable = DB.FilterDataTable(objBuffer.GetSections, "SectionAutoID<>'" & lblSelectedSection.Tag & "'", "SectionOrder")
            Dim objChoice As New ShowChoice("Select Section", ShowChoice.FORM_MODE.SINGLE_SELECTION, DT, "SectionAutoID", "SectionTitle")
            objChoice.ShowDialog()
            If objChoice.GetResults.ReturnType = MyReturnType.Retrieved Then
                ' The first table of the chosen section, in the view's row order, becomes current.
                ' A section without tables changes nothing.
                Dim myrows() As DataRow = _SalePointView.GetSalePoints().Select("SectionAutoID='" & objChoice.GetResults.ReturnValue & "'")
                If myrows.Length > 0 Then _SalePointView.SelectSalePoint(myrows(0)("SessionAutoID").ToString)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' The floor plan of the current section; a table picked on it becomes the current table. The
    ''' window is made once and only switched to the section afterwards.
    ''' </summary>
    Private Sub FloorLayoutView()
        Try
            ' After the first time, only the tables and section are pushed to the existing window.
            If LayoutViewLoded Then
                objLayoutView.SetSection(_SalePointView.GetSalePoints(Nothing), lblSelectedSection.Tag)
            Else
                objLayoutView = New SectionFloorLayout(_SalePointView.GetSalePoints(Nothing), lblSelectedSection.Tag)
                LayoutViewLoded = True
            End If
            objLayoutView.ShowDialog()
            ' A SingleValue result carries the picked table's session ID.
            If objLayoutView.GetResults.ReturnType = MyReturnType.SingleValue Then
                _SalePointView.SelectSalePoint(objLayoutView.GetResults.ReturnValue)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub lblLayoutView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLayoutView.Click
        FloorLayoutView()
    End Sub

    ''' <summary>
    ''' Moves the selected line (or its whole ticket batch) to another table. A free destination is
    ''' opened; the source table is freed by Invoice30 when its last line leaves, otherwise it stays
    ''' the current table.
    ''' </summary>
    Private Sub ItemTransfer(ByVal SessionAutoID As String)
        Try
            If dgvInvoiceDetails.CurrentRow Is Nothing Then Exit Sub
            ' Taken before the transfer, which can change the current table.
            Dim SourceSessionAutoID As String = _CurrentSalePoint.SessionAutoID
            ' Read before the transfer so its status is the one from before any line arrives.
            Dim Destination As SalePoint = _SalePointView.GetSalePoint(SessionAutoID)
            ' A nonzero CancelBatchOrderTicket moves the whole batch. A False result ends here
            ' with no table opened.
            If Not _Invoice30.TransferItem(SessionAutoID, CurrentInvoiceAutoID(), _SalePointView, objSetting.GlobalSetting.CancelBatchOrderTicket <> 0) Then Exit Sub
            ' Only a free destination is opened; any other status is left as it is.
            If Destination.SalePointStatusID = SalePointView.SalePointStatus.FREE Then _SalePointView.OpenSalePoint(SessionAutoID)
            ' Counts the source table's remaining live lines in the database. With 3 lines and 1
            ' moved, 2 remain and the source is reselected to show them.
            If Val(DB.Scalar("SELECT COUNT(*) FROM tblInvoice30 WHERE SessionAutoID=@p0 AND IsDeleted=0", SourceSessionAutoID).ToString) > 0 Then
                _SalePointView.SelectSalePoint(SourceSessionAutoID)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Moves every line to another table; Invoice30 frees this one and opens the destination, which
    ''' then becomes the current table.
    ''' </summary>
    Private Sub TableTransfer(ByVal SessionAutoID As String)
        Try
            ' Moving a table onto itself does nothing.
            If SessionAutoID = _CurrentSalePoint.SessionAutoID Then Exit Sub
            _Invoice30.TransferTable(SessionAutoID, _SalePointView)
            ' The destination becomes current after the move.
            _SalePointView.SelectSalePoint(SessionAutoID)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Tickets, billing and refresh"

    ''' <summary>
    ''' Cancels the current line's order ticket once the access right, the section's limit and a
    ''' confirmation all pass.
    ''' </summary>
    Private Sub CancelOrderTicket(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDeleteOrderTicket.Click
        Try
            If dgvInvoiceDetails.Rows.Count = 0 Then Return
            If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then Return
            ' The section is looked up from the current table.
            Dim dr() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
            Dim osec As New Section(dr(0))
            ' The status is read from the grid cell of the current line.
            Dim Status As KOTStatusID = Val(dgvInvoiceDetails.Item("colOTStatusID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
            ' A printed ticket needs the stronger right.
            If Status > KOTStatusID.OPEN Then
                If CheckAccessRight(AccessRights.POS_CANCEL_ORDER_TICKET_AFTER_PRINTING, False, False) = False Then Return
            Else
                If CheckAccessRight(AccessRights.POS_CANCEL_ORDER_TICKET, False, False) = False Then Return
            End If
            ' KOTCancellationStateID is the highest ticket status the section still lets be cancelled.
            If Status > osec.KOTCancellationStateID Then
                Dim ob1 As New MessageBox2("Order ticket cannot be Cancelled.", "Cancel Order Ticket", MessageBox2.MessageIcons.STOP, bBeep, 10, Nothing, False)
                ob1.ShowDialog()
                Return
            End If
            Dim ob As New MessageBox2("Are you sure you want to cancel this Order Ticket?", "Cancel Order Ticket", MessageBox2.MessageIcons.QUESTION, bBeep, 10, Nothing, False)
            ob.ShowDialog()
            ' Only an explicit Yes cancels. The section's setting decides the cancellation ticket,
            ' and the global setting decides whether the batch goes with it.
            If ob.GetResults = MyReturnType.OperationSuccess_Yes Then
                _Invoice30.CancelOrderTicket(CurrentInvoiceAutoID(), osec.PrintOrderCanceledTicket, objSetting.GlobalSetting.CancelBatchOrderTicket)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Bills the current table through Invoice30 (through the pre-bill review InvoiceSummary unless
    ''' quick print): cash drawer unless environment setting 6 is on, delivery
    ''' details for a home delivery section, the permit where the items need one, pending tickets first.
    ''' </summary>
    Private Sub PrintInvoice(ByVal sender As Object, ByVal e As EventArgs) Handles lblPrint.Click
        Try
            If dgvInvoiceDetails.Rows.Count = 0 Then Return
            ' With Setting6 off, the cash drawer opens first with the shown net pay, commas
            ' removed, so "1,250.00" becomes 1250. Cancelling it stops billing.
            If _Enivornment.Setting6 = False Then
                Dim ob As New CashDrawer(Val(lblNetPay.Text.Replace(",", "")))
                ob.ShowDialog()
                If ob.GetResults.ReturnType = MyReturnType.OperationCancelled Then Return
            End If
            Dim dr() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
            Dim osec As New Section(dr(0))
            If osec.SectionTypeID = SectionType.HOME_DELIVERY Then
                ' A delivery table with no live parcel tag asks for delivery details first.
                If Val(DB.Scalar("SELECT COUNT(*) FROM tblParcelTag WHERE SessionAutoID=@p0 AND IsDeleted=0", _CurrentSalePoint.SessionAutoID).ToString) = 0 Then
                    Dim frmHomeDelivery As New HomeDelivery(_CurrentSalePoint.SessionAutoID, _CurrentSalePoint.SalePointTitle)
                    frmHomeDelivery.ShowDialog()
                    Dim objHomeDelivery As HomeDelivery.MyResults = frmHomeDelivery.GetResult
                    ' Without a parcel tag nothing is billed.
                    If objHomeDelivery.ParcelTagAutoID = Nothing Then Return
                    ' The delivery guest name is stored with one guest and no reference.
                    _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, objHomeDelivery.GuestName, "", 1)
                End If
            End If
            ' As in frmPOSClassicNew: quick print only with QuickPrint and a sender (lblPrint, Ctrl+P);
            ' otherwise (Ctrl+B) the pre-bill review, where discount, guest and the bill type are set.
            Dim InvoiceTable As DataTable = _Invoice30.GetInvoiceDetails, BillType As InvoiceTypeID = InvoiceTypeID.STANDARD
            ' Defaults for a quick print: the standard bill, the section's invoice copy count, no
            ' narration and no permit yet.
            Dim SkipPrint As Boolean = False, Copies As Int16 = osec.InvoicePrintCount, Narration As String = "", PermitAutoID As String = Nothing
            ' The And gives zero whenever either flag is off, so the review opens when QuickPrint
            ' is off or there is no sender.
            If (objSetting.LocalSetting.QuickPrint And CBool(Not sender Is Nothing)) = 0 Then
                Dim objInvoiceSummary As New InvoiceSummary(InvoiceTable, _Invoice30.ApplyVATOnDiscountedAmount, _Invoice30.ApplyServiceTaxOnDiscountedAmount, _Invoice30.ApplyServiceChargeOnDiscountedAmount, _CurrentSalePoint.GuestReferenceAutoID, _CurrentSalePoint.GuestName, _CurrentSalePoint.GuestCount, objSetting.GlobalSetting.NetAmountRoundTypeID, objSetting.GlobalSetting.NetAmountRoundingDigits, objSetting.GlobalSetting.TaxAmountRoundingDigits, osec.SkipServiceCharge)
                objInvoiceSummary.ShowDialog()
                Application.DoEvents()
                Dim objReturn As InvoiceSummary.PrintScreenResults = objInvoiceSummary.GetResults
                ' Guest details are saved before the return type is read, so they are kept even
                ' when the review is closed without printing.
                _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, objReturn.GuestName, objReturn.GuestReferenceAutoID, objReturn.GuestCount)
                Select Case objReturn.ReturnType
                    Case InvoiceSummary.MyScreenReturnType.PRINT_STANDARD
                    Case InvoiceSummary.MyScreenReturnType.PRINT_NON_CHARGEABLE
                        BillType = InvoiceTypeID.NON_CHARGEABLE
                        ' A non-chargeable bill prints no copies unless PrintNCOrderTicket is set.
                        If Not objSetting.GlobalSetting.PrintNCOrderTicket Then Copies = 0
                    Case InvoiceSummary.MyScreenReturnType.PRINT_COMPLEMENTARY
                        BillType = InvoiceTypeID.COMPLEMENTRY
                    Case InvoiceSummary.MyScreenReturnType.PRINT_VOID
                        BillType = InvoiceTypeID.VOID
                        ' A void bill prints no copies.
                        Copies = 0
                    ' Any other result, such as closing the review, stops billing.
                    Case Else
                        Return
                End Select
                ' The review's edited lines and options replace the defaults.
                InvoiceTable = objReturn.InvoiceTable : SkipPrint = objReturn.SkipPrint : Narration = objReturn.Narration : PermitAutoID = objReturn.PermitAutoID
            End If
            ' Void bills skip the permit check and pending ticket printing.
            If BillType <> InvoiceTypeID.VOID Then
                ' A permit picked in the review is kept; otherwise one is looked up or asked for.
                If PermitAutoID = Nothing Then PermitAutoID = GetPermitInformationAutoID()
                ' Billing stops when the setting and the items both call for a permit and none was
                ' found.
                If objSetting.GlobalSetting.CheckPermit And _Invoice30.IsPermitRequired(objSetting.GlobalSetting.PermitRequiredGroupID) = True And PermitAutoID = Nothing Then
                    Dim objMessageBox As New MessageBox2("Permit Information Not Available!", "Permit Required", MessageBox2.MessageIcons.FAIL, bBeep, 10, Nothing, False)
                    objMessageBox.ShowDialog()
                    Return
                End If
                ' Pending tickets print before the bill when the section auto-prints them.
                If osec.AutoPrintKOT <> 0 Then _Invoice30.PrintPendingOrderTickets(osec.KOTPrintCount, _Enivornment.Setting2)
            End If
            ' Returns the billed amount, which the closing cash drawer uses.
            Dim dblAmount As Double = _Invoice30.PrintInvoice(InvoiceTable, _CurrentSalePoint, BillType, SkipPrint, osec.AutoSettelmentTypeID, PermitAutoID, Copies, Narration)
            ' A standard bill settled as cash opens the drawer again with the billed amount,
            ' unless Setting6 is on.
            If BillType = InvoiceTypeID.STANDARD And osec.AutoSettelmentTypeID = AutoSettlementType.CASH And _Enivornment.Setting6 = False Then
                Dim ob As New CashDrawer(dblAmount)
                ob.ShowDialog()
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when permits are not checked or no item needs one. With AutoPermit a stored
    ''' permit ID is used. Only when none exists does the permit dialog open, and its result may
    ''' also be Nothing.
    ''' </summary>
    Private Function GetPermitInformationAutoID() As String
        If Not objSetting.GlobalSetting.CheckPermit Then Return Nothing
        If _Invoice30.IsPermitRequired(objSetting.GlobalSetting.PermitRequiredGroupID) = False Then Return Nothing
        If objSetting.GlobalSetting.AutoPermit Then
            Dim strAutoID As String = objBuffer.GetPermitAutoID
            If strAutoID <> Nothing Then Return strAutoID
        End If
        Dim oPermit As New ManagePermitInformation()
        oPermit.ShowDialog()
        Return oPermit.GetResult.ReturnAutoID
    End Function

    ''' <summary>
    ''' F12: the totalling slip of the last billed table (the session the "Last Invoice" label
    ''' keeps).
    ''' </summary>
    Private Sub OneDayReport()
        Try
            ' The tag is empty until something has been billed.
            If lblLastInvoiceDetails.Tag Is Nothing Then Exit Sub
            _Invoice30.PrintTotallingSlip(lblLastInvoiceDetails.Tag.ToString)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick refreshes the tables, then prints pending tickets.
    ''' </summary>
    Private Sub AutoRefreshOnTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPOS.Tick
        ' Timed refreshes keep the current settings; only the manual refresh reloads them.
        POSRefresh(_MachineID, False)
        ' The flag keeps a tick from starting ticket printing while the previous run is still
        ' busy.
        If Not bPrintingPendingKOTs Then PrintPendingKOTS()
    End Sub

    ''' <summary>
    ''' A manual refresh also reloads the buffer, settings, printer map and item view.
    ''' </summary>
    Private Sub RefreshScreen(ByVal sender As Object, ByVal e As EventArgs) Handles lblRefresh.Click
        POSRefresh(_MachineID, True)
    End Sub

    ''' <summary>
    ''' Rebuilds the table view for MachineID and reselects the current table. With
    ''' ReInitializeSettings the buffer, settings, printer map and item view are reloaded too.
    ''' </summary>
    Private Sub POSRefresh(ByVal MachineID As String, Optional ByVal ReInitializeSettings As Boolean = True)
        ' Any failure ends the refresh without a message.
        Try
            If ReInitializeSettings Then
                objBuffer.Refresh()
                objSetting = New Settings(MachineID)
                MyPrint40 = New Print40
            End If
            ' Taken before the view is replaced, so the same table can be reselected.
            Dim SessionAutoID As String = _CurrentSalePoint.SessionAutoID
            _MyTodaysDate = DB.GetDateTime(0)
            lblCheckInDateTime.Text = Format(_MyTodaysDate, "dd MMM yyyy HH:mm")
            ' A new view replaces the old one for the same tile count and terminal.
            _SalePointView = New SalePointView(MySalePointCollection.Count, MachineID)
            ' With no tables the refresh stops before redrawing.
            If _SalePointView.GetSalePoints(Nothing).Rows.Count = 0 Then Exit Sub
            If ReInitializeSettings Then _ItemView.Refresh()
            _SalePointView.GetPage(SalePointView.PageType.SAME_PAGE, Nothing)
            ' Reselects the table that was in use before the refresh.
            _SalePointView.SelectSalePoint(SessionAutoID)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetRefreshTimeInterval(ByVal sender As Object, ByVal e As EventArgs) Handles tsmSetRefreshTime.Click
        Try
            ' Available only once FormLoad has completed.
            If _AutoRefresh = False Then Return
            If CheckAccessRight(AccessRights.SET_REFRESH_TIMER, True, False) = False Then Return
            ' Interval is in milliseconds but edited in minutes.
            Dim obj As New NumericInputBox("Auto Refresh Time", CStr(tmrPOS.Interval() / 60000), Nothing)
            obj.ShowDialog()
            If obj.GetResults.ReturnType = MyReturnType.OperationSuccess_OK Then
                ' The timer is stopped and restarted around the change so the new interval counts
                ' from now.
                tmrPOS.Stop()
                ' Zero or less falls back to one minute, 60000 ms.
                If obj.GetResults.ReturnValue <= 0 Then
                    tmrPOS.Interval = 60000
                Else
                    ' Minutes become milliseconds, truncated, so 2.5 gives 150000.
                    tmrPOS.Interval = Int(obj.GetResults.ReturnValue * 60000)
                End If
                tmrPOS.Start()
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

End Class
