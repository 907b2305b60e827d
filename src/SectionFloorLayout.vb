' Shows a section's floor plan as a grid of picture boxes and lets the user pick a sale point
' session from it. The chosen SessionAutoID is returned through GetResults after the form closes.
' The constructor builds the fixed grid once. Each load or section change redraws the grid from
' the FloorLayout string, records the drawn cells by name in _FloorLayoutCollection, and colours
' them from the session table. Clicking a laid-out cell, typing a sale point title, or choosing
' from a list sets _Results and closes the form; sections change by paging through default sale
' point sections or by picking one.
Option Explicit On

Imports LiveLineD20

Public Class SectionFloorLayout
    ''' <summary>
    ''' One tooltip instance serves every grid cell; ShowSalePoints sets each cell's text to its
    ''' sale point title and clears it on the next redraw.
    ''' </summary>
    Private MyToolTip As New ToolTip

    Private _SectionAutoID As String = Nothing
    Private _FloorLayout As FloorLayout
    ''' <summary>
    ''' Keyed by grid cell name, each value the raw "name|title|type" layout entry; ShowSalePoints
    ''' uses it to blank cells from the previous draw and LayOutClick uses it to map a clicked cell
    ''' back to its sale point title.
    ''' </summary>
    Private _FloorLayoutCollection As New Collection
    Private _SessionDataTable As DataTable
    Private _Results As MyResults
    Public Structure MyResults
        Dim ReturnValue As String
        Dim ReturnType As DLLObjects.MyReturnType
    End Structure
    Private MyControlCollection As Collection
    ''' <summary>
    ''' Index into the title-sorted list of default sale point sections used by Navigate; it starts
    ''' at 1 whatever section the form opened with, and picking a section from the title does not
    ''' change it.
    ''' </summary>
    Private MyCount As Integer = 1

    ''' <summary>
    ''' Only stores the section and session table; nothing is redrawn until ShowSalePoints runs,
    ''' which happens on Load, so calling this before the form is shown changes the first drawing.
    ''' </summary>
    Public Sub SetSection(ByVal SessionDataTable As DataTable, ByVal SectionAutoID As String)
        Try
            _SectionAutoID = SectionAutoID
            _SessionDataTable = SessionDataTable
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Stays at its default values, with ReturnValue Nothing, when the form closes without a
    ''' selection; callers read it after the form has closed.
    ''' </summary>
    Public ReadOnly Property GetResults() As MyResults
        Get
            Return _Results
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because skinning and SetCanvas use designer controls, and
    ''' SetCanvas sizes the grid from pnlLayout's current size; the section fields are assigned
    ''' afterwards but only read later, from Load.
    ''' </summary>
    Public Sub New(ByVal SessionDataTable As DataTable, ByVal SectionAutoID As String)
        InitializeComponent()
        ApplySkin()
        SetCanvas(CInt(objSetting.GlobalSetting.IconSize))
        _SectionAutoID = SectionAutoID
        _SessionDataTable = SessionDataTable
    End Sub
    Private Sub ApplySkin()
        Try
            DLLObjects.Skin.SkinForm(Me)
            DLLObjects.Skin.SkinLogo(picLogo)
            DLLObjects.Skin.SkinTitle(lblTitle, Nothing)
            txtSelectSalePoint.BackColor = DLLObjects.Skin.MySkin.TextNarrationColor
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ShowSalePoints()
            txtSelectSalePoint.Text = Nothing
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                ' In VB, (e.Modifiers = Keys.Control) is True (-1) or False (0), so And Keys.Q
                ' yields Keys.Q only when Control is held and 0 otherwise, which matches no real
                ' key; the same applies to Ctrl+S and Ctrl+F.
                Case (e.Modifiers = Keys.Control) And Keys.Q, Keys.Escape
                    Close()
                Case (e.Modifiers = Keys.Control) And Keys.S
                    Update()
                Case (e.Modifiers = Keys.Control) And Keys.F
                    SearchSalePoint(Nothing, Nothing)
                Case Keys.PageUp
                    Navigate(lblPrevious, Nothing)
                Case Keys.PageDown
                    Navigate(lblNext, Nothing)
                Case Keys.F3
                    lblTitle_Click(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub ShowSalePoints()
        Try
            DisplayStatusMessage("Loading Layout Please Wait .....", lblStatus, Color.Red, True)
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Cells drawn last time are reset to blank white with no tooltip before the collection
            ' is cleared, so a section with fewer laid-out cells leaves no stale images behind.
            For Each TBTAG As String In _FloorLayoutCollection
                Dim TagArr() As String = TBTAG.Split(CChar("|"))
                Dim PictureBoxName As String = TagArr(0)
                Dim FoundControls() As Control = pnlLayout.Controls.Find(PictureBoxName, True)
                If FoundControls.Length = 0 Then Continue For
                Dim MyPictureBox As PictureBox = CType(FoundControls(0), PictureBox)
                MyPictureBox.Image = Nothing
                MyPictureBox.BackColor = Color.White
                MyToolTip.SetToolTip(MyPictureBox, "")
            Next
            _FloorLayoutCollection.Clear()
            _FloorLayout = New FloorLayout(_SectionAutoID)
            Dim CurrentSection As New Section(_SectionAutoID)
            If _FloorLayout.Layout <> Nothing Then
                ' The layout string holds '#'-separated entries of "cellName|saleTitle|iconType";
                ' only entries with exactly three parts are stored, so only those cells respond to
                ' clicks and get reset on the next draw.
                Dim arr() As String = _FloorLayout.Layout.Split(CChar("#"))
                For Each TBTAG As String In arr '-Loop through Layout Controls
                    Dim TableItems() As String = TBTAG.Split(CChar("|"))
                    If TableItems.Length = 3 Then
                        _FloorLayoutCollection.Add(TBTAG, TableItems(0))
                    End If
                    ' A missing cell name, a short entry or a failed lookup skips just that entry,
                    ' leaving the rest of the layout drawn.
                    Try
                        Dim PictureBoxName As String = TableItems(0)
                        Dim MyPictureBox As PictureBox = CType(pnlLayout.Controls.Find(PictureBoxName, True)(0), PictureBox)
                        Select Case TableItems(2)
                            Case "lblCN"
                                MyPictureBox.Image = My.Resources.CN
                            Case "lblCE"
                                MyPictureBox.Image = My.Resources.CE
                            Case "lblCW"
                                MyPictureBox.Image = My.Resources.CW
                            Case "lblCS"
                                MyPictureBox.Image = My.Resources.CS
                            Case "lblTable"
                                MyPictureBox.Image = My.Resources.TBL
                            Case Else
                                MyPictureBox.Image = Nothing
                        End Select
                        ' Quotes in the title are doubled so the DataTable filter expression stays
                        ' valid; a sale point whose first matching session row is not FREE gets a
                        ' red background, and one with no session row stays white.
                        Dim SessionRows() As DataRow = _SessionDataTable.Select("SectionAutoID='" & _SectionAutoID & "' AND SalePointTitle='" & TableItems(1).Replace("'", "''") & "'")
                        If SessionRows.Length > 0 Then
                            If SessionRows(0)("SalePointStatusID") <> SalePointView.SalePointStatus.FREE Then
                                MyPictureBox.BackColor = Color.Red
                            End If
                        End If
                        MyToolTip.SetToolTip(MyPictureBox, TableItems(1))
                    Catch ex As Exception

                    End Try
                Next
            End If
            lblTitle.Text = objBuffer.GetCaption(objBuffer.GetSections, "SectionAutoID", _SectionAutoID, "SectionTitle", False)
            DisplayStatusMessage("", lblStatus, Color.Green, True)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            DisplayStatusMessage("", lblStatus, Color.Green, True)
            Me.Cursor = Cursors.Default
            ShowError(Err)
        End Try
    End Sub

    Private Sub SetCanvas(Optional ByVal MyIconDimention As Integer = 50)
        MyControlCollection = New Collection
        ' Icons smaller than 25 pixels build no grid at all, so every layout entry later fails its
        ' cell lookup and nothing is drawn.
        If MyIconDimention < 25 Then
            Exit Sub
        End If
        Dim y = 0
        Dim x = 0
        ' CInt rounds the ratio, so a 500x300 panel with 50-pixel icons gives 10 columns and 6
        ' rows, cells lblLayOut0101 to lblLayOut0610, the names the layout string refers to; a
        ' 520-pixel-wide panel gives CInt(10.4) = 10 columns.
        Dim MX As Integer = CInt(pnlLayout.Width / MyIconDimention)
        Dim MY As Integer = CInt(pnlLayout.Height / MyIconDimention)
        For i1 As Integer = 1 To MY
            For i2 As Integer = 1 To MX
                Dim tbName As String = "lblLayOut" & Format(i1, "00") & Format(i2, "00")
                Dim tb As New PictureBox
                tb.Name = tbName
                tb.Size = New Point(MyIconDimention, MyIconDimention)
                tb.Location = New Point(x, y)
                tb.BorderStyle = BorderStyle.None
                tb.BackColor = Color.White
                tb.Parent = pnlLayout
                tb.BringToFront()
                tb.Cursor = Cursors.Hand
                tb.SizeMode = PictureBoxSizeMode.StretchImage
                pnlLayout.Controls.Add(tb)
                AddHandler tb.Click, AddressOf LayOutClick
                ' x steps to the next column's left edge after each cell and returns to 0 at each
                ' new row, while y moves down one icon height.
                x = i2 * (MyIconDimention)
            Next
            x = 0
            y = i1 * (MyIconDimention)
        Next
    End Sub
    ''' <summary>
    ''' Cells not in _FloorLayoutCollection make the Collection lookup throw, and the empty Catch
    ''' turns that into a click that does nothing; a laid-out cell with no session row in this
    ''' section also does nothing.
    ''' </summary>
    Private Sub LayOutClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim MyicPictureBox As PictureBox = CType(sender, PictureBox)
            Dim MyTag() As String = _FloorLayoutCollection(MyicPictureBox.Name).ToString.Split(CChar("|"))
            Dim SessionRows() As DataRow = _SessionDataTable.Select("SectionAutoID='" & _SectionAutoID & "' AND SalePointTitle='" & MyTag(1).Replace("'", "''") & "'")
            If SessionRows.Length = 0 Then
                Exit Sub
            End If
            _Results.ReturnType = DLLObjects.MyReturnType.SingleValue
            _Results.ReturnValue = CStr(SessionRows(0)("SessionAutoID"))
            Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the layout even if the choice is cancelled; MyCount is left alone, so paging
    ''' afterwards continues from the previous index.
    ''' </summary>
    Private Sub lblTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        Try
            Dim dt As DataTable = DLLObjects.DB.FilterDataTable(objBuffer.GetSections, "SectionTypeID=" & AppEnums.SectionType.DEFAULT_SALE_POINT & "", "SectionTitle")
            Dim MyHandler As New ShowChoice("Select Section", ShowChoice.FORM_MODE.CHOICE_MODE, dt, "SectionAutoID", "SectionTitle", True, True, Nothing, False)
            MyHandler.ShowDialog()
            If MyHandler.GetResults.ReturnType = DLLObjects.MyReturnType.SingleValue Then
                _SectionAutoID = MyHandler.GetResults.ReturnValue
                lblTitle.Text = (MyHandler.GetResults.ReturnTitle)
            End If
            ShowSalePoints()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub Navigate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNext.Click, lblPrevious.Click
        Try
            Dim ButtonSender As Label = CType(sender, Label)
            ' The label's Tag gives the step, and the index wraps: with 4 sections, 3 plus 1
            ' becomes 0 and 0 minus 1 becomes 3. With no sections, the index becomes 0 and reading
            ' row 0 throws, which ShowError reports.
            MyCount += ButtonSender.Tag
            Dim dt As DataTable = DLLObjects.DB.FilterDataTable(objBuffer.GetSections, "SectionTypeID=" & AppEnums.SectionType.DEFAULT_SALE_POINT & "", "SectionTitle")
            If MyCount > dt.Rows.Count - 1 Then
                MyCount = 0
            End If
            If MyCount < 0 Then
                MyCount = (dt.Rows.Count - 1)
            End If
            _SectionAutoID = CStr(dt.Rows(MyCount)("SectionAutoID"))
            lblTitle.Text = CStr(dt.Rows(MyCount)("SectionTitle"))

            ShowSalePoints()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub SelectSalePoint(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSelectSalePoint.KeyDown
        Try
            If e.KeyCode <> Keys.Enter Then
                Exit Sub
            End If
            SearchSalePoint(Nothing, Nothing)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub SearchSalePoint(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSearch.Click
        Try
            ' The search covers the whole session table across all sections and matches the
            ' trimmed, upper-cased text exactly; anything other than exactly one match, including
            ' none, opens a chooser over every session showing SalePointAlias.
            Dim SessionRows() As DataRow = _SessionDataTable.Select("SalePointTitle='" & txtSelectSalePoint.Text.Trim.ToUpper.Replace("'", "''") & "'")
            If SessionRows.Length = 1 Then
                _Results.ReturnType = DLLObjects.MyReturnType.SingleValue
                _Results.ReturnValue = CStr(SessionRows(0)("SessionAutoID"))
                Close()
            Else
                Dim MyHandler As New ShowChoice("Select Sale Point", ShowChoice.FORM_MODE.CHOICE_MODE, _SessionDataTable, "SessionAutoID", "SalePointAlias", True, True, Nothing, False)
                MyHandler.ShowDialog()
                If MyHandler.GetResults.ReturnType = DLLObjects.MyReturnType.SingleValue Then
                    _Results.ReturnType = DLLObjects.MyReturnType.SingleValue
                    _Results.ReturnValue = MyHandler.GetResults.ReturnValue
                    Close()
                End If
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        Close()
    End Sub


End Class
