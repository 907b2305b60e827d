' Lists the non-deleted rows of tblPriceList in a read-only grid and edits one of them in the
' panel below. Loading the form fills the grid. Binding moves the current row, and its
' SelectionChanged reloads that row's PriceList through SetPriceList, so the panel mirrors
' _PriceList. New puts a PriceList built from an empty ID into the panel. Update validates the
' title, rejects a duplicate, copies the panel back into _PriceList, saves it and rebinds the
' grid, keeping the saved row current.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

''' <summary>
''' The price lists of tblPriceList: the list, and a row's title, dates, hours and flags added or
''' changed through the PriceList class.
''' </summary>
Public Class ManagePriceList
    Inherits Form

    ''' <summary>
    ''' Single full-row selection without added rows keeps CurrentRow to the one row that
    ''' SelectPriceList loads.
    ''' </summary>
    Private dgvPriceLists As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Private pnlEdit As New Panel With {.Dock = DockStyle.Bottom, .Height = 120}
    Private txtTitle As New TextBox With {.Left = 110, .Top = 8, .Width = 200}
    Private dtpActivation As New DateTimePicker With {.Left = 110, .Top = 36, .Width = 120, .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy"}
    Private dtpExpiry As New DateTimePicker With {.Left = 330, .Top = 36, .Width = 120, .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy"}
    Private dtpStart As New DateTimePicker With {.Left = 110, .Top = 64, .Width = 90, .Format = DateTimePickerFormat.Custom, .CustomFormat = "HH:mm", .ShowUpDown = True}
    Private dtpEnd As New DateTimePicker With {.Left = 330, .Top = 64, .Width = 90, .Format = DateTimePickerFormat.Custom, .CustomFormat = "HH:mm", .ShowUpDown = True}
    Private chkDefault As New CheckBox With {.Left = 470, .Top = 8, .Text = "Default"}
    Private chkPause As New CheckBox With {.Left = 470, .Top = 36, .Text = "Pause"}
    Private lblNew As New Label With {.Left = 10, .Top = 94, .Width = 80, .Text = "New", .Cursor = Cursors.Hand}
    Private lblUpdate As New Label With {.Left = 100, .Top = 94, .Width = 80, .Text = "Update", .Cursor = Cursors.Hand}
    Private lblExit As New Label With {.Left = 190, .Top = 94, .Width = 80, .Text = "Exit", .Cursor = Cursors.Hand}
    Private lblStatus As New Label With {.Left = 280, .Top = 94, .Width = 300}
    ''' <summary>
    ''' The PriceList shown in the panel and written by Update. It is Nothing until a row is
    ''' selected or New is clicked.
    ''' </summary>
    Private _PriceList As PriceList

    Public Sub New()
        Text = "Price Lists"
        ClientSize = New Size(620, 400)
        StartPosition = FormStartPosition.CenterParent
        KeyPreview = True
        ' Each pair is a caption and its top offset. Expiry and To sit in the right column at Left
        ' 240 and the rest at Left 10, so From gets Top 66, Left 10.
        For Each MyCaption As String() In {New String() {"Title", "10"}, New String() {"Activation", "38"}, New String() {"Expiry", "38"}, New String() {"From", "66"}, New String() {"To", "66"}}
            pnlEdit.Controls.Add(New Label With {.Text = MyCaption(0), .Top = CInt(MyCaption(1)), .Left = If(MyCaption(0) = "Expiry" Or MyCaption(0) = "To", 240, 10), .Width = 90})
        Next
        pnlEdit.Controls.AddRange(New Control() {txtTitle, dtpActivation, dtpExpiry, dtpStart, dtpEnd, chkDefault, chkPause, lblNew, lblUpdate, lblExit, lblStatus})
        Controls.Add(dgvPriceLists)
        Controls.Add(pnlEdit)
        AddHandler Load, Sub() ShowPriceLists()
        AddHandler dgvPriceLists.SelectionChanged, AddressOf SelectPriceList
        ' New replaces _PriceList with a PriceList built from an empty ID, so the next Update
        ' works on that object instead of the selected row.
        AddHandler lblNew.Click, Sub() SetPriceList(New PriceList(""))
        AddHandler lblUpdate.Click, AddressOf UpdatePriceList
        AddHandler lblExit.Click, Sub() Close()
        Skin.SkinForm(Me)
        Skin.SkinGrid(dgvPriceLists)
    End Sub

    Private Sub ShowPriceLists()
        Try
            ' Binding selects the first row, so the list just saved is kept here to be shown again.
            Dim MyPriceListAutoID As String = If(_PriceList Is Nothing, Nothing, _PriceList.PriceListAutoID)
            dgvPriceLists.DataSource = DB.ExecuteQuery("SELECT PriceListAutoID,PriceListTitleID AS ID,PriceListTitle AS Title,ActivationDate AS Activation,ExpiryDate AS Expiry,IsDefault AS `Default`,IsPause AS Pause FROM tblPriceList WHERE IsDeleted=0 ORDER BY PriceListTitleID")
            dgvPriceLists.Columns("PriceListAutoID").Visible = False
            ' The list just saved stays the one shown, so a second Update does not change another list.
            For Each MyRow As DataGridViewRow In dgvPriceLists.Rows
                ' The current cell is set on the visible Title column, because a hidden cell
                ' cannot be made current. Moving it fires SelectionChanged, which reloads the row
                ' from the database.
                If MyRow.Cells("PriceListAutoID").Value.ToString = MyPriceListAutoID Then dgvPriceLists.CurrentCell = MyRow.Cells("Title")
            Next
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub SelectPriceList(ByVal sender As Object, ByVal e As EventArgs)
        ' Rebinding or an empty grid can leave no current row.
        If dgvPriceLists.CurrentRow Is Nothing Then Exit Sub
        ' Every selection builds a fresh PriceList from the row's ID, dropping any unsaved edits
        ' in the panel.
        SetPriceList(New PriceList(dgvPriceLists.CurrentRow.Cells("PriceListAutoID").Value.ToString))
    End Sub

    ''' <summary>
    ''' Shared by New and by selection: it replaces _PriceList and copies every field to the
    ''' controls. A DateTimePicker throws if a date lies outside its MinDate to MaxDate range.
    ''' </summary>
    Private Sub SetPriceList(ByVal MyPriceList As PriceList)
        _PriceList = MyPriceList
        txtTitle.Text = _PriceList.PriceListTitle
        dtpActivation.Value = _PriceList.ActivationDate
        dtpExpiry.Value = _PriceList.ExpiryDate
        dtpStart.Value = _PriceList.StartTime
        dtpEnd.Value = _PriceList.EndTime
        chkDefault.Checked = _PriceList.IsDefault
        ' IsPause is numeric, and any nonzero value checks the box.
        chkPause.Checked = _PriceList.IsPause <> 0
        lblStatus.Text = Nothing
    End Sub

    Private Sub UpdatePriceList(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not LiveLine20Functions.ValidateTextInput(txtTitle, "Enter Price List Title", lblStatus) Then Exit Sub
            If _PriceList Is Nothing Then _PriceList = New PriceList("")
            ' The current ID and the trimmed title go to CheckUnique. A True result stops the save
            ' before any field of _PriceList is touched.
            If DB.CheckUnique("tblPriceList", "PriceListAutoID", _PriceList.PriceListAutoID, "PriceListTitle", txtTitle.Text.Trim) Then
                LiveLine20Functions.DisplayStatusMessage("Already Exist", lblStatus, Color.Red)
                Exit Sub
            End If
            _PriceList.PriceListTitle = txtTitle.Text.Trim
            ' Activation is kept at midnight of the picked day.
            _PriceList.ActivationDate = dtpActivation.Value.Date
            ' Expiry becomes the last second of the picked day: a day D at any time turns into D
            ' at 23:59:59, so the list holds through that whole day.
            _PriceList.ExpiryDate = dtpExpiry.Value.Date.AddDays(1).AddSeconds(-1)
            ' The time pickers show only HH:mm, but their whole value, date part included, is
            ' stored.
            _PriceList.StartTime = dtpStart.Value
            _PriceList.EndTime = dtpEnd.Value
            ' A list without weekdays gets seven 1 characters, while an existing pattern is kept.
            If String.IsNullOrEmpty(_PriceList.WeekDays) Then _PriceList.WeekDays = "1111111"
            _PriceList.IsDefault = chkDefault.Checked
            _PriceList.IsPause = If(chkPause.Checked, 1, 0)
            _PriceList.Update()
            ' The status is written after the reload because reselecting the row runs
            ' SetPriceList, which clears lblStatus.
            ShowPriceLists()
            LiveLine20Functions.DisplayStatusMessage("Saved", lblStatus, Color.Green)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

End Class
