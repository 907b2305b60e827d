' Handlers for the till form's grid, menu labels and dialogs. Most of them open a modal dialog
' from LiveLineD20, act only when its GetResults reports Retrieved, and then pass the choice to
' _Invoice30, _ItemView or _SalePointView. They share form state: the selected grid row,
' _CurrentSalePoint, _MachineID and _MachineName, CurrentUser, and the Tag values kept on labels.
' Most handlers catch exceptions and hand the VB Err object to ShowError, so a failed lookup shows
' an error and leaves the form running.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

Partial Public Class frmPOSClassic
   Inherits System.Windows.Forms.Form


   ''' <summary>
   ''' Double-clicking a cell in the invoice grid starts one edit, chosen by column index: 2 sets
   ''' the tag, 3 the quantity, 4 the unit price and 6 the discount. Any other column does nothing.
   ''' The row is taken from CurrentRow, not from e.RowIndex.
   ''' </summary>
   Private Sub ChangeContains(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInvoiceDetails.CellContentDoubleClick
      Try
         'Validate
         If dgvInvoiceDetails.Rows.Count = 0 Then Exit Sub
         ' Rows cannot be edited while the grid shows the grouped invoice view.
         If _Invoice30.GetInvoiceViewType = POS2Invoice30.InvoiceViewType.GROUP_INVOICE Then Exit Sub

         ' The invoice row is found through the hidden colInvoiceAutoID cell, and the item through
         ' the row's ItemDAutoID.
         Dim POS2InvoiceRowD As POS2InvoiceRowD = _Invoice30.GetInvoiceRow(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
         Dim ItemID As POS2ItemD = _ItemView.GetItemDetails(POS2InvoiceRowD.ItemDAutoID)
         ' The order ticket status read from the grid decides below which edits are allowed and
         ' how they are recorded.
         Dim KOTStatusID As AppEnums.KOTStatusID = dgvInvoiceDetails.Item("colOTStatusID", dgvInvoiceDetails.CurrentRow.Index).Value

         Select Case e.ColumnIndex
            Case 2
               ' A tag can only change while the order ticket is still open.
               If KOTStatusID <> AppEnums.KOTStatusID.OPEN Then Exit Sub
               Dim Contains As String = ItemID.FlavorTitles.ToString

               Dim dt As New DataTable
               dt.Columns.Add("ResultID")
               dt.Columns.Add("ResultTitle")

               Dim drContains As DataRow
               ' FlavorTitles is a comma-separated list, and each entry becomes one choice.
               ' Entries that are blank or only spaces are skipped, because their trimmed text
               ' equals Nothing. Kept entries are stored untrimmed, so "Hot, Mild" gives "Hot" and
               ' " Mild".
               For Each str As String In Contains.Split(",")
                  If str.Trim.ToString <> Nothing Then
                     drContains = dt.NewRow
                     ' Every choice gets the same ResultID (the item's ItemDAutoID), so only the
                     ' title tells the choices apart.
                     drContains("ResultID") = ItemID.ItemDAutoID
                     drContains("ResultTitle") = str
                     dt.Rows.Add(drContains)
                  End If
               Next

               ' The row's current OTTag is passed in so the dialog opens with the existing tag.
               Dim obj As LiveLineD20.ShowChoice = New LiveLineD20.ShowChoice("Tag", LiveLineD20.ShowChoice.FORM_MODE.SINGLE_SELECTION, dt, "ResultID", "ResultTitle", True, True, POS2InvoiceRowD.OTTag.ToString)
               obj.ShowDialog()

               Dim MyResults As LiveLineD20.ShowChoice.MyResults = obj.GetResults
               If MyResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.Retrieved Then
                  ' ReturnTitle is stored rather than ReturnValue, because every choice carries
                  ' the same ID.
                  _Invoice30.UpdateInvoiceRow(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString, obj.GetResults.ReturnTitle, POS2Invoice30.InvoiceRowUpdateType.UPDATE_ITEM_TAG_NOTE, True)
               End If
            Case 4 'Price
               'Check acsses right
               If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.POS_ALLOW_EDIT_PRICE) Then Exit Sub

               'Check Item Price Editing
               If Not ItemID.AllowPriceEditing Then Exit Sub

               ' Val turns non-numeric cell text into 0.
               Dim PrvPrice As Double = Val(dgvInvoiceDetails.Item("colItemPrice", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
               Dim ibNewPrice As LiveLineD20.NumericInputBox = New LiveLineD20.NumericInputBox("Item Price", PrvPrice)
               ibNewPrice.ShowDialog()

               If ibNewPrice.GetResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.Retrieved Then Exit Sub
               ' An unchanged price makes no update.
               If PrvPrice = ibNewPrice.GetResults.ReturnValue Then Exit Sub

               ' Open, printed and canceled rows take the new unit price. Billed rows, and any
               ' status not listed, are left as they are.
               Select Case KOTStatusID
                  Case AppEnums.KOTStatusID.OPEN, AppEnums.KOTStatusID.ORDER_TICKET_PRINTED, AppEnums.KOTStatusID.CANCELED
                     _Invoice30.UpdateInvoiceRow(POS2InvoiceRowD.InvoiceAutoID, ibNewPrice.GetResults.ReturnValue, POS2Invoice30.InvoiceRowUpdateType.UPDATE_UNIT_PRICE, True)
                  Case AppEnums.KOTStatusID.BILLED
                     Exit Sub
               End Select
            ' Quantity edit. How the change is recorded depends on whether an order ticket has
            ' already gone out for the row.
            Case 3 'Quantity
               Dim PrvQty As Double = Val(dgvInvoiceDetails.Item("colItemQuantity", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)

               Dim ibQty As LiveLineD20.NumericInputBox = New LiveLineD20.NumericInputBox("Item Quantity", PrvQty)
               ibQty.ShowDialog()

               If ibQty.GetResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.Retrieved Then Exit Sub

               ' The dialog value is converted to Short. VB rounds fractions to the nearest even
               ' number, and a value outside the Short range raises an exception that the Catch
               ' reports.
               Dim NewQty As Short = ibQty.GetResults.ReturnValue
               If NewQty = PrvQty Then Exit Sub
               ' Zero is refused, so a row can't be removed by setting its quantity to 0.
               If NewQty = 0 Then Exit Sub

               Select Case KOTStatusID
                  Case AppEnums.KOTStatusID.OPEN
                     ' An open row has had no ticket printed yet, so its quantity is simply
                     ' replaced.
                     _Invoice30.UpdateInvoiceRow(POS2InvoiceRowD.InvoiceAutoID, NewQty, POS2Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, True)
                  Case AppEnums.KOTStatusID.ORDER_TICKET_PRINTED, AppEnums.KOTStatusID.CANCELED
                     ' Once a ticket exists, the quantity may only go down. For example, 5 changed
                     ' to 3 gives DeletedQty 2, which is recorded as a deleted ticket; 5 changed
                     ' to 7 gives -2 and the edit is dropped.
                     Dim DeletedQty As Short = PrvQty - NewQty
                     If DeletedQty <= 0 Then Exit Sub

                     ' The current sale point's section is looked up to learn whether cancel
                     ' tickets are printed. If no section matches, myrows(0) raises an exception
                     ' that the Catch reports.
                     Dim myrows() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
                     Dim SectionID As Section = New Section(myrows(0))

                     _Invoice30.UpdateInvoiceRow(POS2InvoiceRowD.InvoiceAutoID, NewQty, POS2Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, True)

                     ' The deleted quantity is logged after the row is updated, and the section's
                     ' PrintOrderCanceledTicket flag is passed along with it.
                     _Invoice30.AddDeletedKOT(DeletedQty, POS2InvoiceRowD.InvoiceAutoID, SectionID.PrintOrderCanceledTicket)
                  Case Else
                     Exit Sub
               End Select

            Case 6 'Discount
               ' Row discounts can only be edited when the local QuickPrint setting is on.
               If objSetting.LocalSetting.QuickPrint = True Then

                  Dim iPrvDiscount As Short = Val(dgvInvoiceDetails.Item("colDiscountPercentage", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
                  Dim NewDiscount As New frmDiscount("Discount", iPrvDiscount)
                  NewDiscount.ShowDialog()

                  Dim myResults As frmDiscount.MyResults
                  myResults = NewDiscount.GetResults
                  If myResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.Retrieved Then Exit Sub

                  Dim NewDiscountValue As Short = myResults.DiscountValue
                  Dim NewDiscountMode As AppEnums.PrecentageAmountModeID = myResults.DiscountType

                  If NewDiscountValue = 0 Then Exit Sub
                  ' A discount larger than the row's amount is refused. The raw value is compared
                  ' whatever the mode, so 50 percent on an amount of 40 is refused too.
                  If NewDiscountValue > Val(dgvInvoiceDetails.Item("colItemAmount", dgvInvoiceDetails.CurrentRow.Index).Value.ToString) Then Exit Sub

                  ' The mode goes with the value, so _Invoice30 knows whether it is a percentage
                  ' or a fixed amount.
                  _Invoice30.UpdateInvoiceRow(POS2InvoiceRowD.InvoiceAutoID, NewDiscountValue, POS2Invoice30.InvoiceRowUpdateType.UPDATE_DISCOUNT, True, NewDiscountMode)
               End If

         End Select
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   ''' <summary>
   ''' Clicking the item name caption switches the row order between insertion time and full item
   ''' name. Nothing happens while the grid is empty or grouped. The tooltip always describes what
   ''' the next click will do.
   ''' </summary>
   Private Sub ItemWiseSorting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItemNameCaption.Click

      If dgvInvoiceDetails.RowCount = 0 Then
      ElseIf _Invoice30.GetInvoiceViewType = POS2Invoice30.InvoiceViewType.GROUP_INVOICE Then
      ElseIf _Invoice30.GetSortItemViewBy = POS2Invoice30.SortItemViewBy.FUll_ITEM_NAME Then
         ' The new sort key is written to _Enivornment before ChangeSortView is called, so the
         ' re-sort uses it.
         _Enivornment.SortItemViewBy = Invoice30.SortItemViewBy.INSERTION_DATE_TIME
         ttPOS.SetToolTip(lblItemNameCaption, "Sort By Alphabetically Item Name [Ctrl + M]")
         _Invoice30.ChangeSortView()
      Else
         ttPOS.SetToolTip(lblItemNameCaption, "Sort By Order Ticket [Ctrl + M]")
         _Enivornment.SortItemViewBy = Invoice30.SortItemViewBy.FUll_ITEM_NAME
         _Invoice30.ChangeSortView()
      End If
   End Sub

   ''' <summary>
   ''' Makes the chosen price list the active one and puts its title in the balloon tooltip.
   ''' Cancelling leaves the current list unchanged.
   ''' </summary>
   Private Sub ChanegPriceList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriceList.Click
      Try
         Dim obj As LiveLineD20.ShowChoice = New LiveLineD20.ShowChoice("Select Price List", LiveLineD20.ShowChoice.FORM_MODE.SINGLE_SELECTION, _ItemView.GetPriceLists, "PriceListTitleID", "PriceListTitle")
         obj.ShowDialog()

         'Reset current price list
         If obj.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.Retrieved Then
            _ItemView.SetPriceList = obj.GetResults.ReturnValue
            ttBalloon.SetToolTip(lblPriceList, obj.GetResults.ReturnTitle & vbCrLf & "Change Price List [F8]")
         End If

      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   Private Sub RemoteDesktop()
      Try
         If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.POS_REMOTE_DESKTOP, True) Then Exit Sub

         ' Builds one row per machine, with a display name such as "TILL1 [3]" showing how many
         ' sessions have SalePointStatusID 1. MachineName keeps the bare name for the title bar.
         ' Because the WHERE clause tests SalePointStatusID, only machines with at least one such
         ' session are listed.
         Dim mySQL As String = "SELECT SettingLAutoID,CONCAT(tblSettingsL.ComputerName,' [',COUNT (SalePointStatusID)" +
                               ",']') AS ComputerName,COUNT (SalePointStatusID) AS MyCount,ComputerName AS MachineName" +
                               " FROM tblSettingsL LEFT OUTER JOIN tblSession ON tblSettingsL.SettingLAutoID=tblSession.MachineID " +
                               " WHERE IsDeleted=0 AND SalePointStatusID=1 AND tblSettingsL.IsDeleted=0" +
                               " GROUP BY SettingLAutoID,ComputerName ORDER BY ComputerName"
         Dim dt As DataTable = DB.ExecuteQuery(mySQL)

         Dim Choice As New LiveLineD20.ShowChoice("Remote Desktop", LiveLineD20.ShowChoice.FORM_MODE.SINGLE_SELECTION, dt, "SettingLAutoID", "ComputerName")
         Choice.ShowDialog()

         If Choice.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.Retrieved Then
            ' The chosen machine ID is looked up again in the same table to get its bare name and
            ' session count.
            _MachineID = Choice.GetResults.ReturnValue

            Dim myrows() As DataRow = dt.Select("SettingLAutoID='" & _MachineID & "'", "")
            If myrows.Length = 0 Then Exit Sub

            _MachineName = myrows(0)("MachineName")
            ' The title bar format here is the same one QuickLogin uses: user@machine followed by
            ' a count.
            Me.Text = "DordeRo [" & CurrentUser.UserTitle & "@" & _MachineName & "] " & myrows(0)("MyCount")

            ' Reloads the form with data for the chosen machine.
            POSRefresh(_MachineID, True)
         End If
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   ''' <summary>
   ''' Lists every section except the current one (held in lblSelectedSection.Tag), ordered by
   ''' SectionOrder. It then switches to the first sale point found in the chosen section, and does
   ''' nothing if that section has none.
   ''' </summary>
   Private Sub SelectSection(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Try
         Dim DT As DataTable = DB.FilterDataTable(objBuffer.GetSections, "SectionAutoID<>'" & lblSelectedSection.Tag & "'", "SectionOrder")
         Dim obj As LiveLineD20.ShowChoice = New LiveLineD20.ShowChoice("Select Section", LiveLineD20.ShowChoice.FORM_MODE.SINGLE_SELECTION, DT, "SectionAutoID", "SectionTitle")
         obj.ShowDialog()

         If obj.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.Retrieved Then
            Dim myrows() As DataRow = _SalePointView.GetSalePoints().Select("SectionAutoID='" & obj.GetResults.ReturnValue & "'")
            If myrows.Length > 0 Then _SalePointView.SelectSalePoint(myrows(0)("SessionAutoID").ToString)
         End If
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   Private Sub About(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click
      Dim frmAbout As LiveLineD20.About = New LiveLineD20.About
      frmAbout.ShowDialog()
      frmAbout = Nothing
   End Sub

   ''' <summary>
   ''' Lets another user log in over the current one and keeps the previous user if the login ends
   ''' with nobody logged in. The title bar is refreshed either way.
   ''' </summary>
   Private Sub QuickLogin()
      'Store Current User
      Dim MyLastUser As New UserInfo20
      ' The current user is kept here so it can be restored if the login dialog leaves CurrentUser
      ' logged out.
      MyLastUser = CurrentUser

      Dim objLogin As LiveLineD20.Login = New LiveLineD20.Login
      objLogin.ShowDialog()
      objLogin = Nothing

      If CurrentUser.IsLoggedIn = False Then
         CurrentUser = MyLastUser
      End If
      ' The title ends with the count of active sale points, in the same format RemoteDesktop
      ' uses.
      Me.Text = "DordeRo [" & CurrentUser.UserTitle & "@" & _MachineName & "] " & _SalePointView.GetActiveSalePointCount(Nothing)
   End Sub

   Private Sub ShowHideIcons(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblShowHide.Click
      Try
         ' lblShowHide.Tag holds the state. "1" means the icons are hidden and a click shows them;
         ' "-1" means they are shown and a click hides them. Any other Tag value does nothing. The
         ' last-invoice label is visible only while the icons are hidden.
         Select Case lblShowHide.Tag
            Case "1"
               pnlIcons.Visible = True
               lblShowHide.Tag = "-1"
               lblShowHide.Text = "4"
               ttPOS.SetToolTip(lblShowHide, "Hide Icons [Home]")
               lblLastInvoiceDetails.Visible = False
            Case "-1"
               pnlIcons.Visible = False
               lblShowHide.Tag = "1"
               lblShowHide.Text = "3"
               ttPOS.SetToolTip(lblShowHide, "Show Hidden Icons [Home]")
               lblLastInvoiceDetails.Visible = True
         End Select
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   ''' <summary>
   ''' Opens a management form chosen by the clicked label's Name. Each form is guarded by an access
   ''' right, or by admin authentication for settings, and a failed check exits before anything is
   ''' shown.
   ''' </summary>
   Private Sub LoadSubMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItemManegment.Click, lblAnalysis.Click, lblSetting.Click
      Dim objOpen As Label = sender
      Dim myform As Form = New Form

      Select Case objOpen.Name
         Case "lblAnalysis"
            'Validate Menu Right
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.ANALYSIS_ACCESS) Then Exit Sub
            myform = New AnalysisDashboard

         Case "lblItemManegment"
            'Validate Menu Right
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.ITEM_MANAGEMENT_ACCESS) Then Exit Sub
            myform = New ItemManagement(AppEnums.ITEMPOSMODE.DORDERO)

         Case "lblSetting"
            ' The settings form opens only if this authentication dialog returns Retrieved.
            Dim AuthenticateAdmin As New LiveLineD20.Authentication(390, True)
            AuthenticateAdmin.ShowDialog()

            If AuthenticateAdmin.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.Retrieved Then
               myform = New ManageSettings
            Else
               Exit Sub
            End If
         Case "lblManageSalePerson"
            'Validate Menu Right
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.MANAGE_STAFF_MEMBERS) Then Exit Sub
            myform = New LiveLineD20.ContactsManager(clsContactManager.ContactSubType.STAFF_MEMBER)

      End Select

      myform.ShowDialog()
      ' Setting Tag to "-1" forces ShowHideIcons to take its hide branch, so the icon panel is
      ' always hidden after a submenu closes.
      lblShowHide.Tag = "-1"
      ShowHideIcons(Nothing, Nothing)
      ' Reloads the current machine's data after the form closes, since the submenu may have
      ' changed items, settings or staff.
      POSRefresh(_MachineID, True)
      bPrintingPendingKOTs = False
   End Sub

   ''' <summary>
   ''' Prints the order tickets still pending for the invoice, using the current sale point's
   ''' section for the copy count and for whether to ask first. An empty grid prints nothing.
   ''' </summary>
   Private Sub OrderTicket(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOrderTicket.Click
      Try
         If dgvInvoiceDetails.Rows.Count = 0 Then Exit Sub
         Dim myrows() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
         Dim SectionID As Section = New Section(myrows(0))

         'Confirmation
         If SectionID.KOTPrintConfirmation Then
            Dim obj As New LiveLineD20.MessageBox2("Do You Want to Print Order Ticket?", "Print Order Ticket", LiveLineD20.MessageBox2.MessageIcons.QUESTION, bBeep, 10)
            obj.ShowDialog()
            ' Only No_Thanks cancels; any other result from the confirmation box goes on to print.
            If obj.GetResults = MyReturnType.No_Thanks Then Exit Sub
         End If


         ' The section's KOTPrintCount sets how many copies are printed.
         _Invoice30.PrintPendingOrderTickets(SectionID.KOTPrintCount, _Enivornment.Setting2)
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   Private Sub PaymentSettelment(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPay.Click
      Try
         ' The settlement dialog opens only for users holding the settlement right.
         If ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.SETTLEMENT_ACCESS) = False Then Exit Sub
         Dim obj As PaymentSettlement = New PaymentSettlement
         obj.ShowDialog()

      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   Private Sub txtUnitPrice_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUnitPrice.KeyDown
      ' Pressing Enter in the unit price box adds the item at once when the discount box is
      ' disabled. Otherwise focus moves to the discount box, where Enter adds the item.
      If e.KeyCode = Keys.Enter Then
         If txtDiscount.Enabled = False Then
            AddItemToInvoiceManually(Nothing)
         Else
            txtDiscount.Focus()
         End If
      End If
   End Sub

   Private Sub SelectMember(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMember.Click
      Try
         ' Only contacts with a non-empty membership number are offered, sorted by ContactTitle.
         Dim dt As DataTable = DB.FilterDataTable(objBuffer.GetMembers, "MembershipNumber<>''", "ContactTitle")
         Dim obj As New LiveLineD20.ShowSearch("Select Member", dt, "Membership Number", "Member Name", "ContactManagerAutoID", "MembershipNumber", "ContactTitle")
         obj.ShowDialog()

         If obj.GetResults.ReturnColumnID = Nothing Then Exit Sub

         Dim iMemberDiscount As Double = Val(objBuffer.GetCaption(objBuffer.GetMembers, "ContactManagerAutoID", obj.GetResults.ReturnColumnID, "DefaultDiscount", False).ToString)

         ' The guest label shows the member's name (ReturnColumnValue2, the ContactTitle column)
         ' and its Tag keeps the contact ID. Both are then saved to the current sale point's
         ' session.
         lblGuestName.Text = obj.GetResults.ReturnColumnValue2
         lblGuestName.Tag = obj.GetResults.ReturnColumnID
         _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, lblGuestName.Text, lblGuestName.Tag, 1)
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   Private Sub SelectGuest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGuestName.Click
      SelectGuestName()
   End Sub

   ''' <summary>
   ''' Sets a free-text guest name. Clearing the name also clears the linked member ID in the Tag.
   ''' Typing a different name keeps any existing Tag.
   ''' </summary>
   Private Sub SelectGuestName()
      Try
         Dim CustomerName As String = lblGuestName.Text.ToString
         Dim obj As New LiveLineD20.SingleLineInput("Customer Name", lblGuestName.Text.ToString)
         obj.ShowDialog()

         ' Nothing is saved if the name is unchanged; in VB an empty string also equals Nothing
         ' here.
         If CustomerName = obj.GetResult Then Exit Sub

         lblGuestName.Text = obj.GetResult
         If lblGuestName.Text = Nothing Then lblGuestName.Tag = Nothing

         _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, lblGuestName.Text, lblGuestName.Tag, 1)
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   Private Sub lblPercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPercent.Click
      Try
         ' Switches the discount unit between percent and rupees. The Tag keeps the matching
         ' PrecentageAmountModeID.
         If lblPercent.Text = "%" Then
            lblPercent.Text = "Rs"
            lblPercent.Tag = AppEnums.PrecentageAmountModeID.AMOUNT
         Else
            lblPercent.Text = "%"
            lblPercent.Tag = AppEnums.PrecentageAmountModeID.PERCENTAGE
         End If
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   Private Sub txtDiscount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDiscount.KeyDown
      If e.KeyCode = Keys.Enter Then
         AddItemToInvoiceManually(Nothing)
      End If
   End Sub

   Private Sub cmdSaveDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveDetails.Click
      AddItemToInvoiceManually(Nothing)
   End Sub

   ''' <summary>
   ''' Applies one discount to the whole invoice, but only when QuickPrint is on. The first
   ''' discount-applicable row's percentage is used as the dialog's starting value; if no row is
   ''' applicable, myrows(0) raises an exception that the Catch reports.
   ''' </summary>
   Private Sub SetDiscountOnInvoice(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDiscountCaption.Click
      Try
         If Not objSetting.LocalSetting.QuickPrint Then Exit Sub
         If _Invoice30.GetInvoiceDetails.Rows.Count = 0 Then Exit Sub
         Dim myrows() As DataRow = _Invoice30.GetInvoiceDetails.Select("DiscountApplicable=1")
         Dim NewDiscount As New frmDiscount("Discount", myrows(0)("DiscountPercentage"))
         NewDiscount.ShowDialog()

         Dim myResults As frmDiscount.MyResults
         myResults = NewDiscount.GetResults
         If myResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.Retrieved Then Exit Sub

         Dim NewDiscountValue As Double = myResults.DiscountValue
         Select Case myResults.DiscountType
            Case AppEnums.PrecentageAmountModeID.AMOUNT
               'verify amount
               If NewDiscountValue > Val(_Invoice30.GetInvoiceDetails.Compute("SUM(ItemAmount)", "DiscountApplicable=1").ToString) Then NewDiscountValue = 0
               ' Each applicable row gets an equal whole-number share. The rounding remainder goes
               ' to the first row: 100 over 3 rows gives 34, 33 and 33.
               Dim Quantity As Double = Int(NewDiscountValue / myrows.Length)

               'Check rounding 
               Dim Mismach As Double = NewDiscountValue - Quantity * myrows.Length

               For Each obj As DataRow In myrows
                  obj("DiscountAmount") = Quantity + Mismach
                  obj("DiscountPercentage") = 0
                  ' The remainder is cleared after the first row, so only that row receives it.
                  Mismach = 0
               Next

            Case AppEnums.PrecentageAmountModeID.PERCENTAGE
               'Validate Precentage
               If NewDiscountValue > 99 Then NewDiscountValue = 0
               For Each myrow As DataRow In _Invoice30.GetInvoiceDetails.Rows
                  myrow("DiscountPercentage") = NewDiscountValue
               Next
         End Select

         ' The totals are recalculated in the chosen mode after the row values are written.
         _Invoice30.DoInvoiceCalculation(myResults.DiscountType)
      Catch ex As Exception
         ShowError(Err)
      End Try
   End Sub

   ''' <summary>
   ''' Searches the current price list's items, optionally filtered by MyCondition. The result is
   ''' either added to the invoice at once by item ID or loaded by item code, depending on the
   ''' global AddItemOnEnter setting.
   ''' </summary>
   Private Sub FindItems(Optional ByVal MyCondition As String = Nothing)
      Dim osConds As ShowSearch

      ' An empty condition also equals Nothing in VB, so it uses the unfiltered search.
      If MyCondition = Nothing Then
         osConds = New ShowSearch("Item", _ItemView.GetCurrentPriceListItems, "Item Code", "Item Name", "ItemDAutoID", "ItemCode", "FullItemName")
      Else
         osConds = New ShowSearch("Item", _ItemView.GetCurrentPriceListItems, "Item Code", "Item Name", "ItemDAutoID", "ItemCode", "FullItemName", , MyCondition)
      End If

      osConds.ShowDialog()

      If osConds.GetResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.Retrieved Then
         ' If the search is cancelled, focus returns to the item code box for the next entry.
         txtItemCode.Focus()
      Else

         If objSetting.GlobalSetting.AddItemOnEnter Then
            AddItemToInvoiceManually(osConds.GetResults.ReturnColumnID)
         Else
            ' ReturnColumnValue1 is the ItemCode column, the first display column given to the
            ' search.
            LoadItems(osConds.GetResults.ReturnColumnValue1)
         End If
      End If
   End Sub

End Class
