' Maintains menu items. A searchable list on the left picks an item, and the panel on the right
' edits its master fields and a grid of sub item rows, with one price column per price list, saved
' by Update. FormLoad fills the look-up combos and creates the price columns before ShowItems and
' SetItem run, and those column names link loading and saving. SetItem folds an item's tblItemD
' rows into one grid row per sub item. UpdateItem checks everything first, then resolves the
' look-up titles through PromptID, writes tblItemM, inserts or updates one tblItemD row per priced
' cell and marks the rest deleted, with _ItemMAutoID carrying the item being edited between these
' steps.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The item master: the items of tblItemM with their group, category and sub group, and their
''' tblItemD rows, one per sub item and price list, with code, name, price, taxes, invoice group,
''' order-ticket counter and discount flag (what query 86 and the order engines read). A group,
''' category, sub group, counter or sub item typed that is not in its list is added to ST_Prompts. A blank
''' price leaves the sub item off that price list.
''' </summary>
Public Class ItemManagement
    Inherits Form

    ''' <summary>
    ''' Each keystroke re-runs the list query through ShowItems.
    ''' </summary>
    Private txtSearch As New TextBox With {.Dock = DockStyle.Top}
    ''' <summary>
    ''' Read-only with single full-row selection, so one item is edited at a time.
    ''' </summary>
    Private dgvItems As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False}
    Private pnlList As New Panel With {.Dock = DockStyle.Left, .Width = 300}
    Private pnlEdit As New Panel With {.Dock = DockStyle.Fill}
    Private txtItemName As New TextBox With {.Left = 110, .Top = 8, .Width = 250}
    Private cmbGroup As New ComboBox With {.Left = 110, .Top = 36, .Width = 150}
    Private cmbCategory As New ComboBox With {.Left = 380, .Top = 36, .Width = 150}
    Private cmbSubGroup As New ComboBox With {.Left = 110, .Top = 64, .Width = 150}
    Private cmbCounter As New ComboBox With {.Left = 380, .Top = 64, .Width = 150}
    Private cmbInvoiceGroup As New ComboBox With {.Left = 110, .Top = 92, .Width = 150, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private chkDiscount As New CheckBox With {.Left = 380, .Top = 92, .Width = 150, .Text = "Discount applicable"}
    Private txtVAT As New TextBox With {.Left = 110, .Top = 120, .Width = 60}
    Private txtServiceTax As New TextBox With {.Left = 290, .Top = 120, .Width = 60}
    Private txtServiceCharge As New TextBox With {.Left = 470, .Top = 120, .Width = 60}
    ''' <summary>
    ''' Editable, so the user can add rows for more sub items; FormLoad creates its columns.
    ''' </summary>
    Private dgvSubItems As New DataGridView With {.Left = 10, .Top = 152, .Width = 560, .Height = 260}
    ''' <summary>
    ''' These labels act as buttons through the Click handlers set in the constructor.
    ''' </summary>
    Private lblNew As New Label With {.Left = 10, .Top = 424, .Width = 80, .Text = "New", .Cursor = Cursors.Hand}
    Private lblUpdate As New Label With {.Left = 100, .Top = 424, .Width = 80, .Text = "Update", .Cursor = Cursors.Hand}
    Private lblExit As New Label With {.Left = 190, .Top = 424, .Width = 80, .Text = "Exit", .Cursor = Cursors.Hand}
    Private lblStatus As New Label With {.Left = 280, .Top = 424, .Width = 290}
    ''' <summary>
    ''' Nothing while the form shows an unsaved item; UpdateItem gives it a new Guid on the first
    ''' save, and SetItem replaces it on every load.
    ''' </summary>
    Private _ItemMAutoID As String = Nothing
    ''' <summary>The callers open it in DORDERO mode: the items it adds are POS items (ItemType.POS_ITEM).</summary>
    Private _Mode As AppEnums.ITEMPOSMODE
    ''' <summary>
    ''' Each row's PriceListTitleID names a grid column "PL" &amp; id, so id 3 is column PL3;
    ''' SetItem and UpdateItem find prices by that name.
    ''' </summary>
    Private _PriceLists As DataTable

    Public Sub New(ByVal Mode As AppEnums.ITEMPOSMODE)
        _Mode = Mode
        Text = "Items"
        ClientSize = New Size(900, 460)
        StartPosition = FormStartPosition.CenterParent
        ' Each caption is {text, left, top}; a label sits 2 px below the top of its control, for
        ' example 10 against the name box's 8.
        For Each MyCaption As String() In {New String() {"Item name", "10", "10"}, New String() {"Group", "10", "38"}, New String() {"Category", "280", "38"},
                                           New String() {"Sub group", "10", "66"}, New String() {"Counter", "280", "66"}, New String() {"Invoice group", "10", "94"},
                                           New String() {"VAT %", "10", "122"}, New String() {"Service tax %", "190", "122"}, New String() {"Serv. charge %", "370", "122"}}
            pnlEdit.Controls.Add(New Label With {.Text = MyCaption(0), .Left = CInt(MyCaption(1)), .Top = CInt(MyCaption(2)), .Width = 95})
        Next
        pnlEdit.Controls.AddRange(New Control() {txtItemName, cmbGroup, cmbCategory, cmbSubGroup, cmbCounter, cmbInvoiceGroup, chkDiscount,
                                                 txtVAT, txtServiceTax, txtServiceCharge, dgvSubItems, lblNew, lblUpdate, lblExit, lblStatus})
        pnlList.Controls.Add(dgvItems)
        pnlList.Controls.Add(txtSearch)
        ' The fill panel is added before the left-docked one, so the left panel is laid out first
        ' and the fill takes the rest; the search box and item grid follow the same order.
        Controls.Add(pnlEdit)
        Controls.Add(pnlList)
        AddHandler Load, AddressOf FormLoad
        AddHandler txtSearch.TextChanged, Sub() ShowItems()
        AddHandler dgvItems.SelectionChanged, AddressOf SelectItem
        ' New clears the form by loading no item.
        AddHandler lblNew.Click, Sub() SetItem(Nothing)
        AddHandler lblUpdate.Click, AddressOf UpdateItem
        AddHandler lblExit.Click, Sub() Close()
        Skin.SkinForm(Me)
        Skin.SkinGrid(dgvItems)
        Skin.SkinGrid(dgvSubItems)
    End Sub

    ''' <summary>The look-up lists and one price column per price list (query 66).</summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Prompts.PopulateCombo(cmbGroup, AppEnums.PromptSeparator.ITEM_GROUP)
            Prompts.PopulateCombo(cmbCategory, AppEnums.PromptSeparator.ITEM_CATEGORY)
            Prompts.PopulateCombo(cmbSubGroup, AppEnums.PromptSeparator.ITEM_CLUB_GROUP)
            Prompts.PopulateCombo(cmbCounter, AppEnums.PromptSeparator.COUNTER_ID)
            objBuffer.PopulateContains(cmbInvoiceGroup, objBuffer.GetInvoiceGroups, "InvoiceGroupTitle", "InvoiceGroupID")
            ' The sub item cells hold the titles of ST_Prompts 2005 (blank is sub item 0).
            dgvSubItems.Columns.Add("SubItem", "Sub item")
            dgvSubItems.Columns.Add("ItemCode", "Code")
            dgvSubItems.Columns.Add("FullItemName", "Full item name")
            _PriceLists = objBuffer.GetPriceLists
            For Each MyRow As DataRow In _PriceLists.Rows
                dgvSubItems.Columns.Add("PL" & MyRow("PriceListTitleID").ToString, MyRow("PriceListTitle").ToString)
            Next
            ' The list loads first, then the form starts empty as a new item.
            ShowItems()
            SetItem(Nothing)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub ShowItems()
        Try
            ' Detached while the list is rebound so that rebinding cannot load an item through
            ' SelectItem; ClearSelection then leaves no row selected.
            RemoveHandler dgvItems.SelectionChanged, AddressOf SelectItem
            ' The search text matches anywhere in the name, so "Tikka" finds "Paneer Tikka". The
            ' left join keeps items whose group has no prompt, shown with a blank group, and the
            ' list is sorted by the group's priority and then by name.
            dgvItems.DataSource = DB.Query("SELECT tblItemM.ItemMAutoID, tblItemM.ItemName AS Item, IFNULL(ItemGroups.PromptTag,'') AS `Group` FROM tblItemM" &
                " LEFT JOIN ST_Prompts AS ItemGroups ON ItemGroups.PromptSeparator=@p0 AND ItemGroups.PromptValue=tblItemM.ItemGroupID" &
                " WHERE tblItemM.IsDeleted=0 AND tblItemM.ItemName LIKE @p1 ORDER BY ItemGroups.PromptPriority, tblItemM.ItemName",
                AppEnums.PromptSeparator.ITEM_GROUP, "%" & txtSearch.Text.Trim & "%")
            dgvItems.Columns("ItemMAutoID").Visible = False
            dgvItems.ClearSelection()
            AddHandler dgvItems.SelectionChanged, AddressOf SelectItem
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub SelectItem(ByVal sender As Object, ByVal e As EventArgs)
        ' Skips the events where a current row exists but is not selected, as after
        ' ClearSelection.
        If dgvItems.CurrentRow Is Nothing OrElse Not dgvItems.CurrentRow.Selected Then Exit Sub
        SetItem(dgvItems.CurrentRow.Cells("ItemMAutoID").Value.ToString)
    End Sub

    ''' <summary>Shows an item and its detail rows; Nothing starts a new item.</summary>
    Private Sub SetItem(ByVal ItemMAutoID As String)
        Try
            _ItemMAutoID = ItemMAutoID
            dgvSubItems.Rows.Clear()
            lblStatus.Text = Nothing
            ' A Nothing id is queried as an empty string, which matches no row, so the new-item
            ' branch runs; an id no longer in tblItemM does the same.
            Dim Master As DataTable = DB.Query("SELECT * FROM tblItemM WHERE ItemMAutoID=@p0", If(ItemMAutoID, ""))
            ' Ordered by SubItemID so that the rows of one sub item are adjacent, which the
            ' grouping loop below depends on.
            Dim Details As DataTable = DB.Query("SELECT * FROM tblItemD WHERE ItemMAutoID=@p0 AND IsDeleted=0 ORDER BY SubItemID, PriceListTitleID", If(ItemMAutoID, ""))
            If Master.Rows.Count = 0 Then
                _ItemMAutoID = Nothing
                txtItemName.Text = Nothing
                ' Twice: under Mono the first clear of a bound list falls back to its first row.
                For i As Integer = 1 To 2
                    cmbGroup.Text = Nothing : cmbCategory.Text = Nothing : cmbSubGroup.Text = Nothing : cmbCounter.Text = Nothing
                Next
                If cmbInvoiceGroup.Items.Count > 0 Then cmbInvoiceGroup.SelectedIndex = 0
                txtVAT.Text = "0" : txtServiceTax.Text = "0" : txtServiceCharge.Text = "0"
                chkDiscount.Checked = True
                ' A new item starts with one row for sub item 0, shown by its prompt title; no row
                ' is added before FormLoad has created the columns.
                If dgvSubItems.Columns.Count > 0 Then dgvSubItems.Rows.Add(New Object() {Prompts.GetTag(0, AppEnums.PromptSeparator.SUB_ITEM)})
                Exit Sub
            End If
            With Master.Rows(0)
                txtItemName.Text = .Item("ItemName").ToString
                cmbGroup.SelectedValue = CInt(.Item("ItemGroupID"))
                cmbCategory.SelectedValue = CInt(.Item("ItemCategoryID"))
                cmbSubGroup.SelectedValue = CInt(.Item("ItemSubGroupID"))
            End With
            If Details.Rows.Count > 0 Then
                With Details.Rows(0)
                    ' Counter, invoice group, taxes and discount come from the first detail row
                    ' only; UpdateItem writes the same values to every detail row of the item.
                    cmbCounter.SelectedValue = CInt(.Item("CounterID"))
                    cmbInvoiceGroup.SelectedValue = CInt(.Item("InvoiceGroupID"))
                    txtVAT.Text = .Item("VATPercentage").ToString
                    txtServiceTax.Text = .Item("ServiceTaxPrecentage").ToString
                    txtServiceCharge.Text = .Item("ServiceChargesPercentage").ToString
                    chkDiscount.Checked = Val(.Item("DiscountApplicable").ToString) <> 0
                End With
            End If
            ' One grid row per sub item, its price on each list in that list's column.
            Dim GridRow As DataGridViewRow = Nothing
            For Each MyRow As DataRow In Details.Rows
                ' A new grid row starts whenever SubItemID changes, and its Tag keeps that id.
                ' Rows (sub 0, list 1, 100), (sub 0, list 2, 120) and (sub 2, list 1, 150) give
                ' two grid rows: the first with 100 and 120, the second with 150 and list 2 blank.
                If GridRow Is Nothing OrElse CInt(GridRow.Tag) <> CInt(MyRow("SubItemID")) Then
                    GridRow = dgvSubItems.Rows(dgvSubItems.Rows.Add(Prompts.GetTag(CInt(MyRow("SubItemID")), AppEnums.PromptSeparator.SUB_ITEM), MyRow("ItemCode").ToString, MyRow("FullItemName").ToString))
                    GridRow.Tag = CInt(MyRow("SubItemID"))
                End If
                ' A price on a list that has no column here is not shown.
                If dgvSubItems.Columns.Contains("PL" & MyRow("PriceListTitleID").ToString) Then GridRow.Cells("PL" & MyRow("PriceListTitleID").ToString).Value = MyRow("Amount").ToString
            Next
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>The sub item title of a grid row, blank for sub item 0.</summary>
    Private Function SubItemTitle(ByVal GridRow As DataGridViewRow) As String
        ' Trimmed and upper-cased, so the duplicate check in UpdateItem ignores case, and a new
        ' sub item title is stored in upper case, "half" becoming HALF.
        Dim MyText As String = If(GridRow.Cells("SubItem").Value, "").ToString.Trim.ToUpper
        ' Sub item 0's own title, in any case, maps back to blank so that PromptID returns 0 for
        ' it.
        If MyText = Prompts.GetTag(0, AppEnums.PromptSeparator.SUB_ITEM).ToUpper Then Return ""
        Return MyText
    End Function

    ''' <summary>The value of a look-up title chosen or typed; a new title is added to ST_Prompts. Blank is 0.</summary>
    Private Function PromptID(ByVal MyText As String, ByVal Separator As Integer) As Integer
        MyText = MyText.Trim
        ' Blank text means no look-up value and adds nothing to ST_Prompts.
        If MyText = Nothing Then Return 0
        ' Only a non-deleted prompt of the same separator with this tag is reused.
        Dim Found As DataTable = DB.Query("SELECT PromptValue FROM ST_Prompts WHERE PromptSeparator=@p0 AND PromptTag=@p1 AND IsDeleted=0", Separator, MyText)
        If Found.Rows.Count > 0 Then Return CInt(Found.Rows(0)(0))
        ' The new value is one above the separator's highest, deleted rows included, so values up
        ' to 7 give 8, and an empty separator gives 1; its priority is set to the same number.
        Dim NewID As Integer = CInt(DB.Scalar("SELECT IFNULL(MAX(PromptValue),0)+1 FROM ST_Prompts WHERE PromptSeparator=@p0", Separator))
        DB.Run("INSERT INTO ST_Prompts (PromptSeparator, PromptValue, PromptTag, PromptPriority, IsDeleted) VALUES (@p0,@p1,@p2,@p1,0)", Separator, NewID, MyText)
        Return NewID
    End Function

    ''' <summary>
    ''' Reads the typed text before refreshing, then repopulates the combo so that a title just
    ''' added is listed, and selects it.
    ''' </summary>
    Private Function PromptID(ByVal MyCombo As ComboBox, ByVal Separator As Integer) As Integer
        Dim MyText As String = MyCombo.Text.Trim
        Dim NewID As Integer = PromptID(MyText, Separator)
        Prompts.PopulateCombo(MyCombo, Separator)
        MyCombo.SelectedValue = NewID
        Return NewID
    End Function

    Private Sub UpdateItem(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Commits the cell being edited so that its value is read below.
            dgvSubItems.EndEdit()
            If Not LiveLine20Functions.ValidateTextInput(txtItemName, "Enter Item Name", lblStatus) Then Exit Sub
            If cmbGroup.Text.Trim = Nothing Then
                LiveLine20Functions.DisplayStatusMessage("Enter Item Group", lblStatus, Color.Red)
                Exit Sub
            End If
            ' Each sub item once, its code not used by another row, and a price on at least one list.
            Dim SubItems As New List(Of String), Codes As New List(Of String), Priced As Boolean = False
            ' All the checks run before anything is written, so a refused save leaves the database
            ' unchanged.
            For Each GridRow As DataGridViewRow In dgvSubItems.Rows
                If GridRow.IsNewRow Then Continue For
                Dim MySubItem As String = SubItemTitle(GridRow)
                Dim MyCode As String = If(GridRow.Cells("ItemCode").Value, "").ToString.Trim
                If SubItems.Contains(MySubItem) Then
                    LiveLine20Functions.DisplayStatusMessage("Sub item twice", lblStatus, Color.Red)
                    Exit Sub
                End If
                ' Codes are checked against the earlier grid rows and against other items' live
                ' detail rows; for a new item the empty id compares against every item. Blank
                ' codes are not checked.
                If MyCode <> Nothing AndAlso (Codes.Contains(MyCode) OrElse CInt(DB.Scalar("SELECT COUNT(*) FROM tblItemD WHERE ItemCode=@p0 AND ItemMAutoID<>@p1 AND IsDeleted=0", MyCode, If(_ItemMAutoID, ""))) > 0) Then
                    LiveLine20Functions.DisplayStatusMessage("Code " & MyCode & " Already Exist", lblStatus, Color.Red)
                    Exit Sub
                End If
                SubItems.Add(MySubItem) : Codes.Add(MyCode)
                For Each MyRow As DataRow In _PriceLists.Rows
                    ' One price in any cell of any row is enough to pass.
                    If If(GridRow.Cells("PL" & MyRow("PriceListTitleID").ToString).Value, "").ToString.Trim <> Nothing Then Priced = True
                Next
            Next
            If Not Priced Then
                LiveLine20Functions.DisplayStatusMessage("Enter a Price", lblStatus, Color.Red)
                Exit Sub
            End If

            ' Resolved only after the checks pass; each call may add a new ST_Prompts row and
            ' refresh its combo.
            Dim GroupID As Integer = PromptID(cmbGroup, AppEnums.PromptSeparator.ITEM_GROUP)
            Dim CategoryID As Integer = PromptID(cmbCategory, AppEnums.PromptSeparator.ITEM_CATEGORY)
            Dim SubGroupID As Integer = PromptID(cmbSubGroup, AppEnums.PromptSeparator.ITEM_CLUB_GROUP)
            Dim CounterID As Integer = PromptID(cmbCounter, AppEnums.PromptSeparator.COUNTER_ID)
            ' With no invoice group selected this gives 0.
            Dim InvoiceGroupID As Integer = CInt(Val(If(cmbInvoiceGroup.SelectedValue, 0).ToString))
            If _ItemMAutoID = Nothing Then
                _ItemMAutoID = Guid.NewGuid.ToString
                ' The insert always sets the POS item type and starts the item as neither dead nor
                ' deleted.
                DB.Run("INSERT INTO tblItemM (ItemMAutoID, ItemName, ItemCategoryID, ItemGroupID, ItemSubGroupID, ItemTypeID, IsDead, IsDeleted) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,0,0)",
                       _ItemMAutoID, txtItemName.Text.Trim, CategoryID, GroupID, SubGroupID, CInt(AppEnums.ItemType.POS_ITEM))
            Else
                DB.Run("UPDATE tblItemM SET ItemName=@p1, ItemCategoryID=@p2, ItemGroupID=@p3, ItemSubGroupID=@p4 WHERE ItemMAutoID=@p0",
                       _ItemMAutoID, txtItemName.Text.Trim, CategoryID, GroupID, SubGroupID)
            End If

            ' A detail row keeps its ItemDAutoID (favourites and order lines refer to it); rows no
            ' longer priced are marked deleted.
            Dim Existing As DataTable = DB.Query("SELECT ItemDAutoID, SubItemID, PriceListTitleID FROM tblItemD WHERE ItemMAutoID=@p0 AND IsDeleted=0", _ItemMAutoID)
            Dim Kept As New List(Of String)
            For Each GridRow As DataGridViewRow In dgvSubItems.Rows
                If GridRow.IsNewRow Then Continue For
                ' Resolved for each row on save, so a new sub item title typed into the grid is
                ' added to ST_Prompts here.
                Dim MySubItemID As Integer = PromptID(SubItemTitle(GridRow), AppEnums.PromptSeparator.SUB_ITEM)
                Dim FullItemName As String = If(GridRow.Cells("FullItemName").Value, "").ToString.Trim
                ' A blank full name defaults to the item name plus a space and the sub item title,
                ' except for sub item 0: Lassi with sub item LARGE gives "Lassi LARGE".
                If FullItemName = Nothing Then
                    FullItemName = txtItemName.Text.Trim
                    If MySubItemID <> 0 Then FullItemName &= " " & Prompts.GetTag(MySubItemID, AppEnums.PromptSeparator.SUB_ITEM)
                End If
                For Each MyRow As DataRow In _PriceLists.Rows
                    Dim Price As String = If(GridRow.Cells("PL" & MyRow("PriceListTitleID").ToString).Value, "").ToString.Trim
                    ' A blank price leaves the sub item off that list; any live row it had is not
                    ' kept and is deleted below.
                    If Price = Nothing Then Continue For
                    ' Filter text such as "SubItemID=2 AND PriceListTitleID=3" finds the live row
                    ' that this cell updates.
                    Dim Rows() As DataRow = Existing.Select("SubItemID=" & MySubItemID & " AND PriceListTitleID=" & MyRow("PriceListTitleID").ToString)
                    Dim ItemDAutoID As String = If(Rows.Length > 0, Rows(0)("ItemDAutoID").ToString, Guid.NewGuid.ToString)
                    ' A missing row is first inserted with only its keys, so the one UPDATE below
                    ' fills new and existing rows alike.
                    If Rows.Length = 0 Then DB.Run("INSERT INTO tblItemD (ItemDAutoID, ItemMAutoID, SubItemID, PriceListTitleID, IsDeleted) VALUES (@p0,@p1,@p2,@p3,0)",
                                                   ItemDAutoID, _ItemMAutoID, MySubItemID, CInt(MyRow("PriceListTitleID")))
                    ' The panel's item-level fields are copied into every detail row; only the
                    ' code, full name and price differ by row.
                    DB.Run("UPDATE tblItemD SET ItemCode=@p1, FullItemName=@p2, Amount=@p3, VATPercentage=@p4, ServiceTaxPrecentage=@p5, ServiceChargesPercentage=@p6," &
                           " InvoiceGroupID=@p7, DiscountApplicable=@p8, CounterID=@p9 WHERE ItemDAutoID=@p0",
                           ItemDAutoID, If(GridRow.Cells("ItemCode").Value, "").ToString.Trim, FullItemName, Val(Price), Val(txtVAT.Text), Val(txtServiceTax.Text), Val(txtServiceCharge.Text),
                           InvoiceGroupID, If(chkDiscount.Checked, 1, 0), CounterID)
                    Kept.Add(ItemDAutoID)
                Next
            Next
            For Each MyRow As DataRow In Existing.Rows
                ' Each live row not written in this save is marked deleted, such as one for a
                ' removed grid row or a cleared price.
                If Not Kept.Contains(MyRow("ItemDAutoID").ToString) Then DB.Run("UPDATE tblItemD SET IsDeleted=1 WHERE ItemDAutoID=@p0", MyRow("ItemDAutoID").ToString)
            Next
            ' The list is refreshed so that a new or renamed item appears, then the saved item is
            ' reloaded from the database.
            Dim SavedID As String = _ItemMAutoID
            ShowItems()
            SetItem(SavedID)
            LiveLine20Functions.DisplayStatusMessage("Saved", lblStatus, Color.Green)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

End Class
