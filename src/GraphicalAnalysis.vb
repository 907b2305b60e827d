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
            ShowChart("Sale Per Day", BarGraph)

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
            ShowChart("Group Wise Sale", PieChart)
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
            ShowChart("Club Group Wise Sale", objData)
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
            ClearCharts(False)
            ShowBarGraph()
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
            ClearCharts(True)
            InitParameters()
            ShowGroupPieChart()
            ShowSubGroupPieChart()
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Drawing"
    ' The charts on pnlGraph: a title and a table whose first column names each slice or bar and
    ' whose second column holds its amount.
    Private _Charts As New List(Of KeyValuePair(Of String, DataTable))
    Private _PieCharts As Boolean

    Private Sub ClearCharts(ByVal PieCharts As Boolean)
        _Charts.Clear()
        _PieCharts = PieCharts
        lblStatus.Text = "No results were found for specified criteria."
        pnlGraph.Invalidate()
    End Sub

    Private Sub ShowChart(ByVal Title As String, ByVal Data As DataTable)
        _Charts.Add(New KeyValuePair(Of String, DataTable)(Title, Data))
        lblStatus.Text = Nothing
        pnlGraph.Invalidate()
    End Sub

    Private Sub DrawCharts(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlGraph.Paint
        Dim Colours() As Color = {Color.SteelBlue, Color.Orange, Color.SeaGreen, Color.IndianRed, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray}
        Dim MyFont As New Font("Tahoma", 8)
        Dim Width As Integer = pnlGraph.Width \ Math.Max(1, _Charts.Count)
        For i As Integer = 0 To _Charts.Count - 1
            Dim Area As New Rectangle(i * Width + 10, 10, Width - 20, pnlGraph.Height - 20)
            Dim Data As DataTable = _Charts(i).Value
            e.Graphics.DrawString(_Charts(i).Key, New Font("Tahoma", 10, FontStyle.Bold), Brushes.Black, Area.X, Area.Y)
            Dim Total As Double = 0, Largest As Double = 0
            For Each Row As DataRow In Data.Rows
                Total += Math.Max(0, Val(Row(1).ToString))
                Largest = Math.Max(Largest, Val(Row(1).ToString))
            Next
            If Total <= 0 Then Continue For
            If _PieCharts Then
                Dim Side As Integer = Math.Min(Area.Width \ 2, Area.Height - 40)
                Dim Angle As Single = 0
                For r As Integer = 0 To Data.Rows.Count - 1
                    Dim Value As Double = Math.Max(0, Val(Data.Rows(r)(1).ToString))
                    Dim Sweep As Single = CSng(360 * Value / Total)
                    Using MyBrush As New SolidBrush(Colours(r Mod Colours.Length))
                        e.Graphics.FillPie(MyBrush, Area.X, Area.Y + 30, Side, Side, Angle, Sweep)
                        e.Graphics.FillRectangle(MyBrush, Area.X + Side + 10, Area.Y + 30 + r * 18, 12, 12)
                    End Using
                    e.Graphics.DrawString(Data.Rows(r)(0).ToString & "  " & Format(Value, "0.00") & " (" & Format(100 * Value / Total, "0.0") & "%)", MyFont, Brushes.Black, Area.X + Side + 26, Area.Y + 29 + r * 18)
                    Angle += Sweep
                Next
            Else
                Dim BarWidth As Integer = Math.Min(60, Math.Max(4, (Area.Width - 20) \ Math.Max(1, Data.Rows.Count) - 8))
                Dim Bottom As Integer = Area.Bottom - 20
                For r As Integer = 0 To Data.Rows.Count - 1
                    Dim Value As Double = Val(Data.Rows(r)(1).ToString)
                    Dim BarHeight As Integer = CInt((Bottom - Area.Y - 50) * Math.Max(0, Value) / Largest)
                    Dim X As Integer = Area.X + 10 + r * (BarWidth + 8)
                    e.Graphics.FillRectangle(Brushes.SteelBlue, X, Bottom - BarHeight, BarWidth, BarHeight)
                    e.Graphics.DrawString(Format(Value, "0"), MyFont, Brushes.Black, X, Bottom - BarHeight - 14)
                    e.Graphics.DrawString(Data.Rows(r)(0).ToString, MyFont, Brushes.Black, X, Bottom + 2)
                Next
            End If
        Next
    End Sub
#End Region

End Class
