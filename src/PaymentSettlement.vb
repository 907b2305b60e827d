' Drives a payment settlement screen where a grid lists invoice settlements and a detail pane
' edits the selected one. LoadTransactions binds the grid and labels each row's status.
' SetDataToControls then rebuilds the shared objPaymentSettlement for the current row, and
' SetPaymentDetails copies it into the pane. PaymentCalculation keeps the cash label equal to
' iNetAmount minus the other amount boxes. SettlePayment and SettleVoid check access rights and
' input, then both pass into SettlePaymentDetails, which writes the object, updates invoice rows
' and vouchers, and refreshes the grid. iNetAmount must be set before the amount boxes change,
' because each box change recomputes cash from it.
Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects
Imports DordeRo.AppEnums

Partial Public Class PaymentSettlement
    Inherits Form

    ''' <summary>
    ''' Rebuilds the pane and button states for the grid's current row. It runs on every selection
    ''' change and is also called directly with Nothing after a load or an unsettle.
    ''' </summary>
    Private Sub SetDataToControls(ByVal sender As Object, ByVal e As EventArgs) Handles dgvSearch.SelectionChanged
        Try
            ClearControls()
            ' With an empty grid or a closing form, the controls stay cleared and no settlement is
            ' loaded.
            If dgvSearch.RowCount = 0 OrElse Disposing Then
                Exit Sub
            End If
            ' Mono leaves a freshly bound list with its first row selected but no current row, so
            ' the call after binding makes that row current; while binding there is none yet.
            If dgvSearch.CurrentRow Is Nothing AndAlso sender Is Nothing Then dgvSearch.CurrentCell = dgvSearch.Item("colInvoiceNumber", 0)
            If dgvSearch.CurrentRow Is Nothing Then Exit Sub
            ' objPaymentSettlement is replaced here with a settlement built from the row's
            ' settlement id. Every later method reads or writes this shared object.
            objPaymentSettlement = New Settlement30(dgvSearch.Item("colSettlementAutoID", dgvSearch.CurrentRow.Index).Value)
            SetPaymentDetails()
            lblNetAmount.BackColor = Color.Green
            lblNetAmount.ForeColor = Color.White
            ' The type comes from the grid cell, not the object, so cells patched by
            ' SettlePaymentDetails after an unsettle decide this branch.
            Dim get_TypeID As Object = dgvSearch.Item("colSettlementTypeID", dgvSearch.CurrentRow.Index).Value

            If get_TypeID = SettlementTypeID.STANDARD OrElse get_TypeID = SettlementTypeID.ROOM_SERVICE Then
                ' The column may hold a Boolean or an integer, so both True and 1 count as
                ' settled; any other value takes the SETTLE branch.
                If dgvSearch.Item("colIsSettled", dgvSearch.CurrentRow.Index).Value.Equals(True) Or dgvSearch.Item("colIsSettled", dgvSearch.CurrentRow.Index).Value.Equals(1) Then
                    cmdSettle.Text = "UNSETTLE"
                    cmdVoid.Text = "VOID"
                    cmdSettle.BackColor = Color.IndianRed
                    cmdVoid.BackColor = Color.Gray
                    cmdSettle.Enabled = True
                    cmdVoid.Enabled = False
                    lblRoomService.Enabled = False
                Else
                    cmdSettle.Text = "SETTLE"
                    cmdVoid.Text = "VOID"
                    cmdSettle.BackColor = Color.YellowGreen
                    cmdVoid.BackColor = Color.Tomato
                    cmdSettle.Enabled = True
                    cmdVoid.Enabled = True
                    lblRoomService.Enabled = True
                End If
            ElseIf get_TypeID = SettlementTypeID.COMPLEMENTARY Then
                ' Setting this text raises TextChanged, so PaymentCalculation recomputes the cash
                ' label from iNetAmount.
                Me.txtOtherAmount.Text = CStr(objPaymentSettlement.PaidComplementary)
                cmdSettle.Text = "UNSETTLE"
                cmdVoid.Enabled = False
                cmdSettle.Enabled = True
                lblRoomService.Enabled = False
                cmdSettle.BackColor = Color.IndianRed
                cmdVoid.BackColor = Color.Gray
                lblNetAmount.BackColor = Color.Red
                lblNetAmount.ForeColor = Color.White
            ElseIf get_TypeID = SettlementTypeID.VOID Then
                ' For a VOID row this replaces the NetPaidAmount that SetPaymentDetails put in the
                ' box, so the box ends up showing PaidOtherAmount.
                Me.txtOtherAmount.Text = CStr(objPaymentSettlement.PaidOtherAmount)
                cmdVoid.Text = "UNDO VOID"
                cmdSettle.Text = "SETTLE"
                cmdVoid.Enabled = True
                cmdSettle.Enabled = False
                lblRoomService.Enabled = False
                cmdSettle.BackColor = Color.IndianRed
                cmdVoid.BackColor = Color.Gray
                lblNetAmount.BackColor = Color.Red
                lblNetAmount.ForeColor = Color.White
            End If
            ' The first condition reduces to cmdSettle.Enabled. Settle gets focus whenever it is
            ' enabled, void only when it alone is enabled, and the grid when neither is. Types
            ' matching no branch above, such as NON_CHARGEABLE, get no button text or colour set
            ' here.
            If (cmdSettle.Enabled And cmdVoid.Enabled) Or (cmdSettle.Enabled And Not cmdVoid.Enabled) Then cmdSettle.Focus()
            If (cmdVoid.Enabled And Not cmdSettle.Enabled) Then cmdVoid.Focus()
            If Not cmdVoid.Enabled And Not cmdSettle.Enabled Then dgvSearch.Focus()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Copies objPaymentSettlement into the labels and boxes. SetDataToControls calls it before its
    ''' button logic, which overwrites some of these values for COMPLEMENTARY and VOID rows.
    ''' </summary>
    Private Sub SetPaymentDetails()
        Try
            Me.lblShowInvoiceNumber.Text = objPaymentSettlement.InvoiceNumber
            ' A settled record shows its payment date; an unsettled one shows the invoice date,
            ' which SettlePayment later compares against.
            If objPaymentSettlement.IsSettled Then
                Me.lblSettlmentDate.Text = Format(objPaymentSettlement.PaymentDate, "dd MMM yyyy") ' Settlement Date
            Else
                Me.lblSettlmentDate.Text = Format(objPaymentSettlement.InvoiceDate, "dd MMM yyyy") ' Invoice Date
            End If
            Me.lblNetAmount.Text = FormatText(objPaymentSettlement.NetPaidAmount, FormatType.AsCurrencyText, 0)
            ' This line only ever checks the box; it never clears it.
            If objPaymentSettlement.SettlementTypeID = SettlementTypeID.COMPLEMENTARY Then chkComplementary.Checked = True
            ' This is set before the boxes below, because each box assignment recomputes cash from
            ' this value.
            Me.iNetAmount = objPaymentSettlement.NetPaidAmount
            ' Each later box assignment raises PaymentCalculation when its text changes, so this
            ' label ends up as iNetAmount minus the boxes. For example, net 100 with card 30 and
            ' the rest 0 gives 70.00.
            Me.lblCashAmount.Text = CStr(objPaymentSettlement.PaidCashAmount)
            Me.txtCreditCard.Text = CStr(objPaymentSettlement.PaidCreditCard)
            Me.txtCreditOnly.Text = CStr(objPaymentSettlement.PaidCreditOnly)
            Me.txtCuppon.Text = CStr(objPaymentSettlement.PaidCoupon)
            Me.txtMembershipCard.Text = CStr(objPaymentSettlement.PaidMembershipCard)
            Me.txtOtherAmount.Text = CStr(objPaymentSettlement.PaidOtherAmount)
            Me.txtTipAmount.Text = CStr(objPaymentSettlement.TipAmount)
            Me.lblCustomerName.Tag = objPaymentSettlement.AllianceAutoID
            Me.txtNarration.Text = objPaymentSettlement.Narration
            ' Credit-only and membership amounts need a customer, so the customer fields appear
            ' when either is above zero.
            If objPaymentSettlement.PaidCreditOnly > 0 Or objPaymentSettlement.PaidMembershipCard > 0 Then
                SetControlsVisibility(True)
            Else
                SetControlsVisibility(False)
            End If

            Select Case objPaymentSettlement.SettlementTypeID
                Case SettlementTypeID.COMPLEMENTARY : Me.txtOtherAmount.Text = CStr(objPaymentSettlement.PaidComplementary)
                Case SettlementTypeID.VOID : Me.txtOtherAmount.Text = CStr(objPaymentSettlement.NetPaidAmount)
                Case Else
                    ' For other types, a linked alliance fills in the guest name and shows the
                    ' customer fields whatever the amounts are.
                    If Not objPaymentSettlement.AllianceAutoID = Nothing Then                  'load settlemnt customer data
                        lblCustomerName.Text = objPaymentSettlement.GuestName
                        SetControlsVisibility(True)
                    End If
            End Select
            ' Totals the discounts of every non-deleted invoice sharing the group id. Single
            ' quotes in the id are doubled so it stays inside the SQL literal.
            Dim sDiscountSQL As String = "SELECT SUM(DiscountAmount) AS DiscountAmount FROM tblInvoice30 WHERE GroupAutoID='" & Replace(objPaymentSettlement.GroupAutoID, "'", "''") & "' AND IsDeleted=0"
            Dim objReader As Common.DbDataReader = DB.LoadDataReader(sDiscountSQL)
            Dim iDiscounAmount As Double = 0
            If objReader.Read Then
                ' SUM over no rows returns NULL, whose text holds no digits, so Val gives 0 and
                ' the label shows 0.
                iDiscounAmount = Val(objReader.Item("DiscountAmount").ToString)
            End If
            objReader.Close()
            Me.lblDiscountAmount.Text = Val(iDiscounAmount)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the four customer controls together, and may also clear the contact
    ''' reference. Both SetPaymentDetails and PaymentCalculation call it whenever the credit
    ''' situation may have changed.
    ''' </summary>
    Private Sub SetControlsVisibility(ByVal bVisible As Boolean)
        lblCustomer.Visible = bVisible
        lblCustomerName.Visible = bVisible
        txtSearchCustomer.Visible = bVisible
        lblRemoveContactReference.Visible = bVisible

        ' With no customer linked or picked, the contact reference is cleared on every call,
        ' whatever bVisible is.
        If objPaymentSettlement.AllianceAutoID = Nothing And lblCustomerName.Tag = Nothing Then RemoveContactReference(Me.lblRemoveContactReference, Nothing)
        ' When hiding, a customer picked into lblCustomerName.Tag is dropped too, unless the
        ' settlement already has an alliance linked.
        If bVisible = False And objPaymentSettlement.AllianceAutoID = Nothing Then RemoveContactReference(Me.lblRemoveContactReference, Nothing)
    End Sub
    
    ''' <summary>
    ''' Writes a short status code into every grid row from its type cell. It must run after the
    ''' grid is bound, since the rows come from the DataSource.
    ''' </summary>
    Private Sub SetStatusofInvoice()
        
        Try
            For Each dgvr As DataGridViewRow In dgvSearch.Rows
                ' Types not listed here leave the status cell as it was.
                Select Case dgvr.Cells("colSettlementTypeID").Value
                    Case SettlementTypeID.STANDARD
                        ' Only STANDARD rows check the settled flag; ROOM_SERVICE rows show RS
                        ' whether settled or not.
                        If Val(dgvr.Cells("colIsSettled").Value) <> 0 Then
                            dgvr.Cells("colInvoiceStatus").Value = "P" 'Paid
                        Else
                            dgvr.Cells("colInvoiceStatus").Value = "NP"
                        End If
                    Case SettlementTypeID.COMPLEMENTARY : dgvr.Cells("colInvoiceStatus").Value = "C"
                    Case SettlementTypeID.VOID : dgvr.Cells("colInvoiceStatus").Value = "V"
                    Case SettlementTypeID.NON_CHARGEABLE : dgvr.Cells("colInvoiceStatus").Value = "NC"
                    Case SettlementTypeID.ROOM_SERVICE : dgvr.Cells("colInvoiceStatus").Value = "RS"
                End Select
            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the cash remainder whenever one of the five amount boxes changes, including
    ''' changes made in code by SetPaymentDetails and SetDataToControls.
    ''' </summary>
    Private Sub PaymentCalculation(ByVal sender As Object, ByVal e As EventArgs) Handles txtCreditCard.TextChanged, txtCreditOnly.TextChanged, txtCuppon.TextChanged, txtMembershipCard.TextChanged, txtOtherAmount.TextChanged
        Try
            ' Only these text boxes are wired to this handler, so sender is always one of them.
            Dim sCtl As TextBox = sender
            ' The tip box is not part of the sum. For example, net 250 with card 100 and coupon 20
            ' gives 130.00; boxes totalling 270 give -20.00.
            Me.lblCashAmount.Text = Format(CDbl(Me.iNetAmount - Val(Me.txtCreditCard.Text) - Val(Me.txtCreditOnly.Text) - Val(Me.txtOtherAmount.Text) - Val(Me.txtMembershipCard.Text) - Val(Me.txtCuppon.Text)), "0.00")

            ' A red negative cash amount also makes SettlePayment refuse a non-complementary
            ' settle.
            If Val(lblCashAmount.Text) < 0 Then lblCashAmount.BackColor = Color.Red Else lblCashAmount.BackColor = Color.White

            ' When the edited box is zero, the customer fields hide unless credit or membership
            ' still holds an amount elsewhere.
            If Val(sCtl.Text.Trim.ToString) = 0 And Val(Me.txtCreditOnly.Text.Trim.ToString) <= 0 And Val(Me.txtMembershipCard.Text.Trim.ToString) <= 0 Then
                SetControlsVisibility(False)
            ElseIf Val(Me.txtCreditOnly.Text.Trim.ToString) > 0 Or Val(Me.txtMembershipCard.Text.Trim.ToString) > 0 Then
                SetControlsVisibility(True)
            Else
                SetControlsVisibility(False)
            End If


        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub RefreshTransactions(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    ''' <summary>
    ''' Reloads the grid for the given mode from the filter controls, then refreshes statuses, the
    ''' pane and the count label.
    ''' </summary>
    Private Sub LoadTransactions(ByVal TransactionMode As Settlement30.SearchMode)
        Try
            Dim iResultFoundCount As Integer
            Dim iUnpaidRecordsCount As Integer
            Dim TransectionLogTable As DataTable
            ' The date range is parsed from the two label texts; text that is not a date raises an
            ' error, which is shown and ends the load.
            TransectionLogTable = objPaymentSettlement.LoadTransactions(TransactionMode, Me.chkIncludeNonChargeable.Checked, Me.txtInvoiceNumber.Text.Trim.ToString, CDate(Me.lblFromDate.Text), CDate(Me.lblToDate.Text))
            dgvSearch.DataSource = TransectionLogTable
            ' Statuses are written and the pane rebuilt only after binding; calling
            ' SetDataToControls with Nothing makes the first row current.
            SetStatusofInvoice()
            SetDataToControls(Nothing, Nothing)
            ' COUNT over InvoiceNumber skips null invoice numbers. For 12 rows with 3 unsettled,
            ' SEARCH mode shows "12  Invoice(s) Found (3 Unsettled Pending)", and other modes show
            ' "12  Invoice(s), 3 Unsettled".
            iResultFoundCount = TransectionLogTable.Compute("COUNT(InvoiceNumber)", "")
            iUnpaidRecordsCount = TransectionLogTable.Compute("COUNT(InvoiceNumber)", "IsSettled=0")
            If TransactionMode = Settlement30.SearchMode.SEARCH Then
                Me.lblResultFound.Text = iResultFoundCount & "  Invoice(s) Found (" & iUnpaidRecordsCount & " Unsettled Pending)"
            Else
                Me.lblResultFound.Text = iResultFoundCount & "  Invoice(s), " & iUnpaidRecordsCount & " Unsettled"
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the settle button in both directions. A settled record is unsettled after a
    ''' confirmation; otherwise the entered amounts are checked and posted.
    ''' </summary>
    Private Sub SettlePayment(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSettle.Click
        Try
            Dim sAllianceID As String = Nothing

            Dim dSettlementDate As Date = MyDate
            ' The Tag holds the alliance id set by SetPaymentDetails or by the customer picker.
            sAllianceID = lblCustomerName.Tag
            If objPaymentSettlement.IsSettled = True Then 'unsettle
                If Not CheckAccessRight(AccessRights.SETTLEMENT_UNSETTLE, False, False) Then Exit Sub
                Dim UnsettlementMessage As String = "You are about to Unsettle this Invoice" & ControlChars.NewLine & "Continue?"
                If objPaymentSettlement.PaidRoomService <> 0 Then UnsettlementMessage = "You are about to Unsettle Room Service Invoice" & ControlChars.NewLine & "Continue?"
                Dim frmMessage As New MessageBox2(UnsettlementMessage, "Unsettle Invoice", MessageBox2.MessageIcons.WARNING, bBeep, 10, Nothing, True)
                frmMessage.ShowDialog()
                ' Any result other than NO goes ahead with the unsettle.
                If frmMessage.GetResults = DLLObjects.MyReturnType.NO Then Exit Sub

                If objPaymentSettlement.PaidRoomService <> 0 Then
                    ' Room service billing rows live in a separately configured database and are
                    ' marked deleted only when that database name is set.
                    If Not objSetting.GlobalSetting.DwellInnDatabase = Nothing Then

                        ' Closing brackets in the database name are doubled so the bracketed
                        ' identifier stays intact.
                        Dim RSBillingQuery As String = "UPDATE [" & Replace(objSetting.GlobalSetting.DwellInnDatabase, "]", "]]") & "].[SL_BillingDetails] SET IsDeleted=1,UpdateDateTime='" & Format(DB.GetDateTime(0), "dd MMM yyyy HH:mm") & "' WHERE TransactionReferenceAutoID='" & Replace(objPaymentSettlement.GroupAutoID, "'", "''") & "' AND IsDeleted=0"
                        DB.Execute(RSBillingQuery)
                    End If
                End If
                ' Zero amounts with _Settle 0 take the reverse branch in SettlePaymentDetails.
                SettlePaymentDetails(sAllianceID, 0, 0, 0, 0, 0, 0, 0, "", 0, dSettlementDate, False, False) 'reset the details and close
                Exit Sub
            End If
            If chkComplementary.Checked Then
                If Not CheckAccessRight(AccessRights.SETTLEMENT_SETTLE_COMPLIMENTARY, False, False) Then Exit Sub
            Else
                If Not CheckAccessRight(AccessRights.SETTLEMENT_SETTLE_INVOICE, False, False) Then Exit Sub
            End If
            ' Complementary settles skip this check, since their amounts are all posted as zero.
            If chkComplementary.Checked = False And Val(lblCashAmount.Text) < 0 Then
                DisplayStatusMessage("Invalid Amount", lblStatus, Color.Red, True)
                txtMembershipCard.Focus()
                Exit Sub
            End If
            ' With no customer chosen, the picker opens and the settle stops; the user presses the
            ' button again after picking.
            If Val(txtCreditOnly.Text) > 0 Or Val(txtMembershipCard.Text) > 0 Then
                If sAllianceID = Nothing Then
                    SelectCustomerName(Nothing, Nothing)
                    Exit Sub
                End If
            End If

            ' The date label's click handler runs whenever the shown date is not the invoice date.
            If lblSettlmentDate.Text <> Format(objPaymentSettlement.InvoiceDate, "dd MMM yyyy") Then lblSettlmentDate_Click(Nothing, Nothing)

            ' Narration is needed whenever cash does not cover the whole net. For example, net 100
            ' paid fully in cash needs none, but card 30 leaves cash at 70 and does need it.
            If Val(lblCashAmount.Text) <> iNetAmount Or chkComplementary.Checked Or Val(txtOtherAmount.Text) > 0 Then 'if amount is not tally then enter narration
                If txtNarration.Text.Trim.ToString = Nothing Then
                    DisplayStatusMessage("Enter Narration", lblStatus, Color.Red, True)
                    txtNarration.Focus()
                    Exit Sub
                End If
            End If

            If chkComplementary.Checked Then
                ' A complementary settle posts every payment amount as zero and keeps only the
                ' tip; SettlePaymentDetails records the net as the complementary amount.
                SettlePaymentDetails(sAllianceID, 0, 0, 0, 0, 0, 0, Val(Me.txtTipAmount.Text.Trim.ToString), Me.txtNarration.Text.Trim.ToString, 1, dSettlementDate, True)
            Else
                ' The cash drawer dialog opens only when the checkbox is set and some cash is due.
                If chkShowCashDrawer.Checked And Val(lblCashAmount.Text) > 0 Then
                    Dim frmCashDrawer As New CashDrawer(Val(Me.lblCashAmount.Text))
                    frmCashDrawer.ShowDialog()
                End If
                SettlePaymentDetails(sAllianceID, Val(Me.lblCashAmount.Text).ToString, Val(Me.txtCreditCard.Text), Val(Me.txtCreditOnly.Text), Val(Me.txtCuppon.Text), Val(Me.txtMembershipCard.Text), Val(txtOtherAmount.Text), Val(Me.txtTipAmount.Text), Me.txtNarration.Text.Trim.ToString, 1, dSettlementDate, False)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' The single writer for settle, unsettle, complementary and void. It copies the arguments onto
    ''' objPaymentSettlement, updates the group's invoice rows and any voucher, saves the object,
    ''' and refreshes the grid.
    ''' </summary>
    Private Sub SettlePaymentDetails(ByVal sAllianceAutoID As String, ByVal iCashAmount As Double, ByVal iCreditCardAmount As Double, ByVal iCreditOnlyAmount As Double, ByVal iCupponAmount As Double, ByVal iMembershipCardAmount As Double, ByVal iOtherAmount As Double, ByVal iTipAmount As Double, ByVal sNarration As String, ByVal _Settle As Integer, ByVal SettlementDateTime As Date, Optional ByVal _IsComplementary As Boolean = False, Optional ByVal _IsVoid As Boolean = False)
        Try
            ' The reload after a settle moves objPaymentSettlement to another row; the log names this one.
            Dim SettledAutoID As String = objPaymentSettlement.SettlementAutoID
            objPaymentSettlement.IsSettled = _Settle
            objPaymentSettlement.Narration = sNarration
            objPaymentSettlement.PaidCashAmount = iCashAmount
            objPaymentSettlement.PaidCreditCard = iCreditCardAmount
            objPaymentSettlement.PaidCreditOnly = iCreditOnlyAmount
            objPaymentSettlement.PaidCoupon = iCupponAmount
            objPaymentSettlement.PaidMembershipCard = iMembershipCardAmount
            objPaymentSettlement.PaidOtherAmount = iOtherAmount
            ' Both dates are parsed from the label text, so the label must hold a valid date.
            objPaymentSettlement.SettlementDateTime = CDate(Me.lblSettlmentDate.Text)
            objPaymentSettlement.PaymentDate = CDate(Me.lblSettlmentDate.Text)
            objPaymentSettlement.PaidRoomService = 0
            objPaymentSettlement.TipAmount = iTipAmount
            objPaymentSettlement.UserAutoID = CurrentUser.UserInfoAutoID
            objPaymentSettlement.AllianceAutoID = sAllianceAutoID
            objPaymentSettlement.IsDeleted = 0
            ' The type starts as STANDARD and is overridden below only for complementary or void
            ' settles.
            objPaymentSettlement.SettlementTypeID = SettlementTypeID.STANDARD
            objPaymentSettlement.AuthenticationSignature = CurrentUser.LoginInfo.AuthenticationSignature
            ' Any nonzero _Settle counts as true, so both 1 from SettlePayment and -1 from
            ' SettleVoid take this branch, while 0 takes the reverse branch.
            If _Settle Then
                If _IsComplementary Then
                    ' The complementary amount is the full net loaded for the row, not any value
                    ' typed in the boxes.
                    objPaymentSettlement.PaidComplementary = iNetAmount
                    objPaymentSettlement.SettlementTypeID = SettlementTypeID.COMPLEMENTARY
                    ' Every invoice row in the group gets the new type and the billed status.
                    DB.Execute("UPDATE tblInvoice30 SET InvoiceTypeID=" & InvoiceTypeID.COMPLEMENTRY & ",InvoiceStatusID= " & InvoiceStatusID.BILLED & " WHERE GroupAutoID='" & Replace(objPaymentSettlement.GroupAutoID, "'", "''") & "'")
                End If
                If _IsVoid Then
                    objPaymentSettlement.SettlementTypeID = SettlementTypeID.VOID
                    DB.Execute("UPDATE tblInvoice30 SET InvoiceTypeID=" & InvoiceTypeID.VOID & ",InvoiceStatusID= " & InvoiceStatusID.BILLED & " WHERE GroupAutoID='" & Replace(objPaymentSettlement.GroupAutoID, "'", "''") & "'")
                End If

                ' The voucher amount is taken from the iCreditOnlyAmount argument.
                If iCreditOnlyAmount > 0 Then
                    objVoucher = New AccountsLib(objPaymentSettlement.AllianceAutoID, GetYearID(objPaymentSettlement.SettlementDateTime, 4))
                    objVoucher.AddVoucher(objPaymentSettlement.AllianceAutoID, AccountsLib.VoucherType.JV, objPaymentSettlement.SettlementDateTime, iCreditOnlyAmount, objPaymentSettlement.Narration, 0, AccountsLib.VoucherTag.SYSTEM, AccountsLib.PayMode.CREDIT, False, objPaymentSettlement.SettlementAutoID)
                End If

                ' After the save, the whole grid reloads in LOAD mode and the pane moves to the
                ' first row.
                objPaymentSettlement.Update()
                LoadTransactions(Settlement30.SearchMode.LOAD)
                
            Else
                ' The reverse branch returns the record to an unsettled STANDARD state however it
                ' was settled before.
                objPaymentSettlement.SettlementTypeID = SettlementTypeID.STANDARD
                objPaymentSettlement.PaidComplementary = 0
                DB.Execute("UPDATE tblInvoice30 SET InvoiceTypeID=" & InvoiceTypeID.STANDARD & ",InvoiceStatusID= " & InvoiceStatusID.BILLED & " WHERE GroupAutoID='" & Replace(objPaymentSettlement.GroupAutoID, "'", "''") & "'")
                objPaymentSettlement.Update()
                ' The current row's cells are patched instead of reloading, so SetDataToControls
                ' below finds a STANDARD unsettled row and shows SETTLE.
                dgvSearch.CurrentRow.Cells("colInvoiceStatus").Value = "NP"
                dgvSearch.CurrentRow.Cells("colSettlementTypeID").Value = SettlementTypeID.STANDARD
                dgvSearch.CurrentRow.Cells("colIsSettled").Value = False
                ' AllianceAutoID was overwritten above from the argument, so voucher deletion
                ' depends on the alliance id passed in.
                If Not objPaymentSettlement.AllianceAutoID = Nothing Then
                    objVoucher = New AccountsLib(GetYearID(objPaymentSettlement.SettlementDateTime, 4))
                    objVoucher.DeleteUsingControlReferenceID(objPaymentSettlement.SettlementAutoID)
                End If
                SetDataToControls(Nothing, Nothing)
            End If
            ' The id saved before any reload is logged, so the entry names the record that was
            ' changed.
            UpdateAccessLog(SettledAutoID, CurrentUser.UserInfoAutoID, CurrentUser.LoginInfo.AuthenticationSignature)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the void button: it voids an unsettled record after a confirmation and a narration,
    ''' and reverses a settled one straight away.
    ''' </summary>
    Private Sub SettleVoid(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVoid.Click
        Try
            lblStatus.Text = Nothing
            Dim dVoidDate As Date = MyDate
            If Not CheckAccessRight(AccessRights.SETTLEMENT_SETTLE_VOID, False, False) Then Exit Sub
            ' Both paths need the void access right, checked above before either branch.
            If objPaymentSettlement.IsSettled = False Then
                Dim frmMessageBox As New MessageBox2("You are about to VOID Current Invoice" & ControlChars.NewLine & "Continue?", "Confirm VOID", MessageBox2.MessageIcons.WARNING, bBeep, 10, Nothing, True)
                frmMessageBox.ShowDialog()
                If frmMessageBox.GetResults = DLLObjects.MyReturnType.Yes Then
                    If Me.txtNarration.Text.Trim.ToString = Nothing Then
                        DisplayStatusMessage("Enter Narration", lblStatus, Color.Red, True)
                        Me.txtNarration.Focus()
                        Exit Sub
                    End If
                    ' -1 is nonzero, so SettlePaymentDetails takes its settle branch and marks the
                    ' record VOID.
                    SettlePaymentDetails("", 0, 0, 0, 0, 0, 0, 0, Me.txtNarration.Text.Trim.ToString, -1, dVoidDate, False, True)
                End If
            Else
                ' 0 takes the reverse branch, where the void flag has no effect and the record
                ' goes back to unsettled STANDARD.
                SettlePaymentDetails("", 0, 0, 0, 0, 0, 0, 0, Me.txtNarration.Text.Trim.ToString, 0, dVoidDate, False, True)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
End Class
