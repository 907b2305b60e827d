' Shows an invoice as one summary row per invoice group and lets the user adjust it before
' settlement: switch VAT, service tax and service charge on or off, enter discounts, pick a guest,
' member or permit, change the guest count or force a price list. Everything is kept in
' MyPrintScreenResults, whose InvoiceTable is the caller's DataTable; each edit writes into its
' rows and then calls DoInvoiceCalculation, which recomputes every row and rebinds the grid
' through GetInvoiceSummary. The constructor must fill the results before the Load handler runs,
' because Load reads them to set the tax switches and do the first calculation. The caller reads
' GetResults after the form closes to learn which settlement button was chosen.
Imports LiveLineD20

Public Class InvoiceSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, VATPercentage is zeroed on every invoice row; the label turns red while this flag
    ''' is set.
    ''' </summary>
    Private bSkipVAT As Boolean = False
    ''' <summary>
    ''' Same rule as bSkipVAT, for ServiceTaxPercentage.
    ''' </summary>
    Private bSkipST As Boolean = False
    ''' <summary>
    ''' Same rule as bSkipVAT, for ServiceChargesPercentage; it starts True when the caller passes
    ''' SkipServiceCharges.
    ''' </summary>
    Private bSkipSC As Boolean = False
    ''' <summary>
    ''' A Structure, so assigning Nothing leaves every field at its default until the constructor
    ''' fills it.
    ''' </summary>
    Private MyPrintScreenResults As PrintScreenResults = Nothing
    ''' <summary>
    ''' Holds the tax percentages as they arrived, so ChangeTaxValues can restore them after a tax
    ''' has been switched off and on again.
    ''' </summary>
    Private _SourceInvoiceTable As DataTable
    ''' <summary>
    ''' Supplies the price lists and their items for the force-price-list action.
    ''' </summary>
    Private _ItemView As New Items20(10, 2, False)
#Region "Enums & Structures"
    ''' <summary>
    ''' SettleInvoices reads this value from the clicked label's Tag, and the caller receives it in
    ''' ReturnType. RETURN_CLOSE stays in place unless a settlement completes.
    ''' </summary>
    Enum MyScreenReturnType
        RETURN_CLOSE = 0
        PRINT_STANDARD = 1
        PRINT_VOID = 2
        PRINT_NON_CHARGEABLE = 3
        PRINT_COMPLEMENTARY = 4
    End Enum

    ''' <summary>
    ''' Carries both the inputs and the user's choices back to the caller. GetResults returns a copy
    ''' of the structure, but the copy's InvoiceTable still refers to the same DataTable that this
    ''' form edited.
    ''' </summary>
    Structure PrintScreenResults
        Dim InvoiceTable As DataTable
        Dim GuestReferenceAutoID As String
        Dim PermitAutoID As String
        Dim GuestName As String
        Dim GuestCount As Short
        Dim ReturnType As MyScreenReturnType
        Dim DiscountTypeID As AppEnums.PrecentageAmountModeID
        Dim ApplyVATOnDiscountedAmount As Boolean
        Dim ApplyServiceTaxOnDiscountedAmount As Boolean
        Dim ApplyServiceChargeOnDiscountedAmount As Boolean
        Dim SkipPrint As Boolean

        Dim AmountRoundingType As LiveLineD20.LiveLine20Functions.RoundType
        Dim AmountRoundingDigit As Short
        Dim TaxesRoundingDigit As Short
        Dim SkipServiceCharges As Boolean
        Dim Narration As String
    End Structure


    ''' <summary>
    ''' Selects which percentage column ChangeTaxValues rewrites.
    ''' </summary>
    Enum TaxeType
        VAT
        SERVICE_CHARGE
        SERVICE_TAX
    End Enum
#End Region
#Region "Properties"
    ReadOnly Property GetResults() As PrintScreenResults
        Get
            Return MyPrintScreenResults
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent has to run before ApplySkin, because skinning styles the controls it
    ''' creates. DiscountTypeID is not assigned here, so it starts at the enum's zero value.
    ''' </summary>
    Public Sub New(ByVal InvoiceTable As DataTable, ByVal ApplyVATOnDiscountedAmount As Boolean, ByVal ApplyServiceTaxOnDiscountedAmount As Boolean, ByVal ApplyServiceChargeOnDiscounedAmount As Boolean, ByVal ReferenceAutoID As String, ByVal GuestName As String, ByVal GuestCount As Short, ByVal AmountRoundingType As LiveLine20Functions.RoundType, ByVal AmountRoundingDigit As Short, ByVal TaxesRoundingDigit As Short, ByVal SkipServiceCharges As Boolean)
        InitializeComponent()
        ApplySkin()

        ' Keeps the original tax percentages apart from InvoiceTable, which is overwritten as
        ' taxes are toggled.
        _SourceInvoiceTable = DLLObjects.DB.FilterDataTable(InvoiceTable, "", "")

        ' Stores the caller's table itself, so every later recalculation changes the caller's rows
        ' in place.
        MyPrintScreenResults.InvoiceTable = InvoiceTable
        MyPrintScreenResults.GuestReferenceAutoID = ReferenceAutoID
        MyPrintScreenResults.GuestName = GuestName
        MyPrintScreenResults.GuestCount = GuestCount

        MyPrintScreenResults.ApplyVATOnDiscountedAmount = ApplyVATOnDiscountedAmount
        MyPrintScreenResults.ApplyServiceChargeOnDiscountedAmount = ApplyServiceChargeOnDiscounedAmount
        MyPrintScreenResults.ApplyServiceTaxOnDiscountedAmount = ApplyServiceTaxOnDiscountedAmount

        ' The checkbox handler updates SkipPrint later; it starts off.
        MyPrintScreenResults.SkipPrint = False

        'Print Formating
        MyPrintScreenResults.AmountRoundingDigit = AmountRoundingDigit
        MyPrintScreenResults.AmountRoundingType = AmountRoundingType
        MyPrintScreenResults.TaxesRoundingDigit = TaxesRoundingDigit

        MyPrintScreenResults.PermitAutoID = Nothing

        ' Closing by any route that does not complete a settlement leaves this value, telling the
        ' caller nothing was settled.
        MyPrintScreenResults.ReturnType = MyScreenReturnType.RETURN_CLOSE

        'Item Level
        MyPrintScreenResults.SkipServiceCharges = SkipServiceCharges
    End Sub
