Imports LiveLineD20.DLLObjects
Imports LiveLineD20.LiveLine20Functions

''' <summary>
''' Holds the date range and section choices and builds Analysis20 chart data from them on request.
''' </summary>
Public Class GraphicalAnalysis

#Region "Variables"
    ''' <summary>
    ''' This stays Nothing until InitParameters has run once.
    ''' </summary>
    Private objAnalysis As Analysis20
    Private MyAnalysisParameters As Analysis20.AnalysisParameters
#End Region

#Region "Functions"

    ' / --------------------------------------------------------------
    ' / Function's Summary : Creates the form and applies the skin.
    ' / Created Date       : Sun 15 November 2009
    ' / --------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.ApplySkin()
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Applies the skin to the form and its panels.
    ' / Created Date       : Sun 15 November 2009
    ' / --------------------------------------------------------------
    Private Sub ApplySkin()
        Try
            ' Any skinning error is shown through ShowError and not rethrown, so the constructor
            ' still finishes.
            Skin.SkinForm(Me)
            Skin.SkinTitle(lblTitle)
            Skin.SkinLogo(picLogo)
            Skin.SkinPanel(pnlMain)
            Skin.SkinPanel(pnlGraph)
            chklSection.BackColor = Skin.MySkin.PanelBackGroundColor
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Sets the default dates and sections.
    ' / Created Date       : Tue 15 Sep 2009
    ' / Last Modified Date : Tue 15 Sep 2009
    ' / --------------------------------------------------------------
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim TempDate As DateTime = DB.System_Date ' Gets the present system date.

            ' Going back (Day - 1) days lands on the first of the same month, so 17 Mar 2024
            ' becomes 1 Mar 2024. The time of day is kept, but the format drops it.
            lblFromDate.Text = Format(TempDate.AddDays((TempDate.Day * -1) + 1), "dd MMM yyyy")
            lblToDate.Text = Format(TempDate, "dd MMM yyyy")

            'Populating the sections.
            objBuffer.PopulateContains(chklSection, objBuffer.GetSections, "SectionTitle", "SectionAutoID")

            'Selects the sections default.
            For i As Integer = 0 To chklSection.Items.Count - 1
                ' Every section starts checked, so a chart requested straight away covers all
                ' sections.
                chklSection.SetItemChecked(i, True)
            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Handles the keyboard shortcuts.
    ' / Created Date       : Tue 15 Sep 2009
    ' / Last Modified Date : Tue 15 Sep 2009
    ' / --------------------------------------------------------------
    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape, (Keys.Q And e.Modifiers = Keys.Control)
                    Me.Close()
                Case (Keys.NumPad1 And e.Modifiers = Keys.Control), (Keys.D1 And e.Modifiers = Keys.Control)
                    SelectDate(lblFromDate, Nothing)
                Case (Keys.NumPad2 And e.Modifiers = Keys.Control), (Keys.D2 And e.Modifiers = Keys.Control)
                    SelectDate(lblToDate, Nothing)
                Case Keys.Enter
                Case (Keys.M And e.Modifiers = Keys.Control)
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Intializes the BusinessAnalysis parameters.
    ' / Created Date       : Mon 16 Nov 2009
    ' / Last Modified Date : Mon 16 Nov 2009
    ' / --------------------------------------------------------------
    Private Sub InitParameters()
        Try
            Dim CheckedSectionAutoIDs As String = Nothing
            For Each ListedSection As DataRowView In chklSection.CheckedItems
                ' A separator is added only once an ID has been appended, so the first ID has
                ' none. IDs 3 and 7 give 3','7. With no section checked the value stays Nothing.
                If CheckedSectionAutoIDs <> Nothing Then
                    CheckedSectionAutoIDs &= "','"
                End If
                CheckedSectionAutoIDs &= ListedSection.Row.Item("SectionAutoID")
            Next
            ' The dates go to the analysis as the label text in "dd MMM yyyy" form. Whatever
            ' SelectDate writes into the labels must stay parseable in that form.
            MyAnalysisParameters.FromDate = lblFromDate.Text
            MyAnalysisParameters.ToDate = lblToDate.Text
            MyAnalysisParameters.SectionAutoIDs = CheckedSectionAutoIDs
            ' The analysis object is rebuilt on every call, so it always uses the dates and
            ' sections shown at that moment.
            objAnalysis = New Analysis20(MyAnalysisParameters)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Generates the bar graph data.
    ' / Created Date       : Mon 16 Nov 2009
    ' / Last Modified Date : Mon 16 Nov 2009
    ' / --------------------------------------------------------------
    Private Sub ShowBarGraph()
        Try
            InitParameters()
            Dim BarGraph As DataTable = objAnalysis.GenerateBarGraph
            ' Nothing compared with an Integer means 0, so this exits when the table has no rows.
            If BarGraph.Rows.Count = Nothing Then Exit Sub

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Generates the group pie chart data.
    ' / Created Date       : Mon 16 Nov 2009
    ' / Last Modified Date : Mon 16 Nov 2009
    ' / --------------------------------------------------------------
    Private Sub ShowGroupPieChart()
        Try
            ' This does not call InitParameters, so objAnalysis must already have been built by an
            ' earlier InitParameters call.
            Dim PieChart As DataTable = objAnalysis.GenerateGroupPieChart
            If PieChart.Rows.Count = Nothing Then Exit Sub
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Generates the sub group pie chart data.
    ' / Created Date       : Mon 16 Nov 2009
    ' / Last Modified Date : Mon 16 Nov 2009
    ' / --------------------------------------------------------------
    Private Sub ShowSubGroupPieChart()
        Try
            ' Like the group pie chart, this needs objAnalysis to have been built by
            ' InitParameters first.
            Dim objData As DataTable = objAnalysis.GenerateSubGroupPieChart
            If objData.Rows.Count = Nothing Then Exit Sub
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Opens the date selector form.
    ' / Created Date       : Tue 15 Sep 2009
    ' / Last Modified Date : Tue 15 Sep 2009
    ' / --------------------------------------------------------------
    Private Sub SelectDate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFromDate.Click, lblToDate.Click
        Try
            ' The keyboard shortcuts pass the label itself as sender, so this cast works for both
            ' clicks and keys.
            ApplicationEssential.ModifyDate(CType(sender, Label))
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Functions closing this form.
    ' / Created Date       : Tue 15 Sep 2009
    ' / Last Modified Date : Tue 15 Sep 2009
    ' / --------------------------------------------------------------
    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        Me.Close()
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Generates the bar graph data on request.
    ' / Created Date       : Mon 16 Nov 2009
    ' / Last Modified Date : Mon 16 Nov 2009
    ' / --------------------------------------------------------------
    Private Sub ShowBarChart(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowBarChart.Click
        Try
            InitParameters()
            Dim BarGraph As DataTable = objAnalysis.GenerateBarGraph
            If BarGraph.Rows.Count = Nothing Then Exit Sub

        Catch ex As Exception

        End Try
    End Sub

    ' / --------------------------------------------------------------
    ' / Function's Summary : Generates the pie chart data on request.
    ' / Created Date       : Mon 16 Nov 2009
    ' / Last Modified Date : Mon 16 Nov 2009
    ' / --------------------------------------------------------------
    Private Sub ShowPieCharts(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowPieChart.Click
        Try
            InitParameters()
            Dim PieChart As DataTable = objAnalysis.GenerateGroupPieChart
            If PieChart.Rows.Count = Nothing Then Exit Sub
            If PieChart.Rows.Count = Nothing Then Exit Sub
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
