''' <summary>
''' One item of the menu as query 86 (AppEnums.Query.Get_Item20_Content) returns it: the catalogue
''' side of an order line, which Invoice30.AddInvoiceRow copies into tblInvoice30.
''' </summary>
Public Class ItemD

    ''' <summary>
    ''' Identifies one tblItemD row, which is one sub item of the item on one price list;
    ''' ItemMAutoID is its tblItemM parent.
    ''' </summary>
    Public Property ItemDAutoID As String
    Public Property ItemMAutoID As String
    Public Property ItemName As String
    Public Property FullItemName As String
    Public Property ItemCode As String
    Public Property SubItem As String
    Public Property FlavorTitles As String
    Public Property InvoiceGroupID As Integer
    Public Property ItemCategoryID As Integer
    Public Property ItemGroupID As Integer
    Public Property ItemSubGroupID As Integer
    Public Property SubItemID As Integer
    Public Property CounterID As Integer
    Public Property PriceListTitleID As Integer
    Public Property ItemTypeID As Integer
    Public Property MEID As AppEnums.MEID
    Public Property IsFavorite As Integer
    ''' <summary>
    ''' Integer flags; ItemManagement writes 1 or 0 for DiscountApplicable and reads any nonzero
    ''' value as on.
    ''' </summary>
    Public Property DiscountApplicable As Integer
    Public Property AllowPriceEditing As Integer
    Public Property VATPercentage As Double
    ''' <summary>
    ''' Spelt as the tblItemD column that SetValues reads it from.
    ''' </summary>
    Public Property ServiceTaxPrecentage As Double
    Public Property ServiceChargesPercentage As Double
    ''' <summary>
    ''' The price on the row's price list, as ItemManagement saves it from that list's grid column.
    ''' </summary>
    Public Property Amount As Double
    Public Property FoodCost As Double
    Public Property ApplicablePurchaseUnitPrice As Double

    ''' <summary>
    ''' Sets everything SetValues fills, and MEID as well, back to Nothing or 0 so the object can be
    ''' reused for another item.
    ''' </summary>
    Public Sub ResetValues()
        ItemDAutoID = Nothing : ItemMAutoID = Nothing : ItemName = Nothing : FullItemName = Nothing
        ItemCode = Nothing : SubItem = Nothing : FlavorTitles = Nothing
        InvoiceGroupID = 0 : ItemCategoryID = 0 : ItemGroupID = 0 : ItemSubGroupID = 0 : SubItemID = 0
        CounterID = 0 : PriceListTitleID = 0 : ItemTypeID = 0 : MEID = 0 : IsFavorite = 0
        DiscountApplicable = 0 : AllowPriceEditing = 0
        VATPercentage = 0 : ServiceTaxPrecentage = 0 : ServiceChargesPercentage = 0
        Amount = 0 : FoodCost = 0 : ApplicablePurchaseUnitPrice = 0
    End Sub

    ''' <summary>
    ''' Every column named here must be in the row, or the DataRow indexer throws. Going through
    ''' ToString turns DBNull into an empty string, so the text fields become "" rather than
    ''' Nothing, and Val turns the numeric ones into 0.
    ''' </summary>
    Public Sub SetValues(ByVal MyRow As DataRow)
        ItemDAutoID = MyRow("ItemDAutoID").ToString
        ItemMAutoID = MyRow("ItemMAutoID").ToString
        ItemName = MyRow("ItemName").ToString
        FullItemName = MyRow("FullItemName").ToString
        ItemCode = MyRow("ItemCode").ToString
        SubItem = MyRow("SubItem").ToString
        FlavorTitles = MyRow("FlavorTitles").ToString
        ' Val returns a Double; assigning it to an Integer rounds it, with halves going to the
        ' even number, so "3" gives 3 and "2.5" gives 2.
        InvoiceGroupID = Val(MyRow("InvoiceGroupID").ToString)
        ItemCategoryID = Val(MyRow("ItemCategoryID").ToString)
        ItemGroupID = Val(MyRow("ItemGroupID").ToString)
        ItemSubGroupID = Val(MyRow("ItemSubGroupID").ToString)
        SubItemID = Val(MyRow("SubItemID").ToString)
        CounterID = Val(MyRow("CounterID").ToString)
        PriceListTitleID = Val(MyRow("PriceListTitleID").ToString)
        ItemTypeID = Val(MyRow("ItemTypeID").ToString)
        IsFavorite = Val(MyRow("IsFavorite").ToString)
        DiscountApplicable = Val(MyRow("DiscountApplicable").ToString)
        AllowPriceEditing = Val(MyRow("AllowPriceEditing").ToString)
        VATPercentage = Val(MyRow("VATPercentage").ToString)
        ServiceTaxPrecentage = Val(MyRow("ServiceTaxPrecentage").ToString)
        ServiceChargesPercentage = Val(MyRow("ServiceChargesPercentage").ToString)
        Amount = Val(MyRow("Amount").ToString)
        FoodCost = Val(MyRow("FoodCost").ToString)
        ApplicablePurchaseUnitPrice = Val(MyRow("ApplicablePurchaseUnitPrice").ToString)
    End Sub

End Class
