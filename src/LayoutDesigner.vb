' Lets the user paint a floor plan for one section onto a grid of picture boxes and save it as a
' single delimited string. At load, the grid is built from the configured icon size. The section's
' stored layout is then parsed into a collection keyed by cell name and drawn onto the matching
' cells. Clicking a toolbox label picks the current icon type, and clicking a cell writes or
' removes that cell's entry in the shared collection. Saving joins the entries with "#" and hands
' them to FloorLayout.Update, while switching or clearing a section reloads from storage and drops
' unsaved edits.
Imports LiveLineD20
Imports System.Text

Public Class LayoutDesigner
    Private MyToolTip As New ToolTip
    Private _SectionAutoID As String = Nothing
    Private _FloorLayout As FloorLayout
    ''' <summary>
    ''' Holds one entry per painted cell, keyed by the cell's picture box name, with the full
    ''' "name|title|type" string as the value; loading and clicking write it and saving reads it.
    ''' </summary>
    Private _FloorLayoutCollection As New Collection
    ''' <summary>
    ''' Icon type written into new entries; it stays "XX" only until FormLoad selects the blank
    ''' tool.
    ''' </summary>
    Private _MySalePointType As String = "XX"
    Private _SalePointView As SalePointView
    Dim MyImage As Image
    Private _SalePointsDatatable As DataTable
    ''' <summary>
    ''' Index of the current section within the filtered section list, kept between Navigate calls
    ''' and used as the starting point when the current section is not found.
    ''' </summary>
    Dim MyCount As Integer = 1
    ''' <summary>
    ''' Only records the section id; the grid and its contents are built later in FormLoad.
    ''' </summary>
    Public Sub New(ByVal SectionAutoID As String)
        InitializeComponent()
        ApplySkin()
        _SectionAutoID = SectionAutoID
    End Sub

    Private Sub ApplySkin()
        Try
            DLLObjects.Skin.SkinForm(Me)
            DLLObjects.Skin.SkinLogo(picLogo)
            DLLObjects.Skin.SkinTitle(lblTitle, Nothing)
            lblSalePointTitle.ForeColor = DLLObjects.Skin.MySkin.TitleColor
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' Created first because ShowSalePoints reads section and sale point titles through it;
            ' SetCanvas must also run before ShowSalePoints, which only fills picture boxes
            ' already on the panel.
            _SalePointView = New SalePointView(10, DLLObjects.License.Info.LocalMACAddress)
            SetCanvas(objSetting.GlobalSetting.IconSize)
            ShowSalePoints()
            ' Starts with the blank tool selected, so clicks erase cells until another icon is
            ' picked.
            ToolBoxSelect(lblBlank, Nothing)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                ' Converting the Boolean gives -1 (all bits set) when Control is held, so the And
                ' yields the key itself, and otherwise 0; Ctrl+Q or Escape closes, Ctrl+S saves
                ' and Ctrl+D clears.
                Case (CInt(e.Modifiers = Keys.Control) And Keys.Q), Keys.Escape
                    Me.Close()
                Case (CInt(e.Modifiers = Keys.Control) And Keys.S)
                    UpdateTableLayout(Nothing, Nothing)
                Case (CInt(e.Modifiers = Keys.Control) And Keys.D)
                    ClearLayout(Nothing, Nothing)
                Case Keys.PageUp
                    Navigate(lblPrevious, Nothing)
                Case Keys.PageDown
                    Navigate(lblNext, Nothing)
                Case Keys.F2
                    lblSalePointTitle_Click(Nothing, Nothing)
                Case Keys.F3
                    lblTitle_Click(Nothing, Nothing)
            End Select

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub


    Private Sub ShowSalePoints()
        Try
            ' A new collection drops any unsaved edits before the stored layout is reread.
            _FloorLayoutCollection = New Collection
            LiveLine20Functions.DisplayStatusMessage("Loading Layout Please Wait .....", lblStatus, Color.Red, True)
            ' Lets the status label repaint before the blocking load.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            _FloorLayout = New FloorLayout(_SectionAutoID)
            Dim MySection As New Section(_SectionAutoID)

            ' With no stored layout, every cell is simply blanked.
            If _FloorLayout.Layout = Nothing Then
                For Each pic As PictureBox In pnlLayout.Controls
                    Dim MySalePointTitle As String = Nothing
                    pic.Image = Nothing
                    MyToolTip.SetToolTip(pic, "")
                Next
            Else
                Dim oneSectionItem As String
                Dim sections() As String

                Dim oneSection As String = _FloorLayout.Layout
                ' Entries are stored as "cell|title|type" joined by "#" with a trailing "#", so
                ' the empty piece after the last "#" fails the three-part check and is skipped. A
                ' cell name appearing twice makes Add throw, which lands in the outer error
                ' handler.
                For Each oneSectionItem In oneSection.Split("#")
                    sections = oneSectionItem.Split("|")
                    If sections.Length = 3 Then
                        _FloorLayoutCollection.Add(oneSectionItem, sections(0), Nothing, Nothing)
                    End If
                Next

                For Each pic As PictureBox In pnlLayout.Controls
                    Dim MySalePointTitle As String = Nothing
                    pic.Image = Nothing
                    MyToolTip.SetToolTip(pic, "")
                    Try
                        ' The string-key indexer throws for a cell with no entry; that is caught
                        ' and treated as empty.
                        MySalePointTitle = _FloorLayoutCollection(pic.Name)
                    Catch ex As Exception
                        MySalePointTitle = Nothing
                    End Try

                    If MySalePointTitle <> Nothing Then
                        Dim items() As String
                        items = MySalePointTitle.Split("|")
                        ' The third part names the toolbox label whose image is reused; an unknown
                        ' name leaves the cell without an image but still gives it the title as
                        ' tooltip.
                        Dim iconName As String = items(2)

                        If iconName = "lblCN" Then
                            pic.Image = lblCN.Image
                        ElseIf iconName = "lblCE" Then
                            pic.Image = lblCE.Image
                        ElseIf iconName = "lblCW" Then
                            pic.Image = lblCW.Image
                        ElseIf iconName = "lblCS" Then
                            pic.Image = lblCS.Image
                        ElseIf iconName = "lblTable" Then
                            pic.Image = lblTable.Image
                        Else
                            pic.Image = Nothing
                        End If
                        MyToolTip.SetToolTip(pic, items(1))
                    Else
                        pic.Image = Nothing
                        MyToolTip.SetToolTip(pic, "")
                    End If
                Next
            End If

            lblTitle.Text = _SalePointView.GetSectionTitle(_SectionAutoID)
            '-------------------- SHOWING SALE POINT ---------------------
            Dim ListOFSalePoints As DataTable = _SalePointView.GetSalePoints(_SectionAutoID)

            ' The first sale point returned becomes the default title for new placements, or "XX"
            ' when the section has none.
            If ListOFSalePoints.Rows.Count > 0 Then
                lblSalePointTitle.Text = ListOFSalePoints.Rows(0).Item("SalePointTitle")
            Else
                lblSalePointTitle.Text = "XX"
            End If

            LiveLine20Functions.DisplayStatusMessage("", lblStatus, Color.Green, True)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub
    Private Sub SetCanvas(Optional ByVal MyIconDimention As Integer = 50)
        ' Icon sizes below 25 leave the panel without a grid.
        If MyIconDimention < 25 Then Return
        Dim ConfigY = 0
        Dim ConfigX = 0
        ' Assigning the Double quotient to an Integer rounds to nearest, so a 530-pixel panel with
        ' 50-pixel icons gets 11 columns while 520 pixels gets 10.
        Dim TotalColumn As Integer = pnlLayout.Width / MyIconDimention
        Dim TotalRow As Integer = pnlLayout.Height / MyIconDimention

        'Array for Layout Set
        Dim ArrLayout(TotalColumn * TotalRow) As PictureBox

        'Create icon set
        For i = 1 To TotalRow
            For j = 1 To TotalColumn
                ' Names encode row then column with two digits each, so row 3 column 5 gives
                ' lblLayOut0305; these names are the keys stored in the layout string.
                Dim CurrentLayout As String = "lblLayOut" & Format(i, "00") & Format(j, "00")
                ' Each row reuses array slots 1 to TotalColumn; the boxes stay reachable through
                ' the panel's Controls collection.
                ArrLayout(j) = New PictureBox
                ArrLayout(j).Name = CurrentLayout
                ArrLayout(j).Size = New Point(MyIconDimention, MyIconDimention)
                ArrLayout(j).Location = New Point(ConfigX, ConfigY)
                ArrLayout(j).BorderStyle = BorderStyle.None
                ArrLayout(j).BackColor = Color.White
                ArrLayout(j).Parent = pnlLayout
                ArrLayout(j).BringToFront()
                ArrLayout(j).Cursor = Cursors.Hand
                ArrLayout(j).SizeMode = PictureBoxSizeMode.StretchImage
                MyToolTip.SetToolTip(ArrLayout(j), "")
                pnlLayout.Controls.Add(ArrLayout(j))
                AddHandler ArrLayout(j).Click, AddressOf LayOutClick
                AddHandler ArrLayout(j).MouseEnter, AddressOf LayoutMouseEnter
                AddHandler ArrLayout(j).MouseLeave, AddressOf LayoutMouseLeave
                ' The next cell starts one icon width to the right; the outer loop then resets X
                ' and moves down one icon height.
                ConfigX = j * MyIconDimention
            Next
            ConfigX = 0
            ConfigY = i * MyIconDimention
        Next
        lblLayOutSize.Text = TotalColumn.ToString().Trim() + " X " + TotalRow.ToString().Trim()
    End Sub

    ''' <summary>
    ''' Each toolbox label acts as a brush: its image and name become the values LayOutClick paints
    ''' with.
    ''' </summary>
    Private Sub ToolBoxSelect(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCS.Click, lblCN.Click, lblCE.Click, lblCW.Click, lblTable.Click, lblBlank.Click
        Try
            Dim MyLabel As Label = DirectCast(sender, Label)
            MyImage = MyLabel.Image
            _MySalePointType = MyLabel.Name
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the clicked cell's entry with one built from the current brush and sale point
    ''' title.
    ''' </summary>
    Private Sub LayOutClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myPic As PictureBox = DirectCast(sender, PictureBox)
        myPic.Image = MyImage
        myPic.Tag = _MySalePointType
        MyToolTip.SetToolTip(myPic, lblSalePointTitle.Text)
        Dim temp As String = myPic.Name & "|" & lblSalePointTitle.Text & "|" & _MySalePointType

        Try
            ' Removing an absent key throws, which is ignored, so this works for both empty and
            ' filled cells.
            _FloorLayoutCollection.Remove(myPic.Name)
        Catch ex As Exception
        End Try

        Try
            ' The blank tool only removes the entry, so the cell is left out when the layout is
            ' saved.
            If _MySalePointType <> "lblBlank" Then
                _FloorLayoutCollection.Add(temp, myPic.Name, Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Hover highlight; MouseLeave restores the white background every cell starts with.
    ''' </summary>
    Private Sub LayoutMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myPic As PictureBox = DirectCast(sender, PictureBox)
        myPic.BackColor = Color.Yellow
    End Sub
    Private Sub LayoutMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myPic As PictureBox = DirectCast(sender, PictureBox)
        myPic.BackColor = Color.White
    End Sub

    Private Sub UpdateTableLayout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpdate.Click

        Try
            _FloorLayout = New FloorLayout(_SectionAutoID)

            Dim MyStrLayout As New System.Text.StringBuilder
            ' Entries are written in collection order, each followed by "#", e.g.
            ' "lblLayOut0101|Title|lblTable#"; an empty collection saves an empty string.
            For Each TableItem As String In _FloorLayoutCollection
                MyStrLayout.Append(TableItem + "#")
            Next

            _FloorLayout.SectionAutoID = _SectionAutoID
            _FloorLayout.Layout = MyStrLayout.ToString()
            _FloorLayout.Update()

            LiveLine20Functions.DisplayStatusMessage("Floor Layout for """ & lblTitle.Text & """ Updated Successfully.", lblStatus, Color.Green, True)

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub lblTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        Try
            Dim MySections As DataTable = DLLObjects.DB.FilterDataTable(objBuffer.GetSections, "SectionTypeID=" & 0 & "", "SectionTitle")
            Dim MyFrm As New ShowChoice("Select Section", ShowChoice.FORM_MODE.LIST_MODE, MySections, "SectionAutoID", "SectionTitle", True, True, Nothing, False)
            MyFrm.ShowDialog()
            If MyFrm.GetResults.ReturnType = DLLObjects.MyReturnType.OK_CLICKED Then
                _SectionAutoID = MyFrm.GetResults.ReturnValue
                lblTitle.Text = MyFrm.GetResults.ReturnTitle
            End If
            ' Reloads even when the dialog is cancelled, so unsaved placements are discarded
            ' either way.
            ShowSalePoints()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub lblSalePointTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSalePointTitle.Click
        Try
            _SalePointsDatatable = _SalePointView.GetSalePoints(_SectionAutoID)
            ' The value column is SectionAutoID, so a choice replaces the current section id,
            ' while its title becomes the text LayOutClick writes into new entries.
            Dim MyFRM As New ShowChoice("Select Sale Point", ShowChoice.FORM_MODE.LIST_MODE, _SalePointsDatatable, "SectionAutoID", "SalePointTitle")
            MyFRM.ShowDialog()
            If MyFRM.GetResults.ReturnType = DLLObjects.MyReturnType.OK_CLICKED Then
                _SectionAutoID = MyFRM.GetResults.ReturnValue
                lblSalePointTitle.Text = MyFRM.GetResults.ReturnTitle
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub Navigate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPrevious.Click, lblNext.Click
        Try
            Dim MyLabel As Label = DirectCast(sender, Label)
            Dim MySections As DataTable = DLLObjects.DB.FilterDataTable(objBuffer.GetSections, "SectionTypeID=" & 0 & "", "SectionTitle")
            ' Finds the current section's position; if it is absent, MyCount keeps its last value.
            For i As Integer = 0 To MySections.Rows.Count - 1
                If MySections.Rows(i).Item("SectionAutoID").ToString() = _SectionAutoID Then
                    MyCount = i
                    Exit For
                End If
            Next
            ' The label's Tag is added as a step, then the index wraps: past the last row goes to
            ' 0 and below 0 goes to the last row. With 5 sections, a step of 1 from index 4 lands
            ' on 0. With an empty list no row exists, so the row read below throws into the error
            ' handler.
            MyCount += MyLabel.Tag
            If MyCount > MySections.Rows.Count - 1 Then
                MyCount = 0
            End If
            If MyCount > MySections.Rows.Count - 1 Then
                MyCount = 0
            End If
            If MyCount < 0 Then
                MyCount = MySections.Rows.Count - 1
            End If
            _SectionAutoID = MySections.Rows(MyCount).Item("SectionAutoID")
            lblTitle.Text = MySections.Rows(MyCount).Item("SectionTitle")
            ShowSalePoints()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub ClearLayout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClearLayout.Click
        Try
            ' Nothing to clear without a selected section.
            If _SectionAutoID = Nothing Then Return
            Dim MyFRM As New MessageBox2("Do you really want to Clear Layout of '" & lblTitle.Text & "' ?", "Clear Layout", MessageBox2.MessageIcons.Question, bBeep, 10, Nothing, False)
            MyFRM.ShowDialog()
            If MyFRM.GetResults = DLLObjects.MyReturnType.OK_CLICKED Then
                ' _FloorLayout is the object ShowSalePoints created for the current section; the
                ' reload then redraws the grid from whatever remains stored.
                _FloorLayout.Delete(_SectionAutoID)
                ShowSalePoints()
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExit.Click
        Me.Close()
    End Sub
End Class
