' Loads price lists, sellable items, item groups and categories from the database into DataTables,
' and hands them to the screen one page at a time through events. Item browsing goes group, then
' category if categories are shown, then master item, then sub-item, and choosing a single detail
' row raises AddItemToInvoice. Favourites form a fixed grid of pages and positions that is read
' from and saved to a pipe-delimited text file. GetItemPage with a level rebuilds the rows held in
' _ItemPageStatus and then calls GetItemPage(SAME_PAGE) to cut out one page, while _ItemPageStatus
' also keeps the previous page and filter for going back up. GetCurrentPriceList picks the price
' list that matches the time of day and caches when it next needs to look again.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

Public Class POS2Items20
    ''' <summary>
    ''' Rows per item page; it is also the number of slots on each favourites page.
    ''' </summary>
    Private _ItemPageSize As Short = 10
    Private _GroupPageSize As Short = 7
    ''' <summary>
    ''' Stays 0 until SetPriceList is called. Item, sub-item and favourite pages only show rows
    ''' whose PriceListTitleID equals this value.
    ''' </summary>
    Private _PriceListTitleID As Short = 0
    Private _MySql As String = Nothing
    Private _PriceList As DataTable
    Private _FavourItems As DataTable
    ''' <summary>
    ''' Each saved line has the form ItemDAutoID|PageNumber|Position.
    ''' </summary>
    Private _FavoriteItemsFileName As String = _MyPath & "FavoriteItems.DAT"
    ''' <summary>
    ''' With the default page size of 10, two pages give 20 favourite slots.
    ''' </summary>
    Private _FavoriteItemsPageCount As Short = 2
    ''' <summary>
    ''' Only ChangeClassMode changes this, and ClassMode reads it.
    ''' </summary>
    Private iMyClassMode As MyClassMode = MyClassMode.ACTION_MODE
    ''' <summary>
    ''' Only sets the flag. It takes effect the next time GetItemPage reaches the ITEM_CATEGORY
    ''' level or UP_PAGE is handled, and nothing is reloaded.
    ''' </summary>
    Public WriteOnly Property ShowCategory() As Boolean
        Set(ByVal value As Boolean)
            _ShowCategories = value
        End Set
    End Property
    Public Enum MyClassMode
        SETTING_MODE = 0
        ACTION_MODE = 1
    End Enum

    Public ReadOnly Property ClassMode() As MyClassMode
        Get
            Return iMyClassMode
        End Get
    End Property
    ''' <summary>
    ''' Load runs first so that items and favourites are reloaded before groups and categories are
    ''' queried again with the new price list clause.
    ''' </summary>
    Public WriteOnly Property SetPriceList() As Short
        Set(ByVal value As Short)
            _PriceListTitleID = value
            Load()
            LoadItemGroups(_PriceListTitleID)
            LoadItemCategory(_PriceListTitleID)
        End Set
    End Property
    Public ReadOnly Property GetGroups() As System.Data.DataTable
        Get
            Return _Groups
        End Get
    End Property

    Public ReadOnly Property GetItems() As System.Data.DataTable
        Get
            Return _Items
        End Get
    End Property

    Public ReadOnly Property GetCurrentPriceListItems() As System.Data.DataTable
        Get
            ' Builds a filtered table for the current price list on each read, sorted by
            ' FullItemName.
            Return DB.FilterDataTable(_Items, "PriceListTitleID=" & _PriceListTitleID & "", "FullItemName")
        End Get
    End Property

    Public ReadOnly Property GetPriceLists() As System.Data.DataTable
        Get
            Return _PriceList
        End Get
    End Property

    Private _Groups As DataTable
    Private _Category As DataTable
    Private _Items As DataTable
    Private _PosItems As DataTable
    Private _ShowCategories As Boolean = False

    ''' <summary>
    ''' Groups and categories are loaded with no price list clause here (-1). SetPriceList and
    ''' Refresh reload them filtered by a price list.
    ''' </summary>
    Public Sub New(ByVal ItemPageSize As Short, ByVal GroupPageSize As Short, ByVal ShowCategory As Boolean)
        Try
            _ItemPageSize = ItemPageSize
            _GroupPageSize = GroupPageSize
            _ShowCategories = ShowCategory
            Load()
            LoadItemGroups()
            LoadItemCategory()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' The id is put into the Select filter as text. When no price list has that id, the result is
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property GetPriceListTitle(ByVal PriceListTitleID As String) As String
        Get
            Dim mDataRow() As DataRow = _PriceList.Select("PriceListTitleID=" & PriceListTitleID & "")
            If mDataRow.Length > 0 Then
                Return mDataRow(0)("PriceListTitle").ToString()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The order matters: LoadFavoriteItems resolves names against _Items, so _Items must be filled
    ''' first. Each call also replaces the favourites grid and the page buffer _PosItems.
    ''' </summary>
    Private Sub Load()
        Try
            _MySql = "SELECT * FROM dbo.tblPriceList WHERE IsDeleted=0 ORDER BY PriceListTitleID"
            _PriceList = DB.ExecuteQuery(_MySql)
            _MySql = LoadQuery.GetQuery(86)
            Dim mDataTable As DataTable = DB.ExecuteQuery(_MySql)
            ' Only three item types are kept, sorted by category and then by detail id.
            _Items = DB.FilterDataTable(mDataTable, "ItemTypeID IN(" & SellingItemTypeID & "," & RawMaterialItemTypeID & "," & KitchenConsumableItemTypeID & ")", "ItemCategoryID,ItemDAutoID")
            _FavourItems = New DataTable
            _FavourItems.Columns.Add("FullItemName", Type.GetType("System.String"))
            _FavourItems.Columns.Add("ItemDAutoID", Type.GetType("System.String"))
            _FavourItems.Columns.Add("PageNumber", Type.GetType("System.Int32"))
            _FavourItems.Columns.Add("Position", Type.GetType("System.Int32"))
            LoadFavoriteItems()
            _PosItems = New DataTable
            _PosItems.Columns.Add("ItemReferenceID", Type.GetType("System.String"))
            _PosItems.Columns.Add("ItemTitle", Type.GetType("System.String"))
            ' Only the DefaultView is sorted. GetItemPage reads _PosItems.Rows directly and gets
            ' its order from the later FilterDataTable call.
            _PosItems.DefaultView.Sort = "ItemTitle"
            ' Setting this to the current database time makes the next GetCurrentPriceList call at
            ' or after this time run its query again.
            sNextPriceListChangeDateTime = DB.GetDateTime
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' The query text holds the marker varPriceList. With -1 the marker is removed; otherwise it
    ''' becomes a PriceListTitleID condition.
    ''' </summary>
    Private Sub LoadItemGroups(Optional ByVal PriceListTitleID As Short = -1)
        Try
            _MySql = LoadQuery.GetQuery(110)
            If PriceListTitleID = -1 Then
                _MySql = _MySql.Replace("varPriceList", "")
            Else
                _MySql = _MySql.Replace("varPriceList", " AND PriceListTitleID=" & PriceListTitleID & "")
            End If
            _Groups = DB.ExecuteQuery(_MySql)
            ' For example, 15 groups with a page size of 7 give 3 pages. _GroupPageNumber is not
            ' reset here, and GetGroupPage wraps it if it is now out of range.
            _GroupPageCount = GetPageCount(_Groups.Rows.Count, _GroupPageSize)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same placeholder replacement as LoadItemGroups. Categories get no page count of
    ''' their own because they are paged as item pages.
    ''' </summary>
    Private Sub LoadItemCategory(Optional ByVal PriceListTitleID As Short = -1)
        Try
            _MySql = LoadQuery.GetQuery(87)
            If PriceListTitleID = -1 Then
                _MySql = _MySql.Replace("varPriceList", "")
            Else
                _MySql = _MySql.Replace("varPriceList", " AND PriceListTitleID=" & PriceListTitleID & "")
            End If
            _Category = DB.ExecuteQuery(_MySql)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' When the file is missing, FileData holds one empty entry, which is skipped, so the grid is
    ''' built with every slot empty.
    ''' </summary>
    Private Sub LoadFavoriteItems()
        Try
            Dim mFavourItemsfileinf As New IO.FileInfo(_FavoriteItemsFileName)
            Dim FileData() As String = {""}
            If mFavourItemsfileinf.Exists Then
                Dim mSr As New IO.StreamReader(_FavoriteItemsFileName)
                FileData = mSr.ReadToEnd.Split(System.Environment.NewLine)
                mSr.Close()
            End If
            Dim mPosItems As DataTable = _FavourItems.Clone
            For Each Item In FileData
                Dim ItemFavourDetails() As String = Item.Split("|")
                ' In VB an empty string compares equal to Nothing, so blank lines are skipped.
                If ItemFavourDetails(0).Trim().ToString() = Nothing Then
                    Continue For
                End If

                ' The displayed name comes from the current item data, not from the file. Ids that
                ' no longer exist in _Items are dropped.
                Dim ItemDS() As DataRow = _Items.Select("ItemDAutoID='" & ItemFavourDetails(0).Trim().ToString() & "'")
                If ItemDS.Length = 0 Then
                    Continue For
                End If

                Dim NewRow As DataRow = mPosItems.NewRow
                NewRow("FullItemName") = ItemDS(0)("FullItemName").ToString
                NewRow("ItemDAutoID") = ItemFavourDetails(0).Trim().ToString()
                ' The text fields go into Int32 columns. A line with fewer than three fields
                ' throws, and the outer Catch then stops reading the remaining lines and skips
                ' ArrangeFavouriteItem.
                NewRow("PageNumber") = ItemFavourDetails(1)
                NewRow("Position") = ItemFavourDetails(2)
                mPosItems.Rows.Add(NewRow)
            Next
            ' Turns the loose list into the fixed page-by-position grid.
            ArrangeFavouriteItem(mPosItems)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Fills _FavourItems with exactly _FavoriteItemsPageCount × _ItemPageSize rows, ordered by
    ''' page and then position. Slots with no entry get an empty id and name. Entries with positions
    ''' outside this range are dropped, and when two entries share a slot the first match is used.
    ''' With the default sizes, page 2 position 3 becomes row index 12.
    ''' </summary>
    Private Sub ArrangeFavouriteItem(ByVal StarItemDataTable As DataTable)
        Try
            Dim mDataRow As DataRow
            ' Clearing happens first, so the source must be a separate table. LoadFavoriteItems
            ' passes a Clone filled from the file.
            _FavourItems.Rows.Clear()
            For mPageNumber As Short = 1 To _FavoriteItemsPageCount
                For mPosition As Short = 1 To _ItemPageSize
                    mDataRow = _FavourItems.NewRow
                    Dim mItemDS() As DataRow = StarItemDataTable.Select("PageNumber=" & mPageNumber & " AND Position=" & mPosition & "")
                    If mItemDS.Length = 0 Then
                        mDataRow("FullItemName") = ""
                        mDataRow("ItemDAutoID") = ""
                        mDataRow("PageNumber") = mPageNumber
                        mDataRow("Position") = mPosition
                    Else
                        mDataRow("FullItemName") = mItemDS(0)("FullItemName")
                        mDataRow("ItemDAutoID") = mItemDS(0)("ItemDAutoID")
                        mDataRow("PageNumber") = mPageNumber
                        mDataRow("Position") = mPosition
                    End If
                    _FavourItems.Rows.Add(mDataRow)
                Next
            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' An item can sit in only one slot. Its old row is removed, and it is then placed at iPosition
    ''' on the page currently shown, replacing whatever was there. Afterwards every filled slot is
    ''' saved, the grid is rebuilt and the page is shown again. Example: an item at page 1 position
    ''' 4 dropped on position 1 while page 2 is shown ends up at page 2 position 1, and page 1
    ''' position 4 becomes empty.
    ''' </summary>
    Public Sub UpdateFavouriteItem(ByVal FullItemName As String, ByVal ItemDAutoID As String, ByVal iPosition As Integer)
        Try
            Dim mDataRow() As DataRow
            mDataRow = _FavourItems.Select("ItemDAutoID='" & ItemDAutoID & "'")
            If mDataRow.Length > 0 Then
                _FavourItems.Rows.Remove(mDataRow(0))
            End If

            ' The page comes from _ItemPageStatus, so the favourites page being edited must be the
            ' one on screen.
            mDataRow = _FavourItems.Select("Position=" & iPosition & " AND PageNumber=" & _ItemPageStatus.PageNumber & "")
            Dim NewRow As DataRow = _FavourItems.NewRow
            If mDataRow.Length = 0 Then
                NewRow("FullItemName") = FullItemName
                NewRow("ItemDAutoID") = ItemDAutoID
                NewRow("PageNumber") = _ItemPageStatus.PageNumber
                NewRow("Position") = iPosition
                _FavourItems.Rows.Add(NewRow)
            Else
                mDataRow(0)("FullItemName") = FullItemName
                mDataRow(0)("ItemDAutoID") = ItemDAutoID
                mDataRow(0)("PageNumber") = _ItemPageStatus.PageNumber
                mDataRow(0)("Position") = iPosition
            End If

            Dim mSB As New System.Text.StringBuilder()
            For Each Row As DataRow In _FavourItems.Rows
                Dim mTxt As String = Nothing
                ' Empty slots have an id of "", which equals Nothing here, so they are not
                ' written.
                If Row("ItemDAutoID").ToString() <> Nothing Then
                    mTxt = Row("ItemDAutoID").ToString
                    mTxt += "|" & Row("PageNumber").ToString
                    mTxt += "|" & Row("Position").ToString & System.Environment.NewLine
                    mSB.Append(mTxt)
                End If
            Next
            ' Trim removes the trailing newline, and WriteLine adds a single one back.
            Dim mOutputText As String = mSB.ToString().Trim()
            Dim sw As IO.StreamWriter
            sw = IO.File.CreateText(_FavoriteItemsFileName)
            sw.WriteLine(mOutputText)
            sw.Flush()
            sw.Close()
            Dim mDataTable As DataTable = DB.FilterDataTable(_FavourItems, "", "")
            ' Rebuilding puts back an empty placeholder where a row was removed and restores
            ' page-then-position order.
            ArrangeFavouriteItem(mDataTable)
            ' Passing "" rather than Nothing lets the favourites branch run, and it stays on the
            ' current page.
            GetItemPage(ItemPageLevels.FAVOURITE_ITEM, "", _ItemPageStatus.PageNumber)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' This is a Structure, so GetItemPageStatus returns a copy, and changes a caller makes do not
    ''' reach the class. PreviousPageNumber is a String that holds numbers and is compared with 0 in
    ''' UP_PAGE. A MyGroupID of -1 means the category level was skipped.
    ''' </summary>
    Public Structure ItemPageStatus
        Public PageLevel As ItemPageLevels
        Public PageNumber As Int32
        Public PageCount As Int32
        Public FilterContent As DataTable
        Public FilterID As String
        Public PreviousFilterID As String
        Public PreviousPageNumber As String
        Public MyGroupID As Integer
    End Structure

    Public Enum ItemPageLevels
        [ITEM]
        [SUB_ITEM]
        [FAVOURITE_ITEM]
        [ITEM_CATEGORY]
    End Enum
    Private _ItemPageStatus As ItemPageStatus

    Public ReadOnly Property GetItemPageStatus() As ItemPageStatus
        Get
            Return _ItemPageStatus
        End Get
    End Property

