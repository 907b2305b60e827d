Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.License10
Imports LiveLineD20.Print40
Imports LiveLineD20.Report10
Imports DordeRo.AppEnums
Imports DordeRo.PostingPolicy

Public Class Invoice30
#Region "Declarations"
    ''' <summary>
    ''' Session whose rows are held in _Invoice30. Either Load overload sets it, and the queries
    ''' that select, number, cancel or transfer the session's rows use it as their key.
    ''' </summary>
    Private _SessionAutoID As String
    ''' <summary>
    ''' Quantity that AddInvoiceRow writes in place of a requested quantity of exactly 1.
    ''' </summary>
    Private _DefaultQuantity As Integer
    ''' <summary>
    ''' These three flags are stored as Integer, but the constructor assigns Boolean arguments to
    ''' them, so True becomes -1 and False becomes 0. RecalculateInvoice tests each flag as nonzero
    ''' to decide whether its tax or charge is computed on ItemAmount less DiscountAmount.
    ''' </summary>
    Private _ApplyVATOnDiscountedAmount As Integer
    Private _ApplyServiceTaxOnDiscountedAmount As Integer
    Private _ApplyServiceChargeOnDiscountedAmount As Integer
    ''' <summary>
    ''' Digits passed to Round for per-line VAT, service tax, service charge and percentage
    ''' discounts. Totals use _AmountRoundingDigit with _AmountRoundingType instead.
    ''' </summary>
    Private _TaxRoundingDigit As Int16
    Private _AmountRoundingDigit As Int16
    Private _AmountRoundingType As LiveLineD20.LiveLine20Functions.RoundType = LiveLine20Functions.RoundType.DollarRoundOff
    ''' <summary>
    ''' In-memory rows of the current session. Every add, update, transfer, total and view works on
    ''' this table, and the methods that change rows also build matching SQL for tblInvoice30.
    ''' PrintInvoice replaces it with the table it is given.
    ''' </summary>
    Private _Invoice30 As New DataTable
    Private _SalePointTitle As String
    Private _SectionAutoID As String

    ''' <summary>
    ''' Shared scratch text for the SQL each method builds. Its value only means something right
    ''' after the method that assigned it.
    ''' </summary>
    Private _MySQL As String
    ''' <summary>
    ''' Display table rebuilt by InvoiceView and GroupUngroupInvoice and handed out through
    ''' ShowInvoiceDetails. Only the parameterised constructor gives it columns.
    ''' </summary>
    Private _InvoiceView As New DataTable

    ''' <summary>
    ''' Records whether _InvoiceView currently holds merged lines. InvoiceView resets it to
    ''' UN_GROUP_INVOICE each time it runs, and TransferItem refuses to move anything while it is
    ''' GROUP_INVOICE.
    ''' </summary>
    Private _InvoiceViewType As InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
    Private _InvoiceAmountType As InvoiceAmountView = InvoiceAmountView.NET_AMOUNT

    ''' <summary>
    ''' Supplies the number for each invoice group during PrintInvoice. A returned "0" stops
    ''' billing.
    ''' </summary>
    Private _InvoiceNumberPolicy As InvoiceNumbePolicy

    ''' <summary>
    ''' Raised after a change with the rebuilt view and, where one applies, the InvoiceAutoID of the
    ''' row just added or edited. An empty string means no row is singled out.
    ''' </summary>
    Public Event ShowInvoiceDetails(ByVal InvoiceView As DataTable, ByVal SelectedItemAutoID As String)
    ''' <summary>
    ''' Raised when a cancellation leaves the session with no rows, and once after PrintInvoice has
    ''' billed every group.
    ''' </summary>
    Public Event FreeSession(ByVal SessionAutoID As String)

    ''' <summary>
    ''' Holds one row per numbered invoice created by the last PrintInvoice call. It is cleared at
    ''' the start of each call and read through GetLastInvoiceDetails.
    ''' </summary>
    Private _LastInvoiceDetails As New DataTable

    Public Enum InvoiceViewType
        GROUP_INVOICE
        UN_GROUP_INVOICE
    End Enum

    Public Enum SortItemViewBy
        FUll_ITEM_NAME
        INSERTION_DATE_TIME
    End Enum

    Public Enum InvoiceAmountView
        NET_AMOUNT
        NET_AMOUNT_INCLUDING_TAXES
    End Enum

    ''' <summary>
    ''' The explicit values 1 to 4 pick the branch in UpdateInvoiceRow. Any other value only
    ''' refreshes UpdateDateTime before the row is rewritten.
    ''' </summary>
    Public Enum InvoiceRowUpdateType
        UPDATE_QUANTITY = 1
        UPDATE_UNIT_PRICE = 2
        UPDATE_ITEM_TAG_NOTE = 3
        UPDATE_SALE_PERSON = 4
    End Enum

    Private _SortItemViewBy As SortItemViewBy = SortItemViewBy.INSERTION_DATE_TIME
    ''' <summary>
    ''' Only AddInvoiceRow and UpdateInvoiceRow read this flag. RecalculateInvoice computes service
    ''' charge from its own argument whatever this flag holds.
    ''' </summary>
    Private _SkipServiceCharge As Boolean = False
    Private _GroupAutoID As String = Nothing

    Private sPreviousNumber As String = "0"
    Private iPreviousInvoiceGroupID As Integer = 0

#Region "InvoicePrinting"
    ''' <summary>
    ''' Session whose invoices PrintInvoice last printed for STANDARD, COMPLEMENTRY or VOID bills;
    ''' PrintLastInvoices reprints from it. Other bill types set it to Nothing.
    ''' </summary>
    Private _LastPrintSessionAutoID As String = Nothing
#End Region

#Region "Order Ticket Properties"
    ''' <summary>
    ''' Session and comma list of OT numbers last printed by PrintPendingOrderTickets.
    ''' PrintLastOrderTicket uses them to print the same tickets again.
    ''' </summary>
    Private _LastOTSessionAutoID As String = Nothing
    Private _LastOrderTickets As String = Nothing
#End Region


#End Region

