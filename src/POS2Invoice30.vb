' Keeps the lines of one table session or invoice group in memory as rows of tblInvoice30. It
' works out each line's discount, VAT, service tax, service charge and net amount, then builds SQL
' from the row and passes it to Execute. Load fills _Invoice30; the row operations add, update,
' cancel or move lines, and then raise ShowInvoiceDetails with a display table rebuilt from
' _Invoice30. PrintPendingOrderTickets numbers open lines per counter for kitchen tickets.
' PrintInvoice bills each GroupAutoID as its own invoice, inserts one tblSettlement30 record per
' group and raises FreeSession.
Option Strict Off
Imports System.Text
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions
''' <summary>
''' One instance serves one sale point at a time: each Load replaces _Invoice30 and the session
''' fields, and every later call reads that state, so calls for a different table need a fresh Load
''' first.
''' </summary>
Public Class POS2Invoice30
#Region "Enum"
    ''' <summary>
    ''' Records whether _InvoiceView last held one line per row or lines merged by item name;
    ''' building the ungrouped view resets it, and TransferItem does nothing while it is
    ''' GROUP_INVOICE.
    ''' </summary>
    Public Enum InvoiceViewType
        GROUP_INVOICE
        UN_GROUP_INVOICE
    End Enum
    ''' <summary>
    ''' Chooses the sort column used when the display table is built: FullItemName for
    ''' FUll_ITEM_NAME, InsertionDateTime for INSERTION_DATE_TIME.
    ''' </summary>
    Public Enum SortItemViewBy
        FUll_ITEM_NAME
        INSERTION_DATE_TIME
    End Enum
    ''' <summary>
    ''' Selects which column UpdateInvoiceRow changes; the values start at 1, so a zero value
    ''' matches no case and only the timestamp and SQL rewrite happen.
    ''' </summary>
    Public Enum InvoiceRowUpdateType
        UPDATE_QUANTITY = 1
        UPDATE_UNIT_PRICE
        UPDATE_ITEM_TAG_NOTE
        UPDATE_SALE_PERSON
        UPDATE_DISCOUNT
    End Enum
    ''' <summary>
    ''' Only stored, toggled and exposed here; GetInvoicesTotal and GetInvoiceTotalIncludingTaxes
    ''' give both figures whatever this holds.
    ''' </summary>
    Public Enum InvoiceAmountView
        NET_AMOUNT
        NET_AMOUNT_INCLUDING_TAXES
    End Enum

#End Region
#Region "Defining Variables"
    ''' <summary>
    ''' Session whose lines are loaded; new rows take it as SessionAutoID, and cancellation and
    ''' order-ticket selections are limited to it.
    ''' </summary>
    Private _SessionAutoID As String
    ''' <summary>
    ''' Quantity written by AddInvoiceRow whenever the caller passes 1, which is also the default
    ''' for that argument.
    ''' </summary>
    Private _DefaultQuantity As Integer
    ''' <summary>
    ''' When set, VAT is worked out on ItemAmount minus DiscountAmount instead of the gross
    ''' ItemAmount; the next two flags do the same for service tax and service charge, and every
    ''' calculation method reads all three.
    ''' </summary>
    Private _ApplyVATOnDiscountedAmount As Boolean
    Private _ApplyServiceTaxOnDiscountedAmount As Boolean
    Private _ApplyServiceChargeOnDiscountedAmount As Boolean
    ''' <summary>
    ''' Digit count used to round discount and tax amounts on each line; the next two fields round
    ''' the invoice totals and the settlement amount instead.
    ''' </summary>
    Private _TaxRoundingDigit As Short
    Private _AmountRoundingDigit As Short
    Private _AmountRoundingType As LiveLineD20.LiveLine20Functions.RoundType = LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred

    ''' <summary>
    ''' Working copy of the loaded tblInvoice30 lines; its columns come from the SELECT in Load, and
    ''' new rows, UPDATE and INSERT statements all depend on that schema being present.
    ''' </summary>
    Private _Invoice30 As New DataTable
    Private _SalePointTitle As String
    Private _SectionAutoID As String
    ''' <summary>
    ''' Scratch field for the last SQL text built; several methods overwrite it, and some declare a
    ''' local of the same name that hides it.
    ''' </summary>
    Private _MySQL As String
    ''' <summary>
    ''' Display table handed out through ShowInvoiceDetails; it is cleared and refilled on every
    ''' rebuild, so a holder of the reference sees the latest content.
    ''' </summary>
    Private _InvoiceView As New DataTable
    Private _InvoiceViewType As InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
    Private _InvoiceAmountType As InvoiceAmountView = InvoiceAmountView.NET_AMOUNT
    ''' <summary>
    ''' Supplies invoice numbers per invoice group, section and check-in time; PrintInvoice treats a
    ''' returned "0" as a failure to number.
    ''' </summary>
    Private _InvoiceNumberPolicy As InvoiceNumbePolicy
    ''' <summary>
    ''' Raised after nearly every change with the display table and the InvoiceAutoID to select, or
    ''' an empty string when no line should be selected.
    ''' </summary>
    Public Event ShowInvoiceDetails(ByVal InvoiceView As DataTable, ByVal SelectedItemAutoID As String)
    ''' <summary>
    ''' Raised when the last line of the session is cancelled and after billing, carrying the
    ''' session that no longer has open lines.
    ''' </summary>
    Public Event FreeSession(ByVal SessionAutoID As String)
    ''' <summary>
    ''' Filled by PrintInvoice with one row per numbered invoice from the last billing run; it is
    ''' cleared at the start of each run.
    ''' </summary>
    Private _LastInvoiceDetails As New DataTable
    Private _SortItemViewBy As SortItemViewBy = SortItemViewBy.INSERTION_DATE_TIME
    ''' <summary>
    ''' When True, every recalculation except RecalculateInvoice sets ServiceChargeAmount to 0
    ''' instead of applying the percentage.
    ''' </summary>
    Private _SkipServiceCharge As Boolean = False
#End Region

#Region "Parameterised Constructor"
    ''' <summary>
    ''' Stores the calculation and rounding options, builds the column schemas of _InvoiceView and
    ''' _LastInvoiceDetails, and creates the numbering policy from the chosen strategy.
    ''' </summary>
    Public Sub New(ByVal DefaultQuantity As Integer, ByVal ApplyVATOnDiscountedAmount As Boolean, _
                ByVal ApplyServiceTaxOnDiscountedAmount As Boolean, ByVal ApplyServiceChargeOnDiscountedAmount As Boolean, _
                   ByVal SortItemViewBy As SortItemViewBy, ByVal TaxRoundingDigit As Short, ByVal AmountRoundingDigit As Short, _
                   ByVal AmountRoundingType As LiveLineD20.LiveLine20Functions.RoundType, ByVal InvoiceNumberStrategy As AppEnums.InvoiceStrategies)
        Try
            Me._DefaultQuantity = DefaultQuantity
            Me._ApplyVATOnDiscountedAmount = ApplyVATOnDiscountedAmount
            Me._ApplyServiceChargeOnDiscountedAmount = ApplyServiceChargeOnDiscountedAmount
            Me._ApplyServiceTaxOnDiscountedAmount = ApplyServiceTaxOnDiscountedAmount
            Me._TaxRoundingDigit = TaxRoundingDigit
            Me._AmountRoundingDigit = AmountRoundingDigit
            Me._AmountRoundingType = AmountRoundingType

            'Create table schema for invoice view
            _InvoiceView.Columns.Add("InvoiceAutoID")
            _InvoiceView.Columns.Add("ItemCode")
            _InvoiceView.Columns.Add("FullItemName")
            _InvoiceView.Columns.Add("ItemQuantity", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("ItemPrice", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("ItemAmount", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("DiscountAmount", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("VATAmount", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("ServiceTaxAmount", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("ServiceChargeAmount", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("DiscountPercentage", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("ItemNetAmount", Type.GetType("System.Double"))
            _InvoiceView.Columns.Add("OTStatusID", Type.GetType("System.Int32"))
            _InvoiceView.Columns.Add("OTStatusColor")

            ' The policy is made once per instance, so a changed numbering strategy needs a new
            ' POS2Invoice30.
            _InvoiceNumberPolicy = New InvoiceNumbePolicy(InvoiceNumberStrategy)
            _LastInvoiceDetails.Columns.Add("InvoiceAmount", Type.GetType("System.Double"))
            _LastInvoiceDetails.Columns.Add("GroupAutoID")
            _LastInvoiceDetails.Columns.Add("SessionAutoID")
            _LastInvoiceDetails.Columns.Add("InvoiceGroupID")
            _LastInvoiceDetails.Columns.Add("InvoiceNumber")
            ' The amount view and sort order are then taken from _Enivornment, and those values
            ' are the ones in force after construction.
            _InvoiceAmountType = _Enivornment.InvoiceAmountView
            _SortItemViewBy = _Enivornment.SortItemViewBy
        Catch ex As Exception
            ' A failure here is shown through ShowError and the constructor still returns,
            ' possibly with a schema that is only partly built.
            ShowError(Err)
        End Try
    End Sub
#End Region
#Region "Non Parameterised Constructor"
    ''' <summary>
    ''' Leaves both tables without columns and the numbering policy unset, so building views,
    ''' billing and recording invoice details need the parameterised constructor.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

    ''' <summary>
    ''' Affects only later calculations; lines already worked out keep their ServiceChargeAmount
    ''' until something recalculates them.
    ''' </summary>
    Public WriteOnly Property SkipServiceCharge() As Boolean
        Set(ByVal value As Boolean)
            _SkipServiceCharge = value
        End Set
    End Property
    Public ReadOnly Property ApplyVATOnDiscountedAmount() As Boolean
        Get
            Return _ApplyVATOnDiscountedAmount
        End Get
    End Property
    Public ReadOnly Property ApplyServiceChargeOnDiscountedAmount() As Boolean
        Get
            Return _ApplyServiceChargeOnDiscountedAmount
        End Get
    End Property
    Public ReadOnly Property ApplyServiceTaxOnDiscountedAmount() As Boolean
        Get
            Return _ApplyServiceTaxOnDiscountedAmount
        End Get
    End Property
    Public ReadOnly Property InvoiceAmountViewType() As InvoiceAmountView
        Get
            Return _InvoiceAmountType
        End Get
    End Property
    Public ReadOnly Property SectionAutoID() As String
        Get
            Return _SectionAutoID
        End Get
    End Property

    Public ReadOnly Property GetSortItemViewBy() As SortItemViewBy
        Get
            Return _SortItemViewBy
        End Get
    End Property

#Region "ChangeSortView"

    ''' <summary>
    ''' Flips between the two sort orders and raises ShowInvoiceDetails at once with a view rebuilt
    ''' in the new order.
    ''' </summary>
    Public Sub ChangeSortView()
        If _SortItemViewBy = SortItemViewBy.FUll_ITEM_NAME Then
            _SortItemViewBy = SortItemViewBy.INSERTION_DATE_TIME
        Else
            _SortItemViewBy = SortItemViewBy.FUll_ITEM_NAME
        End If
        RaiseEvent ShowInvoiceDetails(InvoiceView, "")
    End Sub

#End Region