#End Region

#Region "Events"


    ''' <summary>
    ''' Applies the shared skin to the form, its title, panel, grid and column header labels. Any
    ''' error is shown rather than stopping construction.
    ''' </summary>
    Private Sub ApplySkin()
        Try
            DLLObjects.Skin.SkinForm(Me)
            DLLObjects.Skin.SkinTitle(lblTitle, Nothing)
            DLLObjects.Skin.SkinPanel(pnlPrint, Nothing)

            DLLObjects.Skin.SkinGrid(dgvPrint, Nothing)

            DLLObjects.Skin.SkinCellHeader(lblInvoiceGroup, Nothing)
            DLLObjects.Skin.SkinCellHeader(lblInvoiceAmount, Nothing)
            DLLObjects.Skin.SkinCellHeader(lblDiscountAmount, Nothing)
            DLLObjects.Skin.SkinCellHeader(lblNetAmount, Nothing)

            chbSkipPrint.ForeColor = DLLObjects.Skin.MySkin.SubTitleColor
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Collapses the invoice rows into one row per GroupAutoID for the grid. The first row of a
    ''' group copies its amounts, and later rows add theirs to that row. For example, two rows of
    ''' one group with ItemAmount 100 and 50 give a single summary row of 150. Columns are added
    ''' without a type, so they are String columns.
    ''' </summary>
    Private Function GetInvoiceSummary(ByVal InvoiceTable As DataTable) As DataTable

        Dim MyReturnTable As New DataTable

        Dim newRow As DataRow
        Dim rowView() As DataRow
        Try
            MyReturnTable.Columns.Add("Group")
            MyReturnTable.Columns.Add("ItemAmount")
            MyReturnTable.Columns.Add("VATAmount")
            MyReturnTable.Columns.Add("ServiceTaxAmount")
            MyReturnTable.Columns.Add("ServiceChargeAmount")
            MyReturnTable.Columns.Add("DiscountAmount")
            MyReturnTable.Columns.Add("ItemNetAmount")
            MyReturnTable.Columns.Add("GroupAutoID")
            MyReturnTable.Columns.Add("InvoiceGroupID")
            MyReturnTable.Columns.Add("DiscountPercentage")

            For Each Row As DataRow In InvoiceTable.Rows
                ' Looks up whether this group already has a summary row. The ID is matched as a
                ' quoted string.
                rowView = MyReturnTable.Select("GroupAutoID='" & Row("GroupAutoID") & "'")

                If rowView.Length = 0 Then
                    newRow = MyReturnTable.NewRow
                    ' The visible group name is the InvoiceGroupTitle found in the buffered
                    ' invoice groups by InvoiceGroupID.
                    newRow("Group") = objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", Row("InvoiceGroupID").ToString, "InvoiceGroupTitle", True)
                    newRow("GroupAutoID") = Row("GroupAutoID")
                    newRow("InvoiceGroupID") = Row("InvoiceGroupID")

                    newRow("VATAmount") = Row("VATAmount")
                    newRow("ServiceTaxAmount") = Row("ServiceTaxAmount")
                    newRow("ServiceChargeAmount") = Row("ServiceChargeAmount")
                    newRow("ItemAmount") = Row("ItemAmount")
                    newRow("ItemNetAmount") = Row("ItemNetAmount")
                    newRow("DiscountPercentage") = Row("DiscountPercentage")
                    newRow("DiscountAmount") = Row("DiscountAmount")

                    MyReturnTable.Rows.Add(newRow)

                Else
                    rowView(0)("DiscountAmount") = rowView(0)("DiscountAmount") + Row("DiscountAmount")
                    rowView(0)("VATAmount") = rowView(0)("VATAmount") + Row("VATAmount")
                    rowView(0)("ServiceTaxAmount") = rowView(0)("ServiceTaxAmount") + Row("ServiceTaxAmount")
                    rowView(0)("ServiceChargeAmount") = rowView(0)("ServiceChargeAmount") + Row("ServiceChargeAmount")
                    rowView(0)("ItemAmount") = rowView(0)("ItemAmount") + Row("ItemAmount")
                    rowView(0)("ItemNetAmount") = rowView(0)("ItemNetAmount") + Row("ItemNetAmount")
                    ' DiscountPercentage is not summed: a later non-zero percentage replaces the
                    ' stored one, and a zero leaves it alone. So the group shows the last non-zero
                    ' percentage among its rows.
                    If Row("DiscountPercentage") <> 0 Then
                        rowView(0)("DiscountPercentage") = Row("DiscountPercentage")
                    End If
                End If
            Next
            ' Only the group's net total gets the caller's amount rounding. The tax and discount
            ' figures were already rounded per row with TaxesRoundingDigit.
            For Each Row As DataRow In MyReturnTable.Rows
                Row("ItemNetAmount") = LiveLine20Functions.Round(Row("ItemNetAmount"), MyPrintScreenResults.AmountRoundingType, MyPrintScreenResults.AmountRoundingDigit)
            Next
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

        Return MyReturnTable
    End Function

    ''' <summary>
    ''' Order matters here. SetTaxesStatus sets the three skip flags, ChangeTaxValues writes the
    ''' matching percentages into every row, and only then does DoInvoiceCalculation compute amounts
    ''' and fill the grid.
    ''' </summary>
    Private Sub PrintScreenLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Print Screen Load
            lblGuestName.Text = MyPrintScreenResults.GuestName
            lblGuestName.Tag = MyPrintScreenResults.GuestReferenceAutoID
            lblPax.Text = MyPrintScreenResults.GuestCount
            SetTaxesStatus()
            ChangeTaxValues(bSkipSC, TaxeType.SERVICE_CHARGE)
            ChangeTaxValues(bSkipST, TaxeType.SERVICE_TAX)
            ChangeTaxValues(bSkipVAT, TaxeType.VAT)

            'Finally do invoice calclulation
            DoInvoiceCalculation()

            'Access Right
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_APPLY_DISCOUNT, False, True) Then
                ' Users without the discount right can see the discount columns but cannot edit
                ' them. This runs after the grid has been filled.
                dgvPrint.Columns("DiscountAmount").ReadOnly = True
                dgvPrint.Columns("DiscountPercentage").ReadOnly = True
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' VAT and service tax always start switched on. Service charge starts off only when the caller
    ''' asked to skip it.
    ''' </summary>
    Private Sub SetTaxesStatus()
        Try
            'VAT
            lblVAT.BackColor = Color.Green
            bSkipVAT = False
            'ST
            lblServiceTax.BackColor = Color.Green
            bSkipST = False
            'SC
            If MyPrintScreenResults.SkipServiceCharges Then
                lblServiceCharge.BackColor = Color.Red
                bSkipSC = True
            Else
                lblServiceCharge.BackColor = Color.Green
                bSkipSC = False

            End If

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the on-screen actions. Ctrl+P and Enter pass lblStandardPrinting as
    ''' the sender, because SettleInvoices takes the settlement type from the sender's Tag.
    ''' </summary>
    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.P And e.Modifiers = Keys.Control, Keys.Enter
                    SettleInvoices(lblStandardPrinting, Nothing)
                Case Keys.M And e.Modifiers = Keys.Control
                    SelctMember(Nothing, Nothing)
                Case Keys.D And e.Modifiers = Keys.Control
                    ChangeDiscountType(Nothing, Nothing)
                Case Keys.R And e.Modifiers = Keys.Control
                    PermitInformation(Nothing, Nothing)
                Case Keys.F2
                    SelectGuestName()
                Case Keys.F3
                    GuestCount(Nothing, Nothing)
                Case Keys.F8
                    ApplyForcePriceList(Nothing, Nothing)
                Case Keys.F10
                    SetDiscount()
                Case Keys.Escape
                    ' Closes without setting a settlement type, so the caller sees whatever
                    ' ReturnType is already stored.
                    Me.Close()
            End Select
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#Region "Select Member"
    Private Sub SelectGuest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picKeyboard.Click, lblGuestName.Click
        SelectGuestName()
    End Sub

    ''' <summary>
    ''' Prompts for a free-text customer name of up to 50 characters, prefilled with the current
    ''' name. An empty result leaves both the label and the stored name unchanged.
    ''' </summary>
    Private Sub SelectGuestName()
        Try
            Dim frmInput As New SingleLineInput("Customer Name", lblGuestName.Text.ToString, 50)
            frmInput.ShowDialog()
            If Not frmInput.GetResult = Nothing Then
                lblGuestName.Text = frmInput.GetResult
                MyPrintScreenResults.GuestName = frmInput.GetResult
                MyPrintScreenResults.GuestReferenceAutoID = MyPrintScreenResults.GuestReferenceAutoID
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the guest from a membership lookup. When Setting10 is on, the membership number is
    ''' typed in and searched among club members; otherwise the user picks from the buffered member
    ''' list. A member with a non-zero DefaultDiscount also gets that discount applied to the
    ''' invoice.
    ''' </summary>
    Private Sub SelctMember(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMember.Click
        Dim MyTable As DataTable
        Dim frmSearch As ShowSearch
        Dim frmResults As ShowSearch.MyResults
        Dim MyDiscountValue As Double
        Try

            If _Enivornment.Setting10 Then
                GetClubMember()

            Else
                'Normal Member
                MyTable = DLLObjects.DB.FilterDataTable(objBuffer.GetMembers, "MembershipNumber<>''", "ContactTitle")

                frmSearch = New ShowSearch("Select Member", MyTable, "Membership Number", "Member Name", "ContactManagerAutoID", _
                                           "MembershipNumber", "ContactTitle", True, Nothing)
                frmSearch.ShowDialog()
                frmResults = frmSearch.GetResults
                ' An empty ReturnColumnID means the search was closed without a choice, so nothing
                ' changes.
                If frmResults.ReturnColumnID = Nothing Then
                    Exit Sub

                Else
                    'Get Member Discount
                    MyDiscountValue = Val(objBuffer.GetCaption(objBuffer.GetMembers, "ContactManagerAutoID", frmResults.ReturnColumnID, "DefaultDiscount", False).ToString)
                    lblGuestName.Text = frmResults.ReturnColumnValue2
                    lblGuestName.Tag = frmResults.ReturnColumnID

                    'Set Global Discount
                    MyPrintScreenResults.GuestName = lblGuestName.Text
                    MyPrintScreenResults.GuestReferenceAutoID = lblGuestName.Tag

                    If MyDiscountValue = 0 Then
                        Exit Sub
                    Else
                        Dim MyRow As DataRow
                        ' The member discount is written to every row as a percentage and as the
                        ' matching amount. Rows that are not DiscountApplicable are zeroed again by
                        ' the recalculation.
                        For Each MyRow In MyPrintScreenResults.InvoiceTable.Select
                            MyRow("DiscountPercentage") = MyDiscountValue
                            ' For example, a DefaultDiscount of 10 on an ItemAmount of 250 stores
                            ' 10 and 25.
                            MyRow("DiscountAmount") = (MyDiscountValue * 0.01) * MyRow("ItemAmount")
                        Next

                        'Calculate
                        DoInvoiceCalculation()
                    End If

                End If
            End If


        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Opens the permit dialog. A chosen permit is shown as "holder [number]", and its ID goes into
    ''' PermitAutoID. A cancelled dialog returns no ReturnAutoID and leaves the previous permit in
    ''' place.
    ''' </summary>
    Private Sub PermitInformation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPermit.Click, lblPermitInfo.Click
        Try
            Dim frmPopPermit As ManagePermitInformation
            Dim PermitResults As ManagePermitInformation.MyReturnResults
            frmPopPermit = New ManagePermitInformation
            frmPopPermit.ShowDialog()

            PermitResults = frmPopPermit.GetResult
            If PermitResults.ReturnAutoID = Nothing Then
                Exit Sub
            Else
                lblPermitInfo.Text = PermitResults.PermitHolderName & " [" & PermitResults.PermitNumber & "]"
                MyPrintScreenResults.PermitAutoID = PermitResults.ReturnAutoID
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub



