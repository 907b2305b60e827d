' Lets the user choose one of seven excise or permit reports for the month shown, then either
' exports it as a CSV file or prints the permit summary. The constructor keeps the end date and
' the section list that every report is built from, and passes the radio buttons and action labels
' to ReportLayout.Build for layout. ExportToCSV and PrintReports each build a new ExciseReports
' from the permit group setting, the sections and the date. The key handler and the action labels
' lead to these two methods, and with the permit summary chosen an export request always prints
' instead.
Imports LiveLineD20

''' <summary>
''' Excise and permit reports (F11 on the dashboard) of the month of the dashboard's end date, for
''' the permit-controlled item groups of the outlet, exported to CSV through ExciseReports; the
''' permit summary of that day is the printed report (template 12), Ctrl+P or Print.
''' </summary>
Public Class ExciseReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parsed with CDate wherever a report, the caption or the file header needs it, so it must be
    ''' text that CDate accepts.
    ''' </summary>
    Private _ToDate As String
    ''' <summary>
    ''' Passed to ExciseReports unchanged; the closing balance looks up its location from the text
    ''' before the first apostrophe only.
    ''' </summary>
    Private _SectionAutoIDs As String
    Friend WithEvents rbFLR1A As New RadioButton With {.Text = "FLR-&1A", .Checked = True}
    Friend WithEvents rbFLR3 As New RadioButton With {.Text = "FLR-&3"}
    Friend WithEvents rbFLR4 As New RadioButton With {.Text = "FLR-&4"}
    Friend WithEvents rbFLR5 As New RadioButton With {.Text = "FLR-&5"}
    Friend WithEvents rbPermitSaleSummary As New RadioButton With {.Text = "&Permit Sale Summary"}
    Friend WithEvents rbClosingBalance As New RadioButton With {.Text = "Stock Closing &Balance"}
    Friend WithEvents rbPermitSummary As New RadioButton With {.Text = "Permit &Summary (print)"}
    Friend WithEvents lblExportToCSV As New Label With {.Text = "Export To Excel"}
    Friend WithEvents lblPrint As New Label With {.Text = "Print"}
    Friend WithEvents lblReturn As New Label With {.Text = "Return"}

    Public Sub New(ByVal ToDate As String, ByVal SectionAutoIDs As String)
        _ToDate = ToDate
        _SectionAutoIDs = SectionAutoIDs
        ReportLayout.Build(Me, "Excise Reports", Format(CDate(ToDate), "MMMM yyyy"), _
        New Control() {rbFLR1A, rbFLR3, rbFLR4, rbFLR5, rbPermitSaleSummary, rbClosingBalance, rbPermitSummary}, New Label() {lblExportToCSV, lblPrint, lblReturn})
    End Sub

    ''' <summary>
    ''' Escape closes the form; Enter exports the chosen report, or prints when the permit summary
    ''' is chosen.
    ''' </summary>
    Private Sub KeyOperation(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape, (e.Modifiers = Keys.Control) And Keys.Q
                Me.Close()
            Case (e.Modifiers = Keys.Control) And Keys.E, Keys.Enter
                If rbPermitSummary.Checked Then PrintReports(Nothing, Nothing) Else ExportToCSV(Nothing, Nothing)
            Case (e.Modifiers = Keys.Control) And Keys.P
                PrintReports(Nothing, Nothing)
        End Select
    End Sub

    Private Sub ExportToCSV(ByVal sender As Object, ByVal e As EventArgs) Handles lblExportToCSV.Click
        Dim Result As New DataTable
        Dim FileName As String = Nothing
        Try
            ' Built for each export, so the permit group setting and the dates are taken as they
            ' stand at that moment.
            Dim Excise As New ExciseReports(objSetting.GlobalSetting.PermitRequiredGroupID, _SectionAutoIDs, CDate(_ToDate))
            Select Case True
                Case rbFLR1A.Checked
                    Result = Excise.GenerateFormFLR1A()
                Case rbFLR3.Checked
                    Result = Excise.GenerateFormFLR3()
                Case rbFLR4.Checked
                    Result = Excise.GenerateFormFLR4()
                Case rbFLR5.Checked
                    Result = Excise.GenerateFormFLR5()
                Case rbPermitSaleSummary.Checked
                    ' 999 stands for every price list, 0 for every item group.
                    Result = Excise.GeneratePermitSaleSummaryReport(999, 0)
                ' The balance date is midnight of the day after the end date, so the end date's
                ' own movements count. Appending "" gives an empty location when the section query
                ' returns nothing.
                Case rbClosingBalance.Checked
                    ' The balances at the end of the day, at the sections' location.
                    Result = Excise.GetItemsClosingBalance(CDate(_ToDate).Date.AddDays(1), objSetting.GlobalSetting.PermitRequiredGroupID, _
                    DLLObjects.DB.Scalar("SELECT LocationAutoID FROM tblSection WHERE SectionAutoID=@p0", _SectionAutoIDs.Split("'"c)(0)) & "")
                ' The permit summary has no CSV form, so printing takes over and the export stops.
                Case rbPermitSummary.Checked
                    PrintReports(Nothing, Nothing)
                    Exit Sub
            End Select
            ' The file name and header title come from the checked button's caption without its
            ' access-key ampersand, so "FLR-&1A" gives FLR-1A.CSV.
            For Each Choice As RadioButton In New RadioButton() {rbFLR1A, rbFLR3, rbFLR4, rbFLR5, rbPermitSaleSummary, rbClosingBalance}
                If Choice.Checked Then FileName = Choice.Text.Replace("&", "")
            Next
            ' A missing or empty table shows the no-results message and writes no file.
            If Result Is Nothing OrElse Result.Rows.Count = 0 Then
                ReportLayout.ShowNoResults()
                Exit Sub
            End If
            ' The header has the organization title and the report name on two lines, followed by
            ' the month name and year.
            DLLObjects.DB.ExportCSV(Result, FileName & ".CSV", _MyOrganizationTitle & vbCrLf & FileName, Format(CDate(_ToDate), "MMMM yyyy") & vbCrLf, True, True, True)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>Prints the permit summary of the end date (report printer, or the browser).</summary>
    Private Sub PrintReports(ByVal sender As Object, ByVal e As EventArgs) Handles lblPrint.Click
        Try
            ' Comparing with Nothing also matches an empty string, so an empty report counts as no
            ' results.
            Dim Content As String = New ExciseReports(objSetting.GlobalSetting.PermitRequiredGroupID, _SectionAutoIDs, CDate(_ToDate)).GeneratePermitSummaryReport()
            If Content = Nothing Then
                ReportLayout.ShowNoResults()
                Exit Sub
            End If
            ' The report printer of this machine is looked up before the branch, but only the
            ' non-browser path uses it.
            Dim MyPrinterDetails As Print40.PrinterDetails = MyPrint40.GetPrinter(DLLObjects.License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.REPORT_PRINTER, 12, True)
            ' BrowserPrinting is a local setting, so each machine picks its own output.
            If objSetting.LocalSetting.BrowserPrinting Then
                MyBrowserPrint10.Print(Content, True)
            Else
                MyPrint40.Print(Content, MyPrinterDetails, 1, True)
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles lblReturn.Click
        Me.Close()
    End Sub
End Class
