Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>The item master, the menu the POS pages through, favourites and the price look-up.</summary>
<Collection("Database")>
Public Class ItemTests

    ''' <summary>Adds an item through ItemManagement with one sub item priced on the given lists (list ID, price).</summary>
    Private Shared Sub AddItem(ByVal ItemName As String, ByVal Group As String, ByVal Code As String, ByVal VAT As Double, ByVal ServiceCharge As Double, ParamArray Prices() As Double)
        ' The form is shown so that its controls exist before they are filled. Using disposes it
        ' after the save.
        Using frm As New ItemManagement(AppEnums.ITEMPOSMODE.DORDERO)
            frm.Show()
            CType(Member(frm, "txtItemName"), TextBox).Text = ItemName
            CType(Member(frm, "cmbGroup"), ComboBox).Text = Group
            CType(Member(frm, "cmbCounter"), ComboBox).Text = "KITCHEN"
            CType(Member(frm, "txtVAT"), TextBox).Text = VAT.ToString
            CType(Member(frm, "txtServiceCharge"), TextBox).Text = ServiceCharge.ToString
            ' Only the first grid row is filled, so each call adds exactly one sub item.
            Dim Row As DataGridViewRow = CType(Member(frm, "dgvSubItems"), DataGridView).Rows(0)
            Row.Cells("ItemCode").Value = Code
            ' Prices come in pairs of list ID and price. For example, (1, 120, List2, 100) sets
            ' PL1 to 120 and PL plus List2's ID to 100. An odd count reads past the array end.
            For i As Integer = 0 To Prices.Length - 1 Step 2
                Row.Cells("PL" & Prices(i)).Value = Prices(i + 1).ToString
            Next
            ' The save handler runs as if its button were clicked.
            Invoke(frm, "UpdateItem", frm, EventArgs.Empty)
        End Using
    End Sub

    ''' <summary>A second price list, made once through the PriceList class as ManagePriceList does.</summary>
    Private Shared Function SecondPriceList() As Integer
        ' The list is created only when missing, so every test shares one Happy Hour list. It runs
        ' from 5 PM to 7 PM, with all seven weekday flags set.
        If CInt(DB.Scalar("SELECT COUNT(*) FROM tblPriceList WHERE PriceListTitle='Happy Hour'")) = 0 Then
            Dim MyPriceList As New PriceList("") With {.PriceListTitle = "Happy Hour", .ActivationDate = #1/1/2000#, .ExpiryDate = #12/31/2099#,
                .StartTime = #1/1/2000 5:00:00 PM#, .EndTime = #1/1/2000 7:00:00 PM#, .WeekDays = "1111111"}
            MyPriceList.Update()
        End If
        Return CInt(DB.Scalar("SELECT PriceListTitleID FROM tblPriceList WHERE PriceListTitle='Happy Hour'"))
    End Function

    <Fact>
    Public Sub AnItemAddedIsOnItsGroupsPageWithItsPriceAndOnlyOnTheListsItIsPricedOn()
        TestDatabase.SignInAsAdministrator()
        Dim List2 As Integer = SecondPriceList()
        AddItem("Gulab Jamun", "DESSERTS", "301", 5, 0, 1, 120, List2, 100)
        AddItem("Kulfi", "DESSERTS", "302", 5, 0, List2, 90)
        Assert.Equal(3, CInt(DB.Scalar("SELECT COUNT(*) FROM tblItemD INNER JOIN tblItemM ON tblItemM.ItemMAutoID=tblItemD.ItemMAutoID WHERE tblItemM.ItemName IN ('Gulab Jamun','Kulfi') AND tblItemD.IsDeleted=0")))

        Dim objItems As New Items20(10, 7, False)
        Dim Page As DataTable = Nothing, Added As ItemD = Nothing
        ' Each event hands over a page, and Copy keeps that page independent of later pages.
        AddHandler objItems.ShowItemPage, Sub(t As DataTable) Page = t.Copy
        AddHandler objItems.AddItemToInvoice, Sub(i As ItemD) Added = i
        ' On list 1 only Gulab Jamun is priced, so the DESSERTS page holds one item.
        objItems.SetPriceList = 1
        Dim Group() As DataRow = objItems.GetGroups.Select("ItemGroup='DESSERTS'")
        Assert.Single(Group)
        objItems.GetItemPage(Items20.ItemPageLevels.ITEM_CATEGORY, Group(0)("ItemGroupID").ToString)
        Assert.Equal(1, Page.Rows.Count)
        Assert.Equal("Gulab Jamun", Page.Rows(0)("ItemTitle").ToString)
        ' At the sub-item level the item is added to the invoice through the event, not shown as a
        ' page. That is why Added is read afterwards.
        objItems.GetItemPage(Items20.ItemPageLevels.SUB_ITEM, Page.Rows(0)("ItemReferenceID").ToString)
        Assert.Equal(120.0, Added.Amount)
        Assert.Equal("301", Added.ItemCode)

        objItems.SetPriceList = List2
        objItems.GetItemPage(Items20.ItemPageLevels.ITEM_CATEGORY, Group(0)("ItemGroupID").ToString)
        ' On List2 both desserts are priced, so both are shown.
        Assert.Equal(2, Page.Rows.Count)
    End Sub

    <Fact>
    Public Sub NewAfterAnItemShownLeavesTheLookUpsBlank()
        TestDatabase.SignInAsAdministrator()
        Using frm As New ItemManagement(AppEnums.ITEMPOSMODE.DORDERO)
            frm.Show()
            ' An existing item is loaded first, so that the lookups have text to clear.
            Invoke(frm, "SetItem", DB.Scalar("SELECT ItemMAutoID FROM tblItemM WHERE IsDeleted=0 ORDER BY ItemGroupID DESC LIMIT 1").ToString)
            ' Nothing is wrapped in an array so that SetItem receives one null argument.
            Invoke(frm, "SetItem", New Object() {Nothing})
            Assert.Equal("", CType(Member(frm, "cmbGroup"), ComboBox).Text)
            Assert.Equal("", CType(Member(frm, "cmbCounter"), ComboBox).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ItemListFindsAnItemByCodeAndByPartOfItsNameWithItsTaxesAndNotOnAnotherList()
        TestDatabase.SignInAsAdministrator()
        AddItem("Mango Lassi", "BEVERAGES", "401", 12.5, 10, 1, 200)
        Dim objItems As New Items20(10, 7, False)
        Using frm As New ItemList(objItems.GetItems, 1)
            frm.Show()
            Dim txtSearch As TextBox = Member(frm, "txtSearch")
            Dim dgv As DataGridView = Member(frm, "dgvSearchResult")
            txtSearch.Text = "401"
            Assert.Equal(1, dgv.RowCount)
            Assert.Equal("Mango Lassi", dgv.Rows(0).Cells("colFullItemName").Value.ToString)
            ' 200 plus 12.5% VAT (25) plus 10% service charge (20) is 245. Without the charge it
            ' is 225.
            Assert.Equal(245.0, CDbl(dgv.Rows(0).Cells("colMyAmount").Value))
            CType(Member(frm, "chkServiceCharge"), CheckBox).Checked = False
            Assert.Equal(225.0, CDbl(dgv.Rows(0).Cells("colMyAmount").Value))
            ' The fragment "go las" spans two words of the name.
            txtSearch.Text = "go las"
            Assert.Equal(1, dgv.RowCount)
        End Using
        ' Mango Lassi was priced on list 1 only, so the second list finds nothing.
        Using frm As New ItemList(objItems.GetItems, SecondPriceList())
            frm.Show()
            CType(Member(frm, "txtSearch"), TextBox).Text = "Lassi"
            Assert.Equal(0, CType(Member(frm, "dgvSearchResult"), DataGridView).RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub AFavouriteSavedIsReadBack()
        TestDatabase.SignInAsAdministrator()
        Dim objItems As New Items20(10, 7, False)
        objItems.SetPriceList = 1
        objItems.ChangeClassMode()
        ' Slot 3 is read back as Rows(2) of the favourite page.
        objItems.UpdateFavouriteItem("Masala Chai", "ID-6", 3)
        Dim Page As DataTable = Nothing
        ' A new catalogue is built so that the favourite is read back from the database.
        objItems = New Items20(10, 7, False)
        AddHandler objItems.ShowFavouritePage, Sub(t As DataTable) Page = t.Copy
        objItems.SetPriceList = 1
        objItems.GetItemPage(Items20.ItemPageLevels.FAVOURITE_ITEM, "", 1)
        Assert.Equal("ID-6", Page.Rows(2)("ItemReferenceID").ToString)
        Assert.Equal("Masala Chai", Page.Rows(2)("ItemTitle").ToString)
        ' The classic catalogue keeps a favourite put again on the slot it holds.
        Dim Classic As New POS2Items20(10, 7, False)
        Classic.SetPriceList = 1
        Classic.ChangeClassMode()
        ' The same item is saved again to the same slot through the classic catalogue, and it must
        ' stay there.
        Classic.UpdateFavouriteItem("Masala Chai", "ID-6", 3)
        objItems = New Items20(10, 7, False)
        AddHandler objItems.ShowFavouritePage, Sub(t As DataTable) Page = t.Copy
        objItems.SetPriceList = 1
        objItems.GetItemPage(Items20.ItemPageLevels.FAVOURITE_ITEM, "", 1)
        Assert.Equal("ID-6", Page.Rows(2)("ItemReferenceID").ToString)
    End Sub

    <Fact>
    Public Sub TheClassicCatalogueTakesTheHappyHourListInItsHoursOnly()
        TestDatabase.SignInAsAdministrator()
        Dim List2 As Integer = SecondPriceList()
        ' 18:00 tomorrow falls inside the 5 PM to 7 PM window, so the Happy Hour list applies.
        Assert.Equal(List2, New POS2Items20(10, 7, False).GetCurrentPriceList(1, Today.AddDays(1).AddHours(18)))
        Dim Catalogue As New POS2Items20(10, 7, False)
        ' At noon the base list 1 applies.
        Assert.Equal(1, Catalogue.GetCurrentPriceList(1, Today.AddDays(1).AddHours(12)))
        ' Asked again once the happy hour has begun, the same catalogue takes its list.
        Assert.Equal(List2, Catalogue.GetCurrentPriceList(1, Today.AddDays(1).AddHours(18)))
    End Sub

End Class