#Region "Load Invoice"
    Private _GroupAutoID As String = Nothing
    Private sPreviousNumber As String = 0
    Private iPreviousInvoiceGroupID As Integer = 0
    'Load invoice from current session
    Public Sub Load(ByVal SalePoint As POS2SalePoint)
        ' Copies the sale point's title, section and session, reloads every non-deleted line of
        ' that session and forces the ungrouped view, since the display table is rebuilt from
        ' scratch.
        Try
            Me._SalePointTitle = SalePoint.SalePointTitle
            Me._SectionAutoID = SalePoint.SectionAutoID
            Me._SessionAutoID = SalePoint.SessionAutoID

            Me._InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
            ' This local hides the _MySQL field; the session ID goes through SqlText so a quote in
            ' it is doubled rather than ending the literal.
            Dim _MySQL As String = "SELECT * FROM tblInvoice30 WHERE SessionAutoID = '" & SqlText(Me._SessionAutoID) & "' AND IsDeleted=0"
            Me._Invoice30 = DB.LoadDataTable(_MySQL)
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Public Sub Load(ByVal GroupAutoID As String)
        Try
            ' The sale point fields come from the first loaded row; if the group has no live lines
            ' Rows(0) throws, ShowError is called and the session fields keep their previous
            ' values.
            _GroupAutoID = GroupAutoID
            _MySQL = "SELECT * FROM tblInvoice30 WHERE IsDeleted=0 AND GroupAutoID='" & SqlText(GroupAutoID) & "'"
            Me._Invoice30 = DB.LoadDataTable(_MySQL)
            Me._SalePointTitle = _Invoice30.Rows(0).Item("SalePointTitle")
            Me._SectionAutoID = _Invoice30.Rows(0).Item("SectionAutoID")
            Me._SessionAutoID = _Invoice30.Rows(0).Item("SessionAutoID")
            Me._InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
            ' Opening a group also resets the amount view to NET_AMOUNT, unlike Load(SalePoint).
            Me._InvoiceAmountType = InvoiceAmountView.NET_AMOUNT
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Invoice row operations"
   
    ''' <summary>
    ''' Builds a new open line from the item, works out its amounts, adds it to _Invoice30 and, when
    ''' Update is True, passes an INSERT for it to Execute; the event carries the new InvoiceAutoID
    ''' so the screen can select it.
    ''' </summary>
    Public Sub AddInvoiceRow(ByVal ItemD As POS2ItemD, ByVal SalePersonAutoID As String, ByVal ItemPrice As Double, _
                   Optional ByVal ItemQuantity As Double = 1, Optional ByVal DiscountValue As Double = 0, _
                   Optional ByVal DiscountTypeID As Integer = AppEnums.PrecentageAmountModeID.AMOUNT, Optional ByVal Update As Boolean = True)
        Try
            ' One timestamp serves as update and insertion time, and as check-in time when this is
            ' the first line, so the three match on the first line.
            Dim CurrentDateTime As DateTime = DB.GetDateTime
            Dim noRow As DataRow = _Invoice30.NewRow
            noRow("InvoiceAutoID") = Guid.NewGuid.ToString
            noRow("SessionAutoID") = _SessionAutoID
            ' Lines with the same InvoiceGroupID share one GroupAutoID, which PrintInvoice later
            ' uses to split the session into separate invoices.
            noRow("GroupAutoID") = GetGroupAutoID(ItemD.InvoiceGroupID)
            noRow("CheckInDateTime") = GetCheckInDateTime(CurrentDateTime)
            noRow("UpdateDateTime") = CurrentDateTime
            noRow("InsertionDateTime") = CurrentDateTime
            noRow("SalePointTitle") = _SalePointTitle
            ' "0" marks a line not yet billed; PrintInvoice stamps the real number, and the
            ' printed invoice shows "0" as NC.
            noRow("InvoiceNumber") = "0"
            noRow("SectionAutoID") = _SectionAutoID
            noRow("InvoiceStatusID") = AppEnums.InvoiceStatusID.OPEN
            noRow("InvoiceTypeID") = AppEnums.InvoiceTypeID.STANDARD

            noRow("InvoiceGroupID") = ItemD.InvoiceGroupID
            noRow("ItemCategoryID") = ItemD.ItemCategoryID
            noRow("ItemGroupID") = ItemD.ItemGroupID
            noRow("ItemSubGroupID") = ItemD.ItemSubGroupID
            noRow("ItemAutoID") = ItemD.ItemMAutoID
            noRow("ItemDAutoID") = ItemD.ItemDAutoID
            noRow("SubItemID") = ItemD.SubItemID
            noRow("FullItemName") = ItemD.FullItemName
            noRow("ItemCode") = ItemD.ItemCode
            noRow("DiscountApplicable") = ItemD.DiscountApplicable

            ' Passing 1, explicitly or by default, gives _DefaultQuantity: with a default of 2, a
            ' call with 1 stores 2, while a call with 3 stores 3.
            If ItemQuantity = 1 Then
                noRow("ItemQuantity") = _DefaultQuantity
            Else
                noRow("ItemQuantity") = ItemQuantity
            End If

            noRow("ItemPrice") = ItemPrice
            noRow("VATPercentage") = ItemD.VATPercentage
            noRow("ServiceTaxPercentage") = ItemD.ServiceTaxPrecentage
            noRow("ServiceChargesPercentage") = ItemD.ServiceChargesPercentage
            noRow("CounterID") = ItemD.CounterID
            noRow("OTTag") = ""
            noRow("PriceListTitleID") = ItemD.PriceListTitleID
            noRow("OTNumber") = 0
            noRow("OTStatusID") = AppEnums.KOTStatusID.OPEN
            noRow("UserAutoID") = CurrentUser.UserInfoAutoID

            ' Gross amount before discount and taxes; price 120 and quantity 2 give 240.
            noRow("ItemAmount") = noRow("ItemPrice") * noRow("ItemQuantity")
            noRow("DiscountPercentage") = DiscountValue
            Dim DiscountAmount As Double = 0
            ' Only items marked DiscountApplicable get a discount; for others DiscountAmount stays
            ' 0 whatever value or type is passed.
            If ItemD.DiscountApplicable Then
                Select Case DiscountTypeID
                    Case AppEnums.PrecentageAmountModeID.AMOUNT
                        ' A fixed amount larger than the line is dropped to 0: on a line of 240, a
                        ' discount of 50 stays 50, while 300 becomes 0.
                        DiscountAmount = LiveLineD20.LiveLine20Functions.Round(DiscountValue, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                        'Check if the discount amount is less than item total
                        If DiscountValue > Val(noRow("ItemAmount").ToString) Then DiscountAmount = 0
                        noRow("DiscountPercentage") = 0
                    Case AppEnums.PrecentageAmountModeID.PERCENTAGE
                        ' A percentage above 99 is treated as no discount; 10 percent of 240 gives
                        ' 24 before rounding.
                        If DiscountValue > 99 Then DiscountValue = 0
                        DiscountAmount = LiveLineD20.LiveLine20Functions.Round(DiscountValue * 0.01 * noRow("ItemAmount"), LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                        noRow("DiscountPercentage") = DiscountValue
                End Select
            End If

            noRow("DiscountAmount") = DiscountAmount

            'Calculating VAT and service tax
            Dim ServiceCharge As Double = noRow("ItemAmount")
            Dim ServiceTax As Double = noRow("ItemAmount")
            Dim VATAmount As Double = noRow("ItemAmount")
            ' Each tax starts from the gross amount and switches to the discounted base only if
            ' its own flag is set: with 240 and a discount of 24, VAT on the discounted base uses
            ' 216.
            If Me._ApplyVATOnDiscountedAmount Then
                VATAmount = noRow("ItemAmount") - noRow("DiscountAmount")
            End If
            If Me._ApplyServiceTaxOnDiscountedAmount Then
                ServiceTax = noRow("ItemAmount") - noRow("DiscountAmount")
            End If
            If Me._ApplyServiceChargeOnDiscountedAmount Then
                ServiceCharge = noRow("ItemAmount") - noRow("DiscountAmount")
            End If
            ' Percentages are read through Val of their text, so a null percentage counts as 0; 5
            ' percent VAT on 216 gives 10.8 before rounding.
            noRow("VATAmount") = LiveLineD20.LiveLine20Functions.Round(VATAmount * Val(noRow("VATPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
            noRow("ServiceTaxAmount") = LiveLineD20.LiveLine20Functions.Round(ServiceTax * Val(noRow("ServiceTaxPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
            ' The service charge percentage is still stored on the row even when the amount is
            ' forced to 0 here.
            If _SkipServiceCharge Then
                noRow("ServiceChargeAmount") = 0
            Else
                noRow("ServiceChargeAmount") = LiveLineD20.LiveLine20Functions.Round(ServiceCharge * Val(noRow("ServiceChargesPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
            End If


            ' Net is gross plus the three tax amounts minus the discount: 240 + 10.8 + 0 + 0 - 24
            ' = 226.8.
            noRow("ItemNetAmount") = Val(noRow("ItemAmount").ToString) _
                                     + Val(noRow("VATAmount").ToString) _
                                     + Val(noRow("ServiceTaxAmount").ToString) _
                                     + Val(noRow("ServiceChargeAmount").ToString) _
                                     - Val(noRow("DiscountAmount").ToString)
            noRow("SalePersonAutoID") = SalePersonAutoID
            noRow("AuthenticationSignature") = CurrentUser.LoginInfo.AuthenticationSignature
            noRow("IsDeleted") = 0
            _Invoice30.Rows.Add(noRow)

            ' Values for the INSERT are read through this wrapper rather than from the raw row.
            Dim _irD As New POS2InvoiceRowD(noRow)
            ' Apostrophes in the title, item name and tag become ´ so the stored text holds no
            ' quote; SqlText then doubles any quote left in other values.
            Dim MySalePointTitle As String = _irD.SalePointTitle.ToString.Replace("'", "´")
            Dim MyFullItemName As String = _irD.FullItemName.ToString.Replace("'", "´")
            Dim MyTag As String = _irD.OTTag.ToString.Replace("'", "´")

            ' Column list and VALUES list must stay in the same order; text values are quoted,
            ' while numbers, flags and IDs are concatenated unquoted as their string form.
            Me._MySQL = "INSERT INTO [tblInvoice30]" & _
                        "(InvoiceAutoID,GroupAutoID,SessionAutoID,CheckInDateTime,UpdateDateTime,InsertionDateTime,SalePointTitle,InvoiceNumber,SalePersonAutoID,SectionAutoID,InvoiceStatusID,InvoiceTypeID,InvoiceGroupID,ItemCategoryID,ItemGroupID,ItemSubGroupID,ItemAutoID,ItemDAutoID,SubItemID,FullItemName,ItemCode,DiscountApplicable,ItemQuantity,ItemPrice,ItemAmount,VATPercentage,VATAmount,ServiceTaxPercentage,ServiceTaxAmount,ServiceChargesPercentage,ServiceChargeAmount,DiscountPercentage,DiscountAmount,ItemNetAmount,CounterID,OTNumber,OTStatusID,OTTag,PriceListTitleID,UserAutoID,AuthenticationSignature,IsDeleted)" & _
                        " VALUES('" & _
                            SqlText(_irD.InvoiceAutoID) & "','" & _
                            SqlText(_irD.GroupAutoID) & "','" & _
                            SqlText(_irD.SessionAutoID) & "','" & Format(_irD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                            Format(_irD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Format(_irD.InsertionDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                            SqlText(MySalePointTitle) & "','" & _
                            SqlText(_irD.InvoiceNumber) & "','" & _
                            SqlText(_irD.SalePersonAutoID) & "','" & _
                            SqlText(Me._SectionAutoID) & "'," & _
                            _irD.InvoiceStatusID & "," & _
                            _irD.InvoiceTypeID & "," & _
                            _irD.InvoiceGroupID & "," & _
                            _irD.ItemCategoryID & "," & _
                            _irD.ItemGroupID & "," & _
                            _irD.ItemSubGroupID & ",'" & _
                            SqlText(_irD.ItemAutoID) & "','" & _
                            SqlText(_irD.ItemDAutoID) & "'," & _
                            _irD.SubItemID & ",'" & _
                            SqlText(MyFullItemName) & "','" & _
                            SqlText(_irD.ItemCode) & "'," & _
                            _irD.DiscountApplicable & "," & _
                            _irD.ItemQuantity & "," & _
                            _irD.ItemPrice & "," & _
                            _irD.ItemAmount & "," & _
                            _irD.VATPercentage & "," & _
                            _irD.VATAmount & "," & _
                            _irD.ServiceTaxPercentage & "," & _
                            _irD.ServiceTaxAmount & "," & _
                            _irD.ServiceChargesPercentage & "," & _
                            _irD.ServiceChargeAmount & "," & _
                            _irD.DiscountPercentage & "," & _
                            _irD.DiscountAmount & "," & _
                            _irD.ItemNetAmount & "," & _
                            _irD.CounterID & "," & _
                            _irD.OTNumber & "," & _
                            _irD.OTStatusID & ",'" & _
                            SqlText(MyTag) & "'," & _
                            _irD.PriceListTitleID & ",'" & _
                            SqlText(_irD.UserAutoID) & "','" & _
                            SqlText(_irD.AuthenticationSignature) & "'," & _
                            _irD.IsDeleted & _
                             ")"

            ' With Update False the line exists only in _Invoice30, so a later statement must
            ' carry it or it is lost on the next Load.
            If Update Then DB.Execute(_MySQL)
            RaiseEvent ShowInvoiceDetails(InvoiceView, _irD.InvoiceAutoID)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Changes one column of a loaded line, recomputes the amounts that depend on it and, when
    ''' Update is True, passes a full-row UPDATE to Execute.
    ''' </summary>
    Public Sub UpdateInvoiceRow(ByVal InvoiceAutoID As String, ByVal MyValue As String, _
                                ByVal UpdateType As InvoiceRowUpdateType, Optional ByVal Update As Boolean = True, _
                                Optional ByVal DiscountType As AppEnums.PrecentageAmountModeID = AppEnums.PrecentageAmountModeID.AMOUNT)
        Try
            ' An unknown InvoiceAutoID returns at once with nothing changed and no event raised.
            Dim noRow() As DataRow = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
            If noRow.Length = 0 Then Exit Sub

            'Exit if the order ticket has been cancelled
            If noRow(0).Item("OTStatusID") = AppEnums.KOTStatusID.CANCELED Then Exit Sub

            Select Case UpdateType
                Case InvoiceRowUpdateType.UPDATE_ITEM_TAG_NOTE
                    ' In VB an empty string equals Nothing, so an empty tag is stored as passed
                    ' and only a non-empty tag has its apostrophes replaced.
                    If MyValue <> Nothing Then
                        noRow(0)("OTTag") = MyValue.ToString.Replace("'", "´")
                    Else : noRow(0)("OTTag") = MyValue
                    End If
                Case InvoiceRowUpdateType.UPDATE_QUANTITY
                    ' A zero or non-numeric quantity is ignored: Val("abc") and Val("0") are both
                    ' 0, while Val("2.5") stores 2.5.
                    If Val(MyValue) = 0 Then Exit Sub
                    noRow(0)("ItemQuantity") = Val(MyValue)
                    ' Quantity and unit price changes recalculate VAT, service tax and service
                    ' charge on the gross ItemAmount; a row that carries a discount keeps it (below).
                    noRow(0)("ItemAmount") = noRow(0)("ItemPrice") * noRow(0)("ItemQuantity")
                    noRow(0)("VATAmount") = LiveLineD20.LiveLine20Functions.Round(noRow(0)("ItemAmount") * Val(noRow(0)("VATPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    noRow(0)("ServiceTaxAmount") = LiveLineD20.LiveLine20Functions.Round(noRow(0)("ItemAmount") * Val(noRow(0)("ServiceTaxPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    If _SkipServiceCharge Then
                        noRow(0)("ServiceChargeAmount") = 0
                    Else
                        noRow(0)("ServiceChargeAmount") = LiveLineD20.LiveLine20Functions.Round(noRow(0)("ItemAmount") * Val(noRow(0)("ServiceChargesPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    End If
                    noRow(0)("ItemNetAmount") = Val(noRow(0)("ItemAmount").ToString) _
                                                + Val(noRow(0)("VATAmount").ToString) _
                                                + Val(noRow(0)("ServiceTaxAmount").ToString) _
                                                + Val(noRow(0)("ServiceChargeAmount").ToString)
                ' Only the sale person ID changes; no amount is recalculated for this case.
                Case InvoiceRowUpdateType.UPDATE_SALE_PERSON
                    noRow(0)("SalePersonAutoID") = MyValue
                Case InvoiceRowUpdateType.UPDATE_UNIT_PRICE
                    noRow(0)("ItemPrice") = Val(MyValue)
                    noRow(0)("ItemAmount") = noRow(0)("ItemPrice") * noRow(0)("ItemQuantity")
                    noRow(0)("VATAmount") = LiveLineD20.LiveLine20Functions.Round(noRow(0)("ItemAmount") * Val(noRow(0)("VATPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    noRow(0)("ServiceTaxAmount") = LiveLineD20.LiveLine20Functions.Round(noRow(0)("ItemAmount") * Val(noRow(0)("ServiceTaxPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    If _SkipServiceCharge Then
                        noRow(0)("ServiceChargeAmount") = 0
                    Else
                        noRow(0)("ServiceChargeAmount") = LiveLineD20.LiveLine20Functions.Round(noRow(0)("ItemAmount") * Val(noRow(0)("ServiceChargesPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    End If
                    noRow(0)("ItemNetAmount") = Val(noRow(0)("ItemAmount").ToString) _
                                                + Val(noRow(0)("VATAmount").ToString) _
                                                + Val(noRow(0)("ServiceTaxAmount").ToString) _
                                                + Val(noRow(0)("ServiceChargeAmount").ToString)

                ' Percentage mode stores the percentage and derives the amount; amount mode stores
                ' the amount as given and clears the percentage. CDbl throws on non-numeric text,
                ' which ends the call through ShowError before the row changes.
                Case InvoiceRowUpdateType.UPDATE_DISCOUNT
                    Dim DiscountAmount As Double = 0
                    If DiscountType = AppEnums.PrecentageAmountModeID.PERCENTAGE Then
                        If MyValue > 99 Then MyValue = 0
                        ' On ItemAmount 300, a value of 10 gives a discount of 30 before rounding;
                        ' a value of 150 is first reset to 0.
                        DiscountAmount = LiveLineD20.LiveLine20Functions.Round(MyValue * 0.01 * noRow(0).Item("ItemAmount"), LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, objSetting.GlobalSetting.TaxAmountRoundingDigits)
                        noRow(0)("DiscountPercentage") = MyValue
                    Else
                        DiscountAmount = CDbl(MyValue)
                        noRow(0)("DiscountPercentage") = 0
                    End If
                    noRow(0)("DiscountAmount") = DiscountAmount
                    'Calculating VAT and service tax
                    Dim ServiceCharge As Double = noRow(0).Item("ItemAmount")
                    Dim ServiceTax As Double = noRow(0).Item("ItemAmount")
                    Dim VATAmount As Double = noRow(0).Item("ItemAmount")
                    ' The taxable base for each tax is chosen the same way as in AddInvoiceRow,
                    ' each by its own flag.
                    If Me._ApplyVATOnDiscountedAmount Then
                        VATAmount = noRow(0).Item("ItemAmount") - noRow(0).Item("DiscountAmount")
                    End If
                    If Me._ApplyServiceTaxOnDiscountedAmount Then
                        ServiceTax = noRow(0).Item("ItemAmount") - noRow(0).Item("DiscountAmount")
                    End If
                    If Me._ApplyServiceChargeOnDiscountedAmount Then
                        ServiceCharge = noRow(0).Item("ItemAmount") - noRow(0).Item("DiscountAmount")
                    End If
                    noRow(0)("VATAmount") = LiveLineD20.LiveLine20Functions.Round(VATAmount * Val(noRow(0)("VATPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    noRow(0)("ServiceTaxAmount") = LiveLineD20.LiveLine20Functions.Round(ServiceTax * Val(noRow(0)("ServiceTaxPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    If _SkipServiceCharge Then
                        noRow(0)("ServiceChargeAmount") = 0
                    Else
                        noRow(0)("ServiceChargeAmount") = LiveLineD20.LiveLine20Functions.Round(ServiceCharge * Val(noRow(0)("ServiceChargesPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    End If

                    ' Unlike the quantity and price cases, this net subtracts the discount, so it
                    ' is the figure the line keeps after any change.
                    noRow(0)("ItemNetAmount") = Val(noRow(0).Item("ItemAmount").ToString) _
                                         + Val(noRow(0).Item("VATAmount").ToString) _
                                         + Val(noRow(0).Item("ServiceTaxAmount").ToString) _
                                         + Val(noRow(0).Item("ServiceChargeAmount").ToString) _
                                         - Val(noRow(0).Item("DiscountAmount").ToString)
            End Select
            ' Example: price 100, quantity 2 to 3 with 10 percent stored. The pass above sets
            ' ItemAmount 300 and taxes on 300; this call reapplies 10 percent, giving a discount
            ' of 30 and taxes on the chosen base. An amount discount with percentage 0 passes the
            ' stored amount unchanged.
            If (UpdateType = InvoiceRowUpdateType.UPDATE_QUANTITY Or UpdateType = InvoiceRowUpdateType.UPDATE_UNIT_PRICE) AndAlso Val(noRow(0)("DiscountAmount").ToString) <> 0 Then
                ' The discount is applied again to the new amount: a percentage is worked out anew.
                Dim Percentage As Double = Val(noRow(0)("DiscountPercentage").ToString)
                UpdateInvoiceRow(InvoiceAutoID, IIf(Percentage > 0, Percentage, noRow(0)("DiscountAmount")), InvoiceRowUpdateType.UPDATE_DISCOUNT, Update, IIf(Percentage > 0, AppEnums.PrecentageAmountModeID.PERCENTAGE, AppEnums.PrecentageAmountModeID.AMOUNT))
                ' The inner call has already set the timestamp, passed its UPDATE and raised the
                ' event, so this pass must stop here to avoid doing so twice.
                Exit Sub
            End If
            ' Set only on the pass that builds the UPDATE, so the stored time matches the
            ' statement.
            noRow(0)("UpdateDateTime") = DB.GetDateTime

            Dim _iRD As New POS2InvoiceRowD(noRow(0))

            ' Every listed column is rewritten from memory, so any earlier in-memory change to the
            ' row goes out too; ItemCode, InsertionDateTime and AuthenticationSignature are not in
            ' the list and keep their stored values.
            Me._MySQL = "UPDATE [tblInvoice30]" & _
                        " SET InvoiceAutoID='" & SqlText(_iRD.InvoiceAutoID) & _
                        "',GroupAutoID='" & SqlText(_iRD.GroupAutoID) & _
                        "',SessionAutoID='" & SqlText(_iRD.SessionAutoID) & _
                        "',CheckInDateTime='" & Format(_iRD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & _
                        "',UpdateDateTime='" & Format(_iRD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & _
                        "',SalePointTitle='" & SqlText(_iRD.SalePointTitle.ToString.Replace("'", "´")) & _
                        "',InvoiceNumber='" & SqlText(_iRD.InvoiceNumber) & _
                        "',SalePersonAutoID='" & SqlText(_iRD.SalePersonAutoID) & _
                        "',SectionAutoID='" & SqlText(_iRD.SectionAutoID) & _
                        "',InvoiceStatusID=" & _iRD.InvoiceStatusID & _
                        ",InvoiceTypeID=" & _iRD.InvoiceTypeID & _
                        ",InvoiceGroupID=" & _iRD.InvoiceGroupID & _
                        ",ItemCategoryID=" & _iRD.ItemCategoryID & _
                        ",ItemGroupID=" & _iRD.ItemGroupID & _
                        ",ItemSubGroupID=" & _iRD.ItemSubGroupID & _
                        ",ItemAutoID='" & SqlText(_iRD.ItemAutoID) & _
                        "',ItemDAutoID='" & SqlText(_iRD.ItemDAutoID) & _
                        "',SubItemID=" & _iRD.SubItemID & _
                        ",FullItemName='" & SqlText(_iRD.FullItemName.ToString.Replace("'", "´")) & _
                        "',DiscountApplicable=" & _iRD.DiscountApplicable & _
                        ",ItemQuantity=" & _iRD.ItemQuantity & _
                        ",ItemPrice=" & _iRD.ItemPrice & _
                        ",ItemAmount=" & _iRD.ItemAmount & _
                        ",VATPercentage=" & _iRD.VATPercentage & _
                        ",VATAmount=" & _iRD.VATAmount & _
                        ",ServiceTaxPercentage=" & _iRD.ServiceTaxPercentage & _
                        ",ServiceTaxAmount=" & _iRD.ServiceTaxAmount & _
                        ",ServiceChargesPercentage=" & _iRD.ServiceChargesPercentage & _
                        ",ServiceChargeAmount=" & _iRD.ServiceChargeAmount & _
                        ",DiscountPercentage=" & _iRD.DiscountPercentage & _
                        ",DiscountAmount=" & _iRD.DiscountAmount & _
                        ",ItemNetAmount=" & _iRD.ItemNetAmount & _
                        ",CounterID=" & _iRD.CounterID & _
                        ",OTNumber=" & _iRD.OTNumber & _
                        ",OTStatusID=" & _iRD.OTStatusID & _
                        ",OTTag='" & SqlText(_iRD.OTTag) & _
                        "',PriceListTitleID=" & _iRD.PriceListTitleID & _
                        ",UserAutoID='" & SqlText(_iRD.UserAutoID) & _
                        "',IsDeleted=" & _iRD.IsDeleted & _
                        " WHERE InvoiceAutoID = '" & SqlText(_iRD.InvoiceAutoID) & "'"


            ' With Update False the change stays in _Invoice30 only, yet the event still shows it.
            If Update Then DB.Execute(_MySQL)
            RaiseEvent ShowInvoiceDetails(InvoiceView, InvoiceAutoID)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Reworks the discount and taxes of every row in _Invoice30 from the values already stored on
    ''' it, and passes one UPDATE per row to Execute as it goes.
    ''' </summary>
    Public Sub DoInvoiceCalculation(ByVal DiscountTypeID As AppEnums.PrecentageAmountModeID)
        Try
            _MySQL = Nothing
            For Each noRow As DataRow In _Invoice30.Select
                Dim DiscountPercentage As Double = Val(noRow("DiscountPercentage").ToString)
                ' Rows whose DiscountApplicable is False lose both discount fields, so a later
                ' switch of that flag does not bring the old discount back.
                Select Case noRow("DiscountApplicable")
                    Case True
                        ' Amount mode only re-rounds the stored DiscountAmount; percentage mode
                        ' derives it again from the stored percentage: 12.5 percent of 200 gives
                        ' 25.
                        If DiscountTypeID = AppEnums.PrecentageAmountModeID.AMOUNT Then
                            noRow("DiscountAmount") = LiveLineD20.LiveLine20Functions.Round(noRow("DiscountAmount"), LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, _TaxRoundingDigit)
                        Else
                            noRow("DiscountAmount") = LiveLineD20.LiveLine20Functions.Round(DiscountPercentage * 0.01 * noRow("ItemAmount"), LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, _TaxRoundingDigit)
                        End If
                    Case False
                        noRow("DiscountPercentage") = 0
                        noRow("DiscountAmount") = 0
                End Select
                'Calculating VAT and service tax
                Dim ServiceCharge As Double = noRow("ItemAmount")
                Dim ServiceTax As Double = noRow("ItemAmount")
                Dim VATAmount As Double = noRow("ItemAmount")
                If Me._ApplyVATOnDiscountedAmount Then
                    VATAmount = noRow("ItemAmount") - noRow("DiscountAmount")
                End If
                If Me._ApplyServiceTaxOnDiscountedAmount Then
                    ServiceTax = noRow("ItemAmount") - noRow("DiscountAmount")
                End If
                If Me._ApplyServiceChargeOnDiscountedAmount Then
                    ServiceCharge = noRow("ItemAmount") - noRow("DiscountAmount")
                End If
                noRow("VATAmount") = LiveLineD20.LiveLine20Functions.Round(VATAmount * Val(noRow("VATPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                noRow("ServiceTaxAmount") = LiveLineD20.LiveLine20Functions.Round(ServiceTax * Val(noRow("ServiceTaxPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                If _SkipServiceCharge Then
                    noRow("ServiceChargeAmount") = 0
                Else
                    noRow("ServiceChargeAmount") = LiveLineD20.LiveLine20Functions.Round(ServiceCharge * Val(noRow("ServiceChargesPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                End If
                noRow("ItemNetAmount") = Val(noRow("ItemAmount").ToString) _
                                         + Val(noRow("VATAmount").ToString) _
                                         + Val(noRow("ServiceTaxAmount").ToString) _
                                         + Val(noRow("ServiceChargeAmount").ToString) _
                                         - Val(noRow("DiscountAmount").ToString)

                ' Only the derived columns are sent, and each statement goes out inside the loop,
                ' so an error part way leaves earlier rows updated and later ones unchanged.
                _MySQL = "UPDATE [tblInvoice30] SET DiscountAmount=" & noRow("DiscountAmount") & ",DiscountPercentage=" & noRow("DiscountPercentage") & ",VATAmount=" & noRow("VATAmount") & ",ServiceTaxAmount=" & noRow("ServiceTaxAmount") & ",ServiceChargeAmount=" & noRow("ServiceChargeAmount") & ",ItemNetAmount=" & noRow("ItemNetAmount") & " WHERE InvoiceAutoID = '" & SqlText(noRow("InvoiceAutoID")) & "'"
                DB.Execute(_MySQL)
            Next
            ' DoEvents lets the form handle queued messages after the loop and before the view is
            ' redrawn.
            Application.DoEvents()
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Marks a line, or with PrintAllKOTS its whole order ticket, as deleted in tblInvoice30,
    ''' removes it from memory, can print a cancellation ticket, and frees the session when nothing
    ''' remains.
    ''' </summary>
    Public Sub CancelOrderTicket(ByVal InvoiceAutoID As String, ByVal PrintCancellationTicket As Boolean, Optional ByVal PrintAllKOTS As Boolean = False)
        Try
            Dim noRows() As DataRow = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
            If noRows.Length = 0 Then Exit Sub
            'Exit if the order ticket has been cancelled
            If noRows(0).Item("OTStatusID") = AppEnums.KOTStatusID.CANCELED Then Exit Sub

            'Get items against same Order ticket number
            If noRows(0).Item("OTNumber") <> 0 And PrintAllKOTS Then
                ' OTNumber 0 means the line has no printed ticket yet, so only that single line is
                ' cancelled even when PrintAllKOTS is set.
                noRows = _Invoice30.Select("SessionAutoID='" & _SessionAutoID & "' AND IsDeleted=0 AND OTNumber=" & noRows(0).Item("OTNumber") & "")
            End If

            Dim sb As New StringBuilder
            Dim CurrentDateTime As DateTime = DB.GetDateTime
            Dim CancelledInvoiceAutoIDs As String = Nothing
            For Each noRow As DataRow In noRows
                ' Rows are kept with IsDeleted=1 rather than removed from the table, and all of
                ' them share one UpdateDateTime.
                _MySQL = "UPDATE [tblInvoice30] SET UpdateDateTime='" & Format(CurrentDateTime, "dd-MMM-yyyy HH:mm:ss") & "',IsDeleted=1 WHERE InvoiceAutoID = '" & SqlText(noRow("InvoiceAutoID")) & "'"
                DB.ExecuteQuery(_MySQL)
                ' Builds a list such as ",'id1','id2'"; the leading comma is stripped below so it
                ' fits the IN clause of the cancellation query.
                CancelledInvoiceAutoIDs &= ",'" & SqlText(noRow("InvoiceAutoID")) & "'"
                _Invoice30.Rows.Remove(noRow)
            Next
            If CancelledInvoiceAutoIDs.StartsWith(",") Then CancelledInvoiceAutoIDs = CancelledInvoiceAutoIDs.Remove(0, 1)
            'Print Cancellation Ticket if the PrintCancellationTicket is true
            If PrintCancellationTicket Then Me.PrintCancellationOrderTicket(CancelledInvoiceAutoIDs)
            RaiseEvent ShowInvoiceDetails(Me.InvoiceView, "")
            'Free table if the cancelled order ticket has been the only order ticket in system
            If _Invoice30.Rows.Count = 0 Then
                RaiseEvent FreeSession(Me._SessionAutoID)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Flags the line as deleted in memory only and builds no SQL, so a Load afterwards brings the
    ''' line back; any exception is swallowed without a message.
    ''' </summary>
    Public Sub DeleteOrderTicket(ByVal InvoiceAutoID As String)
        Try
            Dim noRow() As DataRow = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
            If noRow.Length = 0 Then Exit Sub
            noRow(0)("IsDeleted") = 1
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch ex As Exception
        End Try
    End Sub
