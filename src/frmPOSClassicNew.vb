' Drives the point-of-sale screen's billing work: printing an invoice, cancelling an order ticket,
' stepping an item's quantity, refreshing the screen on a timer and printing queued order tickets.
' Printing runs in this order: an optional cash-drawer prompt, the lookup of the current sale
' point's section, a home-delivery check, a permit lookup, an optional summary dialog, and finally
' a print call on _Invoice30 with the chosen invoice type. The handlers share _CurrentSalePoint,
' objSetting, objBuffer and the views and invoice engine that POSRefresh builds. POSRefresh must
' have run with reinitialisation before the other handlers use _Invoice30, _SalePointView or
' _ItemView. The bPrintingPendingKOTs flag keeps timer ticks from starting a second pending-ticket
' run while one is in progress.
Imports System.Text
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Imports DordeRo.AppEnums

Partial Public Class frmPOSClassic
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    #Region "Types"

    #End Region 'Types

    #Region "Member Variables"

    #End Region 'Member Variables

    #Region "Controls"

    #End Region 'Controls

    #Region "Properties"

    #End Region 'Properties

#End Region 'Declarations

#Region "Events"

    ''' <summary>
    ''' Prints the current sale point's invoice. It returns early at each check that fails, and most
    ''' of those returns leave the entry fields as they are.
    ''' </summary>
    Private Sub PrintInvoice(ByVal sender As Object, ByVal e As EventArgs) Handles lblPrint.Click
        Try
            If dgvInvoiceDetails.Rows.Count = 0 Then Return

            ' With Setting6 off, the cash drawer is offered first. Commas are removed before Val
            ' reads the net pay, because Val stops at the first comma: "1,250.50" would give 1
            ' instead of 1250.5.
            If _Enivornment.Setting6 = False Then
                Dim ob As New LiveLineD20.CashDrawer(Val(lblNetPay.Text.Replace(",", "")))
                ob.ShowDialog()
                Dim ret As LiveLineD20.CashDrawer.MyResults = ob.GetResults
                If ret.ReturnType = MyReturnType.OperationCancelled Then Return
            End If

            ' The section of the current sale point supplies its type, print counts, order-ticket
            ' options and settlement type for every later step.
            Dim dr() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
            Dim osec As New Section(dr(0))
            If osec.SectionAutoID = Nothing Then Return
            '<=CheckParcel
            If osec.SectionTypeID = SectionType.HOME_DELIVERY Then
                ' Quotes in the session ID are doubled before it goes into the SQL. If no live
                ' parcel tag exists for a home-delivery session, the HomeDelivery dialog must
                ' yield one, or printing stops. Its guest name is then stored with an empty
                ' reference and a guest count of 1.
                Dim myString As String = "SELECT * FROM tblParcelTag WHERE SessionAutoID='" & Replace(_CurrentSalePoint.SessionAutoID, "'", "''") & "' AND IsDeleted=0"
                Dim dtParcelTag As DataTable = DB.ExecuteQuery(myString)
                If dtParcelTag.Rows.Count = 0 Then
                    Dim HomeDelivery As New HomeDelivery(_CurrentSalePoint.SessionAutoID, _CurrentSalePoint.SalePointTitle)
                    HomeDelivery.ShowDialog()
                    Dim objHomeDelivery As HomeDelivery.MyResults = HomeDelivery.GetResult
                    If objHomeDelivery.ParcelTagAutoID = Nothing Then Return
                    _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, objHomeDelivery.GuestName, "", 1)
                End If
            End If
            '=>
            Dim PermitAutoID As String = Nothing

            Dim dblAmount As Double = 0
            ' The quick path needs the QuickPrint setting and a non-null sender. Calling with
            ' Nothing as the sender therefore always goes through the summary dialog.
            If (objSetting.LocalSetting.QuickPrint And CBool(Not sender Is Nothing)) <> 0 Then
                PermitAutoID = GetPermitInformationAutoID()
                ' With permit checking on and the invoice needing a permit for the configured
                ' group, a missing permit ID stops the print before anything is sent.
                If objSetting.GlobalSetting.CheckPermit And _Invoice30.IsPermitRequired(objSetting.GlobalSetting.PermitRequiredGroupID) = True And PermitAutoID = Nothing Then
                    Dim objMessageBox As New MessageBox2("Permit Information Not Available!", "Permit Required", MessageBox2.MessageIcons.FAIL, bBeep, 10, Nothing, False)
                    objMessageBox.ShowDialog()
                    Return
                End If
                ' When AutoPrintKOT is set, pending order tickets are printed before the invoice.
                If osec.AutoPrintKOT <> 0 Then _Invoice30.PrintPendingOrderTickets(osec.KOTPrintCount, _Enivornment.Setting2)
                ' Quick print uses the engine's current details, never skips printing and has no
                ' narration. The amount it returns feeds the cash drawer for cash auto-settlement.
                dblAmount = _Invoice30.PrintInvoice(_Invoice30.GetInvoiceDetails, _CurrentSalePoint, InvoiceTypeID.STANDARD, False, osec.AutoSettelmentTypeID, PermitAutoID, osec.InvoicePrintCount, "")
                If osec.AutoSettelmentTypeID = AutoSettlementType.CASH And _Enivornment.Setting6 = False Then
                    Dim ob As New LiveLineD20.CashDrawer(dblAmount)
                    ob.ShowDialog()
                End If
                Return
            End If
            ' The summary dialog receives the tax-on-discount flags, rounding settings, guest
            ' details and the section's SkipServiceCharge. It returns the edited invoice table,
            ' the chosen print type and the guest data.
            Dim objInvoiceSummary As New InvoiceSummary(_Invoice30.GetInvoiceDetails, _Invoice30.ApplyVATOnDiscountedAmount, _Invoice30.ApplyServiceTaxOnDiscountedAmount, _Invoice30.ApplyServiceChargeOnDiscountedAmount, _CurrentSalePoint.GuestReferenceAutoID, _CurrentSalePoint.GuestName, _CurrentSalePoint.GuestCount, objSetting.GlobalSetting.NetAmountRoundTypeID, objSetting.GlobalSetting.NetAmountRoundingDigits, objSetting.GlobalSetting.TaxAmountRoundingDigits, osec.SkipServiceCharge)
            objInvoiceSummary.ShowDialog()
            ' Lets the form repaint after the modal dialog closes, before the print work begins.
            Application.DoEvents()
            Dim objReturn As InvoiceSummary.PrintScreenResults = objInvoiceSummary.GetResults
            ' Guest details from the dialog are saved before the close check, so edits made there
            ' are kept even when the user closes without printing.
            _SalePointView.SetGuestDetails(_CurrentSalePoint.SessionAutoID, objReturn.GuestName, objReturn.GuestReferenceAutoID, objReturn.GuestCount)

            If objReturn.ReturnType = InvoiceSummary.MyScreenReturnType.RETURN_CLOSE Then Return

            Select Case objReturn.ReturnType
                Case InvoiceSummary.MyScreenReturnType.PRINT_STANDARD
                    ' A permit chosen in the summary dialog is used first. Otherwise the usual
                    ' lookup runs, which may itself open the permit dialog.
                    If objReturn.PermitAutoID = Nothing Then
                        PermitAutoID = GetPermitInformationAutoID()
                    Else
                        PermitAutoID = objReturn.PermitAutoID
                    End If
                    If objSetting.GlobalSetting.CheckPermit And _Invoice30.IsPermitRequired(objSetting.GlobalSetting.PermitRequiredGroupID) = True And PermitAutoID = Nothing Then
                        Dim objMessageBox As New MessageBox2("Permit Information Not Available!", "Permit Required", MessageBox2.MessageIcons.FAIL, bBeep, 10, Nothing, False)
                        objMessageBox.ShowDialog()
                        Return
                    End If
                    If osec.AutoPrintKOT <> 0 Then _Invoice30.PrintPendingOrderTickets(osec.KOTPrintCount, _Enivornment.Setting2)
                    dblAmount = _Invoice30.PrintInvoice(objReturn.InvoiceTable, _CurrentSalePoint, InvoiceTypeID.STANDARD, objReturn.SkipPrint, osec.AutoSettelmentTypeID, PermitAutoID, osec.InvoicePrintCount, "")
                    If osec.AutoSettelmentTypeID = AutoSettlementType.CASH And _Enivornment.Setting6 = False Then
                        Dim ob As New LiveLineD20.CashDrawer(dblAmount)
                        ob.ShowDialog()
                    End If
                Case InvoiceSummary.MyScreenReturnType.PRINT_NON_CHARGEABLE
                    If objReturn.PermitAutoID = Nothing Then
                        PermitAutoID = GetPermitInformationAutoID()
                    Else
                        PermitAutoID = objReturn.PermitAutoID
                    End If
                    If objSetting.GlobalSetting.CheckPermit And _Invoice30.IsPermitRequired(objSetting.GlobalSetting.PermitRequiredGroupID) = True And PermitAutoID = Nothing Then
                        Dim objMessageBox As New MessageBox2("Permit Information Not Available!", "Permit Required", MessageBox2.MessageIcons.FAIL, bBeep, 10, Nothing, False)
                        objMessageBox.ShowDialog()
                        Return
                    End If
                    If osec.AutoPrintKOT <> 0 Then _Invoice30.PrintPendingOrderTickets(osec.KOTPrintCount, _Enivornment.Setting2)
                    ' Non-chargeable invoices use the section's print count only when
                    ' PrintNCOrderTicket is on. Otherwise the count is 0.
                    If objSetting.GlobalSetting.PrintNCOrderTicket Then
                        _Invoice30.PrintInvoice(objReturn.InvoiceTable, _CurrentSalePoint, InvoiceTypeID.NON_CHARGEABLE, objReturn.SkipPrint, osec.AutoSettelmentTypeID, PermitAutoID, osec.InvoicePrintCount, objReturn.Narration)
                    Else
                        _Invoice30.PrintInvoice(objReturn.InvoiceTable, _CurrentSalePoint, InvoiceTypeID.NON_CHARGEABLE, objReturn.SkipPrint, osec.AutoSettelmentTypeID, PermitAutoID, 0, objReturn.Narration)
                    End If
                Case InvoiceSummary.MyScreenReturnType.PRINT_COMPLEMENTARY
                    If objReturn.PermitAutoID = Nothing Then
                        PermitAutoID = GetPermitInformationAutoID()
                    Else
                        PermitAutoID = objReturn.PermitAutoID
                    End If
                    If objSetting.GlobalSetting.CheckPermit And _Invoice30.IsPermitRequired(objSetting.GlobalSetting.PermitRequiredGroupID) = True And PermitAutoID = Nothing Then
                        Dim objMessageBox As New MessageBox2("Permit Information Not Available!", "Permit Required", MessageBox2.MessageIcons.FAIL, bBeep, 10, Nothing, False)
                        objMessageBox.ShowDialog()
                        Return
                    End If
                    If osec.AutoPrintKOT <> 0 Then _Invoice30.PrintPendingOrderTickets(osec.KOTPrintCount, _Enivornment.Setting2)
                    _Invoice30.PrintInvoice(objReturn.InvoiceTable, _CurrentSalePoint, InvoiceTypeID.COMPLEMENTRY, objReturn.SkipPrint, osec.AutoSettelmentTypeID, PermitAutoID, osec.InvoicePrintCount, objReturn.Narration)
                Case InvoiceSummary.MyScreenReturnType.PRINT_VOID
                    ' Void invoices skip the permit lookup and pending order tickets, and pass a
                    ' print count of 0.
                    PermitAutoID = Nothing
                    _Invoice30.PrintInvoice(objReturn.InvoiceTable, _CurrentSalePoint, InvoiceTypeID.VOID, objReturn.SkipPrint, osec.AutoSettelmentTypeID, PermitAutoID, 0, objReturn.Narration)
                Case InvoiceSummary.MyScreenReturnType.RETURN_CLOSE   'StayOnTheScreen
                    Return
            End Select

            ' dblAmount is set only by the print branch, which opens its own cash drawer. For the
            ' complimentary, remarks and void results it is still 0 here.
            If osec.AutoSettelmentTypeID = AutoSettlementType.CASH And _Enivornment.Setting6 = False And objReturn.ReturnType <> InvoiceSummary.MyScreenReturnType.PRINT_STANDARD Then
                Dim ob As New LiveLineD20.CashDrawer(dblAmount)
                ob.ShowDialog()
            End If

            ' Clears the entry fields and guest label, then puts focus back on the item code for
            ' the next order.
            txtItemCode.Text = Nothing
            cmbMenuItem.Text = Nothing
            txtItemQuantity.Text = Nothing
            txtUnitPrice.Text = Nothing
            lblGuestName.Text = Nothing
            lblGuestName.Tag = Nothing
            chbSkipPrint.Checked = False
            txtItemCode.Focus()

        Catch ex As Exception

            ' Errors are reported through the Err object rather than the caught exception.
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when permit checking is off or the invoice needs no permit for the
    ''' configured group. Otherwise it tries the buffered permit ID when AutoPermit is on, and falls
    ''' back to the permit dialog.
    ''' </summary>
    Private Function GetPermitInformationAutoID() As String
        If Not objSetting.GlobalSetting.CheckPermit Then Return Nothing
        If _Invoice30.IsPermitRequired(objSetting.GlobalSetting.PermitRequiredGroupID) = False Then Return Nothing
        Dim strAutoID As String = Nothing

        If objSetting.GlobalSetting.AutoPermit Then
            strAutoID = objBuffer.GetPermitAutoID
            ' A non-empty buffered ID is returned at once, so the dialog opens only when the
            ' buffer has none.
            If strAutoID <> Nothing Then Return strAutoID
        End If

        Dim oPermit As New ManagePermitInformation()
        oPermit.ShowDialog()
        Dim ret As ManagePermitInformation.MyReturnResults = oPermit.GetResult
        ' The dialog's ID is returned as given. Callers treat Nothing as a missing permit.
        strAutoID = ret.ReturnAutoID
        Return strAutoID
    End Function

    ''' <summary>
    ''' Cancels the order ticket of the selected grid row after access and state checks and a
    ''' confirmation.
    ''' </summary>
    Private Sub CancelOrderTicket(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDeleteOrderTicket.Click
        Try
            If dgvInvoiceDetails.Rows.Count = 0 Then Return
            Dim dr() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
            Dim osec As New Section(dr(0))
            ' The row's status text is converted to KOTStatusID. A status above 0 needs the
            ' after-printing cancel right instead of the ordinary one.
            Dim Status As KOTStatusID = dgvInvoiceDetails.Item("colOTStatusID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString
            If Status > 0 Then
                If ApplicationEssential.CheckAccessRight(AccessRights.POS_CANCEL_ORDER_TICKET_AFTER_PRINTING, False, False) = False Then Return
            Else
                If ApplicationEssential.CheckAccessRight(AccessRights.POS_CANCEL_ORDER_TICKET, False, False) = False Then Return
            End If

            ' The section's cancellation state is the highest status that may still be cancelled.
            ' For example, a state of 1 refuses a ticket at status 2.
            If Status > osec.KOTCancellationStateID Then
                Dim ob1 As New MessageBox2("Order ticket cannot be Cancelled.", "Cancel Order Ticket", MessageBox2.MessageIcons.STOP, bBeep, 10, Nothing, False)
                ob1.ShowDialog()
                Return
            End If

            Dim ob As New MessageBox2("Are you sure you want to cancel this Order Ticket?", "Cancel Order Ticket", MessageBox2.MessageIcons.QUESTION, bBeep, 10, Nothing, False)
            ob.ShowDialog()
            If ob.GetResults = MyReturnType.OperationSuccess_Yes Then
                ' Whether a cancelled ticket is printed comes from the section, and whether the
                ' whole batch is cancelled comes from the global setting.
                _Invoice30.CancelOrderTicket(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString, osec.PrintOrderCanceledTicket, objSetting.GlobalSetting.CancelBatchOrderTicket)
            End If
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Both quantity labels share this handler. The new quantity is the selected row's quantity
    ''' combined with the clicked label's Tag.
    ''' </summary>
    Private Sub QuantityChange(ByVal sender As Object, ByVal e As EventArgs) Handles lblIncreaseQuantity.Click, lblDecreaseQuantity.Click
        Try
            If dgvInvoiceDetails.RowCount = 0 Then Return
            Dim Quantity As String = dgvInvoiceDetails.Item("colItemQuantity", dgvInvoiceDetails.CurrentRow.Index).Value + CType(sender, Label).Tag
            ' A result that Val reads as zero or below is ignored, so decreasing never removes the
            ' row.
            If Val(Quantity) <= 0 Then Return
            _Invoice30.UpdateInvoiceRow(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString, Quantity, POS2Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, True, PrecentageAmountModeID.AMOUNT)
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Timed refreshes skip reinitialisation, so settings and the item view stay as they are.
    ''' Pending tickets are printed only when no earlier run is still active.
    ''' </summary>
    Private Sub AutoRefreshOnTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPOS.Tick
        POSRefresh(_MachineID, False)
        If Not bPrintingPendingKOTs Then PrintPendingKOTS()
    End Sub

    Private Sub RefreshScreen(ByVal sender As Object, ByVal e As EventArgs) Handles lblRefresh.Click
        ' Switches the timed refresh on or off; its interval is set from the label's menu.
        _AutoRefresh = Not _AutoRefresh
        tmrPOS.Enabled = _AutoRefresh
        ' Turning auto refresh on also refreshes at once, rather than waiting a full interval.
        If _AutoRefresh Then POSRefresh(_MachineID, False)
    End Sub

    ''' <summary>
    ''' When ReInitializeSettings is True, it rebuilds the buffer, settings, printer object, invoice
    ''' engine and item view. When False, it only updates the date label and the sale point view.
    ''' </summary>
    Private Sub POSRefresh(ByVal MachineID As String, Optional ByVal ReInitializeSettings As Boolean = True)
        Try
            If ReInitializeSettings Then
                objBuffer.Refresh()
                objSetting = New Settings(MachineID)
                MyPrint40 = New LiveLineD20.Print40
            End If

            ' The current session ID is kept so the same sale point can be selected again once the
            ' view is rebuilt.
            Dim SessionAutoID As String = _CurrentSalePoint.SessionAutoID
            ' The date shown comes from the database server, not from the local clock.
            _MyTodaysDate = DB.GetDateTime(0)
            lblCheckInDateTime.Text = Format(_MyTodaysDate, "dd MMM yyyy HH:mm").ToString
            If ReInitializeSettings Then _Invoice30 = New POS2Invoice30(objSetting.LocalSetting.DefaultItemQuantity, objSetting.GlobalSetting.VATOnDiscountedAmount, objSetting.GlobalSetting.ServiceTaxOnDiscountedAmount, objSetting.GlobalSetting.ServiceChargeOnDiscountedAmount, POS2Invoice30.SortItemViewBy.INSERTION_DATE_TIME, objSetting.GlobalSetting.TaxAmountRoundingDigits, objSetting.GlobalSetting.NetAmountRoundingDigits, objSetting.GlobalSetting.NetAmountRoundTypeID, objSetting.GlobalSetting.InvoiceNumberStrategyID)
            _SalePointView = New POS2SalePointView(MySalePointCollection.Count, MachineID, _SectionAutoID)
            ' With no sale points, the section manager opens and the form closes. Nothing after
            ' this point runs.
            If _SalePointView.GetSalePoints(Nothing).Rows.Count = 0 Then
                Dim objManageSection As New ManageSection()
                objManageSection.ShowDialog()
                Me.Close()
                Return
            End If

            If ReInitializeSettings Then
                _ItemView = New POS2Items20(10, 1, objSetting.LocalSetting.ShowCategory)
                ' With no items, the item management submenu opens and the form closes.
                If _ItemView.GetItems.Rows.Count = 0 Then LoadSubMenu(lblItemManegment, Nothing) : Me.Close() : Return
            End If

            _SalePointView.GetPage(POS2SalePointView.PageType.SAME_PAGE, Nothing)

            If ReInitializeSettings Then
                Dim dr() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
                Dim osec As New Section(dr(0))

                _ItemView.Refresh()
                ' The item view's prices follow the price list of the current sale point's
                ' section.
                _ItemView.SetPriceList = osec.PriceListID
                _ItemView.GetGroupPage(POS2Items20.PageType.SAME_PAGE)
            End If
            _SalePointView.SelectSalePoint(SessionAutoID)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Changes the auto-refresh interval. This only works while auto refresh is on and needs the
    ''' refresh-timer access right.
    ''' </summary>
    Private Sub SetRefreshTimeInterval(ByVal sender As Object, ByVal e As EventArgs) Handles tsmSetRefreshTime.Click
        Try
            If _AutoRefresh = False Then Return
            If ApplicationEssential.CheckAccessRight(AccessRights.SET_REFRESH_TIMER, True, False) = False Then Return
            ' The interval is shown and entered in minutes, converted from the timer's
            ' milliseconds.
            Dim obj As New NumericInputBox("Auto Refresh Time", CStr(tmrPOS.Interval() / 60000), Nothing)
            obj.ShowDialog()
            If obj.GetResults.ReturnType = MyReturnType.OperationSuccess_OK Then
                tmrPOS.Stop()
                ' An entry of 0 falls back to one minute. Otherwise, for example, 2.5 minutes
                ' becomes 150000 ms.
                If obj.GetResults.ReturnValue = 0 Then
                    tmrPOS.Interval = 60000
                Else
                    tmrPOS.Interval = Int(obj.GetResults.ReturnValue * 60000)
                End If
                ' Stopping and restarting the timer makes the new interval count from now.
                tmrPOS.Start()
            End If

        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    ''' <summary>
    ''' Prints this machine's unprinted, undeleted pending order tickets one copy each, then marks
    ''' them printed in a single batch.
    ''' </summary>
    Private Sub PrintPendingKOTS()
        ' The flag is set before any work and cleared in Finally, so the timer can start a later
        ' run even after an error.
        bPrintingPendingKOTs = True
        Try
            Dim sqlQuery As String = "SELECT * FROM tblPendingOrderTickets WHERE IsDeleted=0 AND IsPrinted=0 AND MachineID='" & Replace(_MachineID, "'", "''") & "'"
            Dim dt As DataTable = DB.ExecuteQuery(sqlQuery)
            Dim mystringbuilder As New StringBuilder
            For Each dr As DataRow In dt.Rows
                _Invoice30.PrintOrderTicket(dr.Item("SessionAutoID"), dr.Item("OrderTicketNumber"), 1, Nothing)
                ' Each update starts with a semicolon so all of them can be appended into one
                ' batch.
                sqlQuery = ";UPDATE tblPendingOrderTickets SET IsPrinted=1 WHERE PendingOrderTicketAutoID='" & Replace(dr.Item("PendingOrderTicketAutoID").ToString, "'", "''") & "'"
                mystringbuilder.Append(sqlQuery)
            Next
            sqlQuery = mystringbuilder.ToString
            ' The batch runs only after every ticket has printed, and is skipped when no rows were
            ' found.
            If sqlQuery <> Nothing Then DB.Execute(sqlQuery)
        Catch ex As Exception
            ShowError(Err())
        Finally
            bPrintingPendingKOTs = False
        End Try
    End Sub

#End Region 'Events

End Class