#Region "Events"
    ''' <summary>
    ''' Raised for category, item and sub-item pages, and with an empty table when GetItemPage gets
    ''' a FilterID of Nothing.
    ''' </summary>
    Public Event ShowItemPage(ByVal PageTable As DataTable)
    Public Event ShowFavouritePage(ByVal PageTable As DataTable)
    ''' <summary>
    ''' Raised when a single detail row is chosen, either directly or because a master item has only
    ''' one variant.
    ''' </summary>
    Public Event AddItemToInvoice(ByVal _ItemD As POS2ItemD)
#End Region
    '*********************************************************************************************************************
    '* Purpose         : This Method will show the item page based on the Input Parameters       
    '*********************************************************************************************************************

    Public Sub GetItemPage(ByVal ItemPageLevels As ItemPageLevels, Optional ByVal FilterID As String = Nothing, Optional ByVal PageNumber As Short = 1)
        ' Leaves _ItemPageStatus unchanged when FilterID is Nothing, and only shows an empty page.
        _PosItems.Rows.Clear()
        If FilterID Is Nothing Then
            RaiseEvent ShowItemPage(_PosItems)
            Exit Sub
        End If
        Try
            Dim mDataRowList() As DataRow
            Select Case ItemPageLevels
                Case POS2Items20.ItemPageLevels.ITEM_CATEGORY
                    ' When categories are hidden, FilterID is used directly as the group id for
                    ' the ITEM level, which starts at page 1.
                    If _ShowCategories = False Then
                        _ItemPageStatus.MyGroupID = -1
                        GetItemPage(POS2Items20.ItemPageLevels.ITEM, FilterID)
                        Exit Try
                    End If
                    Dim LastID As Integer = -1
                    ' Categories are sorted by name, and LastID only skips a row whose category id
                    ' equals the one just before it, so consecutive duplicate rows give a single
                    ' entry.
                    mDataRowList = _Category.Select("ItemGroupID=" & FilterID & "", "ItemCategory")
                    For Each mDataRowL As DataRow In mDataRowList
                        If LastID <> mDataRowL("ItemCategoryID") Then
                            Dim NewRow As DataRow = _PosItems.NewRow
                            NewRow("ItemReferenceID") = mDataRowL("ItemCategoryID").ToString
                            NewRow("ItemTitle") = mDataRowL("ItemCategory").ToString
                            _PosItems.Rows.Add(NewRow)
                        End If
                        LastID = CInt(mDataRowL("ItemCategoryID"))
                    Next
                    ' Remembered so that the ITEM level can filter by this group together with the
                    ' chosen category.
                    _ItemPageStatus.MyGroupID = CInt(FilterID)
                Case POS2Items20.ItemPageLevels.ITEM
                    Dim LastID As String = Nothing
                    Dim mMyFilter As String = Nothing
                    ' With MyGroupID -1, FilterID is a group id; otherwise it is a category id.
                    ' Example: MyGroupID 5, FilterID "12" and price list 3 give "ItemGroupID=5 AND
                    ' ItemCategoryID=12 AND PriceListTitleID=3".
                    If _ItemPageStatus.MyGroupID = -1 Then
                        mMyFilter = "ItemGroupID=" & FilterID & " AND PriceListTitleID=" & _PriceListTitleID & ""
                    Else
                        mMyFilter = "ItemGroupID=" & _ItemPageStatus.MyGroupID & " AND ItemCategoryID=" & FilterID & " AND PriceListTitleID=" & _PriceListTitleID & ""
                    End If
                    ' Sorting by ItemMAutoID puts detail rows of the same master item next to each
                    ' other, so the LastID check gives one entry per master item.
                    mDataRowList = _Items.Select(mMyFilter, "ItemMAutoID")
                    For Each mDataRowL As DataRow In mDataRowList
                        If LastID <> mDataRowL("ItemMAutoID").ToString Then
                            Dim NewRow As DataRow = _PosItems.NewRow
                            NewRow("ItemReferenceID") = mDataRowL("ItemMAutoID").ToString
                            NewRow("ItemTitle") = mDataRowL("ItemName").ToString
                            _PosItems.Rows.Add(NewRow)
                        End If
                        LastID = mDataRowL("ItemMAutoID").ToString
                    Next
                Case POS2Items20.ItemPageLevels.SUB_ITEM
                    ' From a sub-item or favourites page, FilterID is already an ItemDAutoID, so
                    ' the item goes straight to the invoice and the page status stays as it is.
                    If _ItemPageStatus.PageLevel = POS2Items20.ItemPageLevels.SUB_ITEM Or _ItemPageStatus.PageLevel = POS2Items20.ItemPageLevels.FAVOURITE_ITEM Then
                        Dim mItemD As POS2ItemD = GetItemDetails(FilterID)
                        RaiseEvent AddItemToInvoice(mItemD)
                        Exit Try
                    End If
                    mDataRowList = _Items.Select("ItemMAutoID='" & FilterID & "' AND PriceListTitleID=" & _PriceListTitleID & "", "ItemDAutoID")
                    For Each mDataRowL As DataRow In mDataRowList
                        Dim NewRow As DataRow = _PosItems.NewRow
                        NewRow("ItemReferenceID") = mDataRowL("ItemDAutoID").ToString
                        NewRow("ItemTitle") = mDataRowL("FullItemName").ToString
                        _PosItems.Rows.Add(NewRow)
                    Next
                    ' With only one variant there is nothing to choose. Exit Try skips the status
                    ' update, so the master item page stays on screen.
                    If mDataRowList.Length = 1 Then
                        Dim mItemD As POS2ItemD = GetItemDetails(mDataRowList(0)("ItemDAutoID"))
                        RaiseEvent AddItemToInvoice(mItemD)
                        Exit Try
                    End If
                Case POS2Items20.ItemPageLevels.FAVOURITE_ITEM
                    mDataRowList = _FavourItems.Select("", "")
                    For Each mDataRowL As DataRow In mDataRowList
                        Dim NewRow As DataRow = _PosItems.NewRow
                        Dim mItemD() As DataRow = _Items.Select("ItemDAutoID='" & mDataRowL("ItemDAutoID") & "'")
                        If mItemD.Length > 0 Then
                            ' Looks for the same master item and SubItemID in the current price
                            ' list, then in price list 0, and finally keeps the stored row. Val
                            ' turns an empty SubItemID into 0.
                            Dim mItemRD() As DataRow = _Items.Select("ItemMAutoID='" & mItemD(0)("ItemMAutoID").ToString & "' AND SubItemID=" & Val(mItemD(0)("SubItemID").ToString) & " AND PriceListTitleID=" & _PriceListTitleID & "")
                            Dim CurrentItemD As DataRow = Nothing
                            If mItemRD.Length > 0 Then
                                CurrentItemD = mItemRD(0)
                            Else
                                mItemRD = _Items.Select("ItemMAutoID='" & mItemD(0)("ItemMAutoID").ToString & "' AND SubItemID=" & Val(mItemD(0)("SubItemID").ToString) & " AND PriceListTitleID=0")
                                If mItemRD.Length > 0 Then
                                    CurrentItemD = mItemRD(0)
                                Else
                                    CurrentItemD = mItemD(0)
                                End If
                            End If
                            mDataRowL("ItemDAutoID") = CurrentItemD("ItemDAutoID").ToString
                            NewRow("ItemReferenceID") = CurrentItemD("ItemDAutoID").ToString
                            NewRow("ItemTitle") = CurrentItemD("FullItemName").ToString
                        Else
                            NewRow("ItemReferenceID") = mDataRowL("ItemDAutoID").ToString
                            NewRow("ItemTitle") = mDataRowL("FullItemName").ToString
                        End If
                        _PosItems.Rows.Add(NewRow)
                    Next
                Case Else
                    mDataRowList = Nothing
            End Select
            ' Copies the rows because _PosItems is cleared on the next call.
            Dim mFilterTable As DataTable = _PosItems.Clone
            For Each mDataRow As DataRow In _PosItems.Rows
                mFilterTable.ImportRow(mDataRow)
            Next
            ' PageNumber is 0 only before the first page has been shown, so the request itself
            ' becomes the previous state. Otherwise the state from before this call is saved for
            ' UP_PAGE.
            If _ItemPageStatus.PageNumber = 0 Then
                _ItemPageStatus.PreviousPageNumber = PageNumber
                _ItemPageStatus.PreviousFilterID = FilterID
            Else
                _ItemPageStatus.PreviousPageNumber = _ItemPageStatus.PageNumber
                _ItemPageStatus.PreviousFilterID = _ItemPageStatus.FilterID
            End If

            _ItemPageStatus.PageLevel = ItemPageLevels
            _ItemPageStatus.PageNumber = PageNumber
            _ItemPageStatus.PageCount = GetPageCount(mFilterTable.Rows.Count, _ItemPageSize)
            ' Favourites keep grid order so that on-screen positions match slot numbers. All other
            ' levels are sorted by title.
            If ItemPageLevels = POS2Items20.ItemPageLevels.FAVOURITE_ITEM Then
                _ItemPageStatus.FilterContent = DB.FilterDataTable(mFilterTable, "", "")
            Else
                _ItemPageStatus.FilterContent = DB.FilterDataTable(mFilterTable, "", "ItemTitle")
            End If
            _ItemPageStatus.FilterID = FilterID
            ' Cuts out the requested page and raises the matching event.
            GetItemPage(PageType.SAME_PAGE)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Public Enum PageType
        [PREVIOUS_PAGE]
        [NEXT_PAGE]
        [SAME_PAGE]
        [UP_PAGE]
    End Enum

    ''' <summary>
    ''' Nothing is raised when the current rows make zero pages. UP_PAGE only goes back from
    ''' SUB_ITEM to ITEM, or from ITEM to ITEM_CATEGORY when categories are shown. SAME_PAGE just
    ''' shows the current page again.
    ''' </summary>
    Public Sub GetItemPage(ByVal PageType As PageType)
        Try
            If _ItemPageStatus.PageCount = 0 Then
                Exit Try
            End If
            Select Case PageType
                Case PageType.NEXT_PAGE
                    _ItemPageStatus.PageNumber = _ItemPageStatus.PageNumber + 1
                Case PageType.PREVIOUS_PAGE
                    _ItemPageStatus.PageNumber = _ItemPageStatus.PageNumber - 1
                Case PageType.UP_PAGE
                    ' A previous page number of 0 means there is nothing to go back to.
                    If _ItemPageStatus.PreviousPageNumber = 0 Then
                        Exit Try
                    End If
                    If _ItemPageStatus.PageLevel = ItemPageLevels.ITEM_CATEGORY Then
                        Exit Try
                    End If
                    If _ItemPageStatus.PageLevel = ItemPageLevels.ITEM And _ShowCategories = False Then
                        Exit Try
                    End If
                    If _ItemPageStatus.PageLevel = ItemPageLevels.FAVOURITE_ITEM Then
                        Exit Try
                    End If
                    ' The earlier page and filter are restored before the parent level is rebuilt
                    ' with them. For ITEM, the previous filter is the group id that the category
                    ' page was built from.
                    _ItemPageStatus.PageNumber = _ItemPageStatus.PreviousPageNumber
                    _ItemPageStatus.FilterID = _ItemPageStatus.PreviousFilterID
                    If _ItemPageStatus.PageLevel = ItemPageLevels.ITEM Then
                        GetItemPage(ItemPageLevels.ITEM_CATEGORY, _ItemPageStatus.FilterID, _ItemPageStatus.PageNumber)
                    Else
                        GetItemPage(ItemPageLevels.ITEM, _ItemPageStatus.FilterID, _ItemPageStatus.PageNumber)
                    End If
                    Exit Try
            End Select
            ' Paging wraps in both directions. With 3 pages, NEXT from 3 goes to 1 and PREVIOUS
            ' from 1 goes to 3.
            If _ItemPageStatus.PageNumber > _ItemPageStatus.PageCount Then
                _ItemPageStatus.PageNumber = 1
            End If
            If _ItemPageStatus.PageNumber < 1 Then
                _ItemPageStatus.PageNumber = _ItemPageStatus.PageCount
            End If

            Dim mFilterTable As DataTable = _ItemPageStatus.FilterContent.Clone
            ' Counts the rows to skip. Page 3 with a size of 10 gives mTo 20, so rows 21 to 30 are
            ' copied, since mIndex starts at 1.
            Dim mTo As Int32 = (_ItemPageStatus.PageNumber - 1) * _ItemPageSize
            Dim mIndex As Int32 = 1
            For Each mDataRow As DataRow In _ItemPageStatus.FilterContent.Rows
                If mIndex > mTo Then
                    mFilterTable.ImportRow(mDataRow)
                End If
                mIndex += 1
                ' Stops once the page is full; the last page can have fewer rows.
                If mFilterTable.Rows.Count = _ItemPageSize Then
                    Exit For
                End If
            Next

            ' Favourite rows go to their own event so the screen can lay them out by slot.
            If _ItemPageStatus.PageLevel = POS2Items20.ItemPageLevels.FAVOURITE_ITEM Then
                RaiseEvent ShowFavouritePage(mFilterTable)
            Else
                RaiseEvent ShowItemPage(mFilterTable)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Rounds Rows / PageSize up to a whole page. For example, 21 rows with size 10 give 2.1, so 3
    ''' pages, and 0 rows give 0.
    ''' </summary>
    Private Function GetPageCount(ByVal Rows As Integer, ByVal PageSize As Short)
        Dim _TD As Double = 0
        _TD = Rows / PageSize
        Dim _TD1 As Integer = Int(_TD)
        If _TD > Int(_TD) Then
            _TD1 = _TD1 + 1
        End If
        Return _TD1
    End Function

#Region " Group Code "
    ''' <summary>
    ''' Kept across reloads; GetGroupPage wraps it back into range.
    ''' </summary>
    Private _GroupPageNumber As Short = 1
    Private _GroupPageCount As Short = 1

    Public Event ShowGroupPage(ByVal PageTable As DataTable)

    ''' <summary>
    ''' NEXT and PREVIOUS wrap like item paging, and any other PageType shows the current page
    ''' again. Example: 15 groups, size 7 and page 3 give mTo 14, so one group is shown.
    ''' </summary>
    Public Sub GetGroupPage(ByVal PageType As PageType)
        Try
            Select Case PageType
                Case PageType.NEXT_PAGE
                    _GroupPageNumber = _GroupPageNumber + 1
                Case PageType.PREVIOUS_PAGE
                    _GroupPageNumber = _GroupPageNumber - 1
            End Select

            If _GroupPageNumber > _GroupPageCount Then
                _GroupPageNumber = 1
            End If
            If _GroupPageNumber < 1 Then
                _GroupPageNumber = _GroupPageCount
            End If
            Dim mFilterTable As DataTable = _Groups.Clone
            Dim mTo As Int32 = (_GroupPageNumber - 1) * _GroupPageSize
            Dim mIndex As Int32 = 1
            For Each mDataRow As DataRow In _Groups.Rows
                If mIndex > mTo Then
                    mFilterTable.ImportRow(mDataRow)
                End If
                mIndex += 1
                If mFilterTable.Rows.Count = _GroupPageSize Then
                    Exit For
                End If
            Next
            RaiseEvent ShowGroupPage(mFilterTable)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Same reload order as SetPriceList, using the price list already set.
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
    ''' Searches every price list, so an ItemDAutoID alone is enough. When there is no match,
    ''' ResetValues is called instead of SetValues.
    ''' </summary>
    Public Function GetItemDetails(ByVal ItemDAutoID As String) As POS2ItemD
        Dim mPOS2ItemD As New POS2ItemD
        Dim mDataRows() As DataRow = _Items.Select("ItemDAutoID='" & ItemDAutoID & "'")
        If mDataRows.Length = 0 Then
            mPOS2ItemD.ResetValues()
        Else
            mPOS2ItemD.SetValues(mDataRows(0))
        End If
        Return mPOS2ItemD
    End Function

    ''' <summary>
    ''' Earliest time at which GetCurrentPriceList queries the database again.
    ''' </summary>
    Private sNextPriceListChangeDateTime As Date

    ''' <summary>
    ''' Among the active, unpaused price lists, it returns the non-default one whose time window for
    ''' today contains MyDateTime, and otherwise returns the default. The result is cached until the
    ''' next time the answer can change. On an exception it returns DefaultPriceListID.
    ''' </summary>
    Public Function GetCurrentPriceList(ByVal DefaultPriceListID As Short, ByVal MyDateTime As Date) As Integer
        Dim mDefaultPriceListID As Integer = DefaultPriceListID
        Try
            'sNextPriceListChangeDateTime is used here so that this function is not executed again before the next pricelist change time
            If MyDateTime < sNextPriceListChangeDateTime Then
                ' Returns the id last applied through SetPriceList, not this function's own
                ' earlier result.
                Return _PriceListTitleID
            End If

            _MySql = "SELECT * FROM dbo.tblPriceList WHERE '" & Format(DB.GetDateTime, "dd MMM yyyy") & "' BETWEEN ActivationDate AND ExpiryDate AND IsDeleted=0 AND IsPause=0 ORDER BY PriceListTitleID"
            Dim mDT1 As DataTable = DB.ExecuteQuery(_MySql)

            'We will set next item pricelist change date time, so that the pricelist table will be revisited on the next day
            sNextPriceListChangeDateTime = Format(MyDateTime.AddDays(1), "dd MMM yyyy")

            Dim mPriceListRowsConverted() As DataRow
            Dim mDT2 As DataTable = mDT1.Clone
            'Only the price lists whose schedule differs from the default price list are taken
            mPriceListRowsConverted = mDT1.Select("PriceListTitleID=" & DefaultPriceListID & "")
            ' When the default list is not among today's active lists, no rows are kept and the
            ' default is returned.
            If mPriceListRowsConverted.Length > 0 Then
                Dim mPriceListRows() As DataRow = mDT1.Select("PriceListTitleID<>" & DefaultPriceListID & "")
                For Each mRow As DataRow In mPriceListRows
                    If mRow("ActivationDate") <> mPriceListRowsConverted(0)("ActivationDate") Or mRow("ExpiryDate") <> mPriceListRowsConverted(0)("ExpiryDate") Or mRow("StartTime") <> mPriceListRowsConverted(0)("StartTime") Or mRow("EndTime") <> mPriceListRowsConverted(0)("EndTime") Then
                        mDT2.ImportRow(mRow)
                    End If
                Next
            End If

            If mDT2.Rows.Count = 0 Then
                Return DefaultPriceListID
            End If
            Dim mDT3 As New DataTable()
            mDT3.Columns.Add("PriceListTitleID")
            mDT3.Columns.Add("StartTime", Type.GetType("System.DateTime"))
            mDT3.Columns.Add("EndTime", Type.GetType("System.DateTime"))
            mDT3.Columns.Add("Position", Type.GetType("System.Double"))
            Dim dr2 As DataRow

            ' Rows are added with the latest start first.
            For Each dr As DataRow In mDT2.Select("", "StartTime DESC")
                ' WeekDays holds one digit per day, indexed by DayOfWeek with Sunday as 0. For
                ' example, "0111110" includes Monday, index 1, but not Sunday.
                Dim mDayPosition As Integer = Val(dr("WeekDays").ToString.Substring(MyDateTime.DayOfWeek, 1))
                If mDayPosition = 1 Then
                    dr2 = mDT3.NewRow
                    dr2("PriceListTitleID") = dr("PriceListTitleID")
                    ' Puts today's date in front of the list's time of day. Example: StartTime
                    ' 11:30, EndTime 15:00 and MyDateTime 12:10 today give a match. Because both
                    ' ends use today's date, a window only matches when EndTime is later in the
                    ' day than StartTime.
                    dr2("StartTime") = Format(MyDateTime, "dd MMM yyyy") & " " & Format(dr("StartTime"), "HH:mm")
                    dr2("EndTime") = Format(MyDateTime, "dd MMM yyyy") & " " & Format(dr("EndTime"), "HH:mm")
                    mDT3.Rows.Add(dr2)
                End If
            Next

            Dim mFilteredDR() As DataRow = mDT3.Select("StartTime<='" & MyDateTime & "' AND EndTime>'" & MyDateTime & "'")
            If mFilteredDR.Length > 0 Then
                ' The answer can next change when this window ends.
                sNextPriceListChangeDateTime = mFilteredDR(0)("EndTime")
                Return mFilteredDR(0)("PriceListTitleID")
            Else
                ' A window that starts later today brings the next check forward to its start.
                mFilteredDR = mDT3.Select("StartTime>'" & MyDateTime & "'", "StartTime")
                If mFilteredDR.Length > 0 Then sNextPriceListChangeDateTime = mFilteredDR(0)("StartTime")
                ' Between windows the default list applies.
                Return DefaultPriceListID
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
        ' Reached only after an exception has been caught.
        Return mDefaultPriceListID
    End Function

    ''' <summary>
    ''' Each call switches between the two modes and then shows favourites page 1 again, since
    ''' PageNumber defaults to 1.
    ''' </summary>
    Public Sub ChangeClassMode()
        If iMyClassMode = MyClassMode.ACTION_MODE Then
            iMyClassMode = MyClassMode.SETTING_MODE
        Else
            iMyClassMode = MyClassMode.ACTION_MODE
        End If
        GetItemPage(ItemPageLevels.FAVOURITE_ITEM, "")
    End Sub

End Class
