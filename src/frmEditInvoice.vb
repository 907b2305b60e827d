''' <summary>
''' Reopens a saved invoice group for editing. FormLoad builds an Invoice30 from the group's rows
''' and reads guest, customer, permit, pax and discount state from its tblSettlement30 row. Each
''' edit (quantity, price, tag, added item, discount or service charge) goes through Invoice30 and
''' then RecalculateInvoice. Invoice30 then raises ShowInvoiceDetails, which rebinds the grid and
''' refreshes the totals. SaveInvoice writes every row back through InvoiceRowD, updates the
''' settlement totals and guest details, can also update a remote club purchase record, and appends
''' a before/after line to UpdationLog.CSV. The caller reads GetResult after the form closes to
''' learn whether the invoice was saved.
''' </summary>
Public Class frmEditInvoice

#Region "Declaration"
    ''' <summary>
    ''' Group key of the invoice being edited. The constructor sets it, and it is used by
    ''' Invoice30.Load, the settlement lookup and every UPDATE in SaveInvoice.
    ''' </summary>
    Private _GroupAutoID As String = Nothing
    Private _MyTodaysDate As Date
    ''' <summary>
    ''' Item catalogue with a selectable price list. LoadItems searches its current price list
    ''' items, and the add and edit paths fetch ItemD details from it.
    ''' </summary>
    Private _ItemView As Items20
    ''' <summary>
    ''' Section of the loaded invoice. FormLoad finds it in the buffered section table, and it
    ''' supplies the starting price list.
    ''' </summary>
    Private _Section As Section
    ''' <summary>
    ''' Invoice model. WithEvents lets ShowInvoiceDetails handle the refresh event that follows each
    ''' change.
    ''' </summary>
    Private WithEvents _Invoice30 As Invoice30
    Private _MySql As String = Nothing
    Private _Result As LiveLineD20.DLLObjects.MyReturnType
    ''' <summary>
    ''' Discount mode passed to most RecalculateInvoice calls. FormLoad derives it from the stored
    ''' rows and ChangeDiscountTypeID toggles it.
    ''' </summary>
    Private iDiscountTypeID As AppEnums.PrecentageAmountModeID = AppEnums.PrecentageAmountModeID.AMOUNT
    ''' <summary>
    ''' Set in FormLoad when the loaded invoice's VAT total is zero, so later recalculations keep
    ''' leaving VAT out. _SkipServiceTax works the same way for service tax.
    ''' </summary>
    Private _SkipVAT As Boolean = False
    Private _SkipServiceTax As Boolean = False
    ''' <summary>
    ''' Customer and permit keys read from the settlement row. The member and permit dialogs can
    ''' replace them, and SaveInvoice writes them back.
    ''' </summary>
    Private _CustomerAutoID As String = Nothing
    Private _PermitAutoID As String = Nothing
    Private _GuestName As String = Nothing
    Private _GuestCount As Integer = 1
    ''' <summary>
    ''' Invoice number of the first loaded row. It is shown as the title and stamped on every row at
    ''' save.
    ''' </summary>
    Private sInvoiceNumber As String = Nothing
    ''' <summary>
    ''' Limits LoadItems searches to items of the settlement's invoice group. It holds -1 until
    ''' FormLoad reads it.
    ''' </summary>
    Private iInvoiceGroupID As Integer = -1

    ''' <summary>
    ''' NC edit mode. It is passed through to the Invoice30 row calls, adds Narration to the
    ''' settlement UPDATE and suppresses the remote club purchase update.
    ''' </summary>
    Private _NCEdit As Boolean = False
    ''' <summary>
    ''' Captured at the end of FormLoad and logged as the previous amount in UpdationLog.CSV.
    ''' _PreviousItemQty is captured the same way for the quantity.
    ''' </summary>
    Private _PreviousInvoiceAmount As Double = 0
    Private _NewInvoiceAmount As Double = 0
    Private _PreviousItemQty As Double = 0
    Private _NewItemQty As Double = 0
    ''' <summary>
    ''' True while FormLoad fills the discount and service charge boxes, so their TextChanged
    ''' handlers don't recalculate a half-loaded invoice.
    ''' </summary>
    Private bLoading As Boolean = False
#End Region

#Region "Properties"
    ''' <summary>
    ''' Holds Saved after SaveInvoice completes and CANCELED after lblExit. Closing the form any
    ''' other way leaves the field at its initial value.
    ''' </summary>
    Public ReadOnly Property GetResult() As LiveLineD20.DLLObjects.MyReturnType
        Get
            GetResult = _Result
        End Get
    End Property
#End Region

