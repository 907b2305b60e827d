' Keeps in-memory tables of price lists, sellable items, item groups, item categories and a grid
' of favourite items, and hands a UI one page of them at a time through events. A screen walks
' down group, then category (when categories are shown), then master item, then sub item, and the
' last step raises AddItemToInvoice. The first GetItemPage overload builds the full list for a
' level in _PosItems and stores it in _ItemPageStatus. The PageType overload then cuts the
' requested page out of that stored list. Favourites come from a pipe-delimited file and are
' written back to it on every change. GetCurrentPriceList chooses the active price list from date,
' weekday and time windows, and caches when it next needs to look again.
Imports LiveLineD20
Imports System.Data.OleDb
Imports System.IO

Public Class Items20
    Private _ItemPageSize As Short = 10
    Private _GroupPageSize As Short = 7
    Private _PriceListTitleID As Short = 0
    Private _MySql As String = Nothing
    Private _PriceList As DataTable
    Private _FavourItems As DataTable
    ''' <summary>
    ''' Each line of this file holds "ItemDAutoID|PageNumber|Position"; LoadFavoriteItems reads it
    ''' and UpdateFavouriteItem rewrites it.
    ''' </summary>
    Private _FavoriteItemsFileName As String = _MyPath & "FavoriteItems.DAT"
    ''' <summary>
    ''' The favourites grid has this many pages of _ItemPageSize slots each, so with the defaults it
    ''' has 2 × 10 = 20 slots.
    ''' </summary>
    Private _FavoriteItemsPageCount As Short = 2

    Public Enum MyClassMode
        SETTING_MODE
        ACTION_MODE
    End Enum
    ''' <summary>
    ''' ChangeClassMode switches this value between the two modes.
    ''' </summary>
    Private iMyClassMode As MyClassMode = MyClassMode.ACTION_MODE
    Public ReadOnly Property ClassMode() As MyClassMode
        Get
            Return iMyClassMode
        End Get
    End Property
    Public Enum ItemPageLevels
        ITEM
        SUB_ITEM
        FAVOURITE_ITEM
        ITEM_CATEGORY
    End Enum
    Public Enum PageType
        PREVIOUS_PAGE
        NEXT_PAGE
        SAME_PAGE
        UP_PAGE
    End Enum

    Private _Groups As DataTable
    Private _Category As DataTable
    Private _Items As DataTable
    Private _PosItems As DataTable
    ''' <summary>
    ''' When False, choosing a group skips the category level and goes straight to the item list.
    ''' </summary>
    Private _ShowCategories As Boolean = False
    Public WriteOnly Property ShowCategory() As Boolean
        Set(ByVal value As Boolean)
            _ShowCategories = value
        End Set
    End Property
    ''' <summary>
    ''' Changing the price list reloads every table, and this time groups and categories are limited
    ''' to that list; the constructor loads them without a price-list filter.
    ''' </summary>
    Public WriteOnly Property SetPriceList() As Short
        Set(ByVal PriceListTitleID As Short)
            _PriceListTitleID = PriceListTitleID
            Load()
            LoadItemGroups(_PriceListTitleID)
            LoadItemCategory(_PriceListTitleID)
        End Set
    End Property
    ''' <summary>
    ''' MyGroupID is -1 when the category level was skipped, which tells the ITEM level to read
    ''' FilterID as a group ID rather than a category ID. The Previous fields are the target used by
    ''' UP_PAGE.
    ''' </summary>
    Public Structure ItemPageStatus
        Dim PageLevel As ItemPageLevels
        Dim PageNumber As Integer
        Dim PageCount As Integer
        Dim FilterContent As DataTable
        Dim FilterID As String
        Dim PreviousFilterID As String
        Dim PreviousPageNumber As String
        Dim MyGroupID As Integer
    End Structure
    Public ReadOnly Property GetGroups() As DataTable
        Get
            Return _Groups
        End Get
    End Property
    Public ReadOnly Property GetItems() As DataTable
        Get
            Return _Items
        End Get
    End Property
    Public ReadOnly Property GetCurrentPriceListItems() As DataTable
        Get
            ' Returns the loaded items of the current price list, sorted by FullItemName.
            Return DB.FilterDataTable(_Items, "PriceListTitleID=" & _PriceListTitleID & "", "FullItemName")
        End Get
    End Property
    Public ReadOnly Property GetPriceLists() As DataTable
        Get
            Return _PriceList
        End Get
    End Property

    ''' <summary>
    ''' This is the class's default property, so callers can write obj(id); it returns Nothing when
    ''' no row has that PriceListTitleID.
    ''' </summary>
    Default Public ReadOnly Property GetPriceListTitle(ByVal PriceListTitleID As String) As String
        Get
            Dim Rows() As DataRow = _PriceList.Select("PriceListTitleID=" & PriceListTitleID & "")
            If Rows.Length > 0 Then
                Return Rows(0)("PriceListTitle").ToString
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Load must run before the group and category loads; any exception is passed to ShowError and
    ''' does not reach the caller.
    ''' </summary>
    Sub New(ByVal ItemPageSize As Short, ByVal GroupPageSize As Short, ByVal ShowCategory As Boolean)
        Try
            _ItemPageSize = ItemPageSize
            _GroupPageSize = GroupPageSize
            _ShowCategories = ShowCategory
            Load()
            LoadItemGroups()
            LoadItemCategory()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here: _Items has to be filled and the _FavourItems columns defined before
    ''' LoadFavoriteItems runs, because it looks up each favourite's name in _Items and clones
    ''' _FavourItems.
    ''' </summary>
    Private Sub Load()
        Try
            _MySql = "SELECT * FROM tblPriceList WHERE IsDeleted=0 ORDER BY PriceListTitleID"
            _PriceList = DB.ExecuteQuery(_MySql)
            _MySql = LoadQuery.GetQuery(86)
            Dim ItemDS As DataTable = DB.ExecuteQuery(_MySql)
            ' Keeps only the three item types that can be sold, ordered by category and then by
            ' detail ID.
            _Items = DB.FilterDataTable(ItemDS, "ItemTypeID IN(" & ItemType.POS_ITEM & "," & ItemType.UNIT_GROUPED_SET & "," & ItemType.VALUE_GROUPED_SET & ")", "ItemCategoryID,ItemDAutoID")

            ' _FavourItems holds one row per grid slot; ArrangeFavouriteItem fills it.
            _FavourItems = New DataTable
            _FavourItems.Columns.Add("FullItemName", Type.GetType("System.String"))
            _FavourItems.Columns.Add("ItemDAutoID", Type.GetType("System.String"))
            _FavourItems.Columns.Add("PageNumber", Type.GetType("System.Int32"))
            _FavourItems.Columns.Add("Position", Type.GetType("System.Int32"))
            LoadFavoriteItems()

            ' _PosItems is the working list for the level being built; both columns are strings,
            ' so group, category, master and detail IDs all fit in it.
            _PosItems = New DataTable
            _PosItems.Columns.Add("ItemReferenceID", Type.GetType("System.String"))
            _PosItems.Columns.Add("ItemTitle", Type.GetType("System.String"))
            _PosItems.DefaultView.Sort = "ItemTitle"
            ' Setting the next check time to the database's current time means the next
            ' GetCurrentPriceList call with a later time queries the price lists again.
            sNextPriceListChangeDateTime = DB.GetDateTime
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    Private Sub LoadItemGroups(Optional ByVal PriceListTitleID As Short = -1)
        Try
            _MySql = LoadQuery.GetQuery(110)
            ' The query text holds the placeholder "varPriceList", which is swapped for extra AND
            ' conditions; -1 means the price-list condition is left out and only the item-type
            ' condition is added.
            If PriceListTitleID = -1 Then
                _MySql = _MySql.Replace("varPriceList", " AND tblItemM.ItemTypeID IN(" & ItemType.POS_ITEM & "," & ItemType.UNIT_GROUPED_SET & "," & ItemType.VALUE_GROUPED_SET & ")")
            Else
                _MySql = _MySql.Replace("varPriceList", " AND PriceListTitleID=" & PriceListTitleID & " AND tblItemM.ItemTypeID IN(" & ItemType.POS_ITEM & "," & ItemType.UNIT_GROUPED_SET & "," & ItemType.VALUE_GROUPED_SET & ")")

            End If
            _Groups = DB.ExecuteQuery(_MySql)
            ' For example, 15 groups with a page size of 7 gives 3 group pages.
            _GroupPageCount = GetPageCount(_Groups.Rows.Count, _GroupPageSize)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the category rows (ItemGroupID, ItemCategoryID, ItemCategory) that the ITEM_CATEGORY
    ''' level reads, with the same placeholder rule as LoadItemGroups.
    ''' </summary>
    Private Sub LoadItemCategory(Optional ByVal PriceListTitleID As Short = -1)
        Try
            _MySql = LoadQuery.GetQuery(87)
            If PriceListTitleID = -1 Then
                _MySql = _MySql.Replace("varPriceList", " AND tblItemM.ItemTypeID IN(" & ItemType.POS_ITEM & "," & ItemType.UNIT_GROUPED_SET & "," & ItemType.VALUE_GROUPED_SET & ")")
            Else
                _MySql = _MySql.Replace("varPriceList", " AND PriceListTitleID=" & PriceListTitleID & " AND tblItemM.ItemTypeID IN(" & ItemType.POS_ITEM & "," & ItemType.UNIT_GROUPED_SET & "," & ItemType.VALUE_GROUPED_SET & ")")
            End If
            _Category = DB.ExecuteQuery(_MySql)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    Private Sub LoadFavoriteItems()
        Try
            Dim MyFileInfo As FileInfo = New FileInfo(_FavoriteItemsFileName)
            ' Starting with a single empty entry means a missing file produces no favourites, but
            ' the full grid of blank slots is still built.
            Dim fav() As String = {""}
            If MyFileInfo.Exists Then
                Dim objReader As StreamReader = New StreamReader(_FavoriteItemsFileName)
                ' Any line-break characters left at the start of a line are removed by the Trim on
                ' the ID field below.
                fav = objReader.ReadToEnd.Split(vbCrLf)
                objReader.Close()
            End If
            Dim iRows() As DataRow
            Dim NewFavItems = _FavourItems.Clone
            Dim NewRow As DataRow
            For Each Item As String In fav
                Dim MyItem() As String = Item.Split("|")
                ' Skips blank lines, such as the one after the final line break of the file.
                If MyItem(0).Trim.ToString = Nothing Then
                    Continue For
                End If
                ' A favourite whose ID is no longer among the loaded items is dropped, so deleted
                ' or filtered-out items disappear from the grid.
                iRows = _Items.Select("ItemDAutoID='" & MyItem(0).Trim.ToString & "'")
                If iRows.Length = 0 Then Continue For
                NewRow = NewFavItems.NewRow
                NewRow("FullItemName") = iRows(0)("FullItemName").ToString
                NewRow("ItemDAutoID") = MyItem(0).Trim.ToString
                ' A line with fewer than three fields throws here; the Catch then ends the whole
                ' load and _FavourItems is left without rows.
                NewRow("PageNumber") = MyItem(1)
                NewRow("Position") = MyItem(2)
                NewFavItems.Rows.Add(NewRow)
            Next
            ArrangeFavouriteItem(NewFavItems)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds _FavourItems as a dense grid ordered by page and then position, filling empty slots
    ''' with blank name and ID. A saved entry outside the grid, such as page 3 or position 11 with
    ''' the defaults, is dropped. When two entries share a slot, the first one found is used.
    ''' </summary>
    Private Sub ArrangeFavouriteItem(ByVal StarItemDataTable As DataTable)
        Try
            ' Because _FavourItems is cleared first, the argument must be a different table from
            ' _FavourItems, or nothing would be left to read.
            _FavourItems.Rows.Clear()
            Dim iRows() As DataRow
            For pagenumber As Short = 1 To _FavoriteItemsPageCount
                For Postion As Short = 1 To _ItemPageSize
                    Dim NewRow = _FavourItems.NewRow
                    iRows = StarItemDataTable.Select("PageNumber=" & pagenumber & " AND Position=" & Postion & "")
                    If iRows.Length = 0 Then
                        NewRow("FullItemName") = ""
                        NewRow("ItemDAutoID") = ""
                        NewRow("PageNumber") = pagenumber
                        NewRow("Position") = Postion
                    Else
                        NewRow("FullItemName") = iRows(0)("FullItemName")
                        NewRow("ItemDAutoID") = iRows(0)("ItemDAutoID")
                        NewRow("PageNumber") = pagenumber
                        NewRow("Position") = Postion
                    End If
                    _FavourItems.Rows.Add(NewRow)
                Next
            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Puts an item into slot iPosition on the favourites page now shown, replacing whatever was
    ''' there. It then saves the file, rebuilds the grid and redisplays the page.
    ''' </summary>
    Public Sub UpdateFavouriteItem(ByVal FullItemName As String, ByVal ItemDAutoID As String, ByVal iPosition As Integer)
        Try
            ' Removing the item's old row first keeps each item in the grid once; the gap it
            ' leaves is filled with a blank slot when the grid is rebuilt.
            Dim oRows() As DataRow = _FavourItems.Select("ItemDAutoID='" & ItemDAutoID & "'")
            If oRows.Length > 0 Then _FavourItems.Rows.Remove(oRows(0))
            ' The page comes from _ItemPageStatus, so this must be called while the favourites
            ' page is the current view.
            oRows = _FavourItems.Select("Position=" & iPosition & " AND PageNumber=" & _ItemPageStatus.PageNumber & "")
            Dim NewRow As DataRow = _FavourItems.NewRow
            If oRows.Length = 0 Then
                NewRow("FullItemName") = FullItemName
                NewRow("ItemDAutoID") = ItemDAutoID
                NewRow("PageNumber") = _ItemPageStatus.PageNumber
                NewRow("Position") = iPosition
                _FavourItems.Rows.Add(NewRow)
            Else
                oRows(0)("FullItemName") = FullItemName
                oRows(0)("ItemDAutoID") = ItemDAutoID
                oRows(0)("PageNumber") = _ItemPageStatus.PageNumber
                oRows(0)("Position") = iPosition
            End If
            Dim PageNumber As String
            Dim MyText As New Text.StringBuilder
            For Each MyRow As DataRow In _FavourItems.Rows
                ' Blank slots are not written, so the file holds only occupied slots.
                If MyRow("ItemDAutoID").ToString <> Nothing Then
                    PageNumber = MyRow("ItemDAutoID").ToString
                    PageNumber &= "|" & MyRow("PageNumber").ToString
                    PageNumber &= "|" & MyRow("Position").ToString & vbCrLf
                    MyText.Append(PageNumber)
                End If
            Next
            ' Trim removes the last line break, and WriteLine adds exactly one back.
            PageNumber = MyText.ToString.Trim
            Dim objWriter As StreamWriter = IO.File.CreateText(_FavoriteItemsFileName)
            objWriter.WriteLine(PageNumber)
            objWriter.Flush()
            objWriter.Close()

            ' Passes the table through DB.FilterDataTable because ArrangeFavouriteItem clears
            ' _FavourItems before reading its argument.
            Dim NewFavItems = DB.FilterDataTable(_FavourItems, "", "")
            ArrangeFavouriteItem(NewFavItems)
            ' An empty string, not Nothing, is passed as FilterID so that GetItemPage builds the
            ' page instead of showing an empty list.
            GetItemPage(Items20.ItemPageLevels.FAVOURITE_ITEM, "", _ItemPageStatus.PageNumber)
            MyText = Nothing
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    Public ReadOnly Property GetItemPageStatus() As ItemPageStatus
        Get
            Return _ItemPageStatus
        End Get
    End Property
    Private _ItemPageStatus As ItemPageStatus
    Public Event ShowItemPage(ByVal PageTable As DataTable)
    Public Event ShowFavouritePage(ByVal PageTable As DataTable)
    Public Event AddItemToInvoice(ByVal _ItemD As ItemD)
    ''' <summary>
    ''' Builds the complete list for one level into _PosItems, records it in _ItemPageStatus and
    ''' then shows the requested page. FilterID is a group, category, master or detail ID depending
    ''' on the level; Nothing clears the view.
    ''' </summary>
    Public Sub GetItemPage(ByVal ItemPageLevels As ItemPageLevels, Optional ByVal FilterID As String = Nothing, Optional ByVal PageNumber As Short = 1)
        _PosItems.Rows.Clear()
        Dim Rows() As DataRow
        If FilterID Is Nothing Then
            RaiseEvent ShowItemPage(_PosItems)
            Return
        End If
        Try
            Select Case ItemPageLevels
                Case Items20.ItemPageLevels.ITEM_CATEGORY
                    ' With categories hidden, the group ID is passed straight on as the ITEM
                    ' filter, and the -1 marker makes ITEM read it as a group.
                    If Not _ShowCategories Then
                        _ItemPageStatus.MyGroupID = -1
                        GetItemPage(Items20.ItemPageLevels.ITEM, FilterID, 1)
                        Exit Sub
                    End If
                    Dim MyCategory As Integer = -1
                    ' The rows are sorted by category name, and a category row is added only when
                    ' its ID differs from the previous row's ID. This yields one entry for each
                    ' run of rows with the same category.
                    Rows = _Category.Select("ItemGroupID=" & FilterID & "", "ItemCategory")
                    For Each MyRow As DataRow In Rows
                        If MyCategory <> MyRow("ItemCategoryID") Then
                            Dim CRow As DataRow = _PosItems.NewRow
                            CRow("ItemReferenceID") = MyRow("ItemCategoryID").ToString
                            CRow("ItemTitle") = MyRow("ItemCategory").ToString
                            _PosItems.Rows.Add(CRow)
                        End If
                        MyCategory = MyRow("ItemCategoryID")
                    Next
                    ' Stores the group so that the next ITEM call can read its FilterID as a
                    ' category inside this group.
                    _ItemPageStatus.MyGroupID = FilterID
                Case Items20.ItemPageLevels.ITEM
                    Dim ItemTitle As String = Nothing
                    Dim FilterText As String = Nothing
                    If _ItemPageStatus.MyGroupID = -1 Then
                        FilterText = "ItemGroupID=" & FilterID & " AND PriceListTitleID=" & _PriceListTitleID & ""
                    Else
                        FilterText = "ItemGroupID=" & _ItemPageStatus.MyGroupID & " AND ItemCategoryID=" & _
                        FilterID & " AND PriceListTitleID=" & _PriceListTitleID & ""
                    End If
                    ' Sorting by master ID and skipping rows whose ID matches the previous row
                    ' gives one entry per master item, titled with ItemName.
                    Rows = _Items.Select(FilterText, "ItemMAutoID")

                    For Each MyRow As DataRow In Rows
                        If ItemTitle <> MyRow("ItemMAutoID").ToString Then
                            Dim CRow As DataRow = _PosItems.NewRow
                            CRow("ItemReferenceID") = MyRow("ItemMAutoID").ToString
                            CRow("ItemTitle") = MyRow("ItemName").ToString
                            _PosItems.Rows.Add(CRow)
                        End If
                        ItemTitle = MyRow("ItemMAutoID").ToString
                    Next

                Case Items20.ItemPageLevels.SUB_ITEM
                    ' At the sub-item or favourites level, the clicked ID is already a detail ID,
                    ' so the item goes straight to the invoice and the page status is left
                    ' unchanged.
                    If _ItemPageStatus.PageLevel = Items20.ItemPageLevels.SUB_ITEM Or _ItemPageStatus.PageLevel = Items20.ItemPageLevels.FAVOURITE_ITEM Then
                        Dim iItemD As ItemD = GetItemDetails(FilterID)
                        RaiseEvent AddItemToInvoice(iItemD)
                        Exit Sub
                    End If
                    Rows = _Items.Select("ItemMAutoID='" & FilterID & "' AND PriceListTitleID=" & _PriceListTitleID & "", "ItemDAutoID")
                    Dim CRow As DataRow
                    For Each MyRow As DataRow In Rows
                        CRow = _PosItems.NewRow
                        CRow("ItemReferenceID") = MyRow("ItemDAutoID").ToString
                        CRow("ItemTitle") = MyRow("FullItemName").ToString
                        _PosItems.Rows.Add(CRow)
                    Next
                    ' A master with exactly one detail row is added to the invoice at once. Its
                    ' list is never shown, and the page status stays on the previous level.
                    If Rows.Length = 1 Then
                        Dim iItemD As ItemD = GetItemDetails(Rows(0)("ItemDAutoID"))
                        RaiseEvent AddItemToInvoice(iItemD)
                        Exit Sub
                    End If


                Case Items20.ItemPageLevels.FAVOURITE_ITEM
                    ' Walks every grid slot, blanks included, so that slot positions on the page
                    ' match the grid.
                    Rows = _FavourItems.Select("", "")
                    For Each MyRow As DataRow In Rows
                        Dim CRow As DataRow = _PosItems.NewRow
                        Dim iRows() As DataRow = _Items.Select("ItemDAutoID='" & MyRow("ItemDAutoID") & "'")
                        If iRows.Length > 0 Then
                            ' Looks for the same master item and sub item in the current price
                            ' list first, then in price list 0, and otherwise keeps the stored
                            ' row. Writing the chosen ID back into _FavourItems makes later clicks
                            ' and saves use that price list's variant.
                            Dim DRows() As DataRow = _Items.Select("ItemMAutoID='" & iRows(0)("ItemMAutoID").ToString & "' AND SubItemID=" & Val(iRows(0)("SubItemID").ToString) & " AND PriceListTitleID=" & _PriceListTitleID & "")
                            Dim iTempRow As DataRow = Nothing
                            If DRows.Length > 0 Then
                                iTempRow = DRows(0)
                            Else
                                DRows = _Items.Select("ItemMAutoID='" & iRows(0)("ItemMAutoID").ToString & "' AND SubItemID=" & Val(iRows(0)("SubItemID").ToString) & " AND PriceListTitleID=0")
                                If DRows.Length > 0 Then
                                    iTempRow = DRows(0)
                                Else
                                    iTempRow = iRows(0)
                                End If
                            End If
                            MyRow("ItemDAutoID") = iTempRow("ItemDAutoID").ToString
                            CRow("ItemReferenceID") = iTempRow("ItemDAutoID").ToString
                            CRow("ItemTitle") = iTempRow("FullItemName").ToString
                        Else
                            ' Blank slots and IDs not found among the loaded items keep their
                            ' stored ID and name.
                            CRow("ItemReferenceID") = MyRow("ItemDAutoID").ToString
                            CRow("ItemTitle") = MyRow("FullItemName").ToString
                        End If
                        _PosItems.Rows.Add(CRow)
                    Next
                Case Else
                    Rows = Nothing
            End Select
            Dim SortedItems As DataTable = _PosItems.Clone
            For Each MyRow As DataRow In _PosItems.Rows
                SortedItems.ImportRow(MyRow)
            Next
            ' PageNumber is 0 only before the first page has ever been built, so the first view
            ' becomes its own UP_PAGE target; after that, the view being left becomes the target.
            If _ItemPageStatus.PageNumber = 0 Then
                _ItemPageStatus.PreviousPageNumber = PageNumber
                _ItemPageStatus.PreviousFilterID = FilterID
            Else
                _ItemPageStatus.PreviousPageNumber = _ItemPageStatus.PageNumber
                _ItemPageStatus.PreviousFilterID = _ItemPageStatus.FilterID
            End If
            _ItemPageStatus.PageLevel = ItemPageLevels
            _ItemPageStatus.PageNumber = PageNumber
            _ItemPageStatus.PageCount = GetPageCount(SortedItems.Rows.Count, _ItemPageSize)
            ' Favourites keep grid order so that a slot stays at its position; every other level
            ' is sorted by title.
            If ItemPageLevels = Items20.ItemPageLevels.FAVOURITE_ITEM Then
                _ItemPageStatus.FilterContent = DB.FilterDataTable(SortedItems, "", "")
            Else
                _ItemPageStatus.FilterContent = DB.FilterDataTable(SortedItems, "", "ItemTitle")
            End If
            _ItemPageStatus.FilterID = FilterID

            ' Hands over to the PageType overload, which slices and raises the page.
            GetItemPage(Items20.PageType.SAME_PAGE)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Moves within _ItemPageStatus.FilterContent and raises one page of it. NEXT and PREVIOUS wrap
    ''' around, so going past the last page returns to page 1 and going before page 1 jumps to the
    ''' last page. An empty list (PageCount 0) raises nothing.
    ''' </summary>
    Public Sub GetItemPage(ByVal PageType As PageType)
        Try
            If _ItemPageStatus.PageCount = 0 Then Exit Sub
            Select Case PageType
                Case Items20.PageType.NEXT_PAGE
                    _ItemPageStatus.PageNumber += 1
                Case Items20.PageType.PREVIOUS_PAGE
                    _ItemPageStatus.PageNumber -= 1
                Case Items20.PageType.SAME_PAGE
                Case Items20.PageType.UP_PAGE
                    ' UP_PAGE is ignored before any history exists, at the top levels, and on
                    ' favourites.
                    If _ItemPageStatus.PreviousPageNumber = 0 Then Exit Sub
                    If _ItemPageStatus.PageLevel = ItemPageLevels.ITEM_CATEGORY Then Exit Sub
                    If _ItemPageStatus.PageLevel = ItemPageLevels.ITEM And Not _ShowCategories Then Exit Sub
                    If _ItemPageStatus.PageLevel = ItemPageLevels.FAVOURITE_ITEM Then Exit Sub
                    _ItemPageStatus.PageNumber = _ItemPageStatus.PreviousPageNumber
                    _ItemPageStatus.FilterID = _ItemPageStatus.PreviousFilterID
                    ' Going up from ITEM returns to the category list of the stored group; going
                    ' up from SUB_ITEM returns to the item list.
                    If _ItemPageStatus.PageLevel = ItemPageLevels.ITEM Then
                        GetItemPage(ItemPageLevels.ITEM_CATEGORY, _ItemPageStatus.FilterID, _ItemPageStatus.PageNumber)
                    Else
                        GetItemPage(ItemPageLevels.ITEM, _ItemPageStatus.FilterID, _ItemPageStatus.PageNumber)
                    End If
                    Exit Sub
            End Select
            If _ItemPageStatus.PageNumber > _ItemPageStatus.PageCount Then _ItemPageStatus.PageNumber = 1
            If _ItemPageStatus.PageNumber < 1 Then _ItemPageStatus.PageNumber = _ItemPageStatus.PageCount
            Dim NewDT As DataTable = _ItemPageStatus.FilterContent.Clone
            ' For example, with a page size of 10 and page 3, StartRow is 20. Because iCounter
            ' starts at 1, rows 21 to 30 are copied, and the loop stops once 10 rows are in the
            ' page.
            Dim StartRow As Integer = (_ItemPageStatus.PageNumber - 1) * _ItemPageSize
            Dim iCounter As Integer = 1
            For Each MyRow As DataRow In _ItemPageStatus.FilterContent.Rows
                If iCounter > StartRow Then
                    NewDT.ImportRow(MyRow)
                End If
                iCounter += 1
                If NewDT.Rows.Count = _ItemPageSize Then Exit For
            Next


            If _ItemPageStatus.PageLevel = ItemPageLevels.FAVOURITE_ITEM Then
                RaiseEvent ShowFavouritePage(NewDT)
            Else
                RaiseEvent ShowItemPage(NewDT)
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Rounds Rows / PageSize up: 15 rows over 7 gives 2.14, so 3 pages; 14 rows gives 2 pages; 0
    ''' rows gives 0 pages.
    ''' </summary>
    Private Function GetPageCount(ByVal Rows As Integer, ByVal PageSize As Short)
        Dim PageCount As Double = 0
        PageCount = Rows / PageSize
        Dim iMyPageCount As Integer = Int(PageCount)
        If PageCount > Int(PageCount) Then iMyPageCount += 1
        Return iMyPageCount
    End Function

    Private _GroupPageNumber As Short = 1
    Private _GroupPageCount As Short = 1
    Public Event ShowGroupPage(ByVal PageTable As DataTable)
    ''' <summary>
    ''' Pages through _Groups with the same wrap-around as item pages. SAME_PAGE and UP_PAGE just
    ''' show the current group page again. With no groups, the page number resets to 1 and an empty
    ''' table is raised.
    ''' </summary>
    Public Sub GetGroupPage(ByVal PageType As PageType)
        Try
            Select Case PageType
                Case Items20.PageType.NEXT_PAGE
                    _GroupPageNumber += 1
                Case Items20.PageType.PREVIOUS_PAGE
                    _GroupPageNumber -= 1
            End Select
            If _GroupPageNumber > _GroupPageCount Then _GroupPageNumber = 1
            If _GroupPageNumber < 1 Then _GroupPageNumber = _GroupPageCount
            Dim NewDT As DataTable = _Groups.Clone
            Dim StartRow As Integer = (_GroupPageNumber - 1) * _GroupPageSize
            Dim iCounter As Integer = 1
            For Each MyRow As DataRow In _Groups.Rows
                If iCounter > StartRow Then
                    NewDT.ImportRow(MyRow)
                End If
                iCounter += 1
                If NewDT.Rows.Count = _GroupPageSize Then Exit For
            Next
            RaiseEvent ShowGroupPage(NewDT)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads all tables with the current price list; the page state and group page number are not
    ''' reset.
    ''' </summary>
    Public Sub Refresh()
        Try
            Load()
            LoadItemGroups(_PriceListTitleID)
            LoadItemCategory(_PriceListTitleID)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' When no loaded item has the ID, the returned ItemD is reset rather than Nothing, so callers
    ''' always receive an object.
    ''' </summary>
    Public Function GetItemDetails(ByVal ItemDAutoID As String) As ItemD
        Dim MyItem As ItemD = New ItemD
        Dim iRows() As DataRow = _Items.Select("ItemDAutoID='" & ItemDAutoID & "'")
        If iRows.Length = 0 Then
            MyItem.ResetValues()
        Else
            MyItem.SetValues(iRows(0))
        End If
        Return MyItem
    End Function
    ''' <summary>
    ''' Until MyDateTime reaches this moment, GetCurrentPriceList returns the cached
    ''' _PriceListTitleID without querying.
    ''' </summary>
    Private sNextPriceListChangeDateTime As Date
    ''' <summary>
    ''' Returns the price list that applies at MyDateTime. This is an active list whose daily time
    ''' window contains that time, or otherwise DefaultPriceListID. On an exception it returns
    ''' DefaultPriceListID.
    ''' </summary>
    Public Function GetCurrentPriceList(ByVal DefaultPriceListID As Short, ByVal MyDateTime As Date) As Integer
        Dim RVal = DefaultPriceListID
        Try
            If MyDateTime < sNextPriceListChangeDateTime Then
                Return _PriceListTitleID
            End If
            ' The date tested against ActivationDate and ExpiryDate comes from the database clock,
            ' not from MyDateTime.
            _MySql = "SELECT * FROM dbo.tblPriceList WHERE '" & Format(DB.GetDateTime, "dd MMM yyyy") & _
            "' BETWEEN ActivationDate AND ExpiryDate AND IsDeleted=0 AND IsPause=0 ORDER BY PriceListTitleID"
            Dim PriceList As DataTable = DB.ExecuteQuery(_MySql)
            Dim Rows() As DataRow

            ' The next database check is pushed to midnight of the following day. A matching
            ' window moves it to that window's end instead, and a window that starts later today
            ' to that start. An early return below keeps this midnight value.
            sNextPriceListChangeDateTime = Format(MyDateTime.AddDays(1), "dd MMM yyyy")
            Dim TempPriceList As DataTable = PriceList.Clone
            ' If the default list is not among today's active lists, no other list is collected,
            ' so the method returns the default.
            Dim defRow() As DataRow = PriceList.Select("PriceListTitleID=" & DefaultPriceListID & "")
            If defRow.Length > 0 Then
                ' Lists whose dates and times all equal the default's are left out; only lists
                ' with a different schedule can replace the default.
                Rows = PriceList.Select("PriceListTitleID<>" & DefaultPriceListID & "")
                For Each MyRow In Rows
                    'Compare Defualt PriceList with Other offer PriceList
                    If MyRow("ActivationDate") <> defRow(0)("ActivationDate") Or _
                    MyRow("ExpiryDate") <> defRow(0)("ExpiryDate") Or _
                    MyRow("StartTime") <> defRow(0)("StartTime") Or _
                    MyRow("EndTime") <> defRow(0)("EndTime") Then
                        'Save Other offer PriceList in seprate table
                        TempPriceList.ImportRow(MyRow)
                    End If
                Next
            End If
            'Check total Other PriceList found 
            If TempPriceList.Rows.Count = 0 Then
                Return DefaultPriceListID
            End If

            Dim PriceScheduleTable As DataTable = New DataTable

            PriceScheduleTable.Columns.Add("PriceListTitleID")
            PriceScheduleTable.Columns.Add("StartTime", Type.GetType("System.DateTime"))
            PriceScheduleTable.Columns.Add("EndTime", Type.GetType("System.DateTime"))
            PriceScheduleTable.Columns.Add("Position", Type.GetType("System.Double"))
            Dim iRow As DataRow
            'Remove unwanted List OFF Day
            For Each MyRow As DataRow In TempPriceList.Select("", "StartTime DESC")
                ' WeekDays holds one flag character per day, indexed by DayOfWeek with Sunday as
                ' 0. For example, a Sunday check reads the first character, and the list is used
                ' only if that character is 1.
                If Val(MyRow("WeekDays").ToString.Substring(MyDateTime.DayOfWeek, 1)) = 1 Then
                    iRow = PriceScheduleTable.NewRow
                    iRow("PriceListTitleID") = MyRow("PriceListTitleID")
                    ' Both window ends are built on MyDateTime's date. A window such as
                    ' 22:00–02:00 therefore ends before it starts and never matches.
                    iRow("StartTime") = Format(MyDateTime, "dd MMM yyyy") & " " & Format(MyRow("StartTime"), "HH:mm")
                    iRow("EndTime") = Format(MyDateTime, "dd MMM yyyy") & " " & Format(MyRow("EndTime"), "HH:mm")
                    PriceScheduleTable.Rows.Add(iRow)
                End If
            Next

            ' For example, at 14:30 a 12:00–15:00 window matches: its list is returned, and the
            ' next check is set to 15:00.
            Rows = PriceScheduleTable.Select("StartTime<='" & MyDateTime & "' AND EndTime>'" & MyDateTime & "'")
            If Rows.Length > 0 Then
                sNextPriceListChangeDateTime = Rows(0)("EndTime")
                Return Rows(0)("PriceListTitleID")
            End If
            ' If nothing matches, the next check moves to the earliest window starting later
            ' today, such as 18:00, and the default list is returned.
            Rows = PriceScheduleTable.Select("StartTime>'" & MyDateTime & "'", "StartTime")
            If Rows.Length > 0 Then sNextPriceListChangeDateTime = Rows(0)("StartTime")
            Return DefaultPriceListID
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return RVal
    End Function

    ''' <summary>
    ''' Flips between setting and action mode and shows favourites page 1 again.
    ''' </summary>
    Public Sub ChangeClassMode()
        If iMyClassMode = MyClassMode.ACTION_MODE Then
            iMyClassMode = MyClassMode.SETTING_MODE
        Else
            iMyClassMode = MyClassMode.ACTION_MODE
        End If
        GetItemPage(Items20.ItemPageLevels.FAVOURITE_ITEM, "", 1)
    End Sub

End Class