#Region "New"
    ''' <summary>
    ''' Stores the rounding and discount settings, defines the columns of the display table and of
    ''' _LastInvoiceDetails, and builds the numbering policy from the chosen strategy. All steps sit
    ''' in one Try, so a failure part-way leaves the later fields at their defaults and only
    ''' ShowError sees it.
    ''' </summary>
    Public Sub New(ByVal DefaultQuantity As Integer, ByVal ApplyVATOnDiscountedAmount As Boolean, ByVal ApplyServiceTaxOnDiscountedAmount As Boolean, ByVal ApplyServiceChargeOnDiscountedAmount As Boolean, ByVal SortItemViewBy As SortItemViewBy, ByVal TaxRoundingDigit As Int16, ByVal AmountRoundingDigit As Int16, ByVal AmountRoundingType As LiveLineD20.LiveLine20Functions.RoundType, ByVal InvoiceNumberStrategy As InvoiceStrategies)
        Try
            _DefaultQuantity = DefaultQuantity
            _ApplyVATOnDiscountedAmount = ApplyVATOnDiscountedAmount
            _ApplyServiceChargeOnDiscountedAmount = ApplyServiceChargeOnDiscountedAmount
            _ApplyServiceTaxOnDiscountedAmount = ApplyServiceTaxOnDiscountedAmount

            _TaxRoundingDigit = TaxRoundingDigit
            _AmountRoundingDigit = AmountRoundingDigit
            _AmountRoundingType = AmountRoundingType

            ' These are the columns that InvoiceView and GroupUngroupInvoice fill. OTStatusColor
            ' holds the integer produced by Color.ToArgb.
            _InvoiceView.Columns.Add("InvoiceAutoID")
            _InvoiceView.Columns.Add("FullItemName")
            _InvoiceView.Columns.Add("ItemQuantity", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("ItemPrice", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("ItemAmount", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("OTStatusID", Type.GetType("System.Int32"))
            _InvoiceView.Columns.Add("OTStatusColor")

            _InvoiceNumberPolicy = New InvoiceNumbePolicy(InvoiceNumberStrategy)

            ' Each row describes one numbered invoice from the last billing run: its net amount,
            ' group ids, session and invoice number.
            _LastInvoiceDetails.Columns.Add("InvoiceAmount", Type.GetType("System.Double"))
            _LastInvoiceDetails.Columns.Add("GroupAutoID")
            _LastInvoiceDetails.Columns.Add("SessionAutoID")
            _LastInvoiceDetails.Columns.Add("InvoiceGroupID")
            _LastInvoiceDetails.Columns.Add("InvoiceNumber")

            ' These assignments run after the arguments are stored, so the _Enivornment values
            ' replace the field initialisers for amount view and sort order.
            _InvoiceAmountType = _Enivornment.InvoiceAmountView
            _SortItemViewBy = _Enivornment.SortItemViewBy

        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves _InvoiceView and _LastInvoiceDetails without columns and _InvoiceNumberPolicy as
    ''' Nothing. Methods that fill those tables or ask for invoice numbers depend on the other
    ''' constructor having run.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Write-only switch. When True, rows added or re-quantified or re-priced afterwards get a
    ''' ServiceChargeAmount of 0.
    ''' </summary>
    Public WriteOnly Property SkipServiceCharge() As Boolean
        Set(ByVal value As Boolean)
            _SkipServiceCharge = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the stored Integer: -1 when the constructor received True, 0 when it received False.
    ''' </summary>
    Public ReadOnly Property ApplyVATOnDiscountedAmount() As Integer
        Get
            Return _ApplyVATOnDiscountedAmount
        End Get
    End Property

    Public ReadOnly Property ApplyServiceChargeOnDiscountedAmount() As Integer
        Get
            Return _ApplyServiceChargeOnDiscountedAmount
        End Get
    End Property

    Public ReadOnly Property ApplyServiceTaxOnDiscountedAmount() As Integer
        Get
            Return _ApplyServiceTaxOnDiscountedAmount
        End Get
    End Property

    Public ReadOnly Property InvoiceAmountViewType() As InvoiceAmountView
        Get
            Return _InvoiceAmountType
        End Get
    End Property
#End Region

#Region "Load Session"
    Public ReadOnly Property SectionAutoID() As String
        Get
            Return _SectionAutoID
        End Get
    End Property
    ''' <summary>
    ''' Flips between name order and insertion-time order, then raises ShowInvoiceDetails at once.
    ''' Building the event argument runs InvoiceView, so a grouped display turns back into the plain
    ''' one.
    ''' </summary>
    Public Sub ChangeSortView()
        If _SortItemViewBy = SortItemViewBy.FUll_ITEM_NAME Then
            _SortItemViewBy = SortItemViewBy.INSERTION_DATE_TIME
        Else
            _SortItemViewBy = SortItemViewBy.FUll_ITEM_NAME
        End If
        RaiseEvent ShowInvoiceDetails(InvoiceView, "")
    End Sub
    Public ReadOnly Property GetSortItemViewBy() As SortItemViewBy
        Get
            Return _SortItemViewBy
        End Get
    End Property
    ''' <summary>
    ''' Points this object at the sale point's session and replaces _Invoice30 with that session's
    ''' non-deleted rows from tblInvoice30, then refreshes the view. Rows already in memory are
    ''' dropped, including any added or edited with Update set to False.
    ''' </summary>
    Public Sub Load(ByVal SalePoint As SalePoint)
        Try
            Dim MyQuery As String
            _SalePointTitle = SalePoint.SalePointTitle
            _SectionAutoID = SalePoint.SectionAutoID
            _SessionAutoID = SalePoint.SessionAutoID
            _InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE

            MyQuery = "SELECT * FROM tblInvoice30 WHERE SessionAutoID = '" & _SessionAutoID & "' AND IsDeleted=0"
            _Invoice30 = DB.LoadDataTable(MyQuery)
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one invoice group's non-deleted rows and takes the sale point title, section and
    ''' session from the first row. If the group has no rows, Rows(0) throws after _Invoice30 has
    ''' already become the empty table, and the Catch reports it. Unlike the other overload, this
    ''' one also resets the amount view to NET_AMOUNT.
    ''' </summary>
    Public Sub Load(ByVal GroupAutoID As String)
        Try
            _GroupAutoID = GroupAutoID
            _MySQL = "SELECT * FROM tblInvoice30 WHERE IsDeleted=0 AND GroupAutoID='" & GroupAutoID & "'"
            _Invoice30 = DB.LoadDataTable(_MySQL)
            _SalePointTitle = _Invoice30.Rows(0).Item("SalePointTitle")
            _SectionAutoID = _Invoice30.Rows(0).Item("SectionAutoID")
            _SessionAutoID = _Invoice30.Rows(0).Item("SessionAutoID")

            _InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
            _InvoiceAmountType = InvoiceAmountView.NET_AMOUNT

            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch
            ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Manage Invoice"
    ''' <summary>
    ''' Builds a new open, standard line for ItemD in the current session, computes its amounts and
    ''' adds it to _Invoice30. When Update is True it also inserts the line into tblInvoice30.
    ''' Either way ShowInvoiceDetails is raised with the new InvoiceAutoID. GroupAutoID and
    ''' CheckInDateTime come from rows already in memory, so lines of one invoice group share a
    ''' group id and the whole session shares one check-in time.
    ''' </summary>
    Public Sub AddInvoiceRow(ByVal ItemD As ItemD, ByVal SalePersonAutoID As String, Optional ByVal ItemQuantity As Double = 1, Optional ByVal Update As Boolean = True, Optional ByVal IsNCInvoice As Boolean = False)
        Try
            Dim dr As DataRow, irD As InvoiceRowD, FullItemName As String, OTTag As String, SalePointTitle As String
            ' One timestamp serves check-in, update and insertion, so the three agree on a new
            ' line.
            Dim dCurrentDateTime As DateTime = DB.GetDateTime(0)
            dr = _Invoice30.NewRow()
            dr("InvoiceAutoID") = System.Guid.NewGuid().ToString()
            dr("SessionAutoID") = _SessionAutoID
            ' Both helpers run before Rows.Add and so see only earlier rows. The first line of a
            ' session gets a freshly computed check-in time, and the first line of an invoice
            ' group gets a new GUID.
            dr("GroupAutoID") = GetGroupAutoID(ItemD.InvoiceGroupID)
            dr("CheckInDateTime") = GetCheckInDateTime(dCurrentDateTime)
            dr("UpdateDateTime") = dCurrentDateTime
            dr("InsertionDateTime") = dCurrentDateTime
            dr("SalePointTitle") = _SalePointTitle
            ' "0" marks the line as not yet billed. PrintInvoice later writes the real number.
            dr("InvoiceNumber") = "0"
            dr("SectionAutoID") = _SectionAutoID
            dr("InvoiceStatusID") = InvoiceStatusID.OPEN
            dr("InvoiceTypeID") = InvoiceTypeID.STANDARD
            dr("InvoiceGroupID") = ItemD.InvoiceGroupID
            dr("ItemCategoryID") = ItemD.ItemCategoryID
            dr("ItemGroupID") = ItemD.ItemGroupID
            dr("ItemSubGroupID") = ItemD.ItemSubGroupID
            dr("ItemAutoID") = ItemD.ItemMAutoID
            dr("ItemDAutoID") = ItemD.ItemDAutoID
            dr("SubItemID") = ItemD.SubItemID
            dr("FullItemName") = ItemD.FullItemName
            dr("DiscountApplicable") = ItemD.DiscountApplicable

            ' A requested quantity of exactly 1, which is also the parameter default, is replaced
            ' by _DefaultQuantity. With a default of 2, ItemQuantity 1 stores 2 while ItemQuantity
            ' 3 stores 3.
            If ItemQuantity = 1 Then
                dr("ItemQuantity") = _DefaultQuantity
            Else
                dr("ItemQuantity") = ItemQuantity
            End If

            dr("ItemPrice") = ItemD.Amount
            dr("VATPercentage") = ItemD.VATPercentage
            dr("ServiceTaxPercentage") = ItemD.ServiceTaxPrecentage
            dr("ServiceChargesPercentage") = ItemD.ServiceChargesPercentage
            dr("CounterID") = ItemD.CounterID
            dr("OTTag") = ""
            dr("PriceListTitleID") = ItemD.PriceListTitleID
            dr("OTNumber") = 0
            dr("OTStatusID") = KOTStatusID.OPEN
            dr("UserAutoID") = CurrentUser.UserInfoAutoID
            dr("DiscountAmount") = 0
            dr("DiscountPercentage") = 0
            ' Example: price 250 and quantity 2 give ItemAmount 500. With VAT at 5 percent,
            ' VATAmount is Round(500 * 5 * 0.01) = 25. Service tax and service charge follow the
            ' same pattern before ItemNetAmount adds them together.
            dr("ItemAmount") = dr("ItemPrice") * dr("ItemQuantity")
            ' A non-chargeable line keeps its price and quantity but gets ItemAmount 0, so every
            ' tax and charge computed from it is 0 too.
            If IsNCInvoice Then dr("ItemAmount") = 0
            ' Val on the ToString form turns an empty or DBNull percentage into 0 instead of
            ' raising an error.
            dr("VATAmount") = Round(dr("ItemAmount") * Val(dr("VATPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
            dr("ServiceTaxAmount") = Round(dr("ItemAmount") * Val(dr("ServiceTaxPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
            dr("SalePersonAutoID") = SalePersonAutoID
            dr("AuthenticationSignature") = CurrentUser.LoginInfo.AuthenticationSignature

            If _SkipServiceCharge Then
                dr("ServiceChargeAmount") = 0
            Else
                dr("ServiceChargeAmount") = Round(dr("ItemAmount") * Val(dr("ServiceChargesPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
            End If

            ' DiscountAmount is 0 at this point, so nothing is subtracted. RecalculateInvoice
            ' later recomputes the net with the discount taken off.
            dr("ItemNetAmount") = Val(dr("ItemAmount").ToString()) + Val(dr("VATAmount").ToString()) + Val(dr("ServiceTaxAmount").ToString()) + Val(dr("ServiceChargeAmount").ToString())
            dr("IsDeleted") = 0

            ' The line enters memory before the INSERT runs. If the SQL fails, the line stays in
            ' _Invoice30 while the Catch reports the error.
            _Invoice30.Rows.Add(dr)
            irD = New InvoiceRowD(dr)

            ' Single quotes in these three text values are replaced with an acute accent so they
            ' do not close the quoted literals in the INSERT.
            SalePointTitle = irD.SalePointTitle.ToString.Replace("'", "´")
            FullItemName = irD.FullItemName.ToString.Replace("'", "´")
            OTTag = irD.OTTag.ToString.Replace("'", "´")

            ' The column list and the value list follow the same order. A new column must go at
            ' the same position in both, quoted if it is text and bare if it is numeric.
            _MySQL = "INSERT INTO [tblInvoice30](" & _
                    "InvoiceAutoID," & _
                    "GroupAutoID," & _
                    "SessionAutoID," & _
                    "CheckInDateTime," & _
                    "UpdateDateTime," & _
                    "InsertionDateTime," & _
                    "SalePointTitle," & _
                    "InvoiceNumber," & _
                    "SalePersonAutoID," & _
                    "SectionAutoID," & _
                    "InvoiceStatusID," & _
                    "InvoiceTypeID," & _
                    "InvoiceGroupID," & _
                    "ItemCategoryID," & _
                    "ItemGroupID," & _
                    "ItemSubGroupID," & _
                    "ItemAutoID," & _
                    "ItemDAutoID," & _
                    "SubItemID," & _
                    "FullItemName," & _
                    "DiscountApplicable," & _
                    "ItemQuantity," & _
                    "ItemPrice," & _
                    "ItemAmount," & _
                    "VATPercentage," & _
                    "VATAmount," & _
                    "ServiceTaxPercentage," & _
                    "ServiceTaxAmount," & _
                    "ServiceChargesPercentage," & _
                    "ServiceChargeAmount," & _
                    "DiscountPercentage," & _
                    "DiscountAmount," & _
                     "ItemNetAmount," & _
                     "CounterID," & _
                     "OTNumber," & _
                     "OTStatusID," & _
                     "OTTag," & _
                     "PriceListTitleID," & _
                     "UserAutoID," & _
                     "AuthenticationSignature," & _
                     "IsDeleted" & _
                    ") VALUES('" & _
                         irD.InvoiceAutoID & "','" & _
                         irD.GroupAutoID & "','" & _
                         irD.SessionAutoID & "','" & _
                         Format(irD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                         Format(irD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                         Format(irD.InsertionDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                         SalePointTitle & "','" & _
                         irD.InvoiceNumber & "','" & _
                         irD.SalePersonAutoID & "','" & _
                         _SectionAutoID & "'," & _
                         irD.InvoiceStatusID & "," & _
                         irD.InvoiceTypeID & "," & _
                         irD.InvoiceGroupID & "," & _
                         irD.ItemCategoryID & "," & _
                         irD.ItemGroupID & "," & _
                         irD.ItemSubGroupID & ",'" & _
                         irD.ItemAutoID & "','" & _
                         irD.ItemDAutoID & "'," & _
                         irD.SubItemID & ",'" & _
                         FullItemName & "'," & _
                         irD.DiscountApplicable & "," & _
                         irD.ItemQuantity & "," & _
                         irD.ItemPrice & "," & _
                         irD.ItemAmount & "," & _
                         irD.VATPercentage & "," & _
                         irD.VATAmount & "," & _
                         irD.ServiceTaxPercentage & "," & _
                         irD.ServiceTaxAmount & "," & _
                         irD.ServiceChargesPercentage & "," & _
                         irD.ServiceChargeAmount & "," & _
                         irD.DiscountPercentage & "," & _
                         irD.DiscountAmount & "," & _
                         irD.ItemNetAmount & "," & _
                         irD.CounterID & "," & _
                         irD.OTNumber & "," & _
                         irD.OTStatusID & ",'" & _
                         OTTag & "'," & _
                         irD.PriceListTitleID & ",'" & _
                         irD.UserAutoID & "','" & _
                         irD.AuthenticationSignature & "'," & _
                         irD.IsDeleted & _
                         ")"
            ' With Update set to False, no SQL runs here and the line exists only in _Invoice30.
            If Update Then DB.Execute(_MySQL)
            RaiseEvent ShowInvoiceDetails(InvoiceView, irD.InvoiceAutoID)
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the line in memory by InvoiceAutoID and changes the one aspect chosen by UpdateType,
    ''' recomputing derived amounts when quantity or price changes. It then stamps UpdateDateTime
    ''' and, when Update is True, rewrites the stored line with one UPDATE. Unknown IDs and
    ''' cancelled lines return early without any event.
    ''' </summary>
    Public Sub UpdateInvoiceRow(ByVal InvoiceAutoID As String, ByVal MyValue As String, ByVal UpdateType As InvoiceRowUpdateType, Optional ByVal Update As Boolean = True, Optional ByVal IsNCInvoice As Boolean = False)
        Try
            Dim dr() As DataRow, irD As InvoiceRowD
            dr = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
            If dr.Length = 0 Then Exit Sub
            If dr(0).Item("OTStatusID") = KOTStatusID.CANCELED Then Exit Sub

            Select Case UpdateType
                Case InvoiceRowUpdateType.UPDATE_ITEM_TAG_NOTE
                    ' Visual Basic compares a String with Nothing as if it were an empty string,
                    ' so an empty note also takes the Else branch and is stored unchanged.
                    If MyValue <> Nothing Then
                        dr(0).Item("OTTag") = MyValue.ToString.Replace("'", "´")
                    Else
                        dr(0).Item("OTTag") = MyValue
                    End If
                Case InvoiceRowUpdateType.UPDATE_QUANTITY
                    ' Val also returns 0 for non-numeric text, so "abc" or "0" returns here
                    ' without touching the timestamp, the UPDATE or the event.
                    If Val(MyValue) = 0 Then Exit Sub
                    dr(0).Item("ItemQuantity") = Val(MyValue)

                    ' Same recalculation as in AddInvoiceRow: amount is price times the new
                    ' quantity, each tax and charge is taken on that amount, and the net is their
                    ' sum. A DiscountAmount already on the line is not subtracted here.
                    dr(0).Item("ItemAmount") = dr(0).Item("ItemPrice") * dr(0).Item("ItemQuantity")
                    If IsNCInvoice Then dr(0).Item("ItemAmount") = 0
                    dr(0).Item("VATAmount") = Round(dr(0).Item("ItemAmount") * Val(dr(0).Item("VATPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
                    dr(0).Item("ServiceTaxAmount") = Round(dr(0).Item("ItemAmount") * Val(dr(0).Item("ServiceTaxPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)

                    If _SkipServiceCharge Then
                        dr(0).Item("ServiceChargeAmount") = 0
                    Else
                        dr(0).Item("ServiceChargeAmount") = Round(dr(0).Item("ItemAmount") * Val(dr(0).Item("ServiceChargesPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
                    End If

                    dr(0).Item("ItemNetAmount") = Val(dr(0).Item("ItemAmount").ToString()) + Val(dr(0).Item("VATAmount").ToString()) + Val(dr(0).Item("ServiceTaxAmount").ToString()) + Val(dr(0).Item("ServiceChargeAmount").ToString())

                Case InvoiceRowUpdateType.UPDATE_SALE_PERSON
                    dr(0).Item("SalePersonAutoID") = MyValue
                Case InvoiceRowUpdateType.UPDATE_UNIT_PRICE
                    ' There is no zero check here, so a price of 0 is accepted and zeroes every
                    ' amount on the line.
                    dr(0).Item("ItemPrice") = Val(MyValue)

                    dr(0).Item("ItemAmount") = dr(0).Item("ItemPrice") * dr(0).Item("ItemQuantity")
                    If IsNCInvoice Then dr(0).Item("ItemAmount") = 0
                    dr(0).Item("VATAmount") = Round(dr(0).Item("ItemAmount") * Val(dr(0).Item("VATPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
                    dr(0).Item("ServiceTaxAmount") = Round(dr(0).Item("ItemAmount") * Val(dr(0).Item("ServiceTaxPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)

                    If _SkipServiceCharge Then
                        dr(0).Item("ServiceChargeAmount") = 0
                    Else
                        dr(0).Item("ServiceChargeAmount") = Round(dr(0).Item("ItemAmount") * Val(dr(0).Item("ServiceChargesPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
                    End If

                    dr(0).Item("ItemNetAmount") = Val(dr(0).Item("ItemAmount").ToString()) + Val(dr(0).Item("VATAmount").ToString()) + Val(dr(0).Item("ServiceTaxAmount").ToString()) + Val(dr(0).Item("ServiceChargeAmount").ToString())
            End Select

            ' This runs for every branch, including sale person and note changes, so any edit
            ' moves UpdateDateTime.
            dr(0).Item("UpdateDateTime") = DB.GetDateTime(0)
            irD = New InvoiceRowD(dr(0))

            ' Every stored column except InsertionDateTime and AuthenticationSignature is
            ' rewritten from the in-memory line. Earlier in-memory changes to the line made with
            ' Update False are therefore saved by this statement as well.
            _MySQL = "UPDATE [tblInvoice30] SET " & _
                     "InvoiceAutoID='" & irD.InvoiceAutoID & "'," & _
                     "GroupAutoID='" & irD.GroupAutoID & "'," & _
                     "SessionAutoID='" & irD.SessionAutoID & "'," & _
                     "CheckInDateTime='" & Format(irD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                     "UpdateDateTime='" & Format(irD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                     "SalePointTitle='" & irD.SalePointTitle.ToString.Replace("'", "´") & "'," & _
                     "InvoiceNumber='" & irD.InvoiceNumber & "'," & _
                     "SalePersonAutoID='" & irD.SalePersonAutoID & "'," & _
                     "SectionAutoID='" & irD.SectionAutoID & "'," & _
                     "InvoiceStatusID=" & irD.InvoiceStatusID & "," & _
                     "InvoiceTypeID=" & irD.InvoiceTypeID & "," & _
                     "InvoiceGroupID=" & irD.InvoiceGroupID & "," & _
                     "ItemCategoryID=" & irD.ItemCategoryID & "," & _
                     "ItemGroupID=" & irD.ItemGroupID & "," & _
                     "ItemSubGroupID=" & irD.ItemSubGroupID & "," & _
                     "ItemAutoID='" & irD.ItemAutoID & "'," & _
                     "ItemDAutoID='" & irD.ItemDAutoID & "'," & _
                     "SubItemID=" & irD.SubItemID & "," & _
                     "FullItemName='" & irD.FullItemName.ToString.Replace("'", "´") & "'," & _
                     "DiscountApplicable=" & irD.DiscountApplicable & "," & _
                     "ItemQuantity=" & irD.ItemQuantity & "," & _
                     "ItemPrice=" & irD.ItemPrice & "," & _
                     "ItemAmount=" & irD.ItemAmount & "," & _
                     "VATPercentage=" & irD.VATPercentage & "," & _
                     "VATAmount=" & irD.VATAmount & "," & _
                     "ServiceTaxPercentage=" & irD.ServiceTaxPercentage & "," & _
                     "ServiceTaxAmount=" & irD.ServiceTaxAmount & "," & _
                     "ServiceChargesPercentage=" & irD.ServiceChargesPercentage & "," & _
                     "ServiceChargeAmount=" & irD.ServiceChargeAmount & "," & _
                     "DiscountPercentage=" & irD.DiscountPercentage & "," & _
                     "DiscountAmount=" & irD.DiscountAmount & "," & _
                     "ItemNetAmount=" & irD.ItemNetAmount & "," & _
                     "CounterID=" & irD.CounterID & "," & _
                     "OTNumber=" & irD.OTNumber & "," & _
                     "OTStatusID=" & irD.OTStatusID & "," & _
                     "OTTag='" & SqlText(irD.OTTag) & "'," & _
                     "PriceListTitleID=" & irD.PriceListTitleID & "," & _
                     "UserAutoID='" & irD.UserAutoID & "'," & _
                     "IsDeleted=" & irD.IsDeleted & _
                     " WHERE InvoiceAutoID = '" & irD.InvoiceAutoID & "'"

            If Update Then DB.Execute(_MySQL)

            RaiseEvent ShowInvoiceDetails(InvoiceView, InvoiceAutoID)
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the chosen line as deleted in tblInvoice30 and removes it from _Invoice30. With
    ''' CancelAllKOTS, the same happens to every non-deleted session line that shares its nonzero OT
    ''' number. The affected IDs form a quoted list for the optional cancellation ticket. The view
    ''' is then refreshed, and FreeSession is raised if no lines remain.
    ''' </summary>
    Public Sub CancelOrderTicket(ByVal InvoiceAutoID As String, ByVal PrintCancellationTicket As Boolean, Optional ByVal CancelAllKOTS As Boolean = False)
        Try
            Dim Drs() As DataRow, UpdateDateTime As DateTime
            Dim CancelledInvoiceAutoIDs As String
            Dim sb As Text.StringBuilder

            Drs = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
            If Drs.Length = 0 Then Exit Sub
            If Drs(0).Item("OTStatusID") = KOTStatusID.CANCELED Then Exit Sub

            ' A line whose OTNumber is 0 has not had a ticket numbered, so it is cancelled alone
            ' even when CancelAllKOTS is True.
            If Drs(0).Item("OTNumber") <> 0 And CancelAllKOTS Then
                Drs = _Invoice30.Select("SessionAutoID='" & _SessionAutoID & "' AND IsDeleted=0 AND OTNumber=" & Drs(0).Item("OTNumber") & "")
            End If

            Dim dr As DataRow
            sb = New Text.StringBuilder()
            UpdateDateTime = DB.GetDateTime(0)
            CancelledInvoiceAutoIDs = Nothing
            ' Drs is a separate array, so removing its rows from _Invoice30 inside the loop does
            ' not disturb the iteration.
            For Each dr In Drs
                _MySQL = "UPDATE [tblInvoice30] SET " & _
                         "UpdateDateTime='" & Format(UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                         "IsDeleted=1 WHERE InvoiceAutoID = '" & dr("InvoiceAutoID") & "'"

                DB.Execute(_MySQL)
                ' Builds the list for an SQL IN clause. For lines a and b it becomes ",'a','b'",
                ' and the leading comma is dropped below to give "'a','b'".
                CancelledInvoiceAutoIDs &= ",'" & dr("InvoiceAutoID") & "'"
                _Invoice30.Rows.Remove(dr)
            Next

            If CancelledInvoiceAutoIDs.StartsWith(",") Then CancelledInvoiceAutoIDs = CancelledInvoiceAutoIDs.Remove(0, 1)
            If PrintCancellationTicket Then PrintCancellationOrderTicket(CancelledInvoiceAutoIDs)

            RaiseEvent ShowInvoiceDetails(InvoiceView, "")

            ' Checked after the refresh, so listeners get the emptied view before being told the
            ' session is free.
            If _Invoice30.Rows.Count = 0 Then
                RaiseEvent FreeSession(_SessionAutoID)
            End If
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Hides a line by setting IsDeleted to 1 in memory only. The line stays in _Invoice30 but
    ''' drops out of the view and the totals, which filter on IsDeleted=0. No SQL runs, and any
    ''' error is dropped without calling ShowError.
    ''' </summary>
    Public Sub DeleteOrderTicket(ByVal InvoiceAutoID As String)
        Try
            Dim dr() As DataRow
            dr = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
            If dr.Length = 0 Then Exit Sub
            dr(0).Item("IsDeleted") = 1
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stores a deleted line in tblInvoice30 that copies the source line's identity fields but
    ''' carries the given quantity and price times quantity as ItemAmount. Its taxes, charges and
    ''' net are zero and IsDeleted is 1. The new row is never added to _Invoice30, so the in-memory
    ''' invoice and its totals do not change. The only effects are the stored record and,
    ''' optionally, a cancellation ticket for it.
    ''' </summary>
    Public Sub AddDeletedKOT(ByVal ItemQuantity As Int16, ByVal SourceInvoiceAutoID As String, ByVal PrintCancellationTicket As Boolean)
        Try
            Dim Drs() As DataRow = _Invoice30.Select("InvoiceAutoID='" & SourceInvoiceAutoID & "'")
            If Drs.Length = 0 Then Exit Sub

            Dim dr As DataRow, irD As InvoiceRowD
            dr = _Invoice30.NewRow()
            dr("InvoiceAutoID") = System.Guid.NewGuid().ToString()
            dr("SessionAutoID") = Drs(0).Item("SessionAutoID").ToString()
            dr("GroupAutoID") = Drs(0).Item("GroupAutoID").ToString()
            dr("CheckInDateTime") = Drs(0).Item("CheckInDateTime")
            dr("UpdateDateTime") = Drs(0).Item("UpdateDateTime")
            dr("InsertionDateTime") = Drs(0).Item("InsertionDateTime")
            dr("SalePointTitle") = Drs(0).Item("SalePointTitle").ToString()
            dr("InvoiceNumber") = Drs(0).Item("InvoiceNumber").ToString()
            dr("SectionAutoID") = Drs(0).Item("SectionAutoID").ToString()
            dr("InvoiceStatusID") = Drs(0).Item("InvoiceStatusID")
            dr("InvoiceTypeID") = Drs(0).Item("InvoiceTypeID")
            dr("SalePersonAutoID") = Drs(0).Item("SalePersonAutoID").ToString()
            dr("InvoiceGroupID") = Drs(0).Item("InvoiceGroupID")
            dr("ItemCategoryID") = Drs(0).Item("ItemCategoryID")
            dr("ItemGroupID") = Drs(0).Item("ItemGroupID")
            dr("ItemSubGroupID") = Drs(0).Item("ItemSubGroupID")
            dr("ItemAutoID") = Drs(0).Item("ItemAutoID").ToString()
            dr("ItemDAutoID") = Drs(0).Item("ItemDAutoID").ToString()
            dr("SubItemID") = Drs(0).Item("SubItemID")
            dr("FullItemName") = Drs(0).Item("FullItemName").ToString()
            dr("DiscountApplicable") = Drs(0).Item("DiscountApplicable")

            dr("ItemQuantity") = ItemQuantity
            dr("ItemPrice") = Val(Drs(0).Item("ItemPrice").ToString())
            ' Example: a source price of 120 and ItemQuantity 2 give ItemAmount 240, while
            ' ItemNetAmount stays 0.
            dr("ItemAmount") = Val(Drs(0).Item("ItemPrice").ToString()) * ItemQuantity
            dr("VATPercentage") = 0
            dr("ServiceTaxPercentage") = 0
            dr("ServiceChargesPercentage") = 0
            dr("CounterID") = Drs(0).Item("CounterID")

            dr("OTTag") = Drs(0).Item("OTTag").ToString()
            dr("PriceListTitleID") = Drs(0).Item("PriceListTitleID")

            dr("OTNumber") = Drs(0).Item("OTNumber").ToString()
            dr("OTStatusID") = Drs(0).Item("OTStatusID")

            dr("UserAutoID") = Drs(0).Item("UserAutoID").ToString()

            dr("DiscountAmount") = 0
            dr("DiscountPercentage") = 0
            dr("VATAmount") = 0
            dr("ServiceTaxAmount") = 0
            dr("ServiceChargeAmount") = 0
            dr("ItemNetAmount") = 0
            ' Unlike the copied fields, the signature is the current user's.
            dr("AuthenticationSignature") = CurrentUser.LoginInfo.AuthenticationSignature
            dr("IsDeleted") = 1

            irD = New InvoiceRowD(dr)
            _MySQL = "INSERT INTO [tblInvoice30](" & _
                    "InvoiceAutoID," & _
                    "GroupAutoID," & _
                    "SessionAutoID," & _
                    "CheckInDateTime," & _
                    "UpdateDateTime," & _
                    "InsertionDateTime," & _
                    "SalePointTitle," & _
                    "InvoiceNumber," & _
                    "SalePersonAutoID," & _
                    "SectionAutoID," & _
                    "InvoiceStatusID," & _
                    "InvoiceTypeID," & _
                    "InvoiceGroupID," & _
                    "ItemCategoryID," & _
                    "ItemGroupID," & _
                    "ItemSubGroupID," & _
                    "ItemAutoID," & _
                    "ItemDAutoID," & _
                    "SubItemID," & _
                    "FullItemName," & _
                    "DiscountApplicable," & _
                    "ItemQuantity," & _
                    "ItemPrice," & _
                    "ItemAmount," & _
                    "VATPercentage," & _
                    "VATAmount," & _
                    "ServiceTaxPercentage," & _
                    "ServiceTaxAmount," & _
                    "ServiceChargesPercentage," & _
                    "ServiceChargeAmount," & _
                    "DiscountPercentage," & _
                    "DiscountAmount," & _
                     "ItemNetAmount," & _
                     "CounterID," & _
                     "OTNumber," & _
                     "OTStatusID," & _
                     "OTTag," & _
                     "PriceListTitleID," & _
                     "UserAutoID," & _
                     "AuthenticationSignature," & _
                     "IsDeleted" & _
                    ") VALUES('" & _
                         irD.InvoiceAutoID & "','" & _
                         irD.GroupAutoID & "','" & _
                         irD.SessionAutoID & "','" & _
                         Format(irD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                         Format(irD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                         Format(irD.InsertionDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                         SqlText(irD.SalePointTitle) & "','" & _
                         irD.InvoiceNumber & "','" & _
                         irD.SalePersonAutoID & "','" & _
                         _SectionAutoID & "'," & _
                         irD.InvoiceStatusID & "," & _
                         irD.InvoiceTypeID & "," & _
                         irD.InvoiceGroupID & "," & _
                         irD.ItemCategoryID & "," & _
                         irD.ItemGroupID & "," & _
                         irD.ItemSubGroupID & ",'" & _
                         irD.ItemAutoID & "','" & _
                         irD.ItemDAutoID & "'," & _
                         irD.SubItemID & ",'" & _
                         SqlText(irD.FullItemName) & "'," & _
                         irD.DiscountApplicable & "," & _
                         irD.ItemQuantity & "," & _
                         irD.ItemPrice & "," & _
                         irD.ItemAmount & "," & _
                         irD.VATPercentage & "," & _
                         irD.VATAmount & "," & _
                         irD.ServiceTaxPercentage & "," & _
                         irD.ServiceTaxAmount & "," & _
                         irD.ServiceChargesPercentage & "," & _
                         irD.ServiceChargeAmount & "," & _
                         irD.DiscountPercentage & "," & _
                         irD.DiscountAmount & "," & _
                         irD.ItemNetAmount & "," & _
                         irD.CounterID & "," & _
                         irD.OTNumber & "," & _
                         irD.OTStatusID & ",'" & _
                         SqlText(irD.OTTag) & "'," & _
                         irD.PriceListTitleID & ",'" & _
                         irD.UserAutoID & "','" & _
                         irD.AuthenticationSignature & "'," & _
                         irD.IsDeleted & _
                         ")"

            DB.Execute(_MySQL)

            ' The ID is wrapped in quotes because PrintCancellationOrderTicket places its argument
            ' directly inside IN (...).
            If PrintCancellationTicket Then PrintCancellationOrderTicket("'" & irD.InvoiceAutoID & "'")
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Moves every line of this session to another session, once the destination is checked to
    ''' differ and to be neither blocked, unavailable nor reserved. Each line joins the
    ''' destination's existing group for its invoice group or starts a new one. Stored deleted lines
    ''' follow, and the source sale point is freed. Returns True only when the destination already
    ''' had an open session. When the destination was FREE it is opened and False is returned, the
    ''' same value as a refusal or an error.
    ''' </summary>
    Public Function TransferTable(ByVal DestinationSessionAutoID As String, ByVal SalePointView As SalePointView) As Boolean
        Try
            If DestinationSessionAutoID = Nothing Then Return False
            If DestinationSessionAutoID = _SessionAutoID Then Return False
            If _Invoice30.Rows.Count = 0 Then Return False

            Dim s As SalePoint = SalePointView.GetSalePoint(DestinationSessionAutoID)

            If s.SalePointStatusID = SalePointView.SalePointStatus.BLOCK Then Return False
            If s.SalePointStatusID = SalePointView.SalePointStatus.NOT_AVAILABLE Then Return False
            If s.SalePointStatusID = SalePointView.SalePointStatus.RESERVED Then Return False

            Dim dr As DataRow

            Dim t As DataTable
            Dim GroupAutoID As String, CheckInDateTime As DateTime

            ' The loop covers every row in memory, including rows hidden by DeleteOrderTicket. A
            ' line that joins an existing destination group also takes that group's check-in time.
            For Each dr In _Invoice30.Rows
                GroupAutoID = Nothing
                CheckInDateTime = Nothing

                ' This lookup runs against tblInvoice30 after the earlier rows' UPDATEs. Once the
                ' first line of an invoice group has moved, later lines of that group find it and
                ' reuse its GroupAutoID instead of each creating a new one.
                _MySQL = "SELECT * FROM tblInvoice30 WHERE IsDeleted=0 AND SessionAutoID='" & DestinationSessionAutoID & "' AND InvoiceGroupID=" & dr("InvoiceGroupID") & ""
                t = DB.ExecuteQuery(_MySQL)
                If t.Rows.Count = 0 Then
                    GroupAutoID = System.Guid.NewGuid().ToString()
                    CheckInDateTime = dr("CheckInDateTime")
                Else
                    GroupAutoID = t.Rows(0).Item("GroupAutoID")
                    CheckInDateTime = t.Rows(0).Item("CheckInDateTime")
                End If

                _MySQL = "UPDATE tblInvoice30 SET " & _
                            "SessionAutoID='" & DestinationSessionAutoID & "'," & _
                            "GroupAutoID='" & GroupAutoID & "'," & _
                            "SalePointTitle='" & SqlText(s.SalePointTitle) & "'," & _
                            "CheckInDateTime='" & Format(CheckInDateTime, "dd MMM yyyy HH:mm:ss") & "'," & _
                            "SectionAutoID ='" & s.SectionAutoID & "'" & _
                            " WHERE InvoiceAutoID='" & dr("InvoiceAutoID") & "'"

                DB.Execute(_MySQL)
            Next

            ' Stored lines already marked deleted (IsDeleted 1 or -1) are not in _Invoice30, so a
            ' single statement moves them to keep the session's records together.
            _MySQL = "UPDATE tblInvoice30 SET " & _
                         "SessionAutoID='" & DestinationSessionAutoID & "'" & _
                         " WHERE SessionAutoID='" & _SessionAutoID & "' AND (IsDeleted=1 OR IsDeleted=-1)"
            DB.Execute(_MySQL)

            ' The source is freed before the return value is chosen. _Invoice30 and _SessionAutoID
            ' still describe the old session afterwards.
            SalePointView.FreeSalePoint(_SessionAutoID, False)
            If s.SalePointStatusID = SalePointView.SalePointStatus.FREE Then
                SalePointView.OpenSalePoint(DestinationSessionAutoID)
                Return False
            Else
                Return True
            End If
        Catch
            ShowError(Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves one line to another session, or its whole OT batch when TransferKOTBatch is True and
    ''' its OTNumber is nonzero. It uses the same group-joining rule as TransferTable. Moved lines
    ''' are removed from _Invoice30, and the source sale point is freed when none remain. While the
    ''' view is grouped, Exit Function returns False without moving anything.
    ''' </summary>
    Public Function TransferItem(ByVal DestinationSessionAutoID As String, ByVal InvoiceAutoID As String, ByVal SalePointView As SalePointView, ByVal TransferKOTBatch As Boolean) As Boolean
        Try
            If DestinationSessionAutoID = Nothing Then Return False
            If DestinationSessionAutoID = _SessionAutoID Then Return False
            If _Invoice30.Rows.Count = 0 Then Return False
            If _InvoiceViewType = InvoiceViewType.GROUP_INVOICE Then Exit Function

            Dim s As SalePoint = SalePointView.GetSalePoint(DestinationSessionAutoID)
            If s.SalePointStatusID = SalePointView.SalePointStatus.BLOCK Then Return False
            If s.SalePointStatusID = SalePointView.SalePointStatus.NOT_AVAILABLE Then Return False
            If s.SalePointStatusID = SalePointView.SalePointStatus.RESERVED Then Return False

            Dim dr As DataRow, drs() As DataRow, GroupAutoID As String, CheckInDateTime As DateTime, SelectQuery As Object = Nothing

            ' Unlike TransferTable, lines hidden in memory by DeleteOrderTicket are not picked
            ' here.
            drs = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "' AND IsDeleted=0")
            If drs.Length = 0 Then Return False

            If drs(0).Item("OTNumber") <> 0 And TransferKOTBatch Then
                drs = _Invoice30.Select("SessionAutoID='" & _SessionAutoID & "' AND IsDeleted=0 AND OTNumber=" & drs(0).Item("OTNumber") & "")
            End If

            Dim sb As Text.StringBuilder
            sb = New Text.StringBuilder()

            For Each dr In drs
                GroupAutoID = Nothing
                CheckInDateTime = Nothing
                SelectQuery = "SELECT * FROM tblInvoice30 WHERE IsDeleted=0 AND SessionAutoID='" & DestinationSessionAutoID & "' AND InvoiceGroupID=" & dr("InvoiceGroupID") & ""
                Dim t As DataTable = DB.ExecuteQuery(SelectQuery)
                If t.Rows.Count = 0 Then
                    GroupAutoID = System.Guid.NewGuid().ToString()
                    CheckInDateTime = dr("CheckInDateTime")
                Else
                    GroupAutoID = t.Rows(0).Item("GroupAutoID")
                    CheckInDateTime = t.Rows(0).Item("CheckInDateTime")
                End If

                SelectQuery = "UPDATE tblInvoice30 SET " & _
                            "SessionAutoID='" & DestinationSessionAutoID & "'," & _
                            "GroupAutoID='" & GroupAutoID & "'," & _
                            "SalePointTitle='" & SqlText(s.SalePointTitle) & "'," & _
                            "CheckInDateTime='" & Format(CheckInDateTime, "dd MMM yyyy HH:mm:ss") & "'," & _
                            "SectionAutoID='" & s.SectionAutoID & "' WHERE InvoiceAutoID='" & dr("InvoiceAutoID") & "'"

                DB.ExecuteQuery(SelectQuery)
                ' A line is removed from memory only after its stored row has moved. A failing
                ' statement ends the loop through the Catch, leaving that line and any later ones
                ' in memory.
                _Invoice30.Rows.Remove(dr)
            Next

            If _Invoice30.Rows.Count = 0 Then
                SalePointView.FreeSalePoint(_SessionAutoID, True)
            End If

            Return True
        Catch
            ShowError(Err)
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns Nothing when the ID is not in memory, whereas GetInvoiceRow returns an InvoiceRowD
    ''' built from the ID alone.
    ''' </summary>
    Public Function InvoiceRowD(ByVal InvoiceAutoID As String) As InvoiceRowD
        Dim dr() As DataRow
        dr = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
        If dr.Length = 0 Then Return Nothing
        Dim irD As InvoiceRowD = New InvoiceRowD(dr(0))
        Return irD
    End Function

    ''' <summary>
    ''' Returns the GroupAutoID of the first in-memory line with the same InvoiceGroupID, or a new
    ''' GUID when there is none. The filter does not check IsDeleted, so lines hidden by
    ''' DeleteOrderTicket still count.
    ''' </summary>
    Private Function GetGroupAutoID(ByVal iInvoiceGroupID As Integer) As String
        Dim MyID As String = Nothing
        Dim sElements() As DataRow = _Invoice30.Select("InvoiceGroupID='" & iInvoiceGroupID & "'")
        If sElements.Length = 0 Then
            MyID = System.Guid.NewGuid().ToString()
        Else
            MyID = sElements(0).Item("GroupAutoID")
        End If

        Return MyID
    End Function

    ''' <summary>
    ''' The first line of a session takes the given time as its check-in, and later lines reuse the
    ''' first row's CheckInDateTime. With StopClockAtMidnight, a first line added within six hours
    ''' after 23:59 is dated back to the previous day's 23:59. At 02:30 the check-in becomes the
    ''' previous day's 23:59; at 07:00 it stays 07:00.
    ''' </summary>
    Private Function GetCheckInDateTime(ByVal sUpdateDateTime As DateTime) As DateTime
        If _Invoice30.Rows.Count = 0 Then
            If objSetting.GlobalSetting.StopClockAtMidnight Then
                Dim dEndOfPreviousDayMidnight, dTolerancetime As DateTime
                ' The previous day's 23:59 is built by formatting the date part and parsing it
                ' back with the fixed time. The six-hour window therefore ends at 05:59.
                dEndOfPreviousDayMidnight = CDate(Format(sUpdateDateTime.AddDays(-1), "dd MMM yyyy") & " 23:59:00")
                dTolerancetime = dEndOfPreviousDayMidnight.AddHours(6)
                If dEndOfPreviousDayMidnight < sUpdateDateTime And sUpdateDateTime < dTolerancetime Then
                    sUpdateDateTime = dEndOfPreviousDayMidnight
                End If
            End If
            Return sUpdateDateTime
        Else
            Return _Invoice30.Rows(0).Item("CheckInDateTime")
        End If
    End Function

    ''' <summary>
    ''' Doubles single quotes for SQL string literals. Convert.ToString turns Nothing into an empty
    ''' string, so a missing value is written as ''.
    ''' </summary>
    Private Function SqlText(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds _InvoiceView from the non-deleted lines in the current sort order, colouring each
    ''' by its order-ticket status, and sets the view type back to ungrouped. Every
    ''' ShowInvoiceDetails event except the grouped one in GroupUngroupInvoice calls this to build
    ''' its argument, so each of those refreshes ends any grouping.
    ''' </summary>
    Private Function InvoiceView() As DataTable
        _InvoiceView.Rows.Clear()
        Dim dr As DataRow = _InvoiceView.NewRow()
        Dim drs() As DataRow, OrderBy As String = Nothing

        Select Case _SortItemViewBy
            Case SortItemViewBy.FUll_ITEM_NAME
                OrderBy = "FullItemName"
            Case SortItemViewBy.INSERTION_DATE_TIME
                OrderBy = "InsertionDateTime"
        End Select

        drs = _Invoice30.Select("IsDeleted=0", OrderBy)
        Dim d As DataRow
        For Each d In drs
            dr = _InvoiceView.NewRow()
            dr.Item("InvoiceAutoID") = d.Item("InvoiceAutoID")
            dr.Item("FullItemName") = d.Item("FullItemName")
            dr.Item("ItemQuantity") = d.Item("ItemQuantity")
            dr.Item("ItemPrice") = d.Item("ItemPrice")
            dr.Item("ItemAmount") = d.Item("ItemAmount")
            dr.Item("OTStatusID") = d.Item("OTStatusID")

            ' Statuses not listed leave OTStatusColor empty. PREPARATION_ACCEPTED and SERVED share
            ' one colour, and CANCELED and BILLED share another.
            Select Case dr.Item("OTStatusID")
                Case KOTStatusID.OPEN
                    dr.Item("OTStatusColor") = Color.White.ToArgb()
                Case KOTStatusID.ORDER_TICKET_PRINTED
                    dr.Item("OTStatusColor") = Color.PaleGoldenrod.ToArgb()
                Case KOTStatusID.PREPARATION_ACCEPTED
                    dr.Item("OTStatusColor") = Color.LightGreen.ToArgb()
                Case KOTStatusID.PREPARED
                    dr.Item("OTStatusColor") = Color.Gainsboro.ToArgb()
                Case KOTStatusID.SERVED
                    dr.Item("OTStatusColor") = Color.LightGreen.ToArgb()
                Case KOTStatusID.CANCELED
                    dr.Item("OTStatusColor") = Color.Red.ToArgb()
                Case KOTStatusID.BILLED
                    dr.Item("OTStatusColor") = Color.Red.ToArgb()
            End Select
            _InvoiceView.Rows.Add(dr)
        Next
        _InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
        Return _InvoiceView
    End Function

    ''' <summary>
    ''' Sums ItemAmount over non-deleted lines, before taxes and discount, and rounds with the
    ''' amount settings. An empty table gives a DBNull sum, which Val turns into 0.
    ''' </summary>
    Public Function GetInvoicesTotal() As Double
        Return Round(Val(_Invoice30.Compute("SUM(ItemAmount)", "IsDeleted=0").ToString()), _AmountRoundingType, _AmountRoundingDigit)
    End Function

    ''' <summary>
    ''' Works like GetInvoicesTotal but over ItemNetAmount, which includes taxes and charges. After
    ''' RecalculateInvoice it also has the discount subtracted.
    ''' </summary>
    Public Function GetInvoiceTotalIncludingTaxes() As Double
        Return Round(Val(_Invoice30.Compute("SUM(ItemNetAmount)", "IsDeleted=0").ToString()), _AmountRoundingType, _AmountRoundingDigit)
    End Function

    ''' <summary>
    ''' Unrounded sum of quantities over non-deleted lines, or 0 when there are none.
    ''' </summary>
    Public Function GetInvoiceQuantity() As Double
        Return Val(_Invoice30.Compute("SUM(ItemQuantity)", "IsDeleted=0").ToString())
    End Function

    Public ReadOnly Property GetInvoiceViewType() As InvoiceViewType
        Get
            Return _InvoiceViewType
        End Get
    End Property

    ''' <summary>
    ''' Toggles the display. From grouped it rebuilds the plain view; from plain it merges
    ''' non-deleted lines that share a FullItemName. A merged line keeps the first line's
    ''' InvoiceAutoID, price and status and sums quantity and amount. Tea with quantity 1 and amount
    ''' 20 plus Tea with quantity 2 and amount 40 shows as quantity 3, price 20, amount 60.
    ''' </summary>
    Public Sub GroupUngroupInvoice()
        Try
            If _InvoiceViewType = InvoiceViewType.GROUP_INVOICE Then
                _InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
                RaiseEvent ShowInvoiceDetails(InvoiceView, "")
                Exit Sub
            End If

            _InvoiceView.Rows.Clear()
            Dim dr As DataRow = _InvoiceView.NewRow()
            Dim OrderBy As String = Nothing
            Dim drs() As DataRow, Group() As DataRow

            Select Case _SortItemViewBy
                Case SortItemViewBy.FUll_ITEM_NAME
                    OrderBy = "FullItemName"
                Case SortItemViewBy.INSERTION_DATE_TIME
                    OrderBy = "InsertionDateTime"
            End Select

            drs = _Invoice30.Select("IsDeleted=0", OrderBy)
            Dim d As DataRow
            For Each d In drs
                ' SqlText doubles quotes in the name, so the filter stays valid for names that
                ' contain apostrophes.
                Group = _InvoiceView.Select("FullItemName='" & SqlText(d.Item("FullItemName")) & "'")
                If Group.Length = 0 Then
                    dr = _InvoiceView.NewRow()
                    dr.Item("InvoiceAutoID") = d.Item("InvoiceAutoID")
                    dr.Item("FullItemName") = d.Item("FullItemName")
                    dr.Item("ItemQuantity") = d.Item("ItemQuantity")
                    dr.Item("ItemPrice") = d.Item("ItemPrice")
                    dr.Item("ItemAmount") = d.Item("ItemAmount")
                    dr.Item("OTStatusID") = d.Item("OTStatusID")
                    ' Every merged line gets this one colour, whatever the statuses of the lines
                    ' merged into it.
                    dr.Item("OTStatusColor") = Color.Gainsboro.ToArgb()
                    _InvoiceView.Rows.Add(dr)
                Else
                    Group(0).Item("ItemQuantity") = Group(0).Item("ItemQuantity") + d("ItemQuantity")
                    Group(0).Item("ItemAmount") = Group(0).Item("ItemAmount") + d("ItemAmount")
                End If
            Next
            _InvoiceViewType = InvoiceViewType.GROUP_INVOICE
            ' Raised with _InvoiceView directly, because building the argument through InvoiceView
            ' would undo the grouping just made.
            RaiseEvent ShowInvoiceDetails(_InvoiceView, "")
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Never returns Nothing: it returns the stored line when found, and otherwise a new
    ''' InvoiceRowD built from the ID alone.
    ''' </summary>
    Public Function GetInvoiceRow(ByVal InvoiceAutoID As String) As InvoiceRowD
        Dim dr() As DataRow = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
        If dr.Length > 0 Then
            Return New InvoiceRowD(dr(0))
        Else
            Return New InvoiceRowD(InvoiceAutoID)
        End If
    End Function

    ''' <summary>
    ''' Returns the live table rather than a copy, so changes a caller makes to it change this
    ''' object's invoice.
    ''' </summary>
    Public Function GetInvoiceDetails() As DataTable
        Return _Invoice30
    End Function

    Public Function GetLastInvoiceDetails() As DataTable
        Return _LastInvoiceDetails
    End Function

    ''' <summary>
    ''' Bills a session. For STANDARD and COMPLEMENTRY bills, each distinct group in InvoiceTable
    ''' gets a number. Each group's lines are rewritten as BILLED, and one settlement row per group
    ''' is inserted, with the amount and paid columns set by invoice type, auto-settlement mode and
    ''' an optional booking row. Returns the sum of the groups' NetPaidAmount, or 0 when the table
    ''' is empty or numbering fails.
    ''' </summary>
    Public Function PrintInvoice(ByVal InvoiceTable As DataTable, ByVal SalePoint As SalePoint, ByVal InvoiceTypeID As InvoiceTypeID, ByVal SkipPrinting As Boolean, ByVal AutoSettlementMode As AutoSettlementType, ByVal PermitAutoID As String, ByVal PrintCopies As Int16, ByVal Narration As String, Optional ByVal BookingRow As DataRow = Nothing) As Double
        Dim dTotalInvoiceAmount As Double = 0
        Try
            ' Cleared first, so an early return leaves no details from an earlier run.
            _LastInvoiceDetails.Rows.Clear()
            If InvoiceTable.Rows.Count = 0 Then Return dTotalInvoiceAmount

            Dim sb As System.Text.StringBuilder = New Text.StringBuilder
            Dim InvoiceNumber As String = Nothing
            Dim dCurrentDateTime As DateTime = DB.GetDateTime(0)
            ' Read from the lines loaded before the swap below, so the invoice date is the
            ' check-in of the loaded session. If _Invoice30 is empty here, Rows(0) throws and the
            ' call returns 0 through the Catch.
            Dim dInvoiceDateTime As DateTime = _Invoice30.Rows(0).Item("CheckInDateTime")

            ' From here on _Invoice30 is InvoiceTable itself. The group list, the per-group line
            ' lookups and the NetPaidAmount sums all come from the table passed in.
            _Invoice30 = InvoiceTable

            Dim d As DataTable, dr, drx As DataRow, irD As InvoiceRowD, st1 As Settlement30
            d = GetDistinctInvoiceGroups()
            ' Every group's number is asked for before any group is billed, so a group that gets
            ' no number leaves the whole table unbilled, as a first group does.
            If InvoiceTypeID = AppEnums.InvoiceTypeID.COMPLEMENTRY Or InvoiceTypeID = AppEnums.InvoiceTypeID.STANDARD Then
                For Each dr In d.Rows
                    If _InvoiceNumberPolicy.GetInvoiceNumber(dr("InvoiceGroupID"), SalePoint.SectionAutoID, dInvoiceDateTime) = "0" Then Return 0
                Next
            End If

            For Each dr In d.Rows
                Dim ds() As DataRow = _Invoice30.Select("GroupAutoID='" & dr("GroupAutoID") & "'")

                If ds.Length = 0 Then Continue For

                ' VOID, NON_CHARGEABLE and any other type bill with number "0". That number keeps
                ' the group out of _LastInvoiceDetails and prints as NC.
                Select Case InvoiceTypeID
                    Case AppEnums.InvoiceTypeID.COMPLEMENTRY, AppEnums.InvoiceTypeID.STANDARD
                        ' The number is requested again for the group being billed. A "0" here
                        ' returns 0 even though groups handled earlier in this loop have already
                        ' been written.
                        InvoiceNumber = _InvoiceNumberPolicy.GetInvoiceNumber(dr("InvoiceGroupID"), SalePoint.SectionAutoID, dInvoiceDateTime)
                        If InvoiceNumber = "0" Then
                            Return 0
                        End If
                    Case AppEnums.InvoiceTypeID.VOID, AppEnums.InvoiceTypeID.NON_CHARGEABLE
                        InvoiceNumber = "0"
                    Case Else
                        InvoiceNumber = "0"
                End Select

                Dim PermitApplicable As Boolean = False
                Dim TotalServiceTaxAmount As Double, TotalVATAmount As Double, TotalServiceChargeAmount As Double
                Dim TotalDiscountAmount As Double, TotalItemAmount As Double

                TotalServiceTaxAmount = 0
                TotalVATAmount = 0
                TotalDiscountAmount = 0
                TotalServiceChargeAmount = 0
                TotalItemAmount = 0

                For Each drx In ds
                    ' For a non-chargeable bill, every amount and percentage on the line is zeroed
                    ' in InvoiceTable before being written, so the group's NetPaidAmount sum comes
                    ' out as 0.
                    If InvoiceTypeID = AppEnums.InvoiceTypeID.NON_CHARGEABLE Then
                        drx.Item("VATAmount") = 0
                        drx.Item("VATPercentage") = 0
                        drx.Item("ServiceChargeAmount") = 0
                        drx.Item("ServiceChargesPercentage") = 0
                        drx.Item("ServiceTaxAmount") = 0
                        drx.Item("ServiceTaxPercentage") = 0
                        drx.Item("DiscountAmount") = 0
                        drx.Item("DiscountPercentage") = 0
                        drx.Item("ItemNetAmount") = 0
                        drx.Item("ItemAmount") = 0
                    End If

                    irD = New InvoiceRowD(drx)
                    irD.InvoiceNumber = InvoiceNumber
                    irD.InvoiceTypeID = InvoiceTypeID
                    irD.InvoiceStatusID = AppEnums.InvoiceStatusID.BILLED
                    irD.SalePointTitle = SalePoint.SalePointTitle

                    ' A line with no service charge is stored with a 0 percentage as well.
                    If irD.ServiceChargeAmount = 0 Then
                        irD.ServiceChargesPercentage = 0
                    End If

                    ' Same full-line UPDATE as in UpdateInvoiceRow, built from irD after the
                    ' number, type, BILLED status and sale point title have been set on it.
                    _MySQL = "UPDATE [tblInvoice30] SET " & _
                                     "InvoiceAutoID='" & irD.InvoiceAutoID & "'," & _
                                     "GroupAutoID='" & irD.GroupAutoID & "'," & _
                                     "SessionAutoID='" & irD.SessionAutoID & "'," & _
                                     "CheckInDateTime='" & Format(irD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                                     "UpdateDateTime='" & Format(irD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                                     "SalePointTitle='" & SqlText(irD.SalePointTitle) & "'," & _
                                     "InvoiceNumber='" & irD.InvoiceNumber & "'," & _
                                     "SalePersonAutoID='" & irD.SalePersonAutoID & "'," & _
                                     "SectionAutoID='" & irD.SectionAutoID & "'," & _
                                     "InvoiceStatusID=" & irD.InvoiceStatusID & "," & _
                                     "InvoiceTypeID=" & irD.InvoiceTypeID & "," & _
                                     "InvoiceGroupID=" & irD.InvoiceGroupID & "," & _
                                     "ItemCategoryID=" & irD.ItemCategoryID & "," & _
                                     "ItemGroupID=" & irD.ItemGroupID & "," & _
                                     "ItemSubGroupID=" & irD.ItemSubGroupID & "," & _
                                     "ItemAutoID='" & irD.ItemAutoID & "'," & _
                                     "ItemDAutoID='" & irD.ItemDAutoID & "'," & _
                                     "SubItemID=" & irD.SubItemID & "," & _
                                     "FullItemName='" & SqlText(irD.FullItemName) & "'," & _
                                     "DiscountApplicable=" & irD.DiscountApplicable & "," & _
                                     "ItemQuantity=" & irD.ItemQuantity & "," & _
                                     "ItemPrice=" & irD.ItemPrice & "," & _
                                     "ItemAmount=" & irD.ItemAmount & "," & _
                                     "VATPercentage=" & irD.VATPercentage & "," & _
                                     "VATAmount=" & irD.VATAmount & "," & _
                                     "ServiceTaxPercentage=" & irD.ServiceTaxPercentage & "," & _
                                     "ServiceTaxAmount=" & irD.ServiceTaxAmount & "," & _
                                     "ServiceChargesPercentage=" & irD.ServiceChargesPercentage & "," & _
                                     "ServiceChargeAmount=" & irD.ServiceChargeAmount & "," & _
                                     "DiscountPercentage=" & irD.DiscountPercentage & "," & _
                                     "DiscountAmount=" & irD.DiscountAmount & "," & _
                                     "ItemNetAmount=" & irD.ItemNetAmount & "," & _
                                     "CounterID=" & irD.CounterID & "," & _
                                     "OTNumber=" & irD.OTNumber & "," & _
                                     "OTStatusID=" & irD.OTStatusID & "," & _
                                     "OTTag='" & SqlText(irD.OTTag) & "'," & _
                                     "PriceListTitleID=" & irD.PriceListTitleID & "," & _
                                     "UserAutoID='" & irD.UserAutoID & "'," & _
                                     "IsDeleted=" & irD.IsDeleted & _
                                     " WHERE InvoiceAutoID = '" & irD.InvoiceAutoID & "'"

                    DB.Execute(_MySQL)

                    ' Each comma-separated entry of the permit setting is compared numerically
                    ' with the line's ItemSubGroupID. One match anywhere in the group makes its
                    ' settlement carry PermitAutoID.
                    For Each sElement As String In objSetting.GlobalSetting.PermitRequiredGroupID.Split(",")
                        If Val(sElement) = irD.ItemSubGroupID Then
                            PermitApplicable = True
                            Exit For
                        End If
                    Next

                    ' These totals are read from drx after any non-chargeable zeroing, and only
                    ' the room-service billing line below uses them.
                    TotalVATAmount += drx.Item("VATAmount")
                    TotalServiceTaxAmount += drx.Item("ServiceTaxAmount")
                    TotalServiceChargeAmount += drx.Item("ServiceChargeAmount")
                    TotalDiscountAmount += drx.Item("DiscountAmount")
                    TotalItemAmount += drx.Item("ItemAmount")
                Next

                ' A fresh settlement object per group. All paid columns start at 0, and only the
                ' type-specific branches below fill one of them.
                st1 = New Settlement30
                st1.SessionAutoID = SalePoint.SessionAutoID
                st1.SettlementAutoID = System.Guid.NewGuid.ToString()
                st1.GroupAutoID = dr("GroupAutoID")
                If PermitApplicable Then st1.ReferenceAutoID = PermitAutoID
                st1.AllianceAutoID = SalePoint.GuestReferenceAutoID
                st1.InvoiceNumber = InvoiceNumber
                st1.SalePointTitle = ds(0).Item("SalePointTitle")
                st1.InvoiceDate = dInvoiceDateTime
                st1.PaymentDate = dCurrentDateTime
                st1.SettlementDateTime = dCurrentDateTime
                st1.CheckoutDateTime = dCurrentDateTime

                st1.InvoiceGroupID = dr("InvoiceGroupID")
                ' The net amount is the sum of ItemNetAmount over the group's lines in
                ' InvoiceTable, rounded with the amount settings. Lines of 262.5 and 105 give
                ' 367.5 before rounding.
                st1.NetPaidAmount = Round(_Invoice30.Compute("SUM(ItemNetAmount)", "GroupAutoID='" & dr("GroupAutoID") & "'"), _AmountRoundingType, _AmountRoundingDigit)
                st1.PaidCashAmount = 0
                st1.PaidCreditCard = 0
                st1.PaidRoomService = 0
                st1.PaidMembershipCard = 0
                st1.PaidCoupon = 0
                st1.PaidCreditOnly = 0
                st1.PaidComplementary = 0
                st1.PaidOtherAmount = 0
                st1.TipAmount = 0
                st1.Narration = Narration

                ' Only STANDARD looks at AutoSettlementMode. Cash or Coupon settles at once by
                ' putting the whole net amount in that paid column; any other mode leaves the bill
                ' unsettled. NON_CHARGEABLE, COMPLEMENTRY and VOID are marked settled at once. A
                ' complimentary bill puts its net amount in PaidComplementary, and a void bill
                ' gets a net amount of 0.
                Select Case InvoiceTypeID
                    Case AppEnums.InvoiceTypeID.STANDARD
                        st1.SettlementTypeID = SettlementTypeID.STANDARD
                        st1.IsSettled = SettlementStatusID.UNSETTLED

                        Select Case AutoSettlementMode
                            Case AutoSettlementType.Cash
                                st1.IsSettled = SettlementStatusID.SETTLED
                                st1.PaidCashAmount = st1.NetPaidAmount
                            Case AutoSettlementType.Coupon
                                st1.IsSettled = SettlementStatusID.SETTLED
                                st1.PaidCoupon = st1.NetPaidAmount
                            Case AutoSettlementType.DO_NOT_SETTLE
                                st1.IsSettled = SettlementStatusID.UNSETTLED
                            Case Else
                                st1.IsSettled = SettlementStatusID.UNSETTLED
                        End Select
                    Case AppEnums.InvoiceTypeID.NON_CHARGEABLE
                        st1.SettlementTypeID = SettlementTypeID.NON_CHARGEABLE
                        st1.IsSettled = SettlementStatusID.SETTLED
                    Case AppEnums.InvoiceTypeID.COMPLEMENTRY
                        st1.NetPaidAmount = st1.NetPaidAmount
                        st1.PaidComplementary = st1.NetPaidAmount
                        st1.SettlementTypeID = SettlementTypeID.COMPLEMENTARY
                        st1.IsSettled = SettlementStatusID.SETTLED
                    Case AppEnums.InvoiceTypeID.VOID
                        st1.SettlementTypeID = SettlementTypeID.VOID
                        st1.IsSettled = SettlementStatusID.SETTLED
                        st1.NetPaidAmount = 0
                End Select

                ' The slab is picked from the hour of the invoice date, not from the billing time.
                st1.TimeSlabID = GetTimeSlabID(dInvoiceDateTime)
                ' Apostrophes in the guest name become acute accents here, and the value goes
                ' through SqlText again when inserted.
                If SalePoint.GuestName <> Nothing Then st1.GuestName = SalePoint.GuestName.ToString.Replace("'", "´")
                st1.GuestCount = SalePoint.GuestCount
                st1.SectionAutoID = SalePoint.SectionAutoID
                st1.IsModified = ModificationStatus.UNMODIFIED
                st1.UserAutoID = CurrentUser.UserInfoAutoID
                st1.AuthenticationSignature = CurrentUser.LoginInfo.AuthenticationSignature

                ' When a booking row is given, a STANDARD bill is also posted as a billing line
                ' into the database named by the DwellInnDatabase setting, dated the invoice day
                ' at 23:59. The settlement then becomes a settled room-service settlement with the
                ' net amount in PaidRoomService, replacing the type, narration and status chosen
                ' above.
                If InvoiceTypeID = AppEnums.InvoiceTypeID.STANDARD Then
                    If Not BookingRow Is Nothing Then
                        Dim t As Int16 = 0, RoomServiceString As String = Nothing
                        RoomServiceString = "INSERT INTO [" & objSetting.GlobalSetting.DwellInnDatabase & "].[dbo].[SL_BillingDetails](BillingDetailsAutoID,TransactionNumber,TransactionDateTime,UpdateDateTime,TransactionReferenceAutoID,ReferenceMAutoID,ReferenceDAutoID,ServiceID,ServiceUnitPrice,ServiceApplicableCharges,VAT,ServiceTax,ServiceCharge,LuxaryTax,DiscountAmount,TransactionAmount,Narration,CompanyAutoID,LocationAutoID,AuthenticationSignature,IsDeleted) VALUES('" & System.Guid.NewGuid().ToString() & "','" & st1.InvoiceNumber & "','" & LiveLine20Functions.FormatText(st1.InvoiceDate, FormatType.ShortDatePro, TextCase.NoCase) & " 23:59','" & Format(dCurrentDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & st1.GroupAutoID & "','" & BookingRow.Item("BookingMAutoID") & "','" & BookingRow.Item("BookingAutoID") & "'," & t & "," & TotalItemAmount & "," & TotalItemAmount & "," & TotalVATAmount & "," & TotalServiceTaxAmount & "," & TotalServiceChargeAmount & ",0," & TotalDiscountAmount & "," & st1.NetPaidAmount & ",'" & st1.InvoiceNumber & "','" & CurrentUser.OrganizationID & "','" & CurrentUser.LocationID & "','" & CurrentUser.LoginInfo.AuthenticationSignature & "',0)"
                        DB.Execute(RoomServiceString)

                        st1.SettlementTypeID = SettlementTypeID.ROOM_SERVICE
                        st1.Narration = BookingRow("BookingDetails").ToString
                        st1.IsSettled = SettlementStatusID.SETTLED
                        st1.PaidRoomService = st1.NetPaidAmount
                    End If
                End If

                ' One settlement row per group. Its GroupAutoID links it to the group's
                ' tblInvoice30 lines, and the per-group PrintInvoice and PrintInvoices use it to
                ' find the settlement.
                _MySQL = "INSERT INTO [tblSettlement30]" & _
                    "(" & _
                    "SettlementAutoID," & _
                    "SessionAutoID," & _
                    "GroupAutoID," & _
                    "ReferenceAutoID," & _
                    "AllianceAutoID," & _
                    "SalePointTitle," & _
                    "InvoiceNumber," & _
                    "InvoiceDate," & _
                    "InvoiceGroupID," & _
                    "PaymentDate," & _
                    "NetPaidAmount," & _
                    "PaidCashAmount," & _
                    "PaidCreditCard," & _
                    "PaidRoomService," & _
                    "PaidMembershipCard," & _
                    "PaidCoupon," & _
                    "PaidCreditOnly," & _
                    "PaidComplementary," & _
                    "PaidOtherAmount," & _
                    "TipAmount," & _
                    "Narration," & _
                    "SettlementTypeID," & _
                    "IsSettled," & _
                    "SettlementDateTime," & _
                    "CheckoutDateTime," & _
                    "TimeSlabID," & _
                    "GuestName," & _
                    "GuestCount," & _
                    "SectionAutoID," & _
                    "IsModified," & _
                    "UserAutoID," & _
                    "AuthenticationSignature," & _
                    "IsDeleted" & _
                    ") VALUES('" & _
                    st1.SettlementAutoID & "','" & _
                    st1.SessionAutoID & "','" & _
                    st1.GroupAutoID & "','" & _
                    st1.ReferenceAutoID & "','" & _
                    st1.AllianceAutoID & "','" & _
                    SqlText(st1.SalePointTitle) & "','" & _
                    st1.InvoiceNumber & "','" & _
                    Format(st1.InvoiceDate, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                    st1.InvoiceGroupID & ",'" & _
                    Format(st1.PaymentDate, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                    st1.NetPaidAmount & "," & _
                    st1.PaidCashAmount & "," & _
                    st1.PaidCreditCard & "," & _
                    st1.PaidRoomService & "," & _
                    st1.PaidMembershipCard & "," & _
                    st1.PaidCoupon & "," & _
                    st1.PaidCreditOnly & "," & _
                    st1.PaidComplementary & "," & _
                    st1.PaidOtherAmount & "," & _
                    st1.TipAmount & ",'" & _
                    SqlText(st1.Narration) & "'," & _
                    st1.SettlementTypeID & "," & _
                    st1.IsSettled & ",'" & _
                    Format(st1.SettlementDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                    Format(st1.CheckoutDateTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                    st1.TimeSlabID & ",'" & _
                    SqlText(st1.GuestName) & "'," & _
                    st1.GuestCount & ",'" & _
                    st1.SectionAutoID & "'," & _
                    st1.IsModified & ",'" & _
                    st1.UserAutoID & "','" & _
                    st1.AuthenticationSignature & "'," & _
                    st1.IsDeleted & _
                    ")"

                DB.Execute(_MySQL)
                ' Looks up the guest's AllianceAutoID among the cached members. The club purchase
                ' below is sent only when Setting10 is on, an AllianceAutoID is set, and no member
                ' matches.
                Dim dGuestContactMembers() As DataRow = DefaultModule.objBuffer.GetMembers.Select("ContactManagerAutoID='" & st1.AllianceAutoID & "'", "")

                If _Enivornment.Setting10 And st1.AllianceAutoID <> Nothing And dGuestContactMembers.Length = 0 Then
                    ShowWait(objWaiting, True, "Please Wait ...")
                    Dim objRemote As New Remote(_MyConnectionString)
                    ' This statement goes through a Remote object built on _MyConnectionString
                    ' rather than through DB, with the wait indicator shown around it.
                    _MySQL = ";INSERT INTO [tblClubPurchase](ClubPurchaseAutoID,ClubMemberAutoID,PurchaseDate,OutletAutoID,BillAmount,BillNumber,IsDeleted) VALUES('" & _
                    st1.GroupAutoID & "','" & st1.AllianceAutoID & "','" & Format(st1.InvoiceDate, "dd-MMM-yyyy HH:mm:ss") & "','" & objSetting.GlobalSetting.OutletID & "'," & st1.NetPaidAmount & ",'" & st1.InvoiceNumber & "','0')"

                    objRemote.Execute(_MySQL)
                    objRemote = Nothing
                    ShowWait(objWaiting, False, "Please Wait ...")
                End If
                dTotalInvoiceAmount = dTotalInvoiceAmount + st1.NetPaidAmount
                ' Copies the results into the group list d. d is later passed to PrintInvoices,
                ' where it supplies each group's amount and number for the totalling slip and the
                ' cashier token.
                dr("NetPaidAmount") = st1.NetPaidAmount
                dr("InvoiceNumber") = st1.InvoiceNumber
                dr("SalePointTitle") = SalePoint.SalePointTitle

                ' Only numbered invoices are recorded for GetLastInvoiceDetails.
                If st1.InvoiceNumber <> "0" Then
                    Dim dLastInvoiceRow As DataRow = _LastInvoiceDetails.NewRow()
                    dLastInvoiceRow("InvoiceAmount") = st1.NetPaidAmount
                    dLastInvoiceRow("GroupAutoID") = st1.GroupAutoID
                    dLastInvoiceRow("SessionAutoID") = st1.SessionAutoID
                    dLastInvoiceRow("InvoiceGroupID") = st1.InvoiceGroupID
                    dLastInvoiceRow("InvoiceNumber") = st1.InvoiceNumber
                    _LastInvoiceDetails.Rows.Add(dLastInvoiceRow)
                End If
            Next
            ' Raised once after every group is billed and before any printing, so the session is
            ' released even if printing then fails.
            RaiseEvent FreeSession(SalePoint.SessionAutoID)

            ' PrintCopies 0 or SkipPrinting skips all printing and leaves _LastPrintSessionAutoID
            ' unchanged.
            If PrintCopies = 0 Or SkipPrinting Then Return dTotalInvoiceAmount
            Select Case InvoiceTypeID
                ' Only these types remember the session for PrintLastInvoices. Non-chargeable
                ' bills print only when PrintNCOrderTicket is set.
                Case AppEnums.InvoiceTypeID.STANDARD, AppEnums.InvoiceTypeID.COMPLEMENTRY, AppEnums.InvoiceTypeID.VOID
                    PrintInvoices(SalePoint.SessionAutoID, PrintCopies, d)

                    _LastPrintSessionAutoID = SalePoint.SessionAutoID
                Case AppEnums.InvoiceTypeID.NON_CHARGEABLE
                    If objSetting.GlobalSetting.PrintNCOrderTicket Then
                        PrintInvoices(SalePoint.SessionAutoID, PrintCopies, d)
                    End If
                    _LastPrintSessionAutoID = Nothing
                Case Else
                    _LastPrintSessionAutoID = Nothing
            End Select
        Catch
            ShowError(Err)
        End Try
        Return dTotalInvoiceAmount
    End Function

    ''' <summary>
    ''' Prints the invoice of each group listed in MyTable, or in the session's settlement rows when
    ''' MyTable is Nothing. It then prints a totalling slip when there is more than one group and
    ''' the setting asks for it, and a cashier token when Setting8 is on. With Setting7, the invoice
    ''' and slip texts are collected and sent to the browser printer in one call instead of being
    ''' printed one by one.
    ''' </summary>
    Public Sub PrintInvoices(ByVal SessionAutoID As String, Optional ByVal PrintCopies As Int16 = 1, Optional ByVal MyTable As DataTable = Nothing)
        Try
            Dim dInvoiceTotallingTable As DataTable = MyTable

            If MyTable Is Nothing Then
                _MySQL = " SELECT GroupAutoID,InvoiceGroupID,SalePointTitle,NetPaidAmount,InvoiceNumber FROM tblSettlement30 WHERE SessionAutoID='" & SessionAutoID & "' AND IsDeleted=0"
                dInvoiceTotallingTable = DB.ExecuteQuery(_MySQL)
            End If

            Dim sInvoicePreview As String = Nothing

            For Each dr As DataRow In dInvoiceTotallingTable.Rows
                ' The per-group PrintInvoice renders each invoice from the stored lines and
                ' settlement. When Setting7 is on, it returns the text without printing.
                Dim sPrint As String = PrintInvoice(dr("GroupAutoID").ToString(), PrintCopies, False, _Enivornment.Setting7)
                If _Enivornment.Setting7 Then sInvoicePreview &= sPrint
                ' Lets the UI process pending messages between invoices.
                Application.DoEvents()
            Next

            If dInvoiceTotallingTable.Rows.Count > 1 Then
                If objSetting.GlobalSetting.PrintTotallingSlip Then
                    ' Titles are looked up per InvoiceGroupID in the cached invoice groups and
                    ' stored in a new column of the same table for the totalling report.
                    dInvoiceTotallingTable.Columns.Add("InvoiceGroupTitle")
                    Dim drs() As DataRow = dInvoiceTotallingTable.Select()
                    For Each dr As DataRow In drs
                        dr("InvoiceGroupTitle") = objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", dr("InvoiceGroupID").ToString(), "InvoiceGroupTitle", True)
                    Next

                    Dim sTotalling As String = PrintTotallingSlip(SessionAutoID, dInvoiceTotallingTable, _Enivornment.Setting7)
                    If _Enivornment.Setting7 Then sInvoicePreview &= sTotalling
                End If
            End If

            If _Enivornment.Setting7 Then MyBrowserPrint10.Print(sInvoicePreview, False)
            If _Enivornment.Setting8 Then PrintCashierToken(dInvoiceTotallingTable)
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a short token titled with the sale point and the sum of NetPaidAmount. It lists each
    ''' group as title [number] : amount, joined with |, on the printer set for cashier tokens on
    ''' this machine.
    ''' </summary>
    Private Sub PrintCashierToken(ByVal InvoiceTotalingTable As DataTable)
        Try
            Dim MyData As New PrintDOC10.DOCData()
            MyData.Title = InvoiceTotalingTable.Rows(0).Item("SalePointTitle").ToString() & " [" & FormatText(Val(InvoiceTotalingTable.Compute("SUM(NetPaidAmount)", "").ToString()), FormatType.CurrencyDecimal, 2) & "]"
            MyData.SubTitle = Nothing

            Dim sBody As String = Nothing
            For Each dr As DataRow In InvoiceTotalingTable.Rows
                sBody &= "|" & objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", dr.Item("InvoiceGroupID"), "InvoiceGroupTitle", True)
                sBody &= " [" & dr.Item("InvoiceNumber").ToString() & "]"
                sBody &= " : " & FormatText(dr.Item("NetPaidAmount"), FormatType.CurrencyDecimal, 2)
            Next

            If sBody.StartsWith("|") Then sBody = sBody.Remove(0, 1)

            MyData.Data = sBody
            Dim MyPrintDoC As New PrintDOC10(TopMargin, LeftMargin, BottomMargin, KOTTitleFont, KOTSubTitleFont, KOTDataFont)
            Dim printerDetails As PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.PRNGROUP_CASHIERS_TOKEN, 0, False)
            MyPrintDoC.PrintData(printerDetails.PrinterName, MyData, 1)
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Renders the totalling report from the given table. When none is given, the table comes from
    ''' a query joining the session's settlements with their invoice group titles. The sale point
    ''' title is taken from the first row and the total is the sum of NetPaidAmount. With
    ''' GetReportString True the text is returned without printing; otherwise the report is printed
    ''' and the text is still returned.
    ''' </summary>
    Public Function PrintTotallingSlip(ByVal SessionAutoID As String, Optional ByVal TolallingSlip As DataTable = Nothing, Optional ByVal GetReportString As Boolean = False) As String
        Try
            If TolallingSlip Is Nothing Then
                ' Joining tblInvoice30 on SessionAutoID repeats each settlement once per invoice
                ' line. MAX(NetPaidAmount) with this GROUP BY collapses the repeats back to one
                ' amount per invoice.
                _MySQL = "SELECT MAX(tblSettlement30.NetPaidAmount) AS NetPaidAmount,InvoiceGroupTitle,tblSettlement30.InvoiceNumber,tblSettlement30.SalePointTitle FROM ((tblSettlement30 INNER JOIN ST_InvoiceGroup ON tblSettlement30.InvoiceGroupID=ST_InvoiceGroup.InvoiceGroupID) INNER JOIN tblInvoice30 ON tblInvoice30.SessionAutoID=tblSettlement30.SessionAutoID) WHERE ST_InvoiceGroup.IsDeleted=0 AND tblSettlement30.IsDeleted=0 AND tblSettlement30.SessionAutoID='" & SessionAutoID & "' GROUP BY InvoiceGroupTitle,tblSettlement30.InvoiceNumber ,tblSettlement30.SalePointTitle ORDER BY InvoiceGroupTitle"
                TolallingSlip = DB.ExecuteQuery(_MySQL)
            End If

            Dim ds As DataSet

            ds = New DataSet()
            ds.Tables().Add(TolallingSlip)

            MyReport.Generate(14, ds.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("varTableNumber", TolallingSlip.Rows(0).Item("SalePointTitle").ToString())
            MyReport.ReplaceString("varTotalAmount", Format(Val(TolallingSlip.Compute("SUM(NetPaidAmount)", "")), "##,##,##,##0.00"))
            If GetReportString Then Return MyReport.GetReportString
            Dim printerDetails As PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.PRNGROUP_INVOICE, 14, objSetting.LocalSetting.BrowserPrinting)

            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(MyReport.GetReportString, False)
            Else
                MyPrint40.Print(MyReport.GetReportString, printerDetails, 1, False)
            End If
        Catch
            ShowError(Err)
        End Try
        Return MyReport.GetReportString
    End Function

    ''' <summary>
    ''' Renders one group's invoice into the report template set for its invoice group. The content
    ''' is item lines summed per item and price, a tax summary from GetTaxsTable, header values from
    ''' the group's settlement, and the OT numbers and count from the group's lines. Returns the
    ''' rendered text, and also prints it unless GetReportString is True.
    ''' </summary>
    Public Function PrintInvoice(ByVal GroupAutoID As String, Optional ByVal PrintCopies As Int16 = 1, Optional ByVal ShowPreview As Boolean = False, Optional ByVal GetReportString As Boolean = False) As String
        Try
            Dim InvoiceSQL As String = Nothing
            InvoiceSQL = "SELECT ItemCode,FullItemName,SUM(tblInvoice30.ItemQuantity) AS ItemQuantity,ItemPrice AS ItemPrice,SUM(ItemQuantity * ItemPrice) AS ItemAmount,SUM(tblInvoice30.ItemNetAmount+tblInvoice30.DiscountAmount) AS ItemNetAmount,SalePointTitle, MAX(tblInvoice30.VATPercentage) AS VATPercentage,SUM(tblInvoice30.VATAmount) AS VATAmount,MAX(tblInvoice30.ServiceTaxPercentage) AS ServiceTaxPercentage,SUM(tblInvoice30.ServiceTaxAmount) AS ServiceTaxAmount, MAX(tblInvoice30.ServiceChargesPercentage) AS ServiceChargesPercentage,SUM(tblInvoice30.ServiceChargeAmount) AS ServiceChargeAmount,MAX(tblInvoice30.DiscountPercentage) AS DiscountPercentage,SUM(tblInvoice30.DiscountAmount) AS DiscountAmount FROM tblInvoice30 WHERE IsDeleted=0 AND GroupAutoID='varGroupAutoID' GROUP BY ItemCode,FullItemName,SalePointTitle,ItemPrice ORDER BY FullItemName"
            InvoiceSQL = InvoiceSQL.Replace("varGroupAutoID", GroupAutoID)
            ' Lines are summed per item code, name, sale point title and price, so one item sold
            ' at two prices prints as two lines. ItemNetAmount here adds the discount back onto
            ' the stored net.
            Dim dtTaxData As System.Data.DataTable = DB.ExecuteQuery(InvoiceSQL)

            InvoiceSQL = "SELECT InvoiceNumber,IIF(ISNULL(tblSettlement30.ReferenceAutoID),'',tblSettlement30.ReferenceAutoID) AS ReferenceAutoID,GuestName,CheckoutDateTime,SectionAutoID,InvoiceGroupID,NetPaidAmount,IIF(ISNULL(tblSettlement30.AllianceAutoID),'',tblSettlement30.AllianceAutoID) AS AllianceAutoID FROM tblSettlement30 WHERE tblSettlement30.IsDeleted=0 AND GroupAutoID='varGroupAutoID'"
            InvoiceSQL = InvoiceSQL.Replace("varGroupAutoID", GroupAutoID)
            Dim dtHeaderData As System.Data.DataTable = DB.ExecuteQuery(InvoiceSQL)

            InvoiceSQL = "SELECT OTNumber,CounterID FROM tblInvoice30 WHERE GroupAutoID='" & GroupAutoID & "' AND IsDeleted=0 ORDER BY OTNumber,CounterID"
            Dim dtOTData As System.Data.DataTable = DB.ExecuteQuery(InvoiceSQL)

            Dim sOTNumbers As String = Nothing
            Dim sPreviousOTNumber As String = Nothing
            Dim OTCount As Integer = 0
            Dim sCounterNumber As Integer = -1

            ' Rows arrive ordered by OTNumber, then CounterID. OTCount grows whenever the counter
            ' or OT number differs from the previous row, and each new OT number is appended once.
            ' Rows (OT 5, counter 1), (5, 1) and (6, 2) give the numbers "5,6" and a count of 2.
            For Each dr As DataRow In dtOTData.Rows
                If sCounterNumber <> dr("CounterID") Or sPreviousOTNumber <> dr("OTNumber") Then
                    OTCount = OTCount + 1
                    sCounterNumber = dr("CounterID")
                End If

                If sPreviousOTNumber <> dr("OTNumber") Then
                    sOTNumbers &= "," & dr("OTNumber")
                    sPreviousOTNumber = dr("OTNumber")
                End If
            Next

            ' The list starts with a comma, which is removed here. With no rows the list stays
            ' Nothing.
            If sOTNumbers <> Nothing Then
                sOTNumbers = sOTNumbers.Trim()
                sOTNumbers = sOTNumbers.Remove(0, 1)
            End If

            Dim dtTaxsTable As DataTable = GetTaxsTable(dtTaxData)

            Dim dsData As System.Data.DataSet = New DataSet
            dsData.Tables.Add(dtTaxData)
            dsData.Tables.Add(dtTaxsTable)

            ' The report template ID is read from the invoice group's InvoiceTempletID in the
            ' cached groups.
            Dim ReportID As Integer = Val(objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", dtHeaderData.Rows(0).Item("InvoiceGroupID"), "InvoiceTempletID", True))
            MyReport.Generate(ReportID, dsData.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)

            Dim sSectionTitle As String = objBuffer.GetCaption(objBuffer.GetSections, "SectionAutoID", dtHeaderData.Rows(0).Item("SectionAutoID").ToString(), "SectionTitle", False)
            MyReport.ReplaceString("varOutletName", objSetting.GlobalSetting.OutletTitle)
            MyReport.ReplaceString("varOutletAddress", objSetting.GlobalSetting.OutletAddress)
            MyReport.ReplaceString("varFooter", objSetting.GlobalSetting.FooterNote)
            MyReport.ReplaceString("varTableNumber", dtTaxData.Rows(0).Item("SalePointTitle"))
            MyReport.ReplaceString("varSectionTitle", sSectionTitle)
            MyReport.ReplaceString("varOTNumbers", sOTNumbers)
            MyReport.ReplaceString("varOTCount", OTCount)
            MyReport.ReplaceString("varInvoiceGroup", objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", dtHeaderData.Rows(0).Item("InvoiceGroupID"), "InvoiceGroupTitle", True))

            ' Unnumbered bills print "NC" in place of a number.
            If dtHeaderData.Rows(0).Item("InvoiceNumber") = "0" Then
                MyReport.ReplaceString("varInvoiceNumber", "NC")
            Else
                MyReport.ReplaceString("varInvoiceNumber", dtHeaderData.Rows(0).Item("InvoiceNumber"))
            End If
            MyReport.ReplaceString("varNetPayAmount", Format(Val(dtHeaderData.Rows(0).Item("NetPaidAmount")), "##,##,##,##0.00"))

            ' The invoice amount is the sum of quantity times price over the lines, before taxes
            ' and discounts. varNetPayAmount shows the settlement's net amount instead.
            MyReport.ReplaceString("varInvoiceAmount", Format(Val(dtTaxData.Compute("SUM(ItemAmount)", "")), "##,##,##,##0.00"))
            MyReport.ReplaceString("varCheckOutDate", Format(dtHeaderData.Rows(0).Item("CheckoutDateTime"), "dd MMM yyyy HH:mm"))
            MyReport.ReplaceString("varInvoiceDateWithoutTime", Format(dtHeaderData.Rows(0).Item("CheckoutDateTime"), "dd MMM yyyy"))
            MyReport.ReplaceString("varLicenseInfo", objSetting.GlobalSetting.LicenseInfo)

            Dim sInvoiceBackGroundImage As String = Nothing
            Dim sLogoImage As String = Nothing
            Dim sSectionInvoiceBackGroundImage As String = Nothing
            Dim sSectionLogoImage As String = Nothing

            sInvoiceBackGroundImage = _MyPath & "invoicebg.jpg"
            sLogoImage = _MyPath & "logo.jpg"

            ' Section-specific image paths are built from the section title next to the general
            ' ones. Each placeholder gets its own path, and the template decides which it shows.
            sSectionInvoiceBackGroundImage = _MyPath & "invoicebg_" & sSectionTitle & ".jpg"
            sSectionLogoImage = _MyPath & "logo_" & sSectionTitle & ".jpg"

            MyReport.ReplaceString("varInvoiceBg", sInvoiceBackGroundImage)
            MyReport.ReplaceString("varLogo", sLogoImage)
            MyReport.ReplaceString("varSectionBg", sSectionInvoiceBackGroundImage)
            MyReport.ReplaceString("varSectionLogo", sSectionLogoImage)

            ' The header query's IIF returns ReferenceAutoID as '' when it is null. A bill without
            ' a permit therefore shows the settlement's GuestName, and otherwise the permit
            ' holder's name, number and expiry are shown.
            If dtHeaderData.Rows(0).Item("ReferenceAutoID") = Nothing Then
                MyReport.ReplaceString("varGuestName", dtHeaderData.Rows(0).Item("GuestName").ToString())
            Else
                Dim dtPermit As DataTable = DB.ExecuteQuery("SELECT PermitHolderName,PermitNumber,ExpiryDate FROM tblPermitInformation WHERE IsDeleted=0 AND PermitInformationAutoID='" & dtHeaderData.Rows(0).Item("ReferenceAutoID").ToString() & "'")
                MyReport.ReplaceString("varGuestName", dtPermit.Rows(0).Item("PermitHolderName").ToString() & " [" & dtPermit.Rows(0).Item("PermitNumber") & "] Exp: " & Format(dtPermit.Rows(0).Item("ExpiryDate"), "dd MMM yy"))
            End If

            MyReport.ReplaceString("varGuestName", "")

            If dtHeaderData.Rows(0).Item("AllianceAutoID") <> Nothing Then
                Dim sAlliance As String = objBuffer.GetCaption(objBuffer.GetMembers, "ContactManagerAutoID", dtHeaderData.Rows(0).Item("AllianceAutoID").ToString(), "Address", False)
                MyReport.ReplaceString("varGuestAddress", sAlliance)
            End If

            MyReport.ReplaceString("varGuestAddress", "")

            ' With no discount, the discount title and amount are blanked. With a percentage
            ' discount, the largest percentage is shown in the title.
            If Val(dtTaxData.Compute("SUM(DiscountAmount)", "").ToString()) = 0 Then
                MyReport.ReplaceString("varXDiscountTitle", "")
                MyReport.ReplaceString("varDiscount", "")
            Else
                If Val(dtTaxData.Compute("MAX(DiscountPercentage)", "").ToString()) = 0 Then
                    MyReport.ReplaceString("varXDiscountTitle", "(-) Discount")
                Else
                    MyReport.ReplaceString("varXDiscountTitle", "(-) Discount " & dtTaxData.Compute("MAX(DiscountPercentage)", "").ToString() & "*")
                End If
                MyReport.ReplaceString("varDiscount", Format(Val(dtTaxData.Compute("SUM(DiscountAmount)".ToString, "")), "##,##,##,##0.00"))
            End If

            MyReport.ReplaceString("varFooter", objSetting.GlobalSetting.FooterNote.ToString())
            MyReport.ReplaceString("varCashierName", CurrentUser.UserTitle)
            dsData.Tables.Clear()
            If GetReportString Then Return MyReport.GetReportString

            Dim printerDetails As PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.PRNGROUP_INVOICE, ReportID, objSetting.LocalSetting.BrowserPrinting)
            If objSetting.LocalSetting.BrowserPrinting Then
                If ShowPreview Then
                    MyBrowserPrint10.Print(MyReport.GetReportString, ShowPreview)
                Else
                    ' Without preview, the browser path sends the report once per copy. A preview
                    ' is sent only once.
                    For iCopy As Integer = 1 To PrintCopies
                        MyBrowserPrint10.Print(MyReport.GetReportString, ShowPreview)
                    Next
                End If
            Else
                MyPrint40.Print(MyReport.GetReportString, printerDetails, PrintCopies, ShowPreview)
            End If
        Catch
            ShowError(Err)
        End Try

        Return MyReport.GetReportString
    End Function

    ''' <summary>
    ''' Builds the tax summary for an invoice: one line per VAT percentage, one per service tax
    ''' percentage, and one for service charge, each summing the matching amounts of the item lines.
    ''' The result is sorted by MyOrder, so VAT comes first, then service tax, then service charge.
    ''' Lines with VAT at 5 percent of 10 and 15 make one "5 * VAT" line worth 25.
    ''' </summary>
    Private Function GetTaxsTable(ByVal InvoiceTable As DataTable) As DataTable
        Dim myTable As New DataTable
        Try
            Dim drs() As DataRow
            Dim dr, drNew As DataRow

            drNew = myTable.NewRow()
            myTable.Columns.Add("TaxTitle", Type.GetType("System.String"))
            myTable.Columns.Add("TaxValue", Type.GetType("System.Double"))
            myTable.Columns.Add("MyOrder", Type.GetType("System.Int32"))

            For Each dr In InvoiceTable.Rows
                'VAT
                If Val(dr("VATAmount")) > 0 Then
                    ' The title text is also the grouping key, so lines with the same percentage
                    ' land in one summary row.
                    drs = myTable.Select("TaxTitle='" & dr("VATPercentage") & " * VAT" & "'")

                    If drs.Length > 0 Then
                        drs(0).Item("TaxValue") = Val(drs(0).Item("TaxValue")) + dr("VATAmount")
                    Else
                        drNew = myTable.NewRow()
                        drNew("TaxTitle") = dr("VATPercentage") & " * VAT"
                        drNew("TaxValue") = Val(dr("VATAmount"))
                        drNew("MyOrder") = 0
                        myTable.Rows.Add(drNew)
                    End If
                End If

                'ST
                If Val(dr("ServiceTaxAmount")) > 0 Then
                    drs = myTable.Select("TaxTitle='" & dr("ServiceTaxPercentage") & " * S.T." & "'")
                    If drs.Length > 0 Then
                        drs(0).Item("TaxValue") = Val(drs(0).Item("TaxValue")) + dr("ServiceTaxAmount")
                    Else
                        drNew = myTable.NewRow()
                        drNew("TaxTitle") = dr("ServiceTaxPercentage") & " * S.T."
                        drNew("TaxValue") = Val(dr("ServiceTaxAmount"))
                        drNew("MyOrder") = 1
                        myTable.Rows.Add(drNew)
                    End If
                End If

                'Service Charge
                If Val(dr("ServiceChargeAmount")) > 0 Then
                    ' All service charge amounts are merged under the single title from
                    ' Prompts.GetTag(0, 2050), whatever their percentage.
                    drs = myTable.Select("TaxTitle='" & Prompts.GetTag(0, 2050) & "'")
                    If drs.Length > 0 Then
                        drs(0).Item("TaxValue") = Val(drs(0).Item("TaxValue")) + dr("ServiceChargeAmount")
                    Else
                        drNew = myTable.NewRow()
                        drNew("TaxTitle") = Prompts.GetTag(0, 2050)
                        drNew("TaxValue") = Val(dr("ServiceChargeAmount"))
                        drNew("MyOrder") = 2
                        myTable.Rows.Add(drNew)
                    End If
                End If
            Next

            ' Sorting the default view and copying it with ToTable returns a new table in MyOrder
            ' order.
            myTable.DefaultView.Sort = "MyOrder ASC"
            myTable = myTable.DefaultView.ToTable()
        Catch
            ShowError(Err)
        End Try
        Return myTable
    End Function
#Region "Sending order Ticket"
    ''' <summary>
    ''' Numbers every open, non-deleted line with an OT number and marks it ORDER_TICKET_PRINTED,
    ''' both in memory and in tblInvoice30, then refreshes the view. Unless PrintCopies is 0, it
    ''' also prints the tickets and remembers them for reprinting. Lines are taken sorted by
    ''' CounterID so each counter's lines sit together.
    ''' </summary>
    Public Sub PrintPendingOrderTickets(ByVal PrintCopies As Int16, ByVal DoNotGenerateCounterWiseNumber As Boolean)
        Try
            Dim drs() As DataRow = _Invoice30.Select("OTStatusID=" & KOTStatusID.OPEN & " AND IsDeleted=0", "CounterID")
            If drs.Length = 0 Then Exit Sub

            _MySQL = Nothing

            Dim sb As Text.StringBuilder = New Text.StringBuilder
            Dim OTCurrentDateTime As DateTime = DB.GetDateTime(0)
            Dim CounterID As Int16 = -1
            Dim OTNumber As Integer = 0
            Dim AllOTNumber As String = Nothing

            ' Starts one below the next free number for the check-in day, so the first increment
            ' lands on it. If the day's highest OTNumber is 12, GetOTNumber returns 13 and
            ' OTNumber starts at 12.
            OTNumber = GetOTNumber(drs(0).Item("CheckInDateTime")) - 1

            Dim dr As DataRow
            For Each dr In drs
                ' Normally a new number is taken whenever CounterID changes: counters 1, 1, 2 get
                ' 13, 13, 14, and AllOTNumber becomes ",13,14". With
                ' DoNotGenerateCounterWiseNumber True, only the first line increments, so all
                ' lines share 13. Because CounterID starts at -1, the first line always counts as
                ' a change unless its own CounterID is -1.
                If Not DoNotGenerateCounterWiseNumber Or AllOTNumber = Nothing Then
                    If CounterID <> dr("CounterID") Then
                        OTNumber = OTNumber + 1
                        AllOTNumber = AllOTNumber & "," & OTNumber.ToString()
                    End If
                End If
                dr("OTStatusID") = KOTStatusID.ORDER_TICKET_PRINTED
                dr("OTNumber") = OTNumber

                ' Each line is updated by its InvoiceAutoID with the shared timestamp and its new
                ' number.
                _MySQL = "UPDATE tblInvoice30 SET " & _
                             "OTStatusID=" & KOTStatusID.ORDER_TICKET_PRINTED & "," & _
                             "UpdateDateTime='" & Format(OTCurrentDateTime, "dd-MMM-yyyy HH:mm:ss") & "',OTNumber=" & OTNumber & " WHERE InvoiceAutoID='" & dr("InvoiceAutoID") & "'"

                DB.Execute(_MySQL)

                CounterID = dr("CounterID")
            Next
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")

            ' With PrintCopies 0 the lines are still numbered and marked printed; only the
            ' printing and the reprint memory are skipped. PrintOTCheck calls it this way.
            If PrintCopies = 0 Then Exit Sub
            If AllOTNumber.StartsWith(",") Then AllOTNumber = AllOTNumber.Remove(0, 1)
            ' _Invoice30 is passed as the item source, so PrintOrderTicket works from memory
            ' instead of querying.
            PrintOrderTicket(drs(0).Item("SessionAutoID"), AllOTNumber, PrintCopies, _Invoice30)
            _LastOrderTickets = AllOTNumber
            _LastOTSessionAutoID = drs(0).Item("SessionAutoID")
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one ticket per OT number in the comma list. Items with the same name and note are
    ''' merged with summed quantities and listed by name, followed by the sale person when the first
    ''' line has one. When OTItems is Nothing, the lines are read from tblInvoice30 for the session.
    ''' </summary>
    Public Sub PrintOrderTicket(ByVal SessionAutoID As String, ByVal OTNumbers As String, ByVal PrintCopies As Int16, Optional ByVal OTItems As DataTable = Nothing)
        Try
            If PrintCopies = 0 Then Exit Sub

            If OTItems Is Nothing Then
                _MySQL = "SELECT * FROM tblInvoice30 WHERE OTNumber IN (" & OTNumbers & ") AND IsDeleted=0 AND SessionAutoID='" & SessionAutoID & "'"
                OTItems = DB.ExecuteQuery(_MySQL)
            End If

            Dim dtData As New DataTable
            dtData.Columns.Add("FullItemName")
            dtData.Columns.Add("ItemQuantity", Type.GetType("System.Double"))
            dtData.Columns.Add("OTTag")

            Dim i As String
            For Each i In OTNumbers.Split(",")
                dtData.Rows.Clear()

                ' Empty entries, such as one left by a doubled comma, are skipped.
                If i.Trim().ToString() = Nothing Then Continue For
                Dim dr() As DataRow = OTItems.Select("OTNumber='" & i & "'", "FullItemName")
                If dr.Length = 0 Then Continue For

                ' The printer is chosen by the first line's counter. When
                ' DoNotGenerateCounterWiseNumber was set, a ticket can hold several counters'
                ' lines, and all of them go to that first counter's printer.
                Dim lCounterID As Integer = dr(0).Item("CounterID")
                For Each s50 As DataRow In dr
                    ' The merge key is name plus note, so "Tea" with a note and plain "Tea" stay
                    ' separate lines.
                    Dim drx() As DataRow = dtData.Select("FullItemName='" & SqlText(s50("FullItemName")) & "' AND OTTag='" & SqlText(s50("OTTag")) & "'")
                    If drx.Length > 0 Then
                        drx(0).Item("ItemQuantity") = Val(s50("ItemQuantity").ToString()) + Val(drx(0).Item("ItemQuantity").ToString())
                    Else
                        Dim dr1 As DataRow = dtData.NewRow()
                        dr1.Item("FullItemName") = s50("FullItemName").ToString()
                        dr1.Item("ItemQuantity") = s50("ItemQuantity").ToString()
                        dr1.Item("OTTag") = s50("OTTag").ToString()
                        dtData.Rows.Add(dr1)
                    End If
                Next

                Dim sItemDetails As String = Nothing
                For Each drOrderTicket As DataRow In dtData.Rows
                    If drOrderTicket.Item("OTTag").ToString() = Nothing Then
                        sItemDetails &= "|" & drOrderTicket.Item("ItemQuantity") & " - " & drOrderTicket.Item("FullItemName")
                    Else
                        sItemDetails &= "|" & drOrderTicket.Item("ItemQuantity") & " - " & drOrderTicket.Item("FullItemName") & " ( " & drOrderTicket.Item("OTTag") & " )"
                    End If
                Next
                ' The sale person is taken from the ticket's first line only.
                If dr(0).Item("SalePersonAutoID").ToString() <> Nothing Then sItemDetails &= "|  |" & objBuffer.GetCaption(objBuffer.GetStaffMembers, "ContactManagerAutoID", dr(0).Item("SalePersonAutoID").ToString(), "ContactTitle", False)
                If sItemDetails.StartsWith("|") Then sItemDetails = sItemDetails.Remove(0, 1)

                Dim MyPrintDoC = New PrintDOC10(TopMargin, LeftMargin, BottomMargin, KOTTitleFont, KOTSubTitleFont, KOTDataFont)
                Dim printerDetails As PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.PRNGROUP_ORDER_TICKET, lCounterID, False)
                Dim MyData As PrintDOC10.DOCData = New PrintDOC10.DOCData
                ' The counter title is read from ST_Prompts for the first line's CounterID. If no
                ' prompt row matches, Rows(0) throws and the remaining tickets are not printed.
                Dim QueryString As String = "SELECT PromptTag FROM ST_Prompts WHERE PromptSeparator=2021 AND PromptValue=" & dr(0).Item("CounterID") & ""
                Dim dtPrompts As System.Data.DataTable = DB.ExecuteQuery(QueryString)
                Dim sCounterTitle As String = dtPrompts.Rows(0).Item("PromptTag").ToString()
                MyData.Title = sCounterTitle & " [ " & dr(0).Item("SalePointTitle").ToString() & " ]"
                MyData.SubTitle = dr(0).Item("OTNumber") & " - " & Format(DB.GetDateTime(0), "dd MMM yyyy HH:mm")
                MyData.Data = sItemDetails
                MyPrintDoC.PrintData(printerDetails.PrinterName, MyData, PrintCopies)
            Next
        Catch
            ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Check"
    ''' <summary>
    ''' Prints a check listing the session's non-deleted items grouped by OT number. Pending lines
    ''' are numbered first, with zero copies, so newly added items appear under their new OT numbers
    ''' instead of 0.
    ''' </summary>
    Public Sub PrintOTCheck(ByVal SessionAutoID As String)
        Try
            Me.PrintPendingOrderTickets(0, _Enivornment.Setting2)

            _MySQL = "SELECT FullItemName,SUM(tblInvoice30.ItemQuantity) AS ItemQuantity,OTNumber,SalePointTitle FROM tblInvoice30 WHERE IsDeleted=0 AND SessionAutoID='" & SessionAutoID & "' GROUP BY OTNumber,FullItemName,SalePointTitle ORDER BY OTNumber,FullItemName"
            Dim dtData As DataTable = DB.ExecuteQuery(_MySQL)
            If dtData.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim ds As New DataSet()
            ds.Tables().Add(dtData)
            MyReport.Generate(15, ds.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("varTableNumber", dtData.Rows(0).Item("SalePointTitle").ToString())
            ds.Tables.Clear()
            Dim printerDetails As PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.PRNGROUP_ORDER_TICKET, 15, True)

            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(MyReport.GetReportString, False)
            Else
                MyPrint40.Print(MyReport.GetReportString, printerDetails, 1, True)
            End If
        Catch
            ShowError(Err)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reprints one copy of the invoices last printed by PrintInvoice, reading their groups from
    ''' the settlement rows. It does nothing if none were recorded.
    ''' </summary>
    Public Sub PrintLastInvoices()
        If _LastPrintSessionAutoID = Nothing Then Exit Sub
        Me.PrintInvoices(_LastPrintSessionAutoID, 1, Nothing)
    End Sub

    ''' <summary>
    ''' Reprints one copy of the last batch of order tickets, reading the lines again from
    ''' tblInvoice30. Lines deleted since then are left out by the IsDeleted filter.
    ''' </summary>
    Public Sub PrintLastOrderTicket()
        If _LastOTSessionAutoID = Nothing Then Exit Sub
        If _LastOrderTickets = Nothing Then Exit Sub
        Me.PrintOrderTicket(_LastOTSessionAutoID, _LastOrderTickets, 1, Nothing)
    End Sub

    ''' <summary>
    ''' InvoiceAutoIDs must already be a comma list of quoted IDs; it replaces the placeholder
    ''' inside IN (...). The ticket header (counter, table, sale person, section and OT number)
    ''' comes from the first returned row, and the printer is the one set for that row's counter.
    ''' </summary>
    Private Sub PrintCancellationOrderTicket(ByVal InvoiceAutoIDs As String)
        Try
            ' The query does not filter on IsDeleted, so it still finds lines just marked deleted
            ' by CancelOrderTicket and lines inserted as deleted by AddDeletedKOT.
            _MySQL = "SELECT * FROM tblInvoice30 WHERE InvoiceAutoID IN (InvoiceAutoIDs)"
            _MySQL = _MySQL.Replace("InvoiceAutoIDs", InvoiceAutoIDs)
            Dim dt As DataTable = DB.ExecuteQuery(_MySQL)
            Dim CurrentDateTime As DateTime = DB.GetDateTime(0)

            Dim ds As New DataSet()
            ds.Tables().Add(dt)

            MyReport.Generate(13, ds.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("varKOTGroup", Prompts.GetTag(CLng(dt.Rows(0).Item("CounterID")), 2021))
            MyReport.ReplaceString("varTableNumber", dt.Rows(0).Item("SalePointTitle"))
            MyReport.ReplaceString("varSalesPerson", objBuffer.GetCaption(objBuffer.GetStaffMembers, "ContactManagerAutoID", dt.Rows(0).Item("SalePersonAutoID").ToString(), "ContactTitle", False))
            MyReport.ReplaceString("varSectionTitle", objBuffer.GetCaption(objBuffer.GetSections, "SectionAutoID", dt.Rows(0).Item("SectionAutoID").ToString(), "SectionTitle", False))
            MyReport.ReplaceString("varKOTNumber", dt.Rows(0).Item("OTNumber").ToString())
            MyReport.ReplaceString("varCurrentDateTime", Format(CurrentDateTime, "dd MMM yyyy HH:mm"))

            Dim printerDetails As PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.PRNGROUP_ORDER_TICKET, dt.Rows(0).Item("CounterID"), True)

            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(MyReport.GetReportString, False)
            Else
                MyPrint40.Print(MyReport.GetReportString, printerDetails, 1, False)
            End If

            ds.Clear()
        Catch
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per distinct GroupAutoID in _Invoice30, in order of first appearance, with
    ''' its InvoiceGroupID. NetPaidAmount, InvoiceNumber and SalePointTitle start empty, and
    ''' PrintInvoice fills them as each group is billed.
    ''' </summary>
    Private Function GetDistinctInvoiceGroups() As DataTable
        Dim dt As New DataTable
        Try
            Dim dr As DataRow, drs() As DataRow

            dt.Columns.Add("GroupAutoID")
            dt.Columns.Add("InvoiceGroupID")
            dt.Columns.Add("NetPaidAmount", Type.GetType("System.Double"))
            dt.Columns.Add("InvoiceNumber")
            dt.Columns.Add("SalePointTitle")

            For Each dr In _Invoice30.Rows
                drs = dt.Select("GroupAutoID='" & dr("GroupAutoID") & "'")
                If drs.Length = 0 Then
                    Dim drNew As DataRow = dt.NewRow
                    drNew("GroupAutoID") = dr("GroupAutoID")
                    drNew("InvoiceGroupID") = dr("InvoiceGroupID")
                    drNew("NetPaidAmount") = 0
                    drNew("InvoiceNumber") = Nothing
                    drNew("SalePointTitle") = Nothing
                    dt.Rows.Add(drNew)
                End If
            Next
        Catch
            ShowError(Err)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Maps the hour of MyTime to a slab using five ascending hour limits from the global settings;
    ''' the first limit the hour is below decides the slab. With limits 6, 11, 16, 19 and 23, hour 9
    ''' gives 0, hour 17 gives 2, and hour 20 gives 3. Hours below 6, or from 23 on, give 4.
    ''' </summary>
    Private Function GetTimeSlabID(ByVal MyTime As DateTime) As Int16
        Dim iTime As Integer = CInt(Val(Format(MyTime, "HH")))
        Select Case iTime
            Case Is < CInt(Val(objSetting.GlobalSetting.TimeUptoID1))
                Return 4
            Case Is < CInt(Val(objSetting.GlobalSetting.TimeUptoID2))
                Return 0
            Case Is < CInt(Val(objSetting.GlobalSetting.TimeUptoID3))
                Return 1
            Case Is < CInt(Val(objSetting.GlobalSetting.TimeUptoID4))
                Return 2
            Case Is < CInt(Val(objSetting.GlobalSetting.TimeUptoID5))
                Return 3
            Case Else
                Return 4
        End Select
    End Function

    ''' <summary>
    ''' Returns the next OT number for the calendar day of MyDateTime: the highest OTNumber among
    ''' all stored lines checked in on that day, in any session, plus 1. The IIF turns a day with no
    ''' lines into 0, so the first ticket of a day is 1.
    ''' </summary>
    Private Function GetOTNumber(ByVal MyDateTime As DateTime) As Integer
        _MySQL = "SELECT IIF(IsNull(MAX(tblInvoice30.OTNumber)),0,MAX(tblInvoice30.OTNumber)) AS OTNumber FROM tblInvoice30 WHERE FORMAT(CheckInDateTime,'dd MMM yyyy')='" & Format(MyDateTime, "dd MMM yyyy") & "'"
        Dim dt As DataTable = DB.ExecuteQuery(_MySQL)
        If dt.Rows.Count > 0 Then
            ' The string result is added to 1 numerically, so "12" becomes 13.
            Return dt.Rows(0).Item("OTNumber").ToString() + 1
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Flips the remembered amount view without raising ShowInvoiceDetails. Callers read the new
    ''' value through InvoiceAmountViewType.
    ''' </summary>
    Public Sub ChangeInvoiceAmountView()
        If _InvoiceAmountType = InvoiceAmountView.NET_AMOUNT Then
            _InvoiceAmountType = InvoiceAmountView.NET_AMOUNT_INCLUDING_TAXES
        Else
            _InvoiceAmountType = InvoiceAmountView.NET_AMOUNT
        End If
    End Sub

    ''' <summary>
    ''' PermitRequiredGroupID must be a comma list of numeric sub-group IDs for the IN filter. Any
    ''' line in memory with one of them, deleted or not, makes the result True.
    ''' </summary>
    Public Function IsPermitRequired(ByVal PermitRequiredGroupID As String) As Boolean
        Dim dr() As DataRow = _Invoice30.Select("ItemSubGroupID IN (" & PermitRequiredGroupID & ")")
        If dr.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#Region "Invoice Calculators"
    ''' <summary>
    ''' Applies a bill-wide discount and recomputes VAT, service tax, service charge and net for
    ''' every non-deleted line in memory, then refreshes the view. Nothing is written to
    ''' tblInvoice30 here, so the new amounts live only in _Invoice30 until a full-line UPDATE
    ''' stores them.
    ''' </summary>
    Public Sub RecalculateInvoice(ByVal DiscountAmount As Double, ByVal DiscountTypeID As PrecentageAmountModeID, ByVal ServiceChargePercentage As Double, ByVal SkipVAT As Boolean, ByVal SkipServiceTAX As Boolean)
        Try
            Dim MyAmount As Double = 0, DiscountAmountPerItem As Double = 0, DiscountAmountPerItemRemainder As Double = 0
            ' In amount mode the discount is split evenly in whole units across
            ' discount-applicable lines, and the leftover is kept for one line. 100 over 3 lines
            ' gives Int(33.33) = 33 each, with a remainder of 1.
            If DiscountTypeID = PrecentageAmountModeID.AMOUNT And DiscountAmount > 0 Then
                Dim drs() As DataRow = _Invoice30.Select("DiscountApplicable=1 AND IsDeleted=0")
                If drs.Length > 0 Then
                    DiscountAmountPerItem = Int(DiscountAmount / drs.Length)
                    DiscountAmountPerItemRemainder = DiscountAmount - (DiscountAmountPerItem * drs.Length)
                End If
            End If

            Dim r() As DataRow = _Invoice30.Select("IsDeleted=0")
            Dim d As DataRow
            For Each d In r
                MyAmount = d.Item("ItemAmount")

                ' Lines where DiscountApplicable is false get a DiscountAmount of 0.
                If d.Item("DiscountApplicable") Then
                    Select Case DiscountTypeID
                        Case PrecentageAmountModeID.AMOUNT
                            ' The remainder goes to the first applicable line reached and is then
                            ' cleared, so the example lines get 34, 33 and 33, which sum to 100.
                            d.Item("DiscountAmount") = DiscountAmountPerItem + DiscountAmountPerItemRemainder
                            d.Item("DiscountPercentage") = 0
                            DiscountAmountPerItemRemainder = 0
                        Case PrecentageAmountModeID.PERCENTAGE
                            ' In percentage mode, DiscountAmount is the percentage itself. A value
                            ' of 10 on an ItemAmount of 500 gives DiscountPercentage 10 and
                            ' DiscountAmount 50.
                            d.Item("DiscountPercentage") = DiscountAmount
                            d.Item("DiscountAmount") = Round(MyAmount * 0.01 * DiscountAmount, RoundType.DollarRoundOff, _TaxRoundingDigit)
                    End Select
                Else
                    d.Item("DiscountAmount") = 0
                End If

                ' The VAT base is the discounted amount only when the setting is on. With 500, a
                ' 50 discount and VAT at 5 percent, VAT comes to 22.5 instead of 25. MyAmount is
                ' reset from ItemAmount before each later tax, so each setting acts on its own.
                If _ApplyVATOnDiscountedAmount Then MyAmount = MyAmount - d.Item("DiscountAmount")

                If SkipVAT Then
                    d.Item("VATAmount") = 0
                Else
                    d.Item("VATAmount") = Round(MyAmount * Val(d.Item("VATPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
                End If


                MyAmount = d.Item("ItemAmount")
                If _ApplyServiceTaxOnDiscountedAmount Then MyAmount = MyAmount - d.Item("DiscountAmount")

                If SkipServiceTAX Then
                    d.Item("ServiceTaxAmount") = 0
                Else
                    d.Item("ServiceTaxAmount") = Round(MyAmount * Val(d.Item("ServiceTaxPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)
                End If

                ' Every line gets the passed service charge percentage in place of its own.
                ' _SkipServiceCharge is not consulted here.
                d.Item("ServiceChargesPercentage") = ServiceChargePercentage
                MyAmount = d.Item("ItemAmount")
                If _ApplyServiceChargeOnDiscountedAmount Then MyAmount = MyAmount - d.Item("DiscountAmount")
                d.Item("ServiceChargeAmount") = Round(MyAmount * Val(d.Item("ServiceChargesPercentage").ToString()) * 0.01, RoundType.DollarRoundOff, _TaxRoundingDigit)

                ' Unlike AddInvoiceRow, the net here subtracts the discount. In the example it
                ' comes to 500 + 22.5 + 0 + 0 - 50 = 472.5.
                d.Item("ItemNetAmount") = Val(d.Item("ItemAmount").ToString()) + Val(d.Item("VATAmount").ToString()) + Val(d.Item("ServiceTaxAmount").ToString()) + Val(d.Item("ServiceChargeAmount").ToString()) - Val(d.Item("DiscountAmount").ToString())

                ' Clears a leftover percentage when the line ended with no discount amount, for
                ' example when DiscountApplicable is false.
                If d.Item("DiscountAmount") = 0 Then d.Item("DiscountPercentage") = 0
            Next

            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch
            ShowError(Err)
        End Try
    End Sub
#End Region
End Class
