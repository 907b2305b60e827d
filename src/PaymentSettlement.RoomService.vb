' Settles the loaded invoice against a hotel room booking when the room service label is clicked.
' The handler lists rows from DwellBooking, lets the user choose one and confirm, then totals the
' group's non-deleted invoice lines. It marks objPaymentSettlement as fully paid by room service
' and saves it. It then posts a billing detail row into the configured DwellInn database and
' reloads the transaction list.
Imports LiveLineD20

Partial Public Class PaymentSettlement
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Invoice being settled; the handler reads its group, number, date and net amount and
    ''' overwrites its payment fields.
    ''' </summary>
    Private objPaymentSettlement As Settlement30


    Private Sub SettleRoomService(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRoomService.Click
        Try
            ' With no DwellInn database name there is nowhere to post the charge, so the handler
            ' leaves before changing anything.
            If objSetting.GlobalSetting.DwellInnDatabase = Nothing Then Exit Sub
            ' Nothing compares as zero here, so an empty search grid ends the handler.
            If dgvSearch.Rows.Count = Nothing Then
                Exit Sub
            End If
            ' Stops an invoice that is already settled from being posted to a room a second time.
            If objPaymentSettlement.IsSettled Then Exit Sub


            Dim objData As DataTable = Nothing
            Dim objDT As DataTable
            Dim objDR As DataRow
            Dim sSQL As String
            Dim iIndex As Short

            Dim dtInvoice As DataTable
            Dim iTotalVAT As Double, iTotalServiceTax As Double, iTotalServiceCharge As Double, iTotalDiscount As Double, _
            iTotalItemValue As Double
            '-- Dwellinn Booking Table
            sSQL = "SELECT * FROM DwellBooking"
            objData = DB.ExecuteQuery(sSQL)
            If objData.Rows.Count = 0 Then Exit Sub
            '---- Select the appropriate Room
            Dim frm As New ShowChoice("Room Service", ShowChoice.FORM_MODE.FORM, objData, "BookingAutoID", "BookingDetails", True, True, Nothing)
            frm.ShowDialog()
            Dim MyResult As ShowChoice.MyResults = frm.GetResults
            If MyResult.ReturnType = DLLObjects.MyReturnType.CANCEL Then Exit Sub
            Dim objMessageBox As New MessageBox2("Are you sure you want to Settle the Invoice " & objPaymentSettlement.InvoiceNumber & " to " & frm.GetResults.ReturnTitle & "?", "Payment Settlement", MessageBox2.MessageIcons.CONFIRM_REQUEST)
            objMessageBox.ShowDialog()
            If objMessageBox.GetResults = DLLObjects.MyReturnType.CANCEL Then Exit Sub
            ' Finds the chosen booking again by its BookingAutoID so that its BookingMAutoID and
            ' BookingAutoID can go into the billing row.
            objDR = objBuffer.GetRow(objData, "BookingAutoID='" & frm.GetResults.ReturnValue & "'")
            If objDR Is Nothing Then Exit Sub


            ' Nothing sets the Short to 0, and that value is written as ServiceID.
            iIndex = Nothing
            sSQL = "SELECT * FROM tblInvoice30 WHERE IsDeleted=0 AND GroupAutoID='" & Replace(objPaymentSettlement.GroupAutoID, "'", "''") & "'"
            dtInvoice = DB.ExecuteQuery(sSQL)
            ' On an empty table SUM yields DBNull, whose text is empty, so Val gives 0; lines with
            ' VAT 12.5 and 7.5 give 20.
            iTotalVAT = Val(dtInvoice.Compute("SUM(VATAmount)", "").ToString)
            iTotalServiceTax = Val(dtInvoice.Compute("SUM(ServiceTaxAmount)", "").ToString)
            iTotalServiceCharge = Val(dtInvoice.Compute("SUM(ServiceChargeAmount)", "").ToString)
            iTotalDiscount = Val(dtInvoice.Compute("SUM(DiscountAmount)", "").ToString)
            iTotalItemValue = Val(dtInvoice.Compute("SUM(ItemAmount)", "").ToString)

            ' The whole net amount moves to room service and every other tender is cleared, so the
            ' record shows a single settlement type.
            objPaymentSettlement.IsSettled = True
            objPaymentSettlement.PaidRoomService = objPaymentSettlement.NetPaidAmount
            objPaymentSettlement.PaidCashAmount = Nothing
            objPaymentSettlement.PaidComplementary = Nothing
            objPaymentSettlement.PaidCoupon = Nothing
            objPaymentSettlement.PaidCreditCard = Nothing
            objPaymentSettlement.PaidCreditOnly = Nothing
            objPaymentSettlement.PaidMembershipCard = Nothing
            objPaymentSettlement.PaidOtherAmount = Nothing
            objPaymentSettlement.PaidCoupon = Nothing
            objPaymentSettlement.SettlementTypeID = AppEnums.SettlementTypeID.ROOM_SERVICE
            objPaymentSettlement.Narration = frm.GetResults.ReturnTitle
            ' The settlement is saved before the billing insert, so an error in the insert still
            ' leaves it marked settled.
            objPaymentSettlement.Update()

            ' Doubling ] keeps the database name inside its brackets. The transaction time is the
            ' invoice date at 23:59, while the update time comes from the database clock.
            sSQL = "INSERT INTO " & "[" & Replace(objSetting.GlobalSetting.DwellInnDatabase, "]", "]]") & "]" & _
            ".[SL_BillingDetails](BillingDetailsAutoID,TransactionNumber,TransactionDateTime,UpdateDateTime,TransactionReferenceAutoID," & _
            "ReferenceMAutoID,ReferenceDAutoID,ServiceID,ServiceUnitPrice,ServiceApplicableCharges,VAT,ServiceTax,ServiceCharge,LuxaryTax," & _
            "DiscountAmount,TransactionAmount,Narration,CompanyAutoID,LocationAutoID,AuthenticationSignature,IsDeleted) VALUES(" & _
            "'" & System.Guid.NewGuid.ToString & "','" & Replace(objPaymentSettlement.InvoiceNumber, "'", "''") & "','" & LiveLineD20.LiveLine20Functions.FormatText(objPaymentSettlement.InvoiceDate) & " 23:59" & "'," & _
            "'" & Format(DB.GetDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Replace(objPaymentSettlement.GroupAutoID, "'", "''") & "','" & Replace(objDR.Item("BookingMAutoID").ToString, "'", "''") & _
            "','" & Replace(objDR.Item("BookingAutoID").ToString, "'", "''") & "'," & iIndex & "," & iTotalItemValue & "," & iTotalItemValue & "," & iTotalVAT & "," & _
            iTotalServiceTax & "," & iTotalServiceCharge & ",0," & iTotalDiscount & "," & objPaymentSettlement.NetPaidAmount & ",'" & _
            Replace(objPaymentSettlement.InvoiceNumber, "'", "''") & "','" & DLLObjects.CurrentUser.OrganizationID & "','" & DLLObjects.CurrentUser.LocationID & _
            "','" & DLLObjects.CurrentUser.LoginInfo.AuthenticationSignature & "',0)"
            DB.ExecuteQuery(sSQL)

            ' Reloads the list so the settled invoice shows its new state before the completion
            ' message.
            LoadTransactions(Settlement30.SearchMode.LOAD)
            objMessageBox = New MessageBox2("Invoice Setteled to Room Service.", "", MessageBox2.MessageIcons.COMPLETE)
            objMessageBox.ShowDialog()

        Catch ex As Exception
            ' Any failure in the queries, dialogs or save is shown through the shared error
            ' display.
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

End Class