#Region "AddDeletedKOT"
    ''' <summary>
    ''' Records a removed quantity of a source line as a new row with IsDeleted=1 and zero taxes and
    ''' net; the row is never added to _Invoice30, so only its INSERT keeps it.
    ''' </summary>
    Public Sub AddDeletedKOT(ByVal ItemQuantity As Short, ByVal SourceInvoiceAutoID As String, ByVal PrintCancellationTicket As Boolean)
        Try
            Dim SourceInvoiceRow() As DataRow = _Invoice30.Select("InvoiceAutoID='" & SourceInvoiceAutoID & "'")
            If SourceInvoiceRow.Length = 0 Then Exit Sub
            Dim noRow As DataRow
            noRow = _Invoice30.NewRow
            noRow("InvoiceAutoID") = Guid.NewGuid.ToString
            noRow("SessionAutoID") = SourceInvoiceRow(0).Item("SessionAutoID").ToString
            noRow("GroupAutoID") = SourceInvoiceRow(0).Item("GroupAutoID").ToString
            noRow("CheckInDateTime") = SourceInvoiceRow(0).Item("CheckInDateTime")
            noRow("UpdateDateTime") = SourceInvoiceRow(0).Item("UpdateDateTime")
            noRow("InsertionDateTime") = SourceInvoiceRow(0).Item("InsertionDateTime")
            noRow("SalePointTitle") = SourceInvoiceRow(0).Item("SalePointTitle").ToString
            noRow("InvoiceNumber") = SourceInvoiceRow(0).Item("InvoiceNumber").ToString
            noRow("SectionAutoID") = SourceInvoiceRow(0).Item("SectionAutoID").ToString
            noRow("InvoiceStatusID") = SourceInvoiceRow(0).Item("InvoiceStatusID")
            noRow("InvoiceTypeID") = SourceInvoiceRow(0).Item("InvoiceStatusID")
            noRow("SalePersonAutoID") = SourceInvoiceRow(0).Item("SalePersonAutoID").ToString

            noRow("InvoiceGroupID") = SourceInvoiceRow(0).Item("InvoiceGroupID")
            noRow("ItemCategoryID") = SourceInvoiceRow(0).Item("ItemCategoryID")
            noRow("ItemGroupID") = SourceInvoiceRow(0).Item("ItemGroupID")
            noRow("ItemSubGroupID") = SourceInvoiceRow(0).Item("ItemSubGroupID")
            noRow("ItemAutoID") = SourceInvoiceRow(0).Item("ItemAutoID").ToString
            noRow("ItemDAutoID") = SourceInvoiceRow(0).Item("ItemDAutoID").ToString
            noRow("SubItemID") = SourceInvoiceRow(0).Item("SubItemID")
            noRow("FullItemName") = SourceInvoiceRow(0).Item("FullItemName").ToString
            noRow("DiscountApplicable") = SourceInvoiceRow(0).Item("DiscountApplicable")
            ' The quantity comes from the caller, while identity, item and ticket fields are
            ' copied from the source line.
            noRow("ItemQuantity") = ItemQuantity
            noRow("ItemPrice") = Val(SourceInvoiceRow(0).Item("ItemPrice").ToString)
            noRow("ItemAmount") = (Val(SourceInvoiceRow(0).Item("ItemAmount").ToString) * ItemQuantity)
            noRow("VATPercentage") = 0
            noRow("ServiceTaxPercentage") = 0
            noRow("ServiceChargesPercentage") = 0
            noRow("CounterID") = SourceInvoiceRow(0).Item("CounterID")
            noRow("OTTag") = SourceInvoiceRow(0).Item("OTTag").ToString
            noRow("PriceListTitleID") = SourceInvoiceRow(0).Item("PriceListTitleID")
            noRow("OTNumber") = SourceInvoiceRow(0).Item("OTNumber").ToString
            noRow("OTStatusID") = SourceInvoiceRow(0).Item("OTStatusID")
            noRow("UserAutoID") = SourceInvoiceRow(0).Item("UserAutoID").ToString
            noRow("DiscountAmount") = 0
            noRow("DiscountPercentage") = 0
            noRow("VATAmount") = 0
            noRow("ServiceTaxAmount") = 0
            noRow("ServiceChargeAmount") = 0
            noRow("ItemNetAmount") = 0
            noRow("AuthenticationSignature") = CurrentUser.LoginInfo.AuthenticationSignature
            ' Stored as already deleted, so views, totals and the per-group queries that filter on
            ' IsDeleted=0 leave it out.
            noRow("IsDeleted") = 1

            Dim _iRowD As New POS2InvoiceRowD(noRow)

            Me._MySQL = "INSERT INTO [tblInvoice30]" & _
                                                    "(InvoiceAutoID,GroupAutoID,SessionAutoID,CheckInDateTime,UpdateDateTime,InsertionDateTime,SalePointTitle,InvoiceNumber,SalePersonAutoID,SectionAutoID,InvoiceStatusID,InvoiceTypeID,InvoiceGroupID,ItemCategoryID,ItemGroupID,ItemSubGroupID,ItemAutoID,ItemDAutoID,SubItemID,FullItemName,DiscountApplicable,ItemQuantity,ItemPrice,ItemAmount,VATPercentage,VATAmount,ServiceTaxPercentage,ServiceTaxAmount,ServiceChargesPercentage,ServiceChargeAmount,DiscountPercentage,DiscountAmount,ItemNetAmount,CounterID,OTNumber,OTStatusID,OTTag,PriceListTitleID,UserAutoID,AuthenticationSignature,IsDeleted)" & _
                                                    " VALUES('" & _
                                                        SqlText(_iRowD.InvoiceAutoID) & "','" & _
                                                        SqlText(_iRowD.GroupAutoID) & "','" & _
                                                        SqlText(_iRowD.SessionAutoID) & "','" & Format(_iRowD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                                                        Format(_iRowD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & Format(_iRowD.InsertionDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                                                        SqlText(_iRowD.SalePointTitle) & "','" & _
                                                        SqlText(_iRowD.InvoiceNumber) & "','" & _
                                                        SqlText(_iRowD.SalePersonAutoID) & "','" & _
                                                        SqlText(Me._SectionAutoID) & "'," & _
                                                        _iRowD.InvoiceStatusID & "," & _
                                                        _iRowD.InvoiceTypeID & "," & _
                                                        _iRowD.InvoiceGroupID & "," & _
                                                        _iRowD.ItemCategoryID & "," & _
                                                        _iRowD.ItemGroupID & "," & _
                                                        _iRowD.ItemSubGroupID & ",'" & _
                                                        SqlText(_iRowD.ItemAutoID) & "','" & _
                                                        SqlText(_iRowD.ItemDAutoID) & "'," & _
                                                        _iRowD.SubItemID & ",'" & _
                                                        SqlText(_iRowD.FullItemName) & "'," & _
                                                        _iRowD.DiscountApplicable & "," & _
                                                        _iRowD.ItemQuantity & "," & _
                                                        _iRowD.ItemPrice & "," & _
                                                        _iRowD.ItemAmount & "," & _
                                                        _iRowD.VATPercentage & "," & _
                                                        _iRowD.VATAmount & "," & _
                                                        _iRowD.ServiceTaxPercentage & "," & _
                                                        _iRowD.ServiceTaxAmount & "," & _
                                                        _iRowD.ServiceChargesPercentage & "," & _
                                                        _iRowD.ServiceChargeAmount & "," & _
                                                        _iRowD.DiscountPercentage & "," & _
                                                        _iRowD.DiscountAmount & "," & _
                                                        _iRowD.ItemNetAmount & "," & _
                                                        _iRowD.CounterID & "," & _
                                                        _iRowD.OTNumber & "," & _
                                                        _iRowD.OTStatusID & ",'" & _
                                                        SqlText(_iRowD.OTTag) & "'," & _
                                                        _iRowD.PriceListTitleID & ",'" & _
                                                        SqlText(_iRowD.UserAutoID) & "','" & _
                                                        SqlText(_iRowD.AuthenticationSignature) & "'," & _
                                                        _iRowD.IsDeleted & _
                                                        ")"

            ' Passed to Execute directly, with no Update flag to hold it back.
            DB.Execute(_MySQL)

            ' The ID is wrapped in quotes so it forms a valid list for the IN clause of the
            ' cancellation query.
            If PrintCancellationTicket Then Me.PrintCancellationOrderTicket("'" & SqlText(_iRowD.InvoiceAutoID) & "'")
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region
#Region "TransferTable/Transfer Item"
    ''' <summary>
    ''' Moves every loaded line to the destination session, joining each to the destination's group
    ''' of the same InvoiceGroupID when one exists, then frees the source sale point.
    ''' </summary>
    Public Function TransferTable(ByVal DestinationSessionAutoID As String, ByVal SalePointView As POS2SalePointView) As Boolean
        Try
            ' For a string, = Nothing is also true for "", so an empty destination is refused as
            ' well.
            If DestinationSessionAutoID = Nothing Then Return False
            If DestinationSessionAutoID = _SessionAutoID Then Return False
            If _Invoice30.Rows.Count = 0 Then Return False

            'Check the status of the target session
            Dim DestinationSalePoint As POS2SalePoint = SalePointView.GetSalePoint(DestinationSessionAutoID)
            ' A destination that is blocked, not available or reserved is refused before any row
            ' is touched.
            If DestinationSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.BLOCK Then Return False
            If DestinationSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.NOT_AVAILABLE Then Return False
            If DestinationSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.RESERVED Then Return False

            For Each _Row As DataRow In _Invoice30.Rows
                Dim InvoiceGroupAutoID As String = Nothing
                Dim ExistingGroupDataTable As DataTable
                Dim GroupCheckInDateTime As Date
                ' Each lookup sees the rows already moved by earlier passes: when two lines of
                ' group 3 move to a table without group 3, the first gets a new GUID and the
                ' second finds it and joins it.
                _MySQL = "SELECT * FROM tblInvoice30 WHERE IsDeleted=0 AND SessionAutoID='" & SqlText(DestinationSessionAutoID) & "' AND InvoiceGroupID=" & _Row("InvoiceGroupID") & ""
                ExistingGroupDataTable = DB.ExecuteQuery(_MySQL)
                If ExistingGroupDataTable.Rows.Count = 0 Then
                    InvoiceGroupAutoID = Guid.NewGuid.ToString
                    ' With no matching group, the line keeps its own check-in time; otherwise it
                    ' takes the group's check-in so the joined invoice has one start time.
                    GroupCheckInDateTime = _Row("CheckInDateTime")
                Else
                    InvoiceGroupAutoID = ExistingGroupDataTable.Rows(0).Item("GroupAutoID")
                    GroupCheckInDateTime = ExistingGroupDataTable.Rows(0).Item("CheckInDateTime")
                End If
                _MySQL = "UPDATE tblInvoice30" & _
                         " SET SessionAutoID='" & SqlText(DestinationSessionAutoID) & _
                         "',GroupAutoID='" & SqlText(InvoiceGroupAutoID) & _
                         "',SalePointTitle='" & SqlText(DestinationSalePoint.SalePointTitle) & _
                         "',CheckInDateTime='" & Format(GroupCheckInDateTime, "dd MMM yyyy HH:mm:ss") & _
                         "' WHERE InvoiceAutoID='" & SqlText(_Row("InvoiceAutoID")) & "'"
                DB.Execute(_MySQL)

            Next

            ' Lines flagged deleted, with IsDeleted 1 or -1, follow the session but keep their
            ' GroupAutoID, since only SessionAutoID is changed.
            _MySQL = "UPDATE tblInvoice30 SET SessionAutoID='" & SqlText(DestinationSessionAutoID) & "' WHERE SessionAutoID='" & SqlText(_SessionAutoID) & "' AND (IsDeleted=1 OR IsDeleted=-1)"
            DB.Execute(_MySQL)
            SalePointView.FreeSalePoint(_SessionAutoID, False)
            ' The result reflects the destination's prior status: False after opening a free
            ' destination, True when it was already in use; an exception also ends with False.
            If DestinationSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.FREE Then
                SalePointView.OpenSalePoint(DestinationSessionAutoID)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Function
    ''' <summary>
    ''' Moves one line, or its whole order ticket once printed, to another session with the same
    ''' group-joining rule as TransferTable, and frees the source sale point when no line is left.
    ''' </summary>
    Public Function TransferItem(ByVal DestinationSessionAutoID As String, ByVal InvoiceAutoID As String, ByVal SalePointView As POS2SalePointView) As Boolean
        Try
            If DestinationSessionAutoID = Nothing Then Return False
            If DestinationSessionAutoID = _SessionAutoID Then Return False
            If _Invoice30.Rows.Count = 0 Then Return False

            ' In the grouped view the function ends here and returns False, the default value of
            ' the Boolean result.
            If _InvoiceViewType = InvoiceViewType.GROUP_INVOICE Then Exit Function
            'Check the status of the target session
            Dim DestinationSalePoint As POS2SalePoint = SalePointView.GetSalePoint(DestinationSessionAutoID)
            If DestinationSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.BLOCK Then Return False
            If DestinationSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.NOT_AVAILABLE Then Return False
            If DestinationSalePoint.SalePointStatusID = POS2SalePointView.SalePointStatus.RESERVED Then Return False

            Dim _MySQL As Object = Nothing
            ' Only live lines can be moved; a deleted or unknown ID returns False.
            Dim noRows() As DataRow = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "' AND IsDeleted=0")
            If noRows.Length = 0 Then Return False

            'Get items against same Order ticket number
            If noRows(0).Item("OTNumber") <> 0 Then
                ' A printed line takes every live line of the same ticket with it, so a ticket is
                ' never split between tables.
                noRows = _Invoice30.Select("SessionAutoID='" & _SessionAutoID & "' AND IsDeleted=0 AND OTNumber=" & noRows(0).Item("OTNumber") & "")
            End If

            Dim sb As New StringBuilder
            For Each noRow As DataRow In noRows

                Dim InvoiceGroupAutoID As String = Nothing
                Dim ExistingGroupDataTable As DataTable
                Dim GroupCheckInDateTime As Date
                _MySQL = "SELECT * FROM tblInvoice30 WHERE IsDeleted=0 AND SessionAutoID='" & SqlText(DestinationSessionAutoID) & "' AND InvoiceGroupID=" & noRow("InvoiceGroupID") & ""
                ExistingGroupDataTable = DB.ExecuteQuery(_MySQL)
                If ExistingGroupDataTable.Rows.Count = 0 Then
                    InvoiceGroupAutoID = Guid.NewGuid.ToString
                    GroupCheckInDateTime = noRow("CheckInDateTime")
                Else
                    InvoiceGroupAutoID = ExistingGroupDataTable.Rows(0).Item("GroupAutoID")
                    GroupCheckInDateTime = ExistingGroupDataTable.Rows(0).Item("CheckInDateTime")
                End If
                ' The check-in time of the group is written to the
                ' invoice record at hand, and not the current date/time

                _MySQL = "UPDATE tblInvoice30" & _
                         " SET SessionAutoID='" & SqlText(DestinationSessionAutoID) & _
                         "',GroupAutoID='" & SqlText(InvoiceGroupAutoID) & _
                         "',SalePointTitle='" & SqlText(DestinationSalePoint.SalePointTitle) & _
                         "',CheckInDateTime='" & Format(GroupCheckInDateTime, "dd MMM yyyy HH:mm:ss") & _
                         "' WHERE InvoiceAutoID='" & SqlText(noRow("InvoiceAutoID")) & "'"
                DB.ExecuteQuery(_MySQL)

                ' Each moved row leaves _Invoice30 once its UPDATE has been passed on, so the
                ' loaded table shows only what stays behind.
                _Invoice30.Rows.Remove(noRow)
            Next

            If _Invoice30.Rows.Count = 0 Then
                'No items remaining in to_do list, so free the sale point
                SalePointView.FreeSalePoint(_SessionAutoID, True)
            End If

            Return True
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Function

#End Region
#Region "For HelperClass"
    ''' <summary>
    ''' Returns Nothing for an unknown ID, whereas GetInvoiceRow builds a wrapper from the ID alone.
    ''' </summary>
    Public Function InvoiceRowD(ByVal InvoiceAutoID As String) As POS2InvoiceRowD
        Dim noRow() As DataRow = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
        If noRow.Length = 0 Then Return Nothing
        Dim noRowD As New POS2InvoiceRowD(noRow(0))
        Return noRowD
    End Function
    ''' <summary>
    ''' Reuses the GroupAutoID of any loaded row with the same InvoiceGroupID, including rows
    ''' flagged deleted in memory, and makes a new GUID only for the first line of a group.
    ''' </summary>
    Private Function GetGroupAutoID(ByVal iInvoiceGroupID As Integer) As String
        Dim MyGroupAutoID As String = Nothing
        Dim noRow() As DataRow = _Invoice30.Select("InvoiceGroupID='" & iInvoiceGroupID & "'")
        If noRow.Length = 0 Then
            Dim noGuid As Guid
            noGuid = Guid.NewGuid
            MyGroupAutoID = noGuid.ToString
        Else
            MyGroupAutoID = noRow(0)("GroupAutoID")
        End If
        Return MyGroupAutoID
    End Function
    ''' <summary>
    ''' The first line of an empty session sets the check-in time; every later line copies the first
    ''' loaded row's CheckInDateTime, so all lines share one check-in.
    ''' </summary>
    Private Function GetCheckInDateTime(ByVal sUpdateDateTime As Date) As DateTime
        'If No Entry has been made Yet
        If _Invoice30.Rows.Count = 0 Then
            If objSetting.GlobalSetting.StopClockAtMidnight Then
                ' The date is formatted as text and converted back to DateTime implicitly, which
                ' Option Strict Off permits.
                Dim StopClockAtMidNightTime As DateTime = Format(sUpdateDateTime.AddDays(-1), "dd MMM yyyy") & " 23:59:00"
                'Allow 6 hours after the midnight stop time according to application rules
                Dim MyValue As DateTime = StopClockAtMidNightTime.AddHours(6)
                ' With the stop-clock setting, a first line added between 23:59 of the previous
                ' day and 05:59 is dated 23:59 of that previous day: 02:30 becomes 23:59 the day
                ' before, while 07:00 stays 07:00.
                If StopClockAtMidNightTime < sUpdateDateTime And sUpdateDateTime < MyValue Then
                    sUpdateDateTime = StopClockAtMidNightTime
                End If
            End If
            Return sUpdateDateTime
        Else
            Return _Invoice30.Rows(0).Item("CheckInDateTime")
        End If
    End Function
    ''' <summary>
    ''' Nothing gives an empty string; otherwise each single quote is doubled, so "it's" becomes
    ''' "it''s" inside a SQL literal.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As Object) As String
        If Value Is Nothing Then Return ""
        Return Value.ToString.Replace("'", "''")
    End Function
#End Region

#End Region
#Region "Attributes returning invoice"
    ''' <summary>
    ''' Rebuilds _InvoiceView from the live lines in the chosen sort order, adds a colour for each
    ''' order-ticket status, and marks the view as ungrouped.
    ''' </summary>
    Private Function InvoiceView() As DataTable
        _InvoiceView.Rows.Clear()
        Dim noRowView As DataRow = _InvoiceView.NewRow
        Dim sort As String = Nothing
        Select Case _SortItemViewBy
            Case POS2Invoice30.SortItemViewBy.FUll_ITEM_NAME
                sort = "FullItemName"
            Case POS2Invoice30.SortItemViewBy.INSERTION_DATE_TIME
                sort = "InsertionDateTime"
        End Select

        For Each noRow As DataRow In _Invoice30.Select("IsDeleted=0", sort)
            noRowView = _InvoiceView.NewRow

            noRowView("InvoiceAutoID") = noRow("InvoiceAutoID")
            noRowView("ItemCode") = noRow("ItemCode")
            noRowView("FullItemName") = noRow("FullItemName")
            noRowView("ItemQuantity") = noRow("ItemQuantity")
            noRowView("ItemPrice") = noRow("ItemPrice")
            noRowView("ItemAmount") = noRow("ItemAmount")
            noRowView("OTStatusID") = noRow("OTStatusID")
            noRowView("VATAmount") = noRow("VATAmount")
            noRowView("ServiceTaxAmount") = noRow("ServiceTaxAmount")
            noRowView("ServiceChargeAmount") = noRow("ServiceChargeAmount")
            noRowView("DiscountAmount") = noRow("DiscountAmount")
            noRowView("DiscountPercentage") = noRow("DiscountPercentage")
            noRowView("ItemNetAmount") = noRow("ItemNetAmount")

            ' Statuses outside these cases leave OTStatusColor empty; prepared-for-service and
            ' served share LightGreen, cancelled and billed share Red.
            Select Case noRowView("OTStatusID")
                Case AppEnums.KOTStatusID.OPEN
                    noRowView("OTStatusColor") = System.Drawing.Color.White.ToArgb
                Case AppEnums.KOTStatusID.ORDER_TICKET_PRINTED
                    noRowView("OTStatusColor") = System.Drawing.Color.PaleGoldenrod.ToArgb
                Case AppEnums.KOTStatusID.PREPARATION_ACCEPTED
                    noRowView("OTStatusColor") = System.Drawing.Color.LightGreen.ToArgb
                Case AppEnums.KOTStatusID.PREPARED
                    noRowView("OTStatusColor") = System.Drawing.Color.Gainsboro.ToArgb
                Case AppEnums.KOTStatusID.SERVED
                    noRowView("OTStatusColor") = System.Drawing.Color.LightGreen.ToArgb
                Case AppEnums.KOTStatusID.CANCELED
                    noRowView("OTStatusColor") = System.Drawing.Color.Red.ToArgb
                Case AppEnums.KOTStatusID.BILLED
                    noRowView("OTStatusColor") = System.Drawing.Color.Red.ToArgb
            End Select
            _InvoiceView.Rows.Add(noRowView)
        Next
        _InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
        Return _InvoiceView
    End Function
    ''' <summary>
    ''' Sums gross ItemAmount of live lines; with no lines Compute gives DBNull, whose text Val
    ''' reads as 0, so the result is 0.
    ''' </summary>
    Public Function GetInvoicesTotal() As Double
        Return LiveLineD20.LiveLine20Functions.Round(Val(_Invoice30.Compute("SUM(ItemAmount)", "IsDeleted=0").ToString), _AmountRoundingType, _AmountRoundingDigit)
    End Function
    Public Function GetInvoiceTotalIncludingTaxes() As Double
        ' Same as above but over ItemNetAmount, so taxes are included and discounts taken off.
        Return LiveLineD20.LiveLine20Functions.Round(Val(_Invoice30.Compute("SUM(ItemNetAmount)", "IsDeleted=0").ToString), _AmountRoundingType, _AmountRoundingDigit)
    End Function
    Public ReadOnly Property GetInvoiceViewType() As InvoiceViewType
        Get
            Return _InvoiceViewType
        End Get
    End Property
    ''' <summary>
    ''' Toggles between views: from grouped it rebuilds the plain view; otherwise it merges live
    ''' lines that share a FullItemName into one display row.
    ''' </summary>
    Public Sub GroupUngroupInvoice()
        Try
            If _InvoiceViewType = InvoiceViewType.GROUP_INVOICE Then
                _InvoiceViewType = InvoiceViewType.UN_GROUP_INVOICE
                RaiseEvent ShowInvoiceDetails(InvoiceView, "")
                Exit Sub
            End If

            _InvoiceView.Rows.Clear()
            Dim noRowView As DataRow = _InvoiceView.NewRow
            Dim noRowViews() As DataRow
            Dim sort As String = Nothing
            Select Case _SortItemViewBy
                Case POS2Invoice30.SortItemViewBy.FUll_ITEM_NAME
                    sort = "FullItemName"
                Case POS2Invoice30.SortItemViewBy.INSERTION_DATE_TIME
                    sort = "InsertionDateTime"
            End Select
            For Each noRow As DataRow In _Invoice30.Select("IsDeleted=0", sort)
                ' Lines match on name alone, and the merged row keeps the first line's
                ' InvoiceAutoID, code and unit price: two lines of 2 and 3 at price 50 show
                ' quantity 5 and amount 250.
                noRowViews = _InvoiceView.Select("FullItemName='" & SqlText(noRow("FullItemName")) & "'")

                If noRowViews.Length = 0 Then

                    noRowView = _InvoiceView.NewRow

                    noRowView("InvoiceAutoID") = noRow("InvoiceAutoID")
                    noRowView("FullItemName") = noRow("FullItemName")
                    noRowView("ItemCode") = noRow("ItemCode")
                    noRowView("ItemQuantity") = noRow("ItemQuantity")
                    noRowView("ItemPrice") = noRow("ItemPrice")
                    noRowView("ItemAmount") = noRow("ItemAmount")
                    noRowView("VATAmount") = noRow("VATAmount")
                    noRowView("ServiceTaxAmount") = noRow("ServiceTaxAmount")
                    noRowView("ServiceChargeAmount") = noRow("ServiceChargeAmount")
                    noRowView("DiscountAmount") = noRow("DiscountAmount")
                    noRowView("DiscountPercentage") = noRow("DiscountPercentage")
                    noRowView("ItemNetAmount") = noRow("ItemNetAmount")
                    noRowView("OTStatusID") = noRow("OTStatusID")
                    ' Merged rows always take one fixed colour, since they may mix ticket
                    ' statuses.
                    noRowView("OTStatusColor") = System.Drawing.Color.Gainsboro.ToArgb
                    _InvoiceView.Rows.Add(noRowView)
                Else
                    noRowViews(0)("ItemQuantity") = noRowViews(0)("ItemQuantity") + noRow("ItemQuantity")
                    noRowViews(0)("ItemAmount") = noRowViews(0)("ItemAmount") + noRow("ItemAmount")
                    noRowViews(0)("VATAmount") = noRowViews(0)("VATAmount") + noRow("VATAmount")
                    noRowViews(0)("ServiceTaxAmount") = noRowViews(0)("ServiceTaxAmount") + noRow("ServiceTaxAmount")
                    noRowViews(0)("ServiceChargeAmount") = noRowViews(0)("ServiceChargeAmount") + noRow("ServiceChargeAmount")
                    noRowViews(0)("DiscountAmount") = noRowViews(0)("DiscountAmount") + noRow("DiscountAmount")
                    noRowViews(0)("DiscountPercentage") = noRowViews(0)("DiscountPercentage") + noRow("DiscountPercentage")
                    noRowViews(0)("ItemNetAmount") = noRowViews(0)("ItemNetAmount") + noRow("ItemNetAmount")
                End If
            Next
            _InvoiceViewType = InvoiceViewType.GROUP_INVOICE
            ' The grouped table is passed directly, because calling InvoiceView here would rebuild
            ' the ungrouped view and reset the flag.
            RaiseEvent ShowInvoiceDetails(_InvoiceView, "")
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Never returns Nothing; for an unknown ID the wrapper is built from the ID alone.
    ''' </summary>
    Public Function GetInvoiceRow(ByVal InvoiceAutoID As String) As POS2InvoiceRowD
        Dim noRow() As DataRow = _Invoice30.Select("InvoiceAutoID='" & InvoiceAutoID & "'")
        If noRow.Length > 0 Then
            Return New POS2InvoiceRowD(noRow(0))
        Else
            Return New POS2InvoiceRowD(InvoiceAutoID)
        End If
    End Function
    ''' <summary>
    ''' Returns the live _Invoice30 instance, not a copy, so changes made by the caller alter this
    ''' object's lines.
    ''' </summary>
    Public Function GetInvoiceDetails() As DataTable
        Return _Invoice30
    End Function
    Public Function GetLastInvoiceDetails() As DataTable
        Return _LastInvoiceDetails
    End Function
#End Region
#Region "PrintInvoice"
    ''' <summary>
    ''' Bills the lines in InvoiceTable as one invoice per GroupAutoID: checks numbers first, stamps
    ''' each line BILLED with its number, inserts a settlement per group, raises FreeSession and
    ''' optionally prints. The result is the sum of the settlement amounts.
    ''' </summary>
    Public Function PrintInvoice(ByVal InvoiceTable As DataTable, ByVal SalePoint As POS2SalePoint, _
                                 ByVal InvoiceTypeID As AppEnums.InvoiceTypeID, ByVal SkipPrinting As Boolean, _
                                 ByVal AutoSettlementMode As AppEnums.AutoSettlementType, ByVal PermitAutoID As String, _
                                 ByVal PrintCopies As Short, ByVal Narration As String) As Double
        Dim TotalInvoiceAmount As Double = 0
        Try
            ' Cleared first, so an empty or failed run leaves no stale invoice details behind.
            _LastInvoiceDetails.Rows.Clear()
            If InvoiceTable.Rows.Count = 0 Then Return TotalInvoiceAmount
            Dim sb As New StringBuilder
            Dim MyInvoiceNumber As String = Nothing
            Dim CurrentDateTime As Date = DB.GetDateTime
            ' Read before _Invoice30 is replaced below, so invoice dates and numbering use the
            ' loaded session's check-in; with no loaded line, Rows(0) throws and the call returns
            ' 0.
            Dim CheckInDatetime As Date = _Invoice30.Rows(0).Item("CheckInDateTime")
            ' From here on grouping, group selection and Compute all work on the caller's table.
            Me._Invoice30 = InvoiceTable

            'Get distinct groups from invoice
            Dim DistinctGroups As DataTable = Me.GetDistinctInvoiceGroups
            Dim GroupDataRows() As DataRow
            ' Every group's number is asked for before any group is billed, so a group that gets
            ' no number leaves the whole table unbilled, as a first group does.
            If InvoiceTypeID = AppEnums.InvoiceTypeID.STANDARD Or InvoiceTypeID = AppEnums.InvoiceTypeID.COMPLEMENTRY Then
                For Each _drow As DataRow In DistinctGroups.Rows
                    If _InvoiceNumberPolicy.GetInvoiceNumber(_drow.Item("InvoiceGroupID"), SalePoint.SectionAutoID, CheckInDatetime) = "0" Then Return 0
                Next
            End If

            'Loop thru distinct groups
            For Each _drow As DataRow In DistinctGroups.Rows
                ' Lines are picked by the GroupAutoID taken from the distinct-group table, so each
                ' settlement covers exactly one group.
                GroupDataRows = _Invoice30.Select("GroupAutoID='" & _drow.Item("GroupAutoID") & "'")
                If GroupDataRows.Length = 0 Then Continue For
                Select Case InvoiceTypeID
                    Case AppEnums.InvoiceTypeID.STANDARD, AppEnums.InvoiceTypeID.COMPLEMENTRY
                        MyInvoiceNumber = _InvoiceNumberPolicy.GetInvoiceNumber(_drow.Item("InvoiceGroupID"), SalePoint.SectionAutoID, CheckInDatetime)
                        ' Every group got a number above, so this fails only if numbering fails
                        ' in between. FreeSession is not raised, and 0 is returned.
                        If MyInvoiceNumber = "0" Then Return 0
                    ' Non-chargeable and void bills carry no number, which keeps them out of
                    ' _LastInvoiceDetails below.
                    Case AppEnums.InvoiceTypeID.NON_CHARGEABLE, AppEnums.InvoiceTypeID.VOID
                        MyInvoiceNumber = "0"
                    Case Else
                        MyInvoiceNumber = "0"
                End Select

                Dim PermitRequiredGroupID As Boolean = False
                For Each GroupDataRow As DataRow In GroupDataRows
                    ' A non-chargeable bill zeroes every amount and percentage on its lines before
                    ' they are written, so they add nothing to the settlement.
                    If InvoiceTypeID = AppEnums.InvoiceTypeID.NON_CHARGEABLE Then
                        GroupDataRow.Item("VATAmount") = 0
                        GroupDataRow.Item("VATPercentage") = 0
                        GroupDataRow.Item("ServiceChargeAmount") = 0
                        GroupDataRow.Item("ServiceChargesPercentage") = 0
                        GroupDataRow.Item("ServiceTaxAmount") = 0
                        GroupDataRow.Item("ServiceTaxPercentage") = 0
                        GroupDataRow.Item("DiscountAmount") = 0
                        GroupDataRow.Item("DiscountPercentage") = 0
                        GroupDataRow.Item("ItemNetAmount") = 0
                        GroupDataRow.Item("ItemAmount") = 0
                    End If

                    Dim _irD As New POS2InvoiceRowD(GroupDataRow)
                    ' Number, type, status and current sale point title are set on the wrapper,
                    ' and the UPDATE below reads them from there.
                    _irD.InvoiceNumber = MyInvoiceNumber
                    _irD.InvoiceTypeID = InvoiceTypeID
                    _irD.InvoiceStatusID = AppEnums.InvoiceStatusID.BILLED
                    _irD.SalePointTitle = SalePoint.SalePointTitle
                    ' A line with no service charge amount also gets its percentage cleared, so
                    ' the printed tax breakdown shows no empty service charge.
                    If _irD.ServiceChargeAmount = 0 Then _irD.ServiceChargesPercentage = 0

                    ' Unlike UpdateInvoiceRow, this full-row rewrite also sets ItemCode.
                    Me._MySQL = ";UPDATE [tblInvoice30]" & _
                                " SET InvoiceAutoID='" & SqlText(_irD.InvoiceAutoID) & _
                                "',GroupAutoID='" & SqlText(_irD.GroupAutoID) & _
                                "',SessionAutoID='" & SqlText(_irD.SessionAutoID) & _
                                "',CheckInDateTime='" & Format(_irD.CheckInDateTime, "dd-MMM-yyyy HH:mm:ss") & _
                                "',UpdateDateTime='" & Format(_irD.UpdateDateTime, "dd-MMM-yyyy HH:mm:ss") & _
                                "',SalePointTitle='" & SqlText(_irD.SalePointTitle) & _
                                "',InvoiceNumber='" & SqlText(_irD.InvoiceNumber) & _
                                "',SalePersonAutoID='" & SqlText(_irD.SalePersonAutoID) & _
                                "',SectionAutoID='" & SqlText(_irD.SectionAutoID) & _
                                "',InvoiceStatusID=" & _irD.InvoiceStatusID & _
                                ",InvoiceTypeID=" & _irD.InvoiceTypeID & _
                                ",InvoiceGroupID=" & _irD.InvoiceGroupID & _
                                ",ItemCategoryID=" & _irD.ItemCategoryID & _
                                ",ItemGroupID=" & _irD.ItemGroupID & _
                                ",ItemSubGroupID=" & _irD.ItemSubGroupID & _
                                ",ItemAutoID='" & SqlText(_irD.ItemAutoID) & _
                                "',ItemDAutoID='" & SqlText(_irD.ItemDAutoID) & _
                                "',SubItemID=" & _irD.SubItemID & _
                                ",FullItemName='" & SqlText(_irD.FullItemName) & _
                                "',ItemCode='" & SqlText(_irD.ItemCode) & _
                                "',DiscountApplicable=" & _irD.DiscountApplicable & _
                                ",ItemQuantity=" & _irD.ItemQuantity & _
                                ",ItemPrice=" & _irD.ItemPrice & _
                                ",ItemAmount=" & _irD.ItemAmount & _
                                ",VATPercentage=" & _irD.VATPercentage & _
                                ",VATAmount=" & _irD.VATAmount & _
                                ",ServiceTaxPercentage=" & _irD.ServiceTaxPercentage & _
                                ",ServiceTaxAmount=" & _irD.ServiceTaxAmount & _
                                ",ServiceChargesPercentage=" & _irD.ServiceChargesPercentage & _
                                ",ServiceChargeAmount=" & _irD.ServiceChargeAmount & _
                                ",DiscountPercentage=" & _irD.DiscountPercentage & _
                                ",DiscountAmount=" & _irD.DiscountAmount & _
                                ",ItemNetAmount=" & _irD.ItemNetAmount & _
                                ",CounterID=" & _irD.CounterID & _
                                ",OTNumber=" & _irD.OTNumber & _
                                ",OTStatusID=" & _irD.OTStatusID & _
                                ",OTTag='" & SqlText(_irD.OTTag) & _
                                "',PriceListTitleID=" & _irD.PriceListTitleID & _
                                ",UserAutoID='" & SqlText(_irD.UserAutoID) & _
                                "',IsDeleted=" & _irD.IsDeleted & _
                                " WHERE InvoiceAutoID = '" & SqlText(_irD.InvoiceAutoID) & "'"

                    DB.Execute(_MySQL)

                    'Check if any line-item has been marked as permit
                    For Each _ProductGroupID As String In objSetting.GlobalSetting.PermitRequiredGroupID.Split(",")
                        ' Each comma-separated entry is read with Val: with "12,15", a line in sub
                        ' group 15 marks the whole group as needing the permit.
                        If Val(_ProductGroupID) = _irD.ItemSubGroupID Then
                            PermitRequiredGroupID = True
                            Exit For
                        End If
                    Next

                Next

                ' One settlement record per invoice group, timed with the single CurrentDateTime
                ' taken at the start.
                Dim sett30 As New Settlement30

                sett30.SessionAutoID = SalePoint.SessionAutoID
                sett30.SettlementAutoID = Guid.NewGuid.ToString
                sett30.GroupAutoID = _drow.Item("GroupAutoID")
                ' The permit reference is attached only when some line of this group fell in a
                ' listed sub group.
                If PermitRequiredGroupID Then sett30.ReferenceAutoID = PermitAutoID
                sett30.AllianceAutoID = SalePoint.GuestReferenceAutoID
                sett30.InvoiceNumber = MyInvoiceNumber
                sett30.SalePointTitle = GroupDataRows(0).Item("SalePointTitle")
                ' The invoice is dated from the session check-in, while payment, settlement and
                ' checkout all take the current time.
                sett30.InvoiceDate = CheckInDatetime
                sett30.PaymentDate = CurrentDateTime
                sett30.SettlementDateTime = CurrentDateTime
                sett30.CheckoutDateTime = CurrentDateTime
                sett30.InvoiceGroupID = _drow.Item("InvoiceGroupID")

                ' The net is the group's summed ItemNetAmount rounded by the amount rounding type
                ' and digit, and it is kept unchanged in the cases below except for void.
                sett30.NetPaidAmount = LiveLineD20.LiveLine20Functions.Round(_Invoice30.Compute("SUM(ItemNetAmount)", "GroupAutoID='" & _drow.Item("GroupAutoID") & "'"), _AmountRoundingType, _AmountRoundingDigit)

                sett30.PaidCashAmount = 0
                sett30.PaidCreditCard = 0
                sett30.PaidRoomService = 0
                sett30.PaidMembershipCard = 0
                sett30.PaidCoupon = 0
                sett30.PaidCreditOnly = 0
                sett30.PaidComplementary = 0
                sett30.PaidOtherAmount = 0
                sett30.TipAmount = 0

                sett30.Narration = Replace(Narration, "'", "´")
                ' Standard bills settle at once only for cash or coupon auto-settlement, with the
                ' full net as that payment; other modes leave the bill unsettled for later
                ' payment.
                Select Case InvoiceTypeID
                    Case AppEnums.InvoiceTypeID.STANDARD
                        sett30.SettlementTypeID = AppEnums.SettlementTypeID.STANDARD
                        sett30.IsSettled = False
                        Select Case AutoSettlementMode
                            Case AppEnums.AutoSettlementType.CASH
                                sett30.IsSettled = True
                                sett30.PaidCashAmount = sett30.NetPaidAmount
                            Case AppEnums.AutoSettlementType.COUPON
                                sett30.IsSettled = True
                                sett30.PaidCoupon = sett30.NetPaidAmount
                            Case Else
                                sett30.IsSettled = False
                        End Select
                    Case AppEnums.InvoiceTypeID.NON_CHARGEABLE
                        sett30.SettlementTypeID = AppEnums.SettlementTypeID.NON_CHARGEABLE
                        sett30.IsSettled = True
                    Case AppEnums.InvoiceTypeID.COMPLEMENTRY
                        ' A complimentary bill books its whole net as PaidComplementary and counts
                        ' as settled.
                        sett30.NetPaidAmount = sett30.NetPaidAmount
                        sett30.PaidComplementary = sett30.NetPaidAmount
                        sett30.SettlementTypeID = AppEnums.SettlementTypeID.COMPLEMENTARY
                        sett30.IsSettled = True
                    Case AppEnums.InvoiceTypeID.VOID
                        sett30.SettlementTypeID = AppEnums.SettlementTypeID.VOID
                        sett30.IsSettled = True
                        ' A void bill is settled with a net of 0, so it adds nothing to the
                        ' returned total.
                        sett30.NetPaidAmount = 0
                End Select

                ' The slab comes from the check-in hour, not the billing time.
                sett30.TimeSlabID = GetTimeSlabID(CheckInDatetime)
                ' A guest name that is Nothing or empty leaves GuestName unset; otherwise
                ' apostrophes become ´.
                If SalePoint.GuestName <> Nothing Then sett30.GuestName = SalePoint.GuestName.ToString.Replace("'", "´")
                sett30.GuestCount = SalePoint.GuestCount
                sett30.SectionAutoID = SalePoint.SectionAutoID
                sett30.IsModified = 0
                sett30.UserAutoID = CurrentUser.UserInfoAutoID
                sett30.AuthenticationSignature = CurrentUser.LoginInfo.AuthenticationSignature

                Me._MySQL = ";INSERT INTO [tblSettlement30]" & _
                            "(SettlementAutoID,SessionAutoID,GroupAutoID,ReferenceAutoID,AllianceAutoID,SalePointTitle,InvoiceNumber,InvoiceDate,InvoiceGroupID,PaymentDate,NetPaidAmount,PaidCashAmount,PaidCreditCard,PaidRoomService,PaidMembershipCard,PaidCoupon,PaidCreditOnly,PaidComplementary,PaidOtherAmount,TipAmount,Narration,SettlementTypeID,IsSettled,SettlementDateTime,CheckoutDateTime,TimeSlabID,GuestName,GuestCount,SectionAutoID,IsModified,UserAutoID,AuthenticationSignature,IsDeleted)" & _
                            " VALUES('" & _
                                SqlText(sett30.SettlementAutoID) & "','" & _
                                SqlText(sett30.SessionAutoID) & "','" & _
                                SqlText(sett30.GroupAutoID) & "','" & _
                                SqlText(sett30.ReferenceAutoID) & "','" & _
                                SqlText(sett30.AllianceAutoID) & "','" & _
                                SqlText(sett30.SalePointTitle) & "','" & _
                                SqlText(sett30.InvoiceNumber) & "','" & _
                                Format(sett30.InvoiceDate, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                                sett30.InvoiceGroupID & ",'" & _
                                Format(sett30.PaymentDate, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                                sett30.NetPaidAmount & "," & _
                                sett30.PaidCashAmount & "," & _
                                sett30.PaidCreditCard & "," & _
                                sett30.PaidRoomService & "," & _
                                sett30.PaidMembershipCard & "," & _
                                sett30.PaidCoupon & "," & _
                                sett30.PaidCreditOnly & "," & _
                                sett30.PaidComplementary & "," & _
                                sett30.PaidOtherAmount & "," & _
                                sett30.TipAmount & ",'" & _
                                SqlText(sett30.Narration) & "'," & _
                                sett30.SettlementTypeID & "," & _
                                sett30.IsSettled & ",'" & _
                                Format(sett30.SettlementDateTime, "dd-MMM-yyyy HH:mm:ss") & "','" & _
                                Format(sett30.CheckoutDateTime, "dd-MMM-yyyy HH:mm:ss") & "'," & _
                                sett30.TimeSlabID & ",'" & _
                                SqlText(sett30.GuestName) & "'," & _
                                sett30.GuestCount & ",'" & _
                                SqlText(sett30.SectionAutoID) & "'," & _
                                sett30.IsModified & ",'" & _
                                SqlText(sett30.UserAutoID) & "','" & _
                                SqlText(sett30.AuthenticationSignature) & "'," & _
                                sett30.IsDeleted & _
                                ")"

                DB.Execute(_MySQL)

                ' The amount, number and title written back into DistinctGroups let PrintInvoices
                ' print and total from this table without querying settlements again.
                TotalInvoiceAmount += sett30.NetPaidAmount
                _drow.Item("NetPaidAmount") = sett30.NetPaidAmount
                _drow.Item("InvoiceNumber") = sett30.InvoiceNumber
                _drow.Item("SalePointTitle") = SalePoint.SalePointTitle

                ' Only numbered invoices are recorded, so non-chargeable and void bills never
                ' appear in GetLastInvoiceDetails.
                If sett30.InvoiceNumber <> "0" Then
                    Dim LID As DataRow = _LastInvoiceDetails.NewRow
                    LID.Item("InvoiceAmount") = sett30.NetPaidAmount
                    LID.Item("GroupAutoID") = sett30.GroupAutoID
                    LID.Item("SessionAutoID") = sett30.SessionAutoID
                    LID.Item("InvoiceGroupID") = sett30.InvoiceGroupID
                    LID.Item("InvoiceNumber") = sett30.InvoiceNumber
                    _LastInvoiceDetails.Rows.Add(LID)
                End If
            Next

            ' Raised once, after every group, and before printing, so the session is freed even
            ' when printing is skipped.
            RaiseEvent FreeSession(SalePoint.SessionAutoID)

            ' Zero copies or SkipPrinting ends billing here and leaves the reprint session as it
            ' was.
            If PrintCopies = 0 Or SkipPrinting Then Return TotalInvoiceAmount
            ' Non-chargeable bills print only when that setting is on, and they clear the reprint
            ' session so PrintLastInvoices does nothing afterwards.
            Select Case InvoiceTypeID
                Case AppEnums.InvoiceTypeID.STANDARD, AppEnums.InvoiceTypeID.VOID, AppEnums.InvoiceTypeID.COMPLEMENTRY
                    PrintInvoices(SalePoint.SessionAutoID, PrintCopies, DistinctGroups)
                    _LastPrintSessionAutoID = SalePoint.SessionAutoID
                Case AppEnums.InvoiceTypeID.NON_CHARGEABLE
                    If objSetting.GlobalSetting.PrintNCOrderTicket Then
                        PrintInvoices(SalePoint.SessionAutoID, PrintCopies, DistinctGroups)
                    End If
                    _LastPrintSessionAutoID = Nothing
                Case Else
                    _LastPrintSessionAutoID = Nothing
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
        ' After an exception, the total of the groups billed before the failure is returned.
        Return TotalInvoiceAmount
    End Function

#Region "PrintInvoice"
    ''' <summary>
    ''' Prints one invoice per row of the given table, or of the session's live settlements when
    ''' none is given, then a totalling slip when there is more than one invoice.
    ''' </summary>
    Public Sub PrintInvoices(ByVal SessionAutoID As String, Optional ByVal PrintCopies As Short = 1, Optional ByVal MyTable As DataTable = Nothing)
        Try
            Dim _InvoiceTable As DataTable = MyTable
            If MyTable Is Nothing Then
                _MySQL = "SELECT GroupAutoID,InvoiceGroupID,SalePointTitle,NetPaidAmount,InvoiceNumber FROM tblSettlement30 WHERE SessionAutoID='" & SqlText(SessionAutoID) & "' AND IsDeleted=0"
                _InvoiceTable = LiveLineD20.DLLObjects.DB.ExecuteQuery(_MySQL)
            End If
            For Each InvoiceRow As DataRow In _InvoiceTable.Rows
                ' The three arguments match the Sub overload of PrintInvoice, so each call prints
                ' one group without preview.
                Me.PrintInvoice(InvoiceRow.Item("GroupAutoID").ToString, PrintCopies, False)
            Next
            If _InvoiceTable.Rows.Count > 1 Then
                If objSetting.GlobalSetting.PrintTotallingSlip Then
                    ' The title column is added to the table passed in, so the caller's table
                    ' gains InvoiceGroupTitle.
                    _InvoiceTable.Columns.Add("InvoiceGroupTitle")
                    For Each ItemRow As DataRow In _InvoiceTable.Select
                        ItemRow.Item("InvoiceGroupTitle") = objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", ItemRow.Item("InvoiceGroupID").ToString, "InvoiceGroupTitle", True)
                    Next
                    PrintTotallingSlip(SessionAutoID, _InvoiceTable)
                End If
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a slip listing each invoice of the session with its group title and amount, plus
    ''' their total.
    ''' </summary>
    Public Sub PrintTotallingSlip(ByVal SessionAutoID As String, Optional ByVal TolallingSlip As DataTable = Nothing)
        Try
            If TolallingSlip Is Nothing Then
                ' Joining on SessionAutoID repeats each settlement once per invoice line of the
                ' session; grouping with MAX(NetPaidAmount) collapses those copies back to one
                ' amount per invoice.
                _MySQL = "SELECT MAX(tblSettlement30.NetPaidAmount) AS NetPaidAmount,InvoiceGroupTitle,tblSettlement30.InvoiceNumber,tblSettlement30.SalePointTitle FROM ((tblSettlement30 INNER JOIN ST_InvoiceGroup ON tblSettlement30.InvoiceGroupID=ST_InvoiceGroup.InvoiceGroupID) INNER JOIN tblInvoice30 ON tblInvoice30.SessionAutoID=tblSettlement30.SessionAutoID) WHERE ST_InvoiceGroup.IsDeleted=0 AND tblSettlement30.IsDeleted=0 AND tblSettlement30.SessionAutoID='" & SqlText(SessionAutoID) & "'  GROUP BY InvoiceGroupTitle,tblSettlement30.InvoiceNumber ,tblSettlement30.SalePointTitle ORDER BY InvoiceGroupTitle"
                TolallingSlip = DB.ExecuteQuery(_MySQL)
            End If
            Dim MyDataSet As New DataSet
            MyDataSet.Tables.Add(TolallingSlip)
            MyReport.Generate(14, MyDataSet.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("varTableNumber", TolallingSlip.Rows(0).Item("SalePointTitle").ToString)
            ' The slip total is the sum of NetPaidAmount across the slip rows, shown with two
            ' decimals.
            MyReport.ReplaceString("varTotalAmount", Format(Val(TolallingSlip.Compute("SUM(NetPaidAmount)", "")), "##,##,##,##0.00"))

            Dim pr As Print40.PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.ORDER_POINT, 14, True)
            ' A local setting decides between browser printing and the configured printer.
            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(MyReport.GetReportString, False)
            Else
                MyPrint40.Print(MyReport.GetReportString, pr, 1, False)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Prints one invoice group: item lines merged by code, name and price, a tax breakdown, order
    ''' ticket numbers, header fields and discount line, sent to the printer chosen by the group's
    ''' template.
    ''' </summary>
    Public Sub PrintInvoice(ByVal GroupAutoID As String, Optional ByVal PrintCopies As Short = 1, Optional ByVal ShowPreview As Boolean = False)
        Dim _MySQL As String = Nothing
        Try
            ' Adding DiscountAmount back to ItemNetAmount makes each printed line show its amount
            ' before discount, while the discount is printed once as its own total line.
            _MySQL = "SELECT ItemCode,FullItemName,SUM(tblInvoice30.ItemQuantity) AS ItemQuantity,tblInvoice30.ItemPrice AS ItemPrice,SUM(ItemQuantity * ItemPrice) AS ItemAmount,SUM(tblInvoice30.ItemNetAmount+tblInvoice30.DiscountAmount) AS ItemNetAmount,SalePointTitle, MAX(tblInvoice30.VATPercentage) AS VATPercentage,SUM(tblInvoice30.VATAmount) AS VATAmount,MAX(tblInvoice30.ServiceTaxPercentage) AS ServiceTaxPercentage,SUM(tblInvoice30.ServiceTaxAmount) AS ServiceTaxAmount, MAX(tblInvoice30.ServiceChargesPercentage) AS ServiceChargesPercentage,SUM(tblInvoice30.ServiceChargeAmount) AS ServiceChargeAmount,MAX(tblInvoice30.DiscountPercentage) AS DiscountPercentage,SUM(tblInvoice30.DiscountAmount) AS DiscountAmount" & _
                    " FROM dbo.tblInvoice30" & _
                    " WHERE IsDeleted=0 AND GroupAutoID='varGroupAutoID'" & _
                    " GROUP BY ItemCode,FullItemName,SalePointTitle,ItemPrice ORDER BY FullItemName"
            ' The placeholder is swapped for the escaped ID, so the same text pattern serves both
            ' queries.
            _MySQL = _MySQL.Replace("varGroupAutoID", SqlText(GroupAutoID))
            Dim _GroupDetails As DataTable = DB.ExecuteQuery(_MySQL)
            _MySQL = "SELECT InvoiceNumber,IIF(ISNULL(tblSettlement30.ReferenceAutoID),'',tblSettlement30.ReferenceAutoID ) AS ReferenceAutoID,GuestName,CheckoutDateTime,SectionAutoID,InvoiceGroupID,NetPaidAmount,IIF(ISNULL(tblSettlement30.AllianceAutoID),'',tblSettlement30.AllianceAutoID)  AS AllianceAutoID FROM tblSettlement30 WHERE tblSettlement30.IsDeleted=0 AND GroupAutoID='varGroupAutoID'"

            _MySQL = _MySQL.Replace("varGroupAutoID", SqlText(GroupAutoID))
            Dim _InvoiceNumberTable As DataTable = DB.ExecuteQuery(_MySQL)

            _MySQL = "SELECT OTNumber,CounterID FROM tblInvoice30 WHERE GroupAutoID='" & SqlText(GroupAutoID) & "' AND IsDeleted=0 ORDER BY OTNumber,CounterID"
            Dim _OrderTicketTable As DataTable = DB.ExecuteQuery(_MySQL)
            Dim OTNumbers As String = Nothing
            Dim PreviousNumber As String = Nothing
            Dim OrderTicketCount As Integer = 0
            Dim PreviousCounterID As Integer = -1
            ' Rows come sorted by ticket then counter. For (5,1), (5,1), (5,2), (6,2) the count
            ' rises on each change of counter or ticket, giving 3, while the number list gains
            ' each new ticket, giving ",5,6".
            For Each OrderTicketRow As DataRow In _OrderTicketTable.Rows
                If PreviousCounterID <> OrderTicketRow.Item("CounterID") Or PreviousNumber <> OrderTicketRow.Item("OTNumber") Then
                    OrderTicketCount += 1
                    PreviousCounterID = OrderTicketRow.Item("CounterID")
                End If
                If PreviousNumber <> OrderTicketRow.Item("OTNumber") Then
                    OTNumbers &= "," & OrderTicketRow.Item("OTNumber")
                    PreviousNumber = OrderTicketRow.Item("OTNumber")
                End If
            Next
            ' The leading comma is removed only when some ticket was found, so an empty group
            ' leaves OTNumbers as Nothing.
            If OTNumbers <> Nothing Then
                OTNumbers = OTNumbers.Trim
                OTNumbers = OTNumbers.Remove(0, 1)
            End If

            ' Built from the merged lines so that each tax rate appears once with its total.
            Dim TaxTable As DataTable = GetTaxsTable(_GroupDetails)
            Dim MyDataSet As New DataSet
            MyDataSet.Tables.Add(_GroupDetails)
            MyDataSet.Tables.Add(TaxTable)
            ' The invoice group's template ID chooses both the report layout and, below, the
            ' printer.
            Dim InvoiceType As Integer = Val(objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", _InvoiceNumberTable.Rows(0).Item("InvoiceGroupID"), "InvoiceTempletID", True))

            MyReport.Generate(InvoiceType, MyDataSet.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            Dim _SectionAutoID As String = objBuffer.GetCaption(objBuffer.GetSections, "SectionAutoID", _InvoiceNumberTable.Rows(0).Item("SectionAutoID").ToString, "SectionTitle", False)
            MyReport.ReplaceString("varOutletName", objSetting.GlobalSetting.OutletTitle)
            MyReport.ReplaceString("varOutletAddress", objSetting.GlobalSetting.OutletAddress)
            MyReport.ReplaceString("varFooter", objSetting.GlobalSetting.FooterNote)
            MyReport.ReplaceString("varTableNumber", _GroupDetails.Rows(0).Item("SalePointTitle"))
            MyReport.ReplaceString("varSectionTitle", _SectionAutoID)
            MyReport.ReplaceString("varOTNumbers", OTNumbers)
            MyReport.ReplaceString("varOTCount", OrderTicketCount)
            MyReport.ReplaceString("varInvoiceGroup", objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", _InvoiceNumberTable.Rows(0).Item("InvoiceGroupID"), "InvoiceGroupTitle", True))
            ' Bills with invoice number "0" print as NC instead of a number.
            If _InvoiceNumberTable.Rows(0).Item("InvoiceNumber") = "0" Then
                MyReport.ReplaceString("varInvoiceNumber", "NC")
            Else
                MyReport.ReplaceString("varInvoiceNumber", _InvoiceNumberTable.Rows(0).Item("InvoiceNumber"))
            End If
            MyReport.ReplaceString("varNetPayAmount", Format(Val(_InvoiceNumberTable.Rows(0).Item("NetPaidAmount")), "##,##,##,##0.00"))

            MyReport.ReplaceString("varInvoiceAmount", Format(Val(_GroupDetails.Compute("SUM(ItemAmount)", "")), "##,##,##,##0.00"))
            MyReport.ReplaceString("varCheckOutDate", Format(_InvoiceNumberTable.Rows(0).Item("CheckoutDateTime"), "dd MMM yyyy HH:mm"))
            MyReport.ReplaceString("varLicenseInfo", objSetting.GlobalSetting.LicenseInfo)

            Dim MyFile As String = Nothing
            Dim MyLogo As String = Nothing
            Dim MySectionPhoto As String = Nothing
            Dim MySectionLogo As String = Nothing

            MyFile = _MyPath & "invoicebg.jpg"
            MyLogo = _MyPath & "logo.jpg"

            MySectionPhoto = _MyPath & "invoicebg_" & _SectionAutoID & ".jpg"
            MySectionLogo = _MyPath & "logo_" & _SectionAutoID & ".jpg"

            MyReport.ReplaceString("varInvoiceBg", MyFile)
            MyReport.ReplaceString("varLogo", MyLogo)

            MyReport.ReplaceString("varSectionBg", MySectionPhoto)
            MyReport.ReplaceString("varSectionLogo", MySectionLogo)
            ' A settlement with no reference prints the stored guest name; with a reference, the
            ' permit holder's name, number and expiry are printed instead.
            If _InvoiceNumberTable.Rows(0).Item("ReferenceAutoID") = Nothing Then
                MyReport.ReplaceString("varGuestName", _InvoiceNumberTable.Rows(0).Item("GuestName").ToString)
            Else
                Dim pt As DataTable = DB.ExecuteQuery("SELECT PermitHolderName,PermitNumber,ExpiryDate FROM tblPermitInformation WHERE IsDeleted=0 AND PermitInformationAutoID='" & SqlText(_InvoiceNumberTable.Rows(0).Item("ReferenceAutoID").ToString) & "'")
                MyReport.ReplaceString("varGuestName", pt.Rows(0).Item("PermitHolderName").ToString & " [" & pt.Rows(0).Item("PermitNumber") & "] Exp: " & Format(pt.Rows(0).Item("ExpiryDate"), "dd MMM yy"))
            End If
            MyReport.ReplaceString("varGuestName", "")

            ' A member link prints that member's address; the following replace then clears any
            ' placeholder left over.
            If _InvoiceNumberTable.Rows(0).Item("AllianceAutoID") <> Nothing Then
                Dim mc As String = objBuffer.GetCaption(objBuffer.GetMembers, "ContactManagerAutoID", _InvoiceNumberTable.Rows(0).Item("AllianceAutoID").ToString, "Address", False)
                MyReport.ReplaceString("varGuestAddress", mc)
            End If
            MyReport.ReplaceString("varGuestAddress", "")

            ' The discount line appears when any merged line carries a discount, with the highest
            ' percentage.
            If Val(_GroupDetails.Compute("SUM(DiscountAmount)", "").ToString) = 0 Then
                MyReport.ReplaceString("varXDiscountTitle", "")
                MyReport.ReplaceString("varDiscount", "")
            Else
                ' When any line carries a discount, the title shows the highest percentage: lines
                ' at 0 and 10 percent give "(-) Discount 10%", and amount-only discounts give the
                ' plain title.
                If Val(_GroupDetails.Compute("MAX(DiscountPercentage)", "").ToString) = 0 Then
                    MyReport.ReplaceString("varXDiscountTitle", "(-) Discount")

                Else
                    MyReport.ReplaceString("varXDiscountTitle", "(-) Discount " & _GroupDetails.Compute("MAX(DiscountPercentage)", "").ToString & "%")
                End If
                MyReport.ReplaceString("varDiscount", Val(_GroupDetails.Compute("SUM(DiscountAmount)".ToString, "")))
            End If

            MyReport.ReplaceString("varFooter", objSetting.GlobalSetting.FooterNote.ToString)
            MyReport.ReplaceString("varCashierName", CurrentUser.UserTitle)
            ' The report has already taken its data, so the tables are detached from this data
            ' set.
            MyDataSet.Tables.Clear()

            'Declaring the printer object
            Dim objPrinter As Print40.PrinterDetails = _
                            MyPrint40.GetPrinter(License.Info.LocalMACAddress, _
                                                clsPrinterSettings.PRINT_GROUP.ORDER_POINT, _
                                                InvoiceType, False)

            ' Browser printing takes the preview flag; the printer path also takes the copy count.
            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(MyReport.GetReportString, ShowPreview)
            Else
                MyPrint40.Print(MyReport.GetReportString, objPrinter, PrintCopies, ShowPreview)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Groups the tax amounts of the merged lines into one row per VAT rate, one per service tax
    ''' rate and one for all service charge, ordered VAT, service tax, then service charge.
    ''' </summary>
    Private Function GetTaxsTable(ByVal InvoiceTable As DataTable) As DataTable
        Dim TaxTable As New DataTable
        Try

            Dim noRowT() As DataRow
            Dim noRowT1 As DataRow
            noRowT1 = TaxTable.NewRow

            TaxTable.Columns.Add("TaxTitle", Type.GetType("System.String"))
            TaxTable.Columns.Add("TaxValue", Type.GetType("System.Double"))
            TaxTable.Columns.Add("MyOrder", Type.GetType("System.Int32"))

            For Each InvoiceRow As DataRow In InvoiceTable.Rows
                If Val(InvoiceRow("VATAmount")) > 0 Then
                    ' Rows are keyed by their title text: two lines at 5 percent VAT with 10 and 6
                    ' give one row "5 % VAT" worth 16.
                    noRowT = TaxTable.Select("TaxTitle='" & InvoiceRow("VATPercentage") & " % VAT" & "'")
                    If noRowT.Length > 0 Then
                        noRowT(0)("TaxValue") = Val(noRowT(0)("TaxValue")) + InvoiceRow("VATAmount")
                    Else
                        noRowT1 = TaxTable.NewRow
                        noRowT1("TaxTitle") = InvoiceRow("VATPercentage") & " % VAT"
                        noRowT1("TaxValue") = Val(InvoiceRow("VATAmount"))
                        noRowT1("MyOrder") = 0
                        TaxTable.Rows.Add(noRowT1)
                    End If
                End If
                If Val(InvoiceRow("ServiceTaxAmount")) > 0 Then
                    noRowT = TaxTable.Select("TaxTitle='" & InvoiceRow("ServiceTaxPercentage") & " % S.T." & "'")
                    If noRowT.Length > 0 Then
                        noRowT(0)("TaxValue") = Val(noRowT(0)("TaxValue")) + InvoiceRow("ServiceTaxAmount")
                    Else
                        noRowT1 = TaxTable.NewRow
                        noRowT1("TaxTitle") = InvoiceRow("ServiceTaxPercentage") & " % S.T."
                        noRowT1("TaxValue") = Val(InvoiceRow("ServiceTaxAmount"))
                        noRowT1("MyOrder") = 1
                        TaxTable.Rows.Add(noRowT1)
                    End If
                End If
                If Val(InvoiceRow("ServiceChargeAmount")) > 0 Then
                    ' Service charge collects under a single title whatever its percentage.
                    noRowT = TaxTable.Select("TaxTitle='" & Prompts.GetTag(0, 2050) & "'")
                    If noRowT.Length > 0 Then
                        noRowT(0)("TaxValue") = Val(noRowT(0)("TaxValue")) + InvoiceRow("ServiceChargeAmount")
                    Else
                        noRowT1 = TaxTable.NewRow
                        noRowT1("TaxTitle") = Prompts.GetTag(0, 2050)
                        noRowT1("TaxValue") = Val(InvoiceRow("ServiceChargeAmount"))
                        noRowT1("MyOrder") = 2
                        TaxTable.Rows.Add(noRowT1)
                    End If
                End If
            Next
            ' Sorting through the default view and copying it out gives the rows in MyOrder
            ' sequence: 0 VAT, 1 service tax, 2 service charge.
            TaxTable.DefaultView.Sort = "MyOrder ASC"
            TaxTable = TaxTable.DefaultView.ToTable
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return TaxTable
    End Function
#End Region
#Region "PrintOrderTicket"
    ''' <summary>
    ''' Gives every open live line an order ticket number per counter, marks it printed, sends the
    ''' updates as one batch, and prints the tickets unless no copies are wanted.
    ''' </summary>
    Public Sub PrintPendingOrderTickets(ByVal PrintCopies As Short, ByVal DoNotGenerateCounterWiseNumber As Boolean)
        Dim noRows() As DataRow
        Dim CurrentDateTime As DateTime
        Dim sb As StringBuilder
        Try
            noRows = _Invoice30.Select("OTStatusID=" & AppEnums.KOTStatusID.OPEN & " AND IsDeleted=0", "CounterID")
            If noRows.Length = 0 Then Exit Sub
            _MySQL = Nothing
            sb = New StringBuilder
            CurrentDateTime = DB.GetDateTime
            Dim CounterID As Short = -1
            Dim OTNumber As Integer = 0
            Dim PreviousOTNumber As String = Nothing
            'Fetch last Order Ticket Number
            OTNumber = GetOTNumber(noRows(0).Item("CheckInDateTime")) - 1
            ' Numbering starts after the day's highest ticket. With highest 40 and lines on
            ' counters 1, 1, 3, the lines get 41, 41, 42 and the list becomes "41,42".
            For Each noRow As DataRow In noRows
                ' With DoNotGenerateCounterWiseNumber set, only the first line takes a new number,
                ' so every open line shares one ticket whatever its counter.
                If DoNotGenerateCounterWiseNumber = False Or PreviousOTNumber = Nothing Then
                    If CounterID <> noRow.Item("CounterID") Then
                        OTNumber += 1
                        PreviousOTNumber &= "," & OTNumber.ToString
                    End If
                End If

                noRow.Item("OTStatusID") = AppEnums.KOTStatusID.ORDER_TICKET_PRINTED
                noRow.Item("OTNumber") = OTNumber
                ' Each statement starts with ";" so that they can be joined into one batch.
                _MySQL = ";UPDATE tblInvoice30 SET OTStatusID=" & AppEnums.KOTStatusID.ORDER_TICKET_PRINTED & ",UpdateDateTime='" & Format(CurrentDateTime, "dd-MMM-yyyy HH:mm:ss") & "',OTNumber=" & OTNumber & " WHERE InvoiceAutoID='" & SqlText(noRow.Item("InvoiceAutoID")) & "'"
                sb.Append(_MySQL)
                CounterID = noRow.Item("CounterID")
            Next
            _MySQL = sb.ToString
            ' The first separator is stripped and the joined statements are passed to Execute
            ' together.
            If _MySQL <> Nothing Then
                _MySQL = _MySQL.Remove(0, 1)
                DB.Execute(_MySQL)
            End If
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
            ' With zero copies the numbers are still assigned and saved, but nothing prints and
            ' the last-ticket memory is left unchanged.
            If PrintCopies = 0 Then Exit Sub
            If PreviousOTNumber.StartsWith(",") Then PreviousOTNumber = PreviousOTNumber.Remove(0, 1)
            ' The in-memory lines are passed so the tickets print without a further query; the
            ' list is kept for PrintLastOrderTicket.
            PrintOrderTicket(noRows(0).Item("SessionAutoID"), PreviousOTNumber, PrintCopies, _Invoice30)
            _LastOrderTickets = PreviousOTNumber
            _LastOTSessionAutoID = noRows(0).Item("SessionAutoID")
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Prints one kitchen ticket per number in the comma list, merging equal items, using the given
    ''' table or else querying the session's live lines with those numbers.
    ''' </summary>
    Public Sub PrintOrderTicket(ByVal SessionAutoID As String, ByVal OTNumbers As String, ByVal PrintCopies As Short, Optional ByVal OTItems As DataTable = Nothing)
        Try
            If PrintCopies = 0 Then Exit Sub
            If OTItems Is Nothing Then
                _MySQL = "SELECT * FROM tblInvoice30 WHERE OTNumber IN (" & OTNumbers & ") AND IsDeleted=0 AND SessionAutoID='" & SqlText(SessionAutoID) & "'"
                OTItems = DB.ExecuteQuery(_MySQL)
            End If
            Dim MyTable As New DataTable
            MyTable.Columns.Add("FullItemName")
            MyTable.Columns.Add("ItemQuantity", Type.GetType("System.Double"))
            MyTable.Columns.Add("OTTag")

            ' Empty entries, such as one left by a trailing comma, and numbers with no lines are
            ' skipped.
            For Each OTNumber As String In OTNumbers.Split(",")
                MyTable.Rows.Clear()
                If OTNumber.Trim.ToString = Nothing Then Continue For
                Dim dRows() As DataRow = OTItems.Select("OTNumber='" & OTNumber & "'", "FullItemName")
                If dRows.Length = 0 Then Continue For
                Dim CounterID As Integer = dRows(0).Item("CounterID")
                For Each ItemRow As DataRow In dRows
                    ' Lines merge only when both name and tag match: two plain teas of 1 and 2
                    ' print as 3, while a tea tagged less sugar stays separate.
                    Dim RowsRows() As DataRow = MyTable.Select("FullItemName='" & SqlText(ItemRow.Item("FullItemName")) & "' AND OTTag='" & SqlText(ItemRow.Item("OTTag")) & "'")
                    If RowsRows.Length > 0 Then
                        RowsRows(0).Item("ItemQuantity") = Val(ItemRow.Item("ItemQuantity").ToString) + Val(RowsRows(0).Item("ItemQuantity").ToString)
                    Else
                        Dim MyRow As DataRow = MyTable.NewRow
                        MyRow("FullItemName") = ItemRow.Item("FullItemName").ToString
                        MyRow("ItemQuantity") = ItemRow.Item("ItemQuantity").ToString
                        MyRow("OTTag") = ItemRow.Item("OTTag").ToString
                        MyTable.Rows.Add(MyRow)
                    End If
                Next
                Dim PrintText As String = Nothing

                For Each ItemRow As DataRow In MyTable.Rows
                    If ItemRow.Item("OTTag").ToString = Nothing Then
                        ' Each item becomes "quantity - name", with the tag in brackets when
                        ' present, separated by "|".
                        PrintText &= "|" & ItemRow.Item("ItemQuantity") & " - " & ItemRow.Item("FullItemName")
                    Else
                        PrintText &= "|" & ItemRow.Item("ItemQuantity") & " - " & ItemRow.Item("FullItemName") & " ( " & ItemRow.Item("OTTag") & " )"
                    End If

                Next
                ' The first line's sale person, when set, is added after a blank separator line.
                If dRows(0).Item("SalePersonAutoID").ToString <> Nothing Then PrintText &= "|  |" & objBuffer.GetCaption(objBuffer.GetStaffMembers, "ContactManagerAutoID", dRows(0).Item("SalePersonAutoID").ToString, "ContactTitle", False)

                If PrintText.StartsWith("|") Then PrintText = PrintText.Remove(0, 1)
                Dim pdoc10 As New PrintDOC10(TopMargin, LeftMargin, BottomMargin, KOTTitleFont, KOTSubTitleFont, KOTDataFont)
                ' The printer and ticket title follow the counter of the ticket's first line.
                Dim objPrinter As Print40.PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.KITCHEN_PRINTER, CounterID, False)
                Dim dPrint As New PrintDOC10.DOCData
                dPrint.Title = Prompts.GetTag(dRows(0).Item("CounterID"), clsPrinterSettings.PRINT_GROUP.KITCHEN_PRINTER) & " [ " & dRows(0).Item("SalePointTitle").ToString & " ]"
                dPrint.SubTitle = dRows(0).Item("OTNumber") & " - " & Format(DB.GetDateTime, "dd MMM yyyy HH:mm")
                dPrint.Data = PrintText
                pdoc10.PrintData(objPrinter.PrinterName, dPrint, 1)
            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region
#Region "Print Order Check"
    ''' <summary>
    ''' Prints any pending tickets first so every live line has a number, then prints a check
    ''' listing quantities by ticket and item for the session.
    ''' </summary>
    Public Sub PrintOTCheck(ByVal SessionAutoID As String)
        Try
            PrintPendingOrderTickets(1, False)
            _MySQL = "SELECT FullItemName,SUM(tblInvoice30.ItemQuantity) AS ItemQuantity,OTNumber,SalePointTitle FROM tblInvoice30 WHERE IsDeleted=0 AND SessionAutoID='" & SqlText(SessionAutoID) & "' GROUP BY OTNumber,FullItemName,SalePointTitle ORDER BY OTNumber,FullItemName"
            Dim OTChecks As DataTable = DB.ExecuteQuery(_MySQL)
            If OTChecks.Rows.Count = 0 Then Exit Sub
            Dim MyDatso As New DataSet
            MyDatso.Tables.Add(OTChecks)
            MyReport.Generate(15, MyDatso.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            MyReport.ReplaceString("varTableNumber", OTChecks.Rows(0).Item("SalePointTitle").ToString)
            MyDatso.Tables.Clear()
            Dim objPrinter As Print40.PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.KITCHEN_PRINTER, 15, True)
            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(MyReport.GetReportString, False)
            Else
                MyPrint40.Print(MyReport.GetReportString, objPrinter, 1, True)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Remember the last billed session and the last printed tickets, so the two reprint methods
    ''' below can repeat them.
    ''' </summary>
    Private _LastPrintSessionAutoID As String = Nothing
    Private _LastOTSessionAutoID As String = Nothing
    Private _LastOrderTickets As String = Nothing
    ''' <summary>
    ''' Does nothing until a chargeable billing run has printed, or after a non-chargeable run
    ''' cleared it.
    ''' </summary>
    Public Sub PrintLastInvoices()
        If _LastPrintSessionAutoID = Nothing Then Exit Sub
        PrintInvoices(_LastPrintSessionAutoID)
    End Sub

    ''' <summary>
    ''' Needs both the session and the ticket list from the last PrintPendingOrderTickets that
    ''' printed.
    ''' </summary>
    Public Sub PrintLastOrderTicket()
        If _LastOTSessionAutoID = Nothing Then Exit Sub
        If _LastOrderTickets = Nothing Then Exit Sub
        PrintOrderTicket(_LastOTSessionAutoID, _LastOrderTickets, 1)
    End Sub
#End Region
#Region "Print Cancellation Order Ticket"
    ''' <summary>
    ''' Takes a list of quoted IDs such as "'a','b'", which goes straight into the IN clause, and
    ''' prints one cancellation report for those lines.
    ''' </summary>
    Private Sub PrintCancellationOrderTicket(ByVal InvoiceAutoIDs As String)
        Try
            _MySQL = "SELECT * FROM tblInvoice30 WHERE InvoiceAutoID IN (InvoiceAutoIDs)"
            _MySQL = _MySQL.Replace("InvoiceAutoIDs", InvoiceAutoIDs)
            Dim Tickets As DataTable = DB.ExecuteQuery(_MySQL)
            Dim MyDatso As New DataSet
            MyDatso.Tables.Add(Tickets)
            MyReport.Generate(13, MyDatso.Tables, CurrentUser.OrganizationID, CurrentUser.LocationID)
            ' Counter, table, sale person, section and ticket number all come from the first row,
            ' so the list should hold lines of one ticket.
            MyReport.ReplaceString("varKOTGroup", Prompts.GetTag(Tickets.Rows(0).Item("CounterID"), clsPrinterSettings.PRINT_GROUP.KITCHEN_PRINTER))
            MyReport.ReplaceString("varTableNumber", Tickets.Rows(0).Item("SalePointTitle"))
            MyReport.ReplaceString("varSalesPerson", objBuffer.GetCaption(objBuffer.GetStaffMembers, "ContactManagerAutoID", Tickets.Rows(0).Item("SalePersonAutoID").ToString, "ContactTitle", False))
            MyReport.ReplaceString("varSectionTitle", objBuffer.GetCaption(objBuffer.GetSections, "SectionAutoID", Tickets.Rows(0).Item("SectionAutoID").ToString, "SectionTitle", False))
            MyReport.ReplaceString("varKOTNumber", Tickets.Rows(0).Item("OTNumber").ToString)
            MyReport.ReplaceString("varCurrentDateTime", Format(DB.GetDateTime, "dd MMM yyyy HH:mm"))
            Dim objPrinter As Print40.PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.KITCHEN_PRINTER, Tickets.Rows(0).Item("CounterID"), True)
            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(MyReport.GetReportString, False)
            Else
                MyPrint40.Print(MyReport.GetReportString, objPrinter, 1, False)
            End If
            MyDatso.Clear()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region
#Region "GetDistinctInvoiceGroups"
    ''' <summary>
    ''' Returns one row per GroupAutoID in first-seen order, with amount 0 and empty number and
    ''' title that PrintInvoice fills in later.
    ''' </summary>
    Private Function GetDistinctInvoiceGroups() As DataTable
        Dim InvoiceGroupTable As New DataTable
        Dim drTables() As DataRow
        Dim drTable As DataRow
        Try
            InvoiceGroupTable.Columns.Add("GroupAutoID")
            InvoiceGroupTable.Columns.Add("InvoiceGroupID")
            InvoiceGroupTable.Columns.Add("NetPaidAmount", Type.GetType("System.Double"))
            InvoiceGroupTable.Columns.Add("InvoiceNumber")
            InvoiceGroupTable.Columns.Add("SalePointTitle")
            For Each IVR As DataRow In _Invoice30.Rows
                drTables = InvoiceGroupTable.Select("GroupAutoID='" & IVR("GroupAutoID") & "'")
                If drTables.Length = 0 Then
                    drTable = InvoiceGroupTable.NewRow
                    drTable("GroupAutoID") = IVR("GroupAutoID")
                    drTable("InvoiceGroupID") = IVR("InvoiceGroupID")
                    drTable("NetPaidAmount") = 0
                    drTable("InvoiceNumber") = Nothing
                    drTable("SalePointTitle") = Nothing
                    InvoiceGroupTable.Rows.Add(drTable)
                End If
            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return InvoiceGroupTable
    End Function
#End Region

#Region "Get Time Slab"
    ''' <summary>
    ''' Maps the check-in hour to a slab using the five thresholds, which must rise. Example: with
    ''' 6, 11, 16, 19, 23, hour 13 gives 1, hour 3 gives 4 and hour 23 wraps round to 4.
    ''' </summary>
    Private Function GetTimeSlabID(ByVal MyTime As DateTime) As Short
        Dim MyTimeSlabID As Short
        ' The hour is 0 to 23, and each threshold setting is read with Val, so a blank one counts
        ' as 0.
        Dim iTime As Integer = Val(Format(MyTime, "HH"))
        Select Case iTime
            Case Is < Val(objSetting.GlobalSetting.TimeUptoID1)
                MyTimeSlabID = 4
            Case Is < Val(objSetting.GlobalSetting.TimeUptoID2)
                MyTimeSlabID = 0
            Case Is < Val(objSetting.GlobalSetting.TimeUptoID3)
                MyTimeSlabID = 1
            Case Is < Val(objSetting.GlobalSetting.TimeUptoID4)
                MyTimeSlabID = 2
            Case Is < Val(objSetting.GlobalSetting.TimeUptoID5)
                MyTimeSlabID = 3
            Case Else
                MyTimeSlabID = 4
        End Select
        Return MyTimeSlabID
    End Function
#End Region
#Region "Get OTNumber"
    ''' <summary>
    ''' Returns one more than the highest ticket number among lines whose check-in falls on the same
    ''' calendar day, or 1 when there are none.
    ''' </summary>
    Private Function GetOTNumber(ByVal MyDateTime As DateTime) As Integer
        _MySQL = "SELECT IIF(IsNull(MAX(tblInvoice30.OTNumber)),0,MAX(tblInvoice30.OTNumber)) AS OTNumber" & _
                 " FROM tblInvoice30 " & _
                 " WHERE FORMAT(CheckInDateTime,'dd MMM yyyy')='" & Format(MyDateTime, "dd MMM yyyy") & "'"
        Dim dt As DataTable = DB.ExecuteQuery(_MySQL)
        If dt.Rows.Count > 0 Then
            ' Under Option Strict Off the text plus 1 is added as a number, so "40" gives 41.
            Return dt.Rows(0).Item("OTNumber").ToString + 1
        Else
            Return 1
        End If
    End Function
#End Region
#Region "More"

    ''' <summary>
    ''' Only switches the stored mode; no event is raised, so the caller must redraw.
    ''' </summary>
    Public Sub ChangeInvoiceAmountView()
        If Me._InvoiceAmountType = InvoiceAmountView.NET_AMOUNT Then
            Me._InvoiceAmountType = InvoiceAmountView.NET_AMOUNT_INCLUDING_TAXES
        Else
            Me._InvoiceAmountType = InvoiceAmountView.NET_AMOUNT
        End If
    End Sub
    ''' <summary>
    ''' True when any loaded line, deleted or not, belongs to the given sub group.
    ''' </summary>
    Public Function IsPermitRequired(ByVal PermitRequiredGroupID As Integer) As Boolean
        Dim noRow() As DataRow = _Invoice30.Select("ItemSubGroupID=" & PermitRequiredGroupID & "")
        If noRow.Length > 0 Then Return True
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Applies one invoice-wide discount, a new service charge percentage and optional VAT and
    ''' service tax removal to every live line, in memory only; nothing is sent to tblInvoice30
    ''' here.
    ''' </summary>
    Public Sub RecalculateInvoice(ByVal DiscountAmount As Double, ByVal DiscountTypeID As AppEnums.PrecentageAmountModeID, ByVal ServiceChargePercentage As Double, ByVal SkipVAT As Boolean, ByVal SkipServiceTAX As Boolean)
        Try
            Dim ItemAmount As Double = 0
            Dim DiscountPerItem As Double = 0
            Dim RemainingDiscountAmount As Double = 0
            ' An amount is split evenly in whole units: 100 over 3 discount-applicable lines gives
            ' 33 each, with 1 left over.
            If DiscountTypeID = AppEnums.PrecentageAmountModeID.AMOUNT And DiscountAmount > 0 Then
                Dim DiscountApplicableRows() As DataRow = _Invoice30.Select("DiscountApplicable=1 AND IsDeleted=0")
                If DiscountApplicableRows.Length > 0 Then
                    DiscountPerItem = Int(DiscountAmount / DiscountApplicableRows.Length)
                    RemainingDiscountAmount = DiscountAmount - (DiscountPerItem * DiscountApplicableRows.Length)
                End If
            End If
            For Each noRow As DataRow In _Invoice30.Select("IsDeleted=0")
                'Calculate amount per item
                ItemAmount = noRow.Item("ItemAmount")

                'Calculate Discount
                If noRow("DiscountApplicable") Then
                    Select Case DiscountTypeID
                        Case AppEnums.PrecentageAmountModeID.AMOUNT
                            ' The leftover goes to the first applicable line met and is then
                            ' zeroed, so the lines get 34, 33 and 33.
                            noRow("DiscountAmount") = DiscountPerItem + RemainingDiscountAmount
                            noRow("DiscountPercentage") = 0
                            RemainingDiscountAmount = 0
                        Case AppEnums.PrecentageAmountModeID.PERCENTAGE
                            ' In percentage mode DiscountAmount holds the rate: 10 on a line of
                            ' 250 gives 25 before rounding.
                            noRow.Item("DiscountPercentage") = DiscountAmount
                            noRow.Item("DiscountAmount") = LiveLineD20.LiveLine20Functions.Round(ItemAmount * 0.01 * DiscountAmount, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                    End Select
                Else
                    ' The percentage is left for now; the check at the end clears it whenever the
                    ' amount is 0.
                    noRow.Item("DiscountAmount") = 0
                End If

                'Calculating VAT and service tax
                If Me._ApplyVATOnDiscountedAmount Then
                    ' Each tax takes the reduced ItemAmount only when its own flag is set.
                    ItemAmount = ItemAmount - noRow.Item("DiscountAmount")
                End If
                ' SkipVAT zeroes VAT but keeps VATPercentage on the line.
                If SkipVAT Then
                    noRow("VATAmount") = 0
                Else
                    noRow("VATAmount") = LiveLineD20.LiveLine20Functions.Round(ItemAmount * Val(noRow("VATPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                End If

                ' The base is reset to the gross amount before each tax, so one tax's discount
                ' choice never carries into the next.
                ItemAmount = noRow.Item("ItemAmount")
                If Me._ApplyServiceTaxOnDiscountedAmount Then ItemAmount = ItemAmount - noRow.Item("DiscountAmount")
                If SkipServiceTAX Then
                    noRow("ServiceTaxAmount") = 0
                Else
                    noRow("ServiceTaxAmount") = LiveLineD20.LiveLine20Functions.Round(ItemAmount * Val(noRow("ServiceTaxPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)
                End If

                ' Every live line takes the new service charge percentage, and _SkipServiceCharge
                ' is not consulted here.
                noRow("ServiceChargesPercentage") = ServiceChargePercentage
                ItemAmount = noRow.Item("ItemAmount")
                If Me._ApplyServiceChargeOnDiscountedAmount Then ItemAmount = ItemAmount - noRow.Item("DiscountAmount")
                noRow("ServiceChargeAmount") = LiveLineD20.LiveLine20Functions.Round(ItemAmount * Val(noRow("ServiceChargesPercentage").ToString) * 0.01, LiveLineD20.LiveLine20Functions.RoundType.RoundToNearestHundred, Me._TaxRoundingDigit)

                ' Net is gross plus the three taxes minus the discount, the same rule as
                ' everywhere else.
                noRow("ItemNetAmount") = Val(noRow("ItemAmount").ToString) _
                                         + Val(noRow("VATAmount").ToString) _
                                         + Val(noRow("ServiceTaxAmount").ToString) _
                                         + Val(noRow("ServiceChargeAmount").ToString) _
                                         - Val(noRow("DiscountAmount").ToString)
                If noRow("DiscountAmount") = 0 Then
                    noRow("DiscountPercentage") = 0
                End If
            Next
            'Raise Event to show revised invoice
            RaiseEvent ShowInvoiceDetails(InvoiceView, "")
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
End Class
