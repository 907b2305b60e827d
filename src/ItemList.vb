' Shows the items of one price list in a searchable grid, with prices optionally raised by VAT,
' service tax and service charge. The constructor stores the full item table and a price list ID.
' The Load handler builds the column layout of _FinalTable, copies that layout into dtClone and
' fills _FinalTable with the rows of the current list. Each search refills dtClone from
' _FinalTable, and ShowItemPrices rewrites MyAmount in dtClone from the checkbox states before it
' is bound to the grid. Choosing another price list reloads _FinalTable and reruns the search with
' the current text.
Imports LiveLineD20

Public Class ItemList

    ''' <summary>
    ''' Items of every price list as passed in; LoadItemLists picks out the current list by
    ''' PriceListTitleID.
    ''' </summary>
    Dim _dtItems As DataTable
    ''' <summary>
    ''' Price list being shown; SelectPriceList replaces it.
    ''' </summary>
    Dim _DefaultPriceListID As Integer
    ''' <summary>
    ''' Items of the current price list only, sorted by name, which searches draw from; it has no
    ''' columns until FormLoad adds them.
    ''' </summary>
    Dim _FinalTable As New DataTable
    ''' <summary>
    ''' Current search matches, with the same columns as _FinalTable; the grid shows this table and
    ''' ShowItemPrices updates it.
    ''' </summary>
    Dim dtClone As DataTable
    Public Sub New(ByVal ItemList As DataTable, ByVal DefaultPriceListID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ApplySkin()

        _dtItems = ItemList
        _DefaultPriceListID = DefaultPriceListID

    End Sub

    ''' <summary>
    ''' Preparing the item table and loading the default price list
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lblTitle.Text = "Item List [ " & objBuffer.GetCaption(objBuffer.GetPriceLists, "PriceListTitleID", _DefaultPriceListID, "PriceListTitle", True) & " ]"

            _FinalTable.Columns.Add("ItemDAutoID")
            _FinalTable.Columns.Add("ItemCode")
            _FinalTable.Columns.Add("FullItemName")
            _FinalTable.Columns.Add("MyAmount", Type.GetType("System.Double"))
            _FinalTable.Columns.Add("VATPercentage", Type.GetType("System.Double"))
            _FinalTable.Columns.Add("ServiceTaxPrecentage", Type.GetType("System.Double"))
            _FinalTable.Columns.Add("ServiceChargesPercentage", Type.GetType("System.Double"))
            _FinalTable.Columns.Add("Amount", Type.GetType("System.Double"))

            ' Clone copies the columns but not the rows, so it must follow the Columns.Add calls;
            ' the two tables then share a layout, which ImportRow needs to carry values across.
            dtClone = _FinalTable.Clone()
            LoadItemLists()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#Region "Procedures"
    Private Sub ApplySkin()
        Try

            DLLObjects.Skin.SkinForm(Me)
            DLLObjects.Skin.SkinPanel(pnlMain, Nothing)
            DLLObjects.Skin.SkinTitle(lblTitle, Nothing)
            DLLObjects.Skin.SkinGrid(dgvSearchResult, Nothing)

            DLLObjects.Skin.SkinCellHeader(lblItemCode, Nothing)
            DLLObjects.Skin.SkinCellHeader(lblItemName, Nothing)
            DLLObjects.Skin.SkinCellHeader(lblAmount, Nothing)
            DLLObjects.Skin.SkinSubTitle(lblResultCount, Nothing)

            txtSearch.BackColor = DLLObjects.Skin.MySkin.TextNarrationColor
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Loading Item Lists to Grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadItemLists()
        Try

            ' Both tables are cleared so that a price list change leaves no rows from the old
            ' list; SelectPriceList reruns the search to refill dtClone.
            _FinalTable.Rows.Clear()
            dtClone.Rows.Clear()

            Dim itemRow As DataRow
            Dim iRows As DataRow
            ' Filters and sorts in one call; for ID 3 the filter is "PriceListTitleID=3" and rows
            ' come back ordered by FullItemName.
            For Each iRows In _dtItems.Select("PriceListTitleID=" & _DefaultPriceListID & "", "FullItemName")
                itemRow = _FinalTable.NewRow

                itemRow("ItemDAutoID") = iRows("ItemDAutoID").ToString()
                itemRow("FullItemName") = iRows("FullItemName").ToString()
                itemRow("ItemCode") = iRows("ItemCode").ToString()

                ' MyAmount starts equal to Amount; Val reads the leading number, so "12.5abc"
                ' gives 12.5 and a blank or non-numeric value gives 0.
                itemRow("MyAmount") = Val(iRows("Amount").ToString())

                itemRow("VATPercentage") = Val(iRows("VATPercentage").ToString())
                itemRow("ServiceTaxPrecentage") = Val(iRows("ServiceTaxPrecentage").ToString())
                itemRow("ServiceChargesPercentage") = Val(iRows("ServiceChargesPercentage").ToString())

                itemRow("Amount") = Val(iRows("Amount").ToString())

                _FinalTable.Rows.Add(itemRow)

            Next
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Calling Various Keys
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub KeyOperations(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Up and Down send focus to the grid just as F4 does.
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
                Case Keys.F3
                    txtSearch.Focus()
                Case Keys.F4
                    dgvSearchResult.Focus()
                Case Keys.Up, Keys.Down
                    dgvSearchResult.Focus()
                Case Keys.F5
                    ' F5 opens the same price list chooser as clicking the title.
                    SelectPriceList(Nothing, Nothing)
            End Select
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Cloing the Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblReturn.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Searching Item
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SearchItems(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        Try

            dtClone.Rows.Clear()

            ' In VB, comparing a String with Nothing treats Nothing as an empty string, so blank
            ' or whitespace-only text binds the cleared dtClone and stops.
            If txtSearch.Text.Trim = Nothing Then
                dgvSearchResult.DataSource = dtClone
                lblResultCount.Text = dgvSearchResult.RowCount.ToString
                Exit Sub
            End If


            ' Exact code match is tried first, with single quotes doubled so they cannot close the
            ' literal; the result is used only when exactly one row matches, and zero or several
            ' matches fall through to the name search.
            Dim collRows As DataRow() = _FinalTable.Select("ItemCode='" & txtSearch.Text.Trim.ToString().Replace("'", "''") & "'")
            If collRows.Length = 1 Then
                dtClone.ImportRow(collRows(0))
            Else
                ' Name search matches anywhere in the name. Wildcards are bracketed first and
                ' quotes doubled after, so "50%" gives the filter FullItemName LIKE '%50[%]%'.
                collRows = _FinalTable.Select("FullItemName LIKE '%" & EscapeLikeText(txtSearch.Text.Trim.ToString()).Replace("'", "''") & "%'")
                Dim collRow As DataRow
                For Each collRow In collRows
                    dtClone.ImportRow(collRow)
                Next
            End If

            ' ShowItemPrices changes dtClone in place and returns it, so tbl and dtClone are the
            ' same table.
            Dim tbl As DataTable = ShowItemPrices(dtClone)
            dgvSearchResult.DataSource = tbl
            lblResultCount.Text = dgvSearchResult.RowCount.ToString()


        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub


    Private Sub SelectPriceList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.Click

        Try
            Dim objChoice As New ShowChoice("Select Price List", LiveLineD20.ShowChoice.FORM_MODE.SIMPLE, objBuffer.GetPriceLists, "PriceListTitleID", "PriceListTitle", False, True, Nothing, False)
            objChoice.ShowDialog()
            ' Only a DROP_DOWN result counts as a choice; any other result keeps the current list.
            If objChoice.GetResults.ReturnType = DLLObjects.MyReturnType.DROP_DOWN Then
                _DefaultPriceListID = CInt(objChoice.GetResults.ReturnValue)
                lblTitle.Text = "Item List [ " & objBuffer.GetCaption(objBuffer.GetPriceLists, "PriceListTitleID", _DefaultPriceListID, "PriceListTitle", True) & " ]"
                LoadItemLists()
                ' Reruns the current search so that the results come from the new list.
                SearchItems(Nothing, Nothing)
            End If

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub


    ''' <summary>
    ''' This procedure is firing when checker checked state changed! This will caclulate 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StateCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVAT.CheckedChanged, chkServiceTax.CheckedChanged, chkServiceCharge.CheckedChanged
        Try

            Dim chkButton As CheckBox = CType(sender, CheckBox)

            If chkButton.Checked = True Then
                chkButton.BackColor = Color.Green
                chkButton.ForeColor = Color.White
            Else
                chkButton.BackColor = Color.Red
                chkButton.ForeColor = Color.White
            End If

            ' Checkbox events can fire before the Load handler has created dtClone.
            If dtClone Is Nothing Then Exit Sub

            Dim tbl As DataTable = ShowItemPrices(dtClone)
            dgvSearchResult.DataSource = tbl
            lblResultCount.Text = dgvSearchResult.RowCount.ToString()


        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' If Checked, this function will caclulate and show to final grid
    ''' </summary>
    ''' <param name="ItemFilterTable"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowItemPrices(ByVal ItemFilterTable As DataTable) As DataTable
        Try
            For Each TmpRow As DataRow In ItemFilterTable.Rows
                Dim tmpAmnt As Double = 0.0
                ' VAT assigns and the other two add, and each percentage applies to the base
                ' Amount with no compounding: Amount 100, VAT 5 and service tax 10 give 5 + 10 =
                ' 15, so MyAmount is 115. With no box checked, MyAmount falls back to Amount.
                If chkVAT.Checked = True Then tmpAmnt = TmpRow("Amount") * TmpRow("VATPercentage") * 0.01
                If chkServiceTax.Checked = True Then tmpAmnt += TmpRow("Amount") * TmpRow("ServiceTaxPrecentage") * 0.01
                If chkServiceCharge.Checked = True Then tmpAmnt += TmpRow("Amount") * TmpRow("ServiceChargesPercentage") * 0.01
                TmpRow("MyAmount") = TmpRow("Amount") + tmpAmnt
            Next

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
        ' The table is returned even when an error stops the loop, in which case only the earlier
        ' rows have been recalculated.
        Return ItemFilterTable
    End Function

    ''' <summary>
    ''' Wraps the characters that LIKE treats specially in brackets so they match literally
    ''' </summary>
    Friend Shared Function EscapeLikeText(ByVal text As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In text
            ' Brackets, * and % each get their own bracket pair, so "a*b" becomes "a[*]b".
            If ch = "["c OrElse ch = "]"c OrElse ch = "*"c OrElse ch = "%"c Then
                sb.Append("[").Append(ch).Append("]")
            Else
                sb.Append(ch)
            End If
        Next
        Return sb.ToString()
    End Function
#End Region

End Class