#Region "Events"
    ''' <summary>
    ''' Only stores the arguments. The invoice itself is loaded later in FormLoad.
    ''' </summary>
    Public Sub New(ByVal GroupAutoID As String, Optional ByVal IsNCEdit As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ApplySkin()

        _GroupAutoID = GroupAutoID
        _NCEdit = IsNCEdit
    End Sub

#Region "General"
    ''' <summary>
    ''' Applies the shared skin to the form, panels, title and header labels. Sizes the grid columns
    ''' from their header labels and creates the CSV log with a header row if it doesn't exist yet.
    ''' </summary>
    Private Sub ApplySkin()
        Try
            LiveLineD20.DLLObjects.Skin.SkinForm(Me)

            lblMenuItemQuantity.ForeColor = LiveLineD20.DLLObjects.Skin.MySkin.TitleColor
            dgvInvoiceDetails.DefaultCellStyle.SelectionBackColor = LiveLineD20.DLLObjects.Skin.MySkin.GridSelectedBackGroundColor
            dgvInvoiceDetails.DefaultCellStyle.SelectionForeColor = LiveLineD20.DLLObjects.Skin.MySkin.GridSelectedForeColor

            LiveLineD20.DLLObjects.Skin.SkinPanel(pnlTop, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinPanel(pnlCanvas, Nothing)

            Dim TitleFont As New Font("Microsoft Sans Serif", 26, FontStyle.Regular)
            LiveLineD20.DLLObjects.Skin.SkinTitle(lblTitle, TitleFont)

            lblGuestName.ForeColor = LiveLineD20.DLLObjects.Skin.MySkin.TitleColor
            lblPermitInfo.ForeColor = LiveLineD20.DLLObjects.Skin.MySkin.TitleColor

            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblParticulars, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblItemPrice, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblItemQuantity, Nothing)

            dgvInvoiceDetails.BackgroundColor = Color.White
            ' Each column is one pixel wider than its header label, so the header labels line up
            ' with the grid columns under them.
            dgvInvoiceDetails.Columns("colFullItemName").Width = lblParticulars.Width + 1
            dgvInvoiceDetails.Columns("colItemPrice").Width = lblItemPrice.Width + 1
            dgvInvoiceDetails.Columns("colItemQuantity").Width = lblItemQuantity.Width + 1

            pnlManualInput.BackColor = Color.White

            ' The header row is written only when the file is absent, so every later
            ' WriteToExcelFile call appends data rows under a single header.
            If System.IO.File.Exists((System.AppDomain.CurrentDomain.BaseDirectory).ToString + "UpdationLog.CSV") = False Then
                WriteHeaerToExcelFile()
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the invoice, then the settlement row, and derives the tax-skip flags and discount mode
    ''' from the stored rows. It then records the pre-edit totals. If no section or no non-deleted
    ''' settlement row matches, Sections(0) or Rows(0) throws and ShowError reports it.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            bLoading = True

            ' Tax-on-discount, rounding and numbering rules all come from local and global
            ' settings, so every recalculation on this form follows the configured rules.
            _Invoice30 = New Invoice30(DefaultModule.objSetting.LocalSetting.DefaultItemQuantity, DefaultModule.objSetting.GlobalSetting.VATOnDiscountedAmount, DefaultModule.objSetting.GlobalSetting.ServiceTaxOnDiscountedAmount, DefaultModule.objSetting.GlobalSetting.ServiceChargeOnDiscountedAmount, Invoice30.SortItemViewBy.INSERTION_DATE_TIME, DefaultModule.objSetting.GlobalSetting.TaxAmountRoundingDigits, DefaultModule.objSetting.GlobalSetting.NetAmountRoundingDigits, DefaultModule.objSetting.GlobalSetting.NetAmountRoundTypeID, DefaultModule.objSetting.GlobalSetting.InvoiceNumberStrategyID)
            ' Load has to run before SectionAutoID and GetInvoiceDetails are read below.
            _Invoice30.Load(_GroupAutoID)

            Dim Sections() As DataRow
            ' The section is looked up by key in the buffered table. Apostrophes are doubled so
            ' the filter literal stays valid.
            Sections = DefaultModule.objBuffer.GetSections.Select("SectionAutoID='" + Replace(_Invoice30.SectionAutoID, "'", "''") + "'")
            _Section = New Section(Sections(0))
            Dim dtInvoice As DataTable = _Invoice30.GetInvoiceDetails

            ' Only non-deleted settlement rows for the group are read. The first one supplies
            ' guest, customer, permit, pax and invoice group.
            _MySql = "SELECT * FROM tblSettlement30 WHERE GroupAutoID='" + Replace(dtInvoice.Rows(0).Item("GroupAutoID").ToString, "'", "''") + "' AND IsDeleted=0"
            Dim dtSettlement As DataTable = LiveLineD20.DLLObjects.DB.ExecuteQuery(_MySql)
            _CustomerAutoID = dtSettlement.Rows(0).Item("AllianceAutoID").ToString
            _PermitAutoID = dtSettlement.Rows(0).Item("ReferenceAutoID").ToString
            _GuestName = dtSettlement.Rows(0).Item("GuestName").ToString
            ' Val turns a blank or non-numeric value into 0 instead of throwing.
            _GuestCount = Val(dtSettlement.Rows(0).Item("GuestCount").ToString)
            iInvoiceGroupID = Val(dtSettlement.Rows(0).Item("InvoiceGroupID").ToString)

            sInvoiceNumber = _Invoice30.GetInvoiceDetails().Rows(0).Item("InvoiceNumber")
            lblTitle.Text = sInvoiceNumber

            lblGuestName.Text = _GuestName
            lblPax.Text = _GuestCount

            ' In VB, comparing a String with Nothing treats an empty string as equal, so a blank
            ' permit key skips the lookup as well.
            If _PermitAutoID <> Nothing Then
                _MySql = "SELECT * FROM tblPermitInformation WHERE PermitInformationAutoID='" + Replace(_PermitAutoID, "'", "''") + "'"
                Dim Tableymy As DataTable = LiveLineD20.DLLObjects.DB.ExecuteQuery(_MySql)
                If Tableymy.Rows.Count > 0 Then
                    lblPermitInfo.Text = Tableymy.Rows(0).Item("PermitHolderName").ToString + " [" + Tableymy.Rows(0).Item("PermitNumber").ToString + "]"
                End If
            End If

            ' An invoice saved without VAT sums to zero and sets _SkipVAT, so edits here don't add
            ' VAT the invoice never carried. Service tax below follows the same rule.
            Dim dVATAmount As Double = Val(dtInvoice.Compute("SUM(VATAmount)", "").ToString)
            If dVATAmount = 0 Then
                _SkipVAT = True
            Else
                _SkipVAT = False
            End If

            Dim dServiceTaxAmount As Double = Val(dtInvoice.Compute("SUM(ServiceTaxAmount)", "").ToString)
            If dServiceTaxAmount = 0 Then
                _SkipServiceTax = True
            Else
                _SkipServiceTax = False
            End If

            Dim dDiscountAmount As Double = Val(dtInvoice.Compute("SUM(DiscountAmount)", "").ToString)
            Dim dDiscountPercentage As Double = 0
            ' Any row with a positive DiscountPercentage switches the mode to percentage. The last
            ' such row's percentage is the one shown.
            For Each dr As DataRow In dtInvoice.Rows
                If dr.Item("DiscountPercentage").ToString > 0 Then
                    iDiscountTypeID = AppEnums.PrecentageAmountModeID.PERCENTAGE
                    dDiscountPercentage = dr.Item("DiscountPercentage")
                End If
            Next
            ' Amount mode is kept only when no row had a percentage and the summed discount is
            ' positive. Every other case, including no discount at all, ends in percentage mode.
            ' Example: two rows at 0% with amounts 0 and 0 show "[%]" and 0. Two rows at 0% with
            ' amounts 5 and 10 show "[Rs.]" and 15.
            If iDiscountTypeID <> AppEnums.PrecentageAmountModeID.PERCENTAGE And dDiscountAmount > 0 Then
                iDiscountTypeID = AppEnums.PrecentageAmountModeID.AMOUNT
            Else
                iDiscountTypeID = AppEnums.PrecentageAmountModeID.PERCENTAGE
            End If
            If iDiscountTypeID = AppEnums.PrecentageAmountModeID.PERCENTAGE Then
                lblDiscountAmount.Text = "[%]"
                ' Setting these texts raises TextChanged, which the bLoading flag suppresses.
                txtDiscountAmount.Text = dDiscountPercentage
            Else
                lblDiscountAmount.Text = "[Rs.]"
                txtDiscountAmount.Text = dDiscountAmount
            End If

            ' The item view starts on the section's price list. F8 can switch it later.
            _ItemView = New Items20(10, 10, False)
            _ItemView.SetPriceList = _Section.PriceListID

            lblCheckInDateTime.Text = Format(_Invoice30.GetInvoiceDetails.Rows(0).Item("CheckInDateTime"), "dd MMM yyyy HH:mm").ToString
            ' The service charge rate comes from the first row only.
            txtServiceCharge.Text = Val(dtInvoice.Rows(0).Item("ServiceChargesPercentage").ToString)

            Me.Text = "Edit Invoice, " & dtInvoice.Rows(0).Item("SalePointTitle").ToString & " @ " & _Section.SectionTitle.ToString

            ' Captured after loading completes, so the log compares the stored invoice against the
            ' saved one.
            _PreviousInvoiceAmount = _Invoice30.GetInvoiceTotalIncludingTaxes()
            _PreviousItemQty = _Invoice30.GetInvoiceQuantity()

            bLoading = False
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level shortcuts. F2, F6, F8 and F10 open the guest name, pax, price list and discount
    ''' dialogs. F3, F4, F7 and F9 move focus, Scroll Lock toggles the amount view, and Escape
    ''' closes without saving.
    ''' </summary>
    Private Sub KeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                Case e.Modifiers = Keys.Control And Keys.Q : Close()

                Case e.Modifiers = Keys.Control And Keys.D : ChangeDiscountTypeID(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.S : SaveInvoice(Nothing, Nothing)

                Case e.Modifiers = Keys.Control And Keys.E

                    If dgvInvoiceDetails.RowCount = 0 Then
                        Exit Sub
                    End If

                    Dim args As New DataGridViewCellEventArgs(3, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, args)

                Case e.Modifiers = Keys.Control And Keys.L

                    If dgvInvoiceDetails.RowCount = 0 Then
                        Exit Sub
                    End If

                    Dim args As New DataGridViewCellEventArgs(2, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, args)
                Case e.Modifiers = Keys.Control And Keys.T

                    If dgvInvoiceDetails.RowCount = 0 Then
                        Exit Sub
                    End If

                    Dim args As New DataGridViewCellEventArgs(1, dgvInvoiceDetails.CurrentCell.RowIndex)
                    ChangeContains(dgvInvoiceDetails, args)

                Case e.Modifiers = Keys.Control And Keys.A : ItemWiseSorting(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.R : PermitInformation(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.M : MemberInformation(Nothing, Nothing)

                Case e.Modifiers = Keys.Control And Keys.X : DeleteOrderTicket(Nothing, Nothing)

                Case Keys.F2 : SelectGuestName()
                Case Keys.F3 : txtItemCode.Focus()
                Case Keys.F4 : dgvInvoiceDetails.Focus()
                Case Keys.F6 : GuestCount(Nothing, Nothing)

                Case Keys.F7 : txtServiceCharge.Focus()
                Case Keys.F9 : txtDiscountAmount.Focus()

                Case Keys.Scroll : InvoiceAmountDetails(Nothing, Nothing)

                ' Arrow keys stay with the item combo and the quantity box while either has focus.
                ' Otherwise focus moves to the grid so the arrows change the current row.
                Case Keys.Up, Keys.Down
                    If cmbMenuItem.Focused = True Or txtItemQuantity.Focused = True Then
                        Exit Sub
                    End If
                    If dgvInvoiceDetails.Focus = False Then
                        dgvInvoiceDetails.Focus()
                    End If

                ' Numpad minus and plus adjust the current row's quantity only while the matching
                ' label is enabled.
                Case Keys.Subtract
                    If lblDecreaseQuantity.Enabled = True Then
                        QuantityChange(lblDecreaseQuantity, Nothing)
                    End If
                Case Keys.Add
                    If lblIncreaseQuantity.Enabled = True Then
                        QuantityChange(lblIncreaseQuantity, Nothing)
                    End If

                Case Keys.F8 : ChanegPriceList(Nothing, Nothing)

                Case Keys.F10 : SetDiscount()

                Case Keys.Escape : Close()
            End Select
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by Invoice30 after each change. Rebinds the grid, refreshes the net amount and header
    ''' count, recolors rows and restores a selection. Example header: 3 rows totalling 7 units show
    ''' "PARTICULARS  [ 3 - 7 ]".
    ''' </summary>
    Private Sub ShowInvoiceDetails(ByVal InvoiceView As DataTable, ByVal SelectedItemAutoID As String) Handles _Invoice30.ShowInvoiceDetails
        dgvInvoiceDetails.DataSource = InvoiceView

        ShowInvoiceAmount()

        lblParticulars.Text = "PARTICULARS  [ " + dgvInvoiceDetails.RowCount.ToString + " - " + Val(InvoiceView.Compute("SUM(ItemQuantity)", "").ToString).ToString + " ]"

        ' With no rows, the quantity label resets to 1 and no row is selected.
        If dgvInvoiceDetails.RowCount = 0 Then
            lblMenuItemQuantity.Text = 1
            Exit Sub
        End If

        For Each dgrOne As DataGridViewRow In dgvInvoiceDetails.Rows
            ' Each row's back colour comes from the HTML colour string in its colOTStatusColor
            ' cell.
            dgrOne.DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml(dgrOne.Cells("colOTStatusColor").Value.ToString)
        Next

        ' With no id given, the last row becomes current. Otherwise the row whose colInvoiceAutoID
        ' matches is selected, and the loop stops at the first match.
        If SelectedItemAutoID = Nothing Then
            dgvInvoiceDetails.CurrentCell = dgvInvoiceDetails.Item("colFullItemName", dgvInvoiceDetails.Rows.Count - 1)
            dgvInvoiceDetails.CurrentRow.Selected = True
        Else
            For Each drOne As DataGridViewRow In dgvInvoiceDetails.Rows
                If drOne.Cells("colInvoiceAutoID").Value = SelectedItemAutoID Then
                    dgvInvoiceDetails.CurrentCell = dgvInvoiceDetails.Item("colFullItemName", drOne.Index)
                    dgvInvoiceDetails.CurrentRow.Selected = True
                    Exit For
                End If
            Next
        End If

        ' Syncs lblMenuItemQuantity with the row just made current.
        SelectItemQuantity(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Saves only a non-empty invoice whose total including taxes is not negative, and only after
    ''' the user confirms.
    ''' </summary>
    Private Sub SaveInvoice(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSaveInvoice.Click
        Try

            If dgvInvoiceDetails.Rows.Count = 0 Then
                Exit Sub
            End If

            If _Invoice30.GetInvoiceTotalIncludingTaxes < 0 Then
                Exit Sub
            End If

            Dim objMsgBox As New LiveLineD20.MessageBox2("Do you want to save current invoice?", "Edit Invoice", LiveLineD20.MessageBox2.MessageIcons.QUESTION, bBeep, 10, Nothing, True)
            objMsgBox.ShowDialog()

            If objMsgBox.GetResults = LiveLineD20.DLLObjects.MyReturnType.CANCELED Then
                Exit Sub
            End If

            ' The form closes before the writes below, but this handler still runs to the end.
            ' _Result becomes Saved only after every write has succeeded, because an exception
            ' jumps to the Catch.
            Me.Close()

            Dim dtMyDateTime As Date = LiveLineD20.DLLObjects.DB.GetDateTime
            Dim dNet As Double = 0

            Dim dtInvoiceDate As Date

            ' Every row in the invoice, deleted ones included, is written back. Each gets status 1
            ' and the form's invoice number.
            For Each drOne As DataRow In _Invoice30.GetInvoiceDetails.Rows
                Dim objInvoiceRowD As New InvoiceRowD(drOne.Item("InvoiceAutoID").ToString)
                objInvoiceRowD.SessionAutoID = drOne.Item("SessionAutoID")
                objInvoiceRowD.GroupAutoID = drOne.Item("GroupAutoID")
                objInvoiceRowD.CheckInDateTime = drOne.Item("CheckInDateTime")
                objInvoiceRowD.UpdateDateTime = drOne.Item("UpdateDateTime")
                objInvoiceRowD.InsertionDateTime = drOne.Item("InsertionDateTime")
                objInvoiceRowD.SalePointTitle = drOne.Item("SalePointTitle")
                objInvoiceRowD.InvoiceNumber = sInvoiceNumber
                objInvoiceRowD.SectionAutoID = drOne.Item("SectionAutoID")
                objInvoiceRowD.InvoiceStatusID = 1
                objInvoiceRowD.InvoiceTypeID = drOne.Item("InvoiceTypeID")
                objInvoiceRowD.InvoiceGroupID = drOne.Item("InvoiceGroupID")
                objInvoiceRowD.ItemCategoryID = drOne.Item("ItemCategoryID")
                objInvoiceRowD.ItemGroupID = drOne.Item("ItemGroupID")
                objInvoiceRowD.ItemSubGroupID = drOne.Item("ItemSubGroupID")
                objInvoiceRowD.ItemAutoID = drOne.Item("ItemAutoID")
                objInvoiceRowD.ItemDAutoID = drOne.Item("ItemDAutoID")
                objInvoiceRowD.SubItemID = drOne.Item("SubItemID")
                objInvoiceRowD.FullItemName = drOne.Item("FullItemName")
                objInvoiceRowD.DiscountApplicable = drOne.Item("DiscountApplicable")
                objInvoiceRowD.ItemQuantity = drOne.Item("ItemQuantity")
                objInvoiceRowD.ItemPrice = drOne.Item("ItemPrice")
                objInvoiceRowD.VATPercentage = drOne.Item("VATPercentage")
                objInvoiceRowD.ServiceTaxPercentage = drOne.Item("ServiceTaxPercentage")
                objInvoiceRowD.ServiceChargesPercentage = drOne.Item("ServiceChargesPercentage")
                objInvoiceRowD.CounterID = drOne.Item("CounterID")
                objInvoiceRowD.OTTag = drOne.Item("OTTag")
                objInvoiceRowD.PriceListTitleID = drOne.Item("PriceListTitleID")
                objInvoiceRowD.OTNumber = drOne.Item("OTNumber")
                objInvoiceRowD.OTStatusID = drOne.Item("OTStatusID")
                objInvoiceRowD.UserAutoID = drOne.Item("UserAutoID")
                objInvoiceRowD.DiscountAmount = drOne.Item("DiscountAmount")
                objInvoiceRowD.DiscountPercentage = drOne.Item("DiscountPercentage")
                objInvoiceRowD.ItemAmount = drOne.Item("ItemAmount")
                objInvoiceRowD.VATAmount = drOne.Item("VATAmount")
                objInvoiceRowD.ServiceTaxAmount = drOne.Item("ServiceTaxAmount")
                objInvoiceRowD.SalePersonAutoID = drOne.Item("SalePersonAutoID")
                objInvoiceRowD.ServiceChargeAmount = drOne.Item("ServiceChargeAmount")
                objInvoiceRowD.AuthenticationSignature = drOne.Item("AuthenticationSignature").ToString
                ' A row carrying no service charge amount is saved with a 0% rate, so its rate and
                ' amount agree.
                If objInvoiceRowD.ServiceChargeAmount = 0 Then
                    objInvoiceRowD.ServiceChargesPercentage = 0
                End If
                objInvoiceRowD.ItemNetAmount = drOne.Item("ItemNetAmount")
                objInvoiceRowD.IsDeleted = drOne.Item("IsDeleted")
                objInvoiceRowD.Update()

                ' Only non-deleted rows count toward the net. Example: row nets of 100 and 50 plus
                ' a deleted 30 give 150 before rounding.
                If objInvoiceRowD.IsDeleted = 0 Then
                    dNet = Val(drOne.Item("ItemNetAmount")) + dNet
                End If

                ' After the loop this holds the last row's check-in time, which is logged as the
                ' invoice date.
                dtInvoiceDate = drOne.Item("CheckInDateTime")
            Next
            ' Uses the same global round type and digits that were given to Invoice30 in FormLoad.
            dNet = LiveLineD20.LiveLine20Functions.Round(dNet, DefaultModule.objSetting.GlobalSetting.NetAmountRoundTypeID, DefaultModule.objSetting.GlobalSetting.NetAmountRoundingDigits)


            ' Both statements set net amount, permit, customer, guest name and guest count for the
            ' group. The NC edit version also copies the guest name into Narration.
            If _NCEdit = True Then
                _MySql = "UPDATE tblSettlement30 SET NetPaidAmount=" & dNet & ",ReferenceAutoID='" & Replace(_PermitAutoID, "'", "''") & "',AllianceAutoID='" & Replace(_CustomerAutoID, "'", "''") & "',GuestName='" & Replace(_GuestName, "'", "''") & "',Narration='" & Replace(_GuestName, "'", "''") & "',GuestCount=" & _GuestCount & " WHERE GroupAutoID='" & Replace(_GroupAutoID, "'", "''") & "'"
            Else
                _MySql = "UPDATE tblSettlement30 SET NetPaidAmount=" & dNet & ",ReferenceAutoID='" & Replace(_PermitAutoID, "'", "''") & "',AllianceAutoID='" & Replace(_CustomerAutoID, "'", "''") & "',GuestName='" & Replace(_GuestName, "'", "''") & "',GuestCount=" & _GuestCount & " WHERE GroupAutoID='" & Replace(_GroupAutoID, "'", "''") & "'"
            End If

            LiveLineD20.DLLObjects.DB.ExecuteQuery(_MySql)

            ' The remote club purchase record keyed by the group id is updated only when Setting10
            ' is on and this is not an NC edit. A wait indicator is shown around the remote call.
            If _Enivornment.Setting10 = True And _NCEdit = False Then
                LiveLineD20.LiveLine20Functions.ShowWait(objWaiting, True, "Please Wait ...")
                Dim objR As Remote
                objR = New Remote(_MyConnectionString)

                _MySql = "UPDATE tblClubPurchase SET ClubMemberAutoID='" & Replace(_CustomerAutoID, "'", "''") & "',BillAmount=" & dNet & " WHERE ClubPurchaseAutoID='" & Replace(_GroupAutoID, "'", "''") & "'"
                objR.Execute(_MySql)
                objR = Nothing
                LiveLineD20.LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
            End If

            ' Logs previous against new amount and quantity. The new amount is the rounded net of
            ' non-deleted rows, not Invoice30's total.
            WriteToExcelFile(dtMyDateTime, dtInvoiceDate, lblTitle.Text, _PreviousInvoiceAmount, dNet, _PreviousItemQty, _Invoice30.GetInvoiceQuantity, _GroupAutoID, LiveLineD20.DLLObjects.CurrentUser.UserInfoAutoID, LiveLineD20.DLLObjects.CurrentUser.UserTitle)
            _Result = LiveLineD20.DLLObjects.MyReturnType.Saved

        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current row's quantity in lblMenuItemQuantity. In group invoice view, or with
    ''' nothing selected, the label is left as it is.
    ''' </summary>
    Private Sub SelectItemQuantity(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvInvoiceDetails.SelectionChanged
        If dgvInvoiceDetails.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then
            Exit Sub
        End If
        lblMenuItemQuantity.Text = dgvInvoiceDetails.Item("colItemQuantity", dgvInvoiceDetails.CurrentRow.Index).Value.ToString
    End Sub

    ''' <summary>
    ''' Adds the clicked label's Tag to the displayed quantity and applies the result to the current
    ''' row. Example: quantity 1 plus a Tag of -1 gives 0, which is reset to "1" and not applied, so
    ''' this path can't reduce a row to zero.
    ''' </summary>
    Private Sub QuantityChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIncreaseQuantity.Click, lblDecreaseQuantity.Click
        Try
            If dgvInvoiceDetails.RowCount = 0 Then
                Exit Sub
            End If

            lblMenuItemQuantity.Text = (Val(lblMenuItemQuantity.Text) + CType(sender, Label).Tag).ToString

            If Val(lblMenuItemQuantity.Text) = 0 Then
                lblMenuItemQuantity.Text = "1"
                Exit Sub
            End If

            ' UpdateInvoiceRow changes the single row. RecalculateInvoice then reapplies discount,
            ' service charge and the skip flags across the whole invoice.
            _Invoice30.UpdateInvoiceRow(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString, lblMenuItemQuantity.Text, Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, False, _NCEdit)
            _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the current row's order ticket after a YES answer. With exactly one row in the grid
    ''' it returns without asking.
    ''' </summary>
    Private Sub DeleteOrderTicket(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDeleteOrderTicket.Click
        Try
            If dgvInvoiceDetails.RowCount = 1 Then
                Exit Sub
            End If

            Dim objMsgBox As New LiveLineD20.MessageBox2("Are you sure you want to cancel this Order Ticket?", "Cancel Order Ticket", LiveLineD20.MessageBox2.MessageIcons.QUESTION, bBeep, 10, Nothing, True)
            objMsgBox.ShowDialog()

            If objMsgBox.GetResults = LiveLineD20.DLLObjects.MyReturnType.YES Then
                _Invoice30.DeleteOrderTicket(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
                _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Switches Invoice30 between the plain net amount and the amount including taxes, then redraws
    ''' the label.
    ''' </summary>
    Private Sub InvoiceAmountDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNetPay.Click
        _Invoice30.ChangeInvoiceAmountView()
        ShowInvoiceAmount()
    End Sub

    ''' <summary>
    ''' Both views format the total with two decimals, and the tooltip names which total is shown.
    ''' </summary>
    Private Sub ShowInvoiceAmount()
        Select Case _Invoice30.InvoiceAmountViewType
            Case Invoice30.InvoiceAmountView.NET_AMOUNT_INCLUDING_TAXES
                lblNetPay.Text = LiveLineD20.LiveLine20Functions.FormatText(_Invoice30.GetInvoiceTotalIncludingTaxes, LiveLineD20.LiveLine20Functions.FormatType.FTDecimal, 2)
                lblNetPay.ForeColor = Color.DarkRed
                ttPOS.SetToolTip(lblNetPay, "Invoice Amount Including Taxes and Other Charges")
            Case Invoice30.InvoiceAmountView.NET_AMOUNT
                lblNetPay.Text = LiveLineD20.LiveLine20Functions.FormatText(_Invoice30.GetInvoicesTotal, LiveLineD20.LiveLine20Functions.FormatType.FTDecimal, 2)
                lblNetPay.ForeColor = Color.DarkRed
                ttPOS.SetToolTip(lblNetPay, "Invoice Amount")
        End Select
    End Sub

    ''' <summary>
    ''' Adds the combo's selected item with the typed quantity. With no selection, focus returns to
    ''' the combo. A zero, negative or non-numeric quantity becomes 1.
    ''' </summary>
    Private Sub AddItemToInvoiceManually()
        If cmbMenuItem.SelectedValue = Nothing Then
            cmbMenuItem.Focus()
            Exit Sub
        ElseIf Val(txtItemQuantity.Text) <= 0 Then
            txtItemQuantity.Text = 1
        End If
        Dim objItemD As ItemD = _ItemView.GetItemDetails(cmbMenuItem.SelectedValue)
        _Invoice30.AddInvoiceRow(objItemD, "", Val(txtItemQuantity.Text), False, _NCEdit)
        ' Inputs are cleared and focus goes back to the item code box, ready for the next entry,
        ' before the invoice is recalculated.
        txtItemCode.Text = Nothing
        txtItemQuantity.Text = Nothing
        cmbMenuItem.Text = Nothing
        txtItemCode.Focus()
        _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
    End Sub

    Private Sub ItemQuantityKeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemQuantity.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                AddItemToInvoiceManually()
        End Select
    End Sub

    ''' <summary>
    ''' Highlights the focused entry box in yellow. The LostFocus handler below restores white.
    ''' </summary>
    Private Sub txtItemCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemCode.GotFocus, txtItemQuantity.GotFocus, txtDiscountAmount.GotFocus, txtServiceCharge.GotFocus
        Dim TB As TextBox = sender
        TB.BackColor = Color.Yellow
    End Sub

    Private Sub txtItemCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemCode.LostFocus, txtItemQuantity.LostFocus, txtDiscountAmount.LostFocus, txtServiceCharge.LostFocus
        Dim TB As TextBox = sender
        TB.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Enter searches for the typed text. When exactly one item matches, it is added at once.
    ''' Otherwise the combo keeps focus so the user can choose.
    ''' </summary>
    Private Sub ItemCodeKeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemCode.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                LoadItems(txtItemCode.Text.Trim.ToString)
                If cmbMenuItem.Items.Count = 1 Then
                    AddItemToInvoiceManually()
                End If
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataTable filter from the search text. The first word must start the item name,
    ''' each later word must start a word inside it, or the whole text must equal ItemCode. Results
    ''' are limited to the invoice's group. Example: "chi tik" matches "Chicken Tikka" but not
    ''' "Tikka Chicken".
    ''' </summary>
    Private Sub LoadItems(ByVal sCondition As String)
        Try
            Dim sParts() As String = sCondition.Split(" ")
            Dim sMySearchCondition As String = Nothing
            Dim iCntr As Integer = 0
            For Each sPart As String In sParts
                If iCntr = 0 Then
                    ' Apostrophes are doubled so names containing them stay inside the filter
                    ' literal.
                    sMySearchCondition = sMySearchCondition + " FullItemName LIKE '" + Replace(sPart, "'", "''") + "*'"
                Else
                    sMySearchCondition = sMySearchCondition + " AND FullItemName LIKE '* " + Replace(sPart, "'", "''") + "*' "
                End If
                iCntr = iCntr + 1
            Next
            sMySearchCondition = "((" & sMySearchCondition & ") OR ItemCode='" & Replace(sCondition, "'", "''") & "') AND InvoiceGroupID=" & iInvoiceGroupID & ""
            ' Results are sorted by FullItemName and come from the item view's current price list,
            ' so changing the list with F8 changes what can be found.
            Dim dtMyCategories As DataTable = LiveLineD20.DLLObjects.DB.FilterDataTable(_ItemView.GetCurrentPriceListItems, sMySearchCondition, "FullItemName")
            cmbMenuItem.DataSource = dtMyCategories
            cmbMenuItem.ValueMember = "ItemDAutoID"
            cmbMenuItem.DisplayMember = "FullItemName"
            cmbMenuItem.Focus()
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

    Private Sub MenuItemDropDownKeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbMenuItem.KeyDown
        If e.KeyCode = Keys.Enter Then
            AddItemToInvoiceManually()
        End If
    End Sub

    ''' <summary>
    ''' Stops + and - from being typed into the item code box and the combo. Those keys drive
    ''' quantity changes through the form's KeyDown handler.
    ''' </summary>
    Private Sub MenuItemDropDownKeyPressOprations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbMenuItem.KeyPress, txtItemCode.KeyPress
        Try
            If e.KeyChar = "+" Or e.KeyChar = "-" Then
                e.KeyChar = Nothing
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Edits one field of the current row, chosen by column: 1 edits the tag, 2 the quantity and 3
    ''' the price. The row is taken from CurrentRow, not e.RowIndex, so the header label clicks and
    ''' shortcuts can reuse it. Nothing happens on an empty grid or in group invoice view.
    ''' </summary>
    Private Sub ChangeContains(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInvoiceDetails.CellContentDoubleClick
        Try
            If dgvInvoiceDetails.Rows.Count = 0 Then
                Exit Sub
            End If
            If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then
                Exit Sub
            End If
            Dim objInvoiceRowD As InvoiceRowD
            Dim objItemD As ItemD
            Dim OTStatusID As AppEnums.KOTStatusID
            objInvoiceRowD = _Invoice30.GetInvoiceRow(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
            objItemD = _ItemView.GetItemDetails(objInvoiceRowD.ItemDAutoID)
            OTStatusID = dgvInvoiceDetails.Item("colOTStatusID", dgvInvoiceDetails.CurrentRow.Index).Value

            ' The column index is shifted down by one, so column 1 maps to Case 0.
            Select Case e.ColumnIndex - 1
                Case 0
                    ' Tags can be changed only while the row's order ticket is still open.
                    If OTStatusID <> AppEnums.KOTStatusID.OPEN Then
                        Exit Sub
                    End If

                    Dim sFlavorTitle As String = objItemD.FlavorTitles.ToString
                    Dim dtItemFlavors As New DataTable
                    dtItemFlavors.Columns.Add("ResultID")
                    dtItemFlavors.Columns.Add("ResultTitle")

                    Dim dr As DataRow
                    ' Tag choices come from the item's comma-separated FlavorTitles, and blank
                    ' entries are skipped.
                    For Each sOneTitle As String In sFlavorTitle.Split(",")
                        If sOneTitle.Trim.ToString <> Nothing Then
                            dr = dtItemFlavors.NewRow
                            dr("ResultID") = objItemD.ItemDAutoID
                            dr("ResultTitle") = sOneTitle
                            dtItemFlavors.Rows.Add(dr)
                        End If
                    Next

                    ' The row's current tag is passed in as the initial choice.
                    Dim objMsgBox As New LiveLineD20.ShowChoice("Tag", LiveLineD20.ShowChoice.FORM_MODE.SENDDATASOURCE, dtItemFlavors, "ResultID", "ResultTitle", False, True, objInvoiceRowD.OTTag.ToString, False)
                    objMsgBox.ShowDialog()

                    If objMsgBox.GetResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.SELECTED Then Exit Sub
                    _Invoice30.UpdateInvoiceRow(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString, objMsgBox.GetResults.ReturnTitle, Invoice30.InvoiceRowUpdateType.UPDATE_ITEM_TAG_NOTE, True, _NCEdit)

                Case 1
                    ' Short holds whole numbers only, so a fractional entry is rounded when it is
                    ' assigned.
                    Dim iNewQuantity As Short
                    Dim dQuantity As Double = Val(dgvInvoiceDetails.Item("colItemQuantity", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
                    Dim objMsgBox2 As New LiveLineD20.NumericInputBox("Item Quantity", dQuantity, Nothing)
                    objMsgBox2.ShowDialog()
                    If objMsgBox2.GetResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.SELECTED Then Exit Sub

                    iNewQuantity = objMsgBox2.GetResults.ReturnValue
                    ' An unchanged or zero quantity is ignored.
                    If iNewQuantity = dQuantity Then
                        Exit Sub
                    End If

                    If iNewQuantity = 0 Then
                        Exit Sub
                    End If

                    ' Open tickets accept any new quantity. Printed or billed tickets accept only
                    ' reductions, and the removed amount is recorded as a deleted ticket. Example:
                    ' printed quantity 5 changed to 3 updates the row to 3 and records 2 deleted.
                    ' Changing it to 7 gives -2 and returns.
                    Select Case OTStatusID
                        Case AppEnums.KOTStatusID.OPEN
                            _Invoice30.UpdateInvoiceRow(objInvoiceRowD.InvoiceAutoID, iNewQuantity, Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, True, _NCEdit)
                        Case AppEnums.KOTStatusID.ORDER_TICKET_PRINTED, AppEnums.KOTStatusID.BILLED
                            Dim iDeletedQuantity As Short = dQuantity - iNewQuantity
                            If iDeletedQuantity <= 0 Then
                                Exit Sub
                            End If
                            Dim Sections() As DataRow = DefaultModule.objBuffer.GetSections.Select("SectionAutoID='" + Replace(_Invoice30.SectionAutoID, "'", "''") + "'")
                            Dim objSection As New Section(Sections(0))
                            _Invoice30.UpdateInvoiceRow(objInvoiceRowD.InvoiceAutoID, iNewQuantity, Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, True, _NCEdit)
                            ' Whether a cancellation ticket prints follows the section's
                            ' PrintOrderCanceledTicket setting.
                            _Invoice30.AddDeletedKOT(iDeletedQuantity, objInvoiceRowD.InvoiceAutoID, objSection.PrintOrderCanceledTicket)
                        Case Else
                            Exit Sub
                    End Select

                Case 2
                    ' Price edits need the item's AllowPriceEditing flag to be nonzero.
                    If objItemD.AllowPriceEditing = 0 Then
                        Exit Sub
                    End If

                    Dim dNewPrice As Double
                    Dim dPrice As Double = Val(dgvInvoiceDetails.Item("colItemPrice", dgvInvoiceDetails.CurrentRow.Index).Value.ToString)
                    Dim objMsgBox2 As New LiveLineD20.NumericInputBox("Item Price", dPrice, Nothing)
                    objMsgBox2.ShowDialog()
                    If objMsgBox2.GetResults.ReturnType <> LiveLineD20.DLLObjects.MyReturnType.SELECTED Then Exit Sub

                    dNewPrice = objMsgBox2.GetResults.ReturnValue

                    If dNewPrice = dPrice Then
                        Exit Sub
                    End If


                    Select Case OTStatusID
                        ' Open, printed and billed rows accept a new unit price. Rows with any
                        ' other status are left untouched.
                        Case AppEnums.KOTStatusID.OPEN, AppEnums.KOTStatusID.ORDER_TICKET_PRINTED, AppEnums.KOTStatusID.BILLED
                            _Invoice30.UpdateInvoiceRow(objInvoiceRowD.InvoiceAutoID, objMsgBox2.GetResults.ReturnValue, Invoice30.InvoiceRowUpdateType.UPDATE_UNIT_PRICE, True, _NCEdit)
                        Case Else
                            Exit Sub
                    End Select
            End Select
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the Particulars header switches Invoice30's sort order. It is ignored on an empty
    ''' grid or in group invoice view.
    ''' </summary>
    Private Sub ItemWiseSorting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblParticulars.Click
        If dgvInvoiceDetails.RowCount = 0 Then
            Exit Sub
        End If
        If _Invoice30.GetInvoiceViewType = Invoice30.InvoiceViewType.GROUP_INVOICE Then
            Exit Sub
        End If
        _Invoice30.ChangeSortView()
    End Sub

    ''' <summary>
    ''' Clicking the quantity label asks for a new quantity for the current row. A zero or negative
    ''' value is rejected before the SELECTED check, so either answer leaves the row unchanged.
    ''' </summary>
    Private Sub EditOrderTicket(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenuItemQuantity.Click
        Try
            If dgvInvoiceDetails.RowCount = 0 Then
                Exit Sub
            End If

            Dim objMsgBox As New LiveLineD20.NumericInputBox("Item Quantity", lblMenuItemQuantity.Text, Nothing)
            objMsgBox.ShowDialog()

            If objMsgBox.GetResults.ReturnValue <= 0 Then
                Exit Sub
            End If

            If objMsgBox.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.SELECTED Then
                lblMenuItemQuantity.Text = objMsgBox.GetResults.ReturnValue
                _Invoice30.UpdateInvoiceRow(dgvInvoiceDetails.Item("colInvoiceAutoID", dgvInvoiceDetails.CurrentRow.Index).Value.ToString, lblMenuItemQuantity.Text, Invoice30.InvoiceRowUpdateType.UPDATE_QUANTITY, False, _NCEdit)
                _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a price list and reloads the item view's current page with it.
    ''' </summary>
    Private Sub ChanegPriceList(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim objMsgBox As New LiveLineD20.ShowChoice("Select Price List", LiveLineD20.ShowChoice.FORM_MODE.SENDDATASOURCE, _ItemView.GetPriceLists, "PriceListTitleID", "PriceListTitle", False, True, Nothing, False)
            objMsgBox.ShowDialog()
            If objMsgBox.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.SELECTED Then
                _ItemView.SetPriceList = objMsgBox.GetResults.ReturnValue
                _ItemView.GetGroupPage(Items20.PageType.SAME_PAGE)
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub


    ''' <summary>
    ''' Same as double-clicking the price cell of the current row (column 3).
    ''' </summary>
    Private Sub lblItemPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItemPrice.Click
        If dgvInvoiceDetails.RowCount = 0 Then
            Exit Sub
        End If

        Dim args As New DataGridViewCellEventArgs(3, dgvInvoiceDetails.CurrentCell.RowIndex)
        ChangeContains(dgvInvoiceDetails, args)
    End Sub

    ''' <summary>
    ''' Same as double-clicking the quantity cell of the current row (column 2).
    ''' </summary>
    Private Sub lblItemQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItemQuantity.Click
        If dgvInvoiceDetails.RowCount = 0 Then
            Exit Sub
        End If

        Dim args As New DataGridViewCellEventArgs(2, dgvInvoiceDetails.CurrentCell.RowIndex)
        ChangeContains(dgvInvoiceDetails, args)
    End Sub

    ''' <summary>
    ''' Toggles between percentage and amount while keeping the typed number, then recalculates.
    ''' Example: a 10 changes from 10% to Rs. 10.
    ''' </summary>
    Private Sub ChangeDiscountTypeID(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDiscountAmount.Click
        If iDiscountTypeID = AppEnums.PrecentageAmountModeID.PERCENTAGE Then
            lblDiscountAmount.Text = "[Rs.]"
            iDiscountTypeID = AppEnums.PrecentageAmountModeID.AMOUNT
        Else
            lblDiscountAmount.Text = "[%]"
            iDiscountTypeID = AppEnums.PrecentageAmountModeID.PERCENTAGE
        End If
        txtDiscountAmount.Focus()
        _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
    End Sub

    ''' <summary>
    ''' Recalculates on every edit except during loading. Negative values are ignored, and
    ''' non-numeric text counts as 0 through Val.
    ''' </summary>
    Private Sub txtServiceCharge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServiceCharge.TextChanged
        If bLoading Then Exit Sub
        If Val(txtServiceCharge.Text) < 0 Then Exit Sub
        _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
    End Sub

    Private Sub txtDiscountAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscountAmount.TextChanged
        If bLoading Then Exit Sub
        If Val(txtDiscountAmount.Text) < 0 Then Exit Sub
        _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
    End Sub

    ''' <summary>
    ''' Needs the apply-discount access right. The entered value goes into the discount box and is
    ''' applied in the current mode.
    ''' </summary>
    Private Sub SetDiscount()
        Try
            If ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_APPLY_DISCOUNT, False, False) = False Then
                Exit Sub
            End If
            Dim objMsgBox As New LiveLineD20.NumericInputBox("Set Discount", Val(txtDiscountAmount.Text), Nothing)
            objMsgBox.ShowDialog()

            If objMsgBox.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.SELECTED Then
                txtDiscountAmount.Text = objMsgBox.GetResults.ReturnValue
                _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), iDiscountTypeID, Val(txtServiceCharge.Text.ToString), _SkipVAT, _SkipServiceTax)
            End If

        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub lblGuestName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGuestName.Click
        SelectGuestName()
    End Sub

    Private Sub picKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picKeyboard.Click
        SelectGuestName()
    End Sub

    ''' <summary>
    ''' Input is limited to 50 characters. An empty result leaves the name unchanged, so the name
    ''' can't be cleared here.
    ''' </summary>
    Private Sub SelectGuestName()
        Try
            Dim objMsgBox As New LiveLineD20.SingleLineInput("Customer Name", lblGuestName.Text.ToString, 50)
            objMsgBox.ShowDialog()

            If objMsgBox.GetResult <> Nothing Then
                lblGuestName.Text = objMsgBox.GetResult
                _GuestName = objMsgBox.GetResult
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Works only when the global CheckPermit setting is on. Closing the dialog without a permit
    ''' keeps the current one.
    ''' </summary>
    Private Sub PermitInformation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPermitInfo.Click, picPermit.Click
        Try
            If Not DefaultModule.objSetting.GlobalSetting.CheckPermit Then
                Exit Sub
            End If
            Dim objmine As New ManagePermitInformation
            Dim MyRes As ManagePermitInformation.MyReturnResults
            objmine.ShowDialog()
            MyRes = objmine.GetResult()
            If MyRes.ReturnAutoID = Nothing Then
                Exit Sub
            End If
            lblPermitInfo.Text = MyRes.PermitHolderName + " [" + MyRes.PermitNumber + "]"
            _PermitAutoID = MyRes.ReturnAutoID
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only contacts that have a membership number. The chosen member becomes the guest name
    ''' and customer key. A nonzero DefaultDiscount is put in the discount box and applied in amount
    ''' mode for this recalculation.
    ''' </summary>
    Private Sub MemberInformation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMember.Click
        Try
            Dim objMsgBox As LiveLineD20.ShowSearch
            Dim dtMembers As DataTable = LiveLineD20.DLLObjects.DB.FilterDataTable(DefaultModule.objBuffer.GetMembers, "MembershipNumber<>''", "ContactTitle")
            objMsgBox = New LiveLineD20.ShowSearch("Select Member", dtMembers, "Membership Number", "Member Name", "ContactManagerAutoID", "MembershipNumber", "ContactTitle", True, Nothing)
            objMsgBox.ShowDialog()
            If objMsgBox.GetResults.ReturnColumnID = Nothing Then
                Exit Sub
            End If

            Dim iDiscount As Double
            lblGuestName.Text = objMsgBox.GetResults.ReturnColumnValue2
            lblGuestName.Tag = objMsgBox.GetResults.ReturnColumnID
            iDiscount = Val(objBuffer.GetCaption(objBuffer.GetMembers, "ContactManagerAutoID", objMsgBox.GetResults.ReturnColumnID, "DefaultDiscount", False).ToString)
            _GuestName = lblGuestName.Text
            _CustomerAutoID = lblGuestName.Tag
            If iDiscount = 0 Then
                Exit Sub
            End If

            txtDiscountAmount.Text = iDiscount
            _Invoice30.RecalculateInvoice(Val(txtDiscountAmount.Text), AppEnums.PrecentageAmountModeID.AMOUNT, Val(txtServiceCharge.Text).ToString, _SkipVAT, _SkipServiceTax)
            txtDiscountAmount.Focus()

        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' A zero or negative value resets the pax label to 1 without changing _GuestCount. Otherwise
    ''' the value is rounded to a whole number; Math.Round rounds halves to even, so 2.5 becomes 2.
    ''' </summary>
    Private Sub GuestCount(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPax.Click
        Try
            Dim objInputBox As New LiveLineD20.NumericInputBox("Guest Count", lblPax.Text.ToString, Nothing)
            objInputBox.ShowDialog()
            If objInputBox.GetResults.ReturnValue <= 0 Then
                lblPax.Text = "1"
                Exit Sub
            End If

            If objInputBox.GetResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.SELECTED Then
                lblPax.Text = System.Math.Round(Val(objInputBox.GetResults.ReturnValue))
                _GuestCount = Val(lblPax.Text)
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Creates or appends the CSV header naming the ten columns that WriteToExcelFile writes, in
    ''' the same order.
    ''' </summary>
    Public Sub WriteHeaerToExcelFile()
        Dim sFileText As String
        Dim oWriter As System.IO.StreamWriter
        oWriter = System.IO.File.AppendText((System.AppDomain.CurrentDomain.BaseDirectory).ToString + "UpdationLog.CSV")
        sFileText = """Invoice Number"",""Invoice Date Time"",""Update Date Time"",""Previous Invoice Amount"",""New Invoice Amount"",""Previous Item Quantity"",""New Item Quantiy"",""User Title"",""GroupAutoID"",""UserAutoID"""
        oWriter.WriteLine(sFileText)
        oWriter.Flush()
        oWriter.Close()
    End Sub

    ''' <summary>
    ''' Appends one quoted CSV row per save to UpdationLog.CSV in the application base directory.
    ''' Both times use "dd MMM yyyy HH:mm:ss", and the field order matches the header: user title
    ''' comes before the group and user keys.
    ''' </summary>
    Public Sub WriteToExcelFile(ByVal UpdateDateTime As Date, ByVal InvoiceDateTime As Date, ByVal InvoiceNumber As String, ByVal PreviousInvoiceAmount As Double, ByVal NewInvoiceAmount As Double, ByVal PreviousItemQty As Double, ByVal NewItemQty As Double, ByVal InvoiceMautoID As String, ByVal UserAutoID As String, ByVal UserTitle As String)
        Dim sFileText As String
        Dim oWriter As System.IO.StreamWriter

        oWriter = System.IO.File.AppendText((System.AppDomain.CurrentDomain.BaseDirectory).ToString + "UpdationLog.CSV")
        sFileText = """" & InvoiceNumber & """,""" & Format(InvoiceDateTime, "dd MMM yyyy HH:mm:ss") & """,""" & Format(UpdateDateTime, "dd MMM yyyy HH:mm:ss") & """,""" & PreviousInvoiceAmount & """,""" & NewInvoiceAmount & """,""" & PreviousItemQty & """,""" & NewItemQty & """,""" & UserTitle & """,""" & InvoiceMautoID & """,""" & UserAutoID & """"
        oWriter.WriteLine(sFileText)
        oWriter.Flush()
        oWriter.Close()

    End Sub

    ''' <summary>
    ''' Marks the result CANCELED so the caller can tell this close from a save.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExit.Click
        'To close the form and return the results
        _Result = LiveLineD20.DLLObjects.MyReturnType.CANCELED
        Me.Close()
    End Sub
#End Region

#End Region

End Class