#Region "Invoice Process"
    ''' <summary>
    ''' Reads a new guest count. A value of zero or less resets the label to 1 but does not change
    ''' the stored GuestCount. On OK, the value is rounded with Math.Round, which rounds halves to
    ''' even: 2.6 becomes 3, and 2.5 becomes 2.
    ''' </summary>
    Private Sub GuestCount(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPax.Click
        Try
            Dim frmInput As New NumericInputBox("Guest Count", lblPax.Text.ToString, Nothing)
            frmInput.ShowDialog()

            With frmInput.GetResults
                If .ReturnValue <= 0 Then
                    lblPax.Text = "1"
                    Exit Sub
                End If
                If .ReturnType = DLLObjects.MyReturnType.OK_BUTTON Then
                    lblPax.Text = Math.Round(Val((frmInput.GetResults.ReturnValue)))
                    MyPrintScreenResults.GuestCount = Math.Round(Val(lblPax.Text))
                End If
            End With
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard and touch entry for the current group's discount. The prompt is prefilled with the
    ''' grid cell of the active mode, either amount or percentage. A negative entry is stored as 0.
    ''' The value is written into that cell and then handled by ApplyDiscount, just as a finished
    ''' cell edit would be.
    ''' </summary>
    Private Sub SetDiscount()
        Try
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_APPLY_DISCOUNT, False, False) Then Exit Sub

            Dim discountAmount As Double = 0

            Select Case MyPrintScreenResults.DiscountTypeID
                Case AppEnums.PrecentageAmountModeID.AMOUNT
                    discountAmount = Val(dgvPrint.Item("DiscountAmount", dgvPrint.CurrentRow.Index).Value.ToString)
                Case AppEnums.PrecentageAmountModeID.PERCENTAGE
                    discountAmount = Val(dgvPrint.Item("DiscountPercentage", dgvPrint.CurrentRow.Index).Value.ToString)
            End Select

            Dim frmInput As New NumericInputBox("Set Discount", discountAmount, Nothing)
            frmInput.ShowDialog()
            If frmInput.GetResults.ReturnType = DLLObjects.MyReturnType.OK_BUTTON Then
                discountAmount = frmInput.GetResults.ReturnValue
                If discountAmount <= 0 Then discountAmount = 0

                Select Case MyPrintScreenResults.DiscountTypeID
                    Case AppEnums.PrecentageAmountModeID.AMOUNT
                        dgvPrint.Item("DiscountAmount", dgvPrint.CurrentRow.Index).Value = discountAmount
                    Case AppEnums.PrecentageAmountModeID.PERCENTAGE
                        dgvPrint.Item("DiscountPercentage", dgvPrint.CurrentRow.Index).Value = discountAmount
                End Select

                ApplyDiscount(Nothing, Nothing)
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Spreads the discount typed for a summary row over that group's invoice rows that allow a
    ''' discount. If the group has no such rows, it only recalculates, which rebuilds the grid from
    ''' the invoice rows and drops the typed value.
    ''' </summary>
    Private Sub ApplyDiscount(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPrint.CellEndEdit
        Dim rowView() As DataRow
        Try
            ' The target group is taken from the grid's current row, not from the event arguments,
            ' so SetDiscount can call this with Nothing.
            Dim GroupAutoID As String = dgvPrint.Item("GroupAutoID", dgvPrint.CurrentRow.Index).Value.ToString
            If GroupAutoID = Nothing Then Exit Sub

            rowView = MyPrintScreenResults.InvoiceTable.Select("GroupAutoID='" & GroupAutoID & "' AND DiscountApplicable=1")
            If rowView.Length = 0 Then
                DoInvoiceCalculation()
                Exit Sub
            End If

            Dim discountAmount As Double = 0
            Dim discountPercentage As Double = 0

            Select Case MyPrintScreenResults.DiscountTypeID
                Case AppEnums.PrecentageAmountModeID.AMOUNT
                    discountAmount = Val(dgvPrint.Item("DiscountAmount", dgvPrint.CurrentRow.Index).Value.ToString)
                    ' An amount larger than the ItemAmount of the group's discountable rows is
                    ' discarded, and the group gets no discount.
                    Dim discountableAmount As Double = 0
                    For Each DiscRow As DataRow In rowView
                        discountableAmount += Val(DiscRow("ItemAmount").ToString)
                    Next
                    If discountAmount > discountableAmount Then
                        dgvPrint.Item("DiscountAmount", dgvPrint.CurrentRow.Index).Value = 0
                        discountAmount = 0
                    End If
                    ' Splits the amount into whole units per row and gives the remainder to the
                    ' first row. For example, 100 over 3 rows gives disInt 33 and disDec 1, so the
                    ' rows get 34, 33 and 33. And 10.5 over 2 rows gives 5.5 and 5.
                    Dim disInt As Double = Int(discountAmount / rowView.Length)
                    Dim disDec As Double = discountAmount - disInt * rowView.Length

                    For Each Row As DataRow In rowView
                        Row("DiscountAmount") = disInt + disDec
                        ' The percentage is cleared so that, in amount mode, the recalculation
                        ' keeps this amount. If the mode is later switched to percentage, the
                        ' amount is recomputed from this zero.
                        Row("DiscountPercentage") = 0
                        disDec = 0
                    Next
                Case AppEnums.PrecentageAmountModeID.PERCENTAGE
                    discountPercentage = Val(dgvPrint.Item("DiscountPercentage", dgvPrint.CurrentRow.Index).Value.ToString)

                    ' Percentages above 99 are discarded to 0. The rows then receive 0, and the
                    ' recalculation gives them no discount.
                    If discountPercentage > 99 Then
                        discountPercentage = 0
                        dgvPrint.Item("DiscountAmount", dgvPrint.CurrentRow.Index).Value = 0
                    End If

                    For Each Row As DataRow In rowView
                        Row("DiscountPercentage") = discountPercentage
                    Next
            End Select

            ' Queues the recalculation until after this handler returns, so the grid's DataSource
            ' is replaced outside the cell-edit event.
            Me.BeginInvoke(New MethodInvoker(AddressOf DoInvoiceCalculation))
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the checkbox straight into the results; nothing is recalculated.
    ''' </summary>
    Private Sub ChangeSkipPrinting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbSkipPrint.CheckedChanged
        MyPrintScreenResults.SkipPrint = chbSkipPrint.Checked
    End Sub

    ''' <summary>
    ''' When Setting3 is on, the VAT switch is locked. Otherwise, a user with the skip-VAT right
    ''' flips the flag, recolours the label, rewrites the VAT percentages and recalculates.
    ''' </summary>
    Private Sub VATStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVAT.Click
        Try
            If _Enivornment.Setting3 Then Exit Sub
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_SKIP_VAT, False, False) Then Exit Sub

            bSkipVAT = Not bSkipVAT
            If bSkipVAT Then
                lblVAT.BackColor = Color.Red
            Else
                lblVAT.BackColor = Color.Green
            End If
            ChangeTaxValues(bSkipVAT, TaxeType.VAT)
            DoInvoiceCalculation()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub ServiceTaxStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblServiceTax.Click
        Try
            ' Setting4 locks the service tax switch, the same way Setting3 locks VAT.
            If _Enivornment.Setting4 Then Exit Sub
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_SKIP_SERVICE_TAX, False, False) Then Exit Sub

            bSkipST = Not bSkipST
            If bSkipST Then
                lblServiceTax.BackColor = Color.Red
            Else
                lblServiceTax.BackColor = Color.Green
            End If
            ChangeTaxValues(bSkipST, TaxeType.SERVICE_TAX)
            DoInvoiceCalculation()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle as VATStatus for service charge, but no setting can lock it; only the access
    ''' right is checked.
    ''' </summary>
    Private Sub ServiceChargeStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblServiceCharge.Click
        Try
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_SKIP_SERVICE_CHARGES, False, False) Then Exit Sub
            bSkipSC = Not bSkipSC
            If bSkipSC Then
                lblServiceCharge.BackColor = Color.Red
            Else
                lblServiceCharge.BackColor = Color.Green
            End If
            ChangeTaxValues(bSkipSC, TaxeType.SERVICE_CHARGE)
            DoInvoiceCalculation()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Switches between amount and percentage entry and shows only the matching grid column. It
    ''' does not recalculate, so stored values stay as they are until the next edit triggers
    ''' DoInvoiceCalculation.
    ''' </summary>
    Private Sub ChangeDiscountType(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDiscountAmount.Click
        If MyPrintScreenResults.DiscountTypeID = AppEnums.PrecentageAmountModeID.PERCENTAGE Then
            lblDiscountAmount.Text = "Disc. [Rs.]"
            MyPrintScreenResults.DiscountTypeID = AppEnums.PrecentageAmountModeID.AMOUNT
            dgvPrint.Columns("DiscountPercentage").Visible = False
            dgvPrint.Columns("DiscountAmount").Visible = True
        Else
            lblDiscountAmount.Text = "Disc. [%]"
            MyPrintScreenResults.DiscountTypeID = AppEnums.PrecentageAmountModeID.PERCENTAGE
            dgvPrint.Columns("DiscountPercentage").Visible = True
            dgvPrint.Columns("DiscountAmount").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sets one tax percentage column on every invoice row. Skipping writes 0. Restoring copies the
    ''' value from the row with the same InvoiceAutoID in _SourceInvoiceTable, and falls back to 0
    ''' when no such row exists. For example, VAT at 15 becomes 0 when skipped and 15 again when
    ''' switched back on.
    ''' </summary>
    Private Sub ChangeTaxValues(ByVal bSkip As Boolean, ByVal TaxType As TaxeType)
        Dim TaxField As String = Nothing
        Select Case TaxType
            Case TaxeType.SERVICE_CHARGE
                TaxField = "ServiceChargesPercentage"
            Case TaxeType.SERVICE_TAX
                TaxField = "ServiceTaxPercentage"
            Case TaxeType.VAT
                TaxField = "VATPercentage"
        End Select
        For Each Row As DataRow In MyPrintScreenResults.InvoiceTable.Select
            If bSkip Then
                Row(TaxField) = 0

            Else
                Dim rowView() As DataRow = _SourceInvoiceTable.Select("InvoiceAutoID='" & Row("InvoiceAutoID") & "'")
                If rowView.Length = 0 Then
                    Row(TaxField) = 0
                Else
                    Row(TaxField) = rowView(0)(TaxField)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes every invoice row and then rebinds the summary grid. For example, take ItemAmount
    ''' 1000 with 10% discount, VAT 15% on the discounted amount, and service charge 10% on the full
    ''' amount. The discount is 100, VAT is 900 × 0.15 = 135, the service charge is 100, and the net
    ''' is 1000 + 135 + 100 − 100 = 1135.
    ''' </summary>
    Private Sub DoInvoiceCalculation()
        Try
            Dim VATableAmount As Double
            Dim ServiceTaxableAmount As Double
            Dim ServiceChargeableAmount As Double
            For Each MyRow As DataRow In MyPrintScreenResults.InvoiceTable.Select
                Dim discountPercentage As Double = Val(MyRow("DiscountPercentage").ToString)
                ' Rows that allow a discount keep the stored amount in amount mode, or take
                ' percentage × ItemAmount in percentage mode, rounded to TaxesRoundingDigit. All
                ' other rows have both discount fields forced to 0.
                Select Case CBool(MyRow("DiscountApplicable"))
                    Case True
                        If MyPrintScreenResults.DiscountTypeID = AppEnums.PrecentageAmountModeID.AMOUNT Then
                            MyRow("DiscountAmount") = LiveLine20Functions.Round(MyRow("DiscountAmount"), LiveLine20Functions.RoundType.RoundNormally, MyPrintScreenResults.TaxesRoundingDigit)
                        Else
                            MyRow("DiscountAmount") = LiveLine20Functions.Round(((discountPercentage * 0.01) * MyRow("ItemAmount")), LiveLine20Functions.RoundType.RoundNormally, MyPrintScreenResults.TaxesRoundingDigit)
                        End If
                    Case False
                        MyRow("DiscountPercentage") = 0
                        MyRow("DiscountAmount") = 0
                End Select

                ' Each tax base starts as the full ItemAmount. The matching
                ' Apply...OnDiscountedAmount flag replaces it with ItemAmount minus the discount.
                VATableAmount = MyRow("ItemAmount")
                ServiceTaxableAmount = MyRow("ItemAmount")
                ServiceChargeableAmount = MyRow("ItemAmount")

                If MyPrintScreenResults.ApplyVATOnDiscountedAmount Then VATableAmount = MyRow("ItemAmount") - MyRow("DiscountAmount")
                If MyPrintScreenResults.ApplyServiceTaxOnDiscountedAmount Then ServiceTaxableAmount = MyRow("ItemAmount") - MyRow("DiscountAmount")
                If MyPrintScreenResults.ApplyServiceChargeOnDiscountedAmount Then ServiceChargeableAmount = MyRow("ItemAmount") - MyRow("DiscountAmount")

                MyRow("VATAmount") = LiveLine20Functions.Round(VATableAmount * Val(MyRow("VATPercentage").ToString) * 0.01, LiveLine20Functions.RoundType.RoundNormally, MyPrintScreenResults.TaxesRoundingDigit)
                MyRow("ServiceTaxAmount") = LiveLine20Functions.Round(ServiceTaxableAmount * Val(MyRow("ServiceTaxPercentage").ToString) * 0.01, LiveLine20Functions.RoundType.RoundNormally, MyPrintScreenResults.TaxesRoundingDigit)
                MyRow("ServiceChargeAmount") = LiveLine20Functions.Round(ServiceChargeableAmount * Val(MyRow("ServiceChargesPercentage").ToString) * 0.01, LiveLine20Functions.RoundType.RoundNormally, MyPrintScreenResults.TaxesRoundingDigit)

                ' Val treats empty or DBNull values as 0 in the net total.
                MyRow("ItemNetAmount") = Val(MyRow("ItemAmount").ToString) + Val(MyRow("VATAmount").ToString) + Val(MyRow("ServiceTaxAmount").ToString) + Val(MyRow("ServiceChargeAmount").ToString) - Val(MyRow("DiscountAmount").ToString)
            Next
            ' Lets pending window messages run before the grid's data source is replaced.
            Application.DoEvents()

            dgvPrint.DataSource = GetInvoiceSummary(MyPrintScreenResults.InvoiceTable)
            dgvPrint.Refresh()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Custom Printing"
    ''' <summary>
    ''' Handles all four settlement labels; each label's Tag holds its MyScreenReturnType. Standard
    ''' printing closes at once. Non-chargeable, complimentary and void need their access right and
    ''' a narration; without the right, the form stays open.
    ''' </summary>
    Private Sub SettleInvoices(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStandardPrinting.Click, lblComplimentry.Click, lblNonChargeable.Click, lblVoidPrinting.Click
        Dim ReturnType As MyScreenReturnType
        Dim MyLabel As Label
        Dim Description As String = Nothing
        MyLabel = sender
        ReturnType = MyLabel.Tag
        ' Sends a Tab keystroke and lets it be processed, so focus leaves the control being edited
        ' before the settlement is read.
        SendKeys.Send("{TAB}")
        Application.DoEvents()
        Select Case ReturnType
            Case MyScreenReturnType.PRINT_NON_CHARGEABLE
                If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_SETTLE_NON_CHARGEABLE, False, False) Then Exit Sub
                Description = "Narration [Non Chargeable]"
            Case MyScreenReturnType.PRINT_COMPLEMENTARY
                If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_SETTLE_COMPLIMENTARY, False, False) Then Exit Sub
                Description = "Narration [Complimentry]"
            Case MyScreenReturnType.PRINT_VOID
                If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_SETTLE_VOID, False, False) Then Exit Sub
                Description = "Narration [VOID]"
            Case MyScreenReturnType.PRINT_STANDARD
                MyPrintScreenResults.ReturnType = MyScreenReturnType.PRINT_STANDARD
                Me.Close()
                Exit Sub
        End Select


        ' With Setting9 on, every settlement except void needs a guest. If the name is blank, the
        ' member search opens, and cancelling it aborts the settlement.
        If Not ReturnType = MyScreenReturnType.PRINT_VOID And _Enivornment.Setting9 Then
            If lblGuestName.Text = Nothing Then
                Dim MyTable As DataTable
                Dim frmSearch As ShowSearch
                Dim frmResults As ShowSearch.MyResults


                MyTable = DLLObjects.DB.FilterDataTable(objBuffer.GetMembers, "MembershipNumber<>''", "ContactTitle")

                frmSearch = New ShowSearch("Select Member", MyTable, "Membership Number", "Member Name", "ContactManagerAutoID", _
                                           "MembershipNumber", "ContactTitle", True, Nothing)
                frmSearch.ShowDialog()
                frmResults = frmSearch.GetResults
                If frmResults.ReturnColumnID = Nothing Then
                    Exit Sub
                Else
                    lblGuestName.Text = frmResults.ReturnColumnValue2
                    lblGuestName.Tag = frmResults.ReturnColumnID

                    MyPrintScreenResults.GuestName = lblGuestName.Text
                    MyPrintScreenResults.GuestReferenceAutoID = CType(lblGuestName.Tag, String)
                End If
            End If
        End If

        ' A narration is asked for only when none is stored yet, and ReturnType is recorded
        ' together with it. Cancelling the narration box leaves the form open.
        If MyPrintScreenResults.Narration = Nothing Then
            Dim frmNarration As New NoteInputBox(Description, Nothing, Nothing)
            frmNarration.ShowDialog()
            If frmNarration.GetResults.ReturnType = DLLObjects.MyReturnType.CANCEL_BUTTON Then Exit Sub
            MyPrintScreenResults.Narration = frmNarration.GetResults.ReturnValue
            MyPrintScreenResults.ReturnType = ReturnType
        End If


        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds a club member by a typed membership number. A blank or whitespace-only entry stops.
    ''' Exactly one matching row sets the guest name and ID; no match or several matches clear the
    ''' guest and show a not-found message. The wait indicator is switched off on every exit,
    ''' including errors.
    ''' </summary>
    Private Sub GetClubMember()
        Try
            Dim frmInput As New SingleLineInput("Enter Membership Number", Nothing, 50)
            frmInput.ShowDialog()
            If Not frmInput.GetResult = Nothing Then
                LiveLine20Functions.ShowWait(objWaiting, True, "Please Wait ...")
                Dim MembershipNumber As String = frmInput.GetResult
                If MembershipNumber.Trim = Nothing Then
                    LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
                    Exit Sub
                End If

                Dim MyRemote As Remote
                Dim MyTable As DataTable
                Dim SqlString As String

                MyRemote = New Remote(_MyConnectionString)
                SqlString = "SELECT ClubMemberAutoID,MemberName,MembershipNumber FROM tblClubMembers WHERE IsDeleted=0 AND MembershipNumber LIKE '*varMembershipNumber*'"
                ' Single quotes in the typed number are doubled before it is placed in the LIKE
                ' pattern.
                SqlString = SqlString.Replace("varMembershipNumber", MembershipNumber.Replace("'", "''"))

                MyTable = MyRemote.LoadDataTable(SqlString)

                MyRemote = Nothing
                If MyTable.Rows.Count = 1 Then
                    lblGuestName.Text = MyTable.Rows(0)("MemberName").ToString
                    lblGuestName.Tag = MyTable.Rows(0)("ClubMemberAutoID").ToString
                    MyPrintScreenResults.GuestName = lblGuestName.Text
                    MyPrintScreenResults.GuestReferenceAutoID = CType(lblGuestName.Tag, String)
                    LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
                Else
                    lblGuestName.Text = Nothing
                    lblGuestName.Tag = Nothing
                    Dim frmMsg As New MessageBox2("Membership Number " & vbNewLine & MembershipNumber & "", "Membership Not Found.", MessageBox2.MessageIcons.Info, True, 5, Nothing, False)
                    frmMsg.ShowDialog()
                    LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
                    Exit Sub
                End If
            End If
            LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
        Catch ex As Exception
            LiveLine20Functions.ShowWait(objWaiting, False, "Please Wait ...")
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Explicit return: resets ReturnType to RETURN_CLOSE even after an earlier choice was stored.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblReturn.Click
        MyPrintScreenResults.ReturnType = MyScreenReturnType.RETURN_CLOSE
        Me.Close()
    End Sub

#End Region

#Region "Force Price List"
    ''' <summary>
    ''' Requires the price-list right. It lists the available price lists, and OK passes the chosen
    ''' PriceListTitleID on to be applied.
    ''' </summary>
    Private Sub ApplyForcePriceList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPriceList.Click
        Try
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.PRINT_OPTION_APPLY_PRICE_LIST, False, False) Then Exit Sub

            Dim frmChoice As New ShowChoice("Force Apply Price List", ShowChoice.FORM_MODE.LISTING_STATIC, _ItemView.GetPriceLists, _
                                   "PriceListTitleID", "PriceListTitle", False, True, Nothing, False)
            frmChoice.ShowDialog()
            If frmChoice.GetResults.ReturnType = DLLObjects.MyReturnType.OK_BUTTON Then
                ForceApplyPriceList(frmChoice.GetResults.ReturnValue)
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Reprices the invoice from the chosen price list. Each row is matched by ItemAutoID against
    ''' ItemMAutoID and by SubItemID. A match takes the list's detail ID and Amount as its new
    ''' price, and ItemAmount becomes quantity × price; for example, 3 × 120 = 360. Rows without a
    ''' match keep their old price. The recalculation then reapplies percentage discounts to the new
    ''' amounts.
    ''' </summary>
    Private Sub ForceApplyPriceList(ByVal iPriceListID As Short)
        Try
            _ItemView.SetPriceList = iPriceListID
            Dim TabROs() As DataRow
            Dim TabItems As DataTable = _ItemView.GetCurrentPriceListItems
            For Each MyRow As DataRow In MyPrintScreenResults.InvoiceTable.Select
                TabROs = TabItems.Select("ItemMAutoID='" & MyRow("ItemAutoID") & "' AND SubItemID=" & MyRow("SubItemID") & "")
                If TabROs.Length > 0 Then
                    MyRow("ItemDAutoID") = TabROs(0)("ItemDAutoID")
                    MyRow("SubItemID") = TabROs(0)("SubItemID")
                    MyRow("ItemPrice") = TabROs(0)("Amount")
                    MyRow("ItemAmount") = MyRow("ItemQuantity") * MyRow("ItemPrice")
                End If
            Next
            DoInvoiceCalculation()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' In touch-screen mode, a click in either of the two checked grid columns opens the discount
    ''' prompt, since typing into the cell is not expected there.
    ''' </summary>
    Private Sub dgvPrint_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPrint.CellClick
        If (e.ColumnIndex = 6 Or e.ColumnIndex = 5) And objSetting.LocalSetting.TouchScreenMode Then
            SetDiscount()
        End If
    End Sub

#End Region
End Class
