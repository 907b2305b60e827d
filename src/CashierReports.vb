' Builds a cashier reports form where the user picks one report by radio button and then either
' exports it to CSV or prints it. The report covers the dates and sections held in the analysis
' parameters passed to the constructor. On load, the user combo is filled from a stored query and
' the personal today's report is selected. The CheckedChanged handlers then switch which of the
' Print and Export labels is usable, so the cashier, unsettled-bill and summary options work as
' exports and the two today's options work as prints. ExportToCSV and PrintReports each build a
' new Analysis20 from the shared parameters field, and an option that yields nothing is disabled.
Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions

Public Class CashierReports

    ''' <summary>
    ''' Shared by both report actions. PrintReports overwrites its UserAutoID and
    ''' AuthenticationSignature, and those values remain in the field for any later export.
    ''' </summary>
    Private _AnalysisParameters As Analysis20.AnalysisParameters
    ''' <summary>
    ''' Used only by the today's business report.
    ''' </summary>
    Private _SaleVariation As String = Nothing

    Public Sub New(ByVal MyParameters As Analysis20.AnalysisParameters, ByVal SaleVariation As String)

        'This Call Is Required By The Designer
        InitializeComponent()

        ApplySkin()

        _AnalysisParameters = MyParameters
        _SaleVariation = SaleVariation

    End Sub

    Private Sub ApplySkin()
        DLLObjects.Skin.SkinForm(Me)
        DLLObjects.Skin.SkinPanel(pnlReports)
        DLLObjects.Skin.SkinTitle(lblTitle)
        DLLObjects.Skin.SkinSubTitle(lblSubTitle)
    End Sub

    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            'Sets Sub Title
            lblSubTitle.Text = Format(CDate(_AnalysisParameters.FromDate), "dd MMM") & " - " & Format(CDate(_AnalysisParameters.ToDate), "dd MMM")

            'Populate The Contents
            PopulateContents()

            ' An empty combo means the query returned no users for the period, so the cashier
            ' options are switched off before the default selection is made.
            If cmbUsers.Items.Count = 0 Then
                rbCashier.Checked = False
                rbCashier.Enabled = False
                rbCashierSummaryReport.Enabled = False
                cmbUsers.Enabled = False
            End If

            ' Checking this option fires its CheckedChanged handler, which enables Print and
            ' disables Export for the first view.
            rbMyTodaysReport.Checked = True

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub KeyOperation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            'Sets The Short Keys
            Select Case e.KeyCode
                Case Keys.Escape, e.Modifiers = Keys.Control And Keys.Q
                    Me.Close()

                Case e.Modifiers = Keys.Control And Keys.E
                    ExportToCSV(Nothing, Nothing)

                Case e.Modifiers = Keys.Control And Keys.P
                    PrintReports(Nothing, Nothing)

                ' Enter runs the export, which does nothing for the two today's options because
                ' ExportToCSV falls through to Case Else when none of its three options is
                ' checked.
                Case Keys.Enter
                    'User Just Pressed Enter
                    ExportToCSV(Nothing, Nothing)

            End Select

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub PopulateContents()

        Try
            ' Stored query 40 is a template whose placeholders are replaced with parameter text.
            ' The combo then shows UserTitle and uses UserAutoID as each item's value.
            Dim strQuery As String = DLLObjects.LoadQuery.GetQuery(40)

            strQuery = strQuery.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            strQuery = strQuery.Replace("varFromDate", _AnalysisParameters.FromDate)
            strQuery = strQuery.Replace("varToDate", _AnalysisParameters.ToDate)

            DLLObjects.DB.PopulateCombo(cmbUsers, "ST_UP_UserInfo20", "UserTitle", "UserAutoID", "UserTitle", strQuery)

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub rbCashier_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCashier.CheckedChanged
        cmbUsers.Enabled = rbCashier.Checked
        lblPrint.Enabled = Not rbCashier.Checked
        lblExportToCSV.Enabled = rbCashier.Checked
    End Sub

    ''' <summary>
    ''' Unsettled bills are not per user, so the combo is disabled whether this option is being
    ''' checked or unchecked.
    ''' </summary>
    Private Sub rbUnSettledBill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUnSettledBill.CheckedChanged
        cmbUsers.Enabled = False
        lblPrint.Enabled = Not rbUnSettledBill.Checked
        lblExportToCSV.Enabled = rbUnSettledBill.Checked
    End Sub

    Private Sub rbCashierSummaryReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCashierSummaryReport.CheckedChanged
        cmbUsers.Enabled = False
        lblPrint.Enabled = Not rbCashierSummaryReport.Checked
        lblExportToCSV.Enabled = rbCashierSummaryReport.Checked
    End Sub

    Private Sub ExportToCSV(sender As System.Object, e As System.EventArgs) Handles lblExportToCSV.Click

        Dim dtbExport As New DataTable

        Dim oAnalysis20 As Analysis20
        Dim UserAutoID As String = Nothing
        Dim FileName As String = Nothing

        ' Second header line for the CSV. It is built from both dates with the year included,
        ' unlike the form's sub title.
        Dim Address As String = "Between " & Format(CDate(_AnalysisParameters.FromDate), "dd MMM yyyy") & " to " & _
                                Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & vbCrLf

        Try

            oAnalysis20 = New Analysis20(_AnalysisParameters)

            ' Select Case True runs only the first case whose radio button is checked.
            Select Case True

                Case rbCashier.Checked
                    UserAutoID = cmbUsers.SelectedValue

                    ' With no user chosen, the cashier option is disabled and the selection moves
                    ' to the summary if that is still enabled. No message is shown, and the user
                    ' must export again.
                    If UserAutoID = Nothing Then
                        rbCashier.Checked = False
                        rbCashier.Enabled = False
                        If rbCashierSummaryReport.Enabled Then
                            rbCashierSummaryReport.Checked = True
                        End If
                        Exit Sub
                    End If

                    ' The ampersand in the button text marks a mnemonic and is removed. The
                    ' remaining text names both the file and the report heading.
                    FileName = rbCashier.Text.Replace("&", "")
                    dtbExport = oAnalysis20.GenerateCashier(UserAutoID)

                Case rbUnSettledBill.Checked
                    FileName = rbUnSettledBill.Text.Replace("&", "")
                    dtbExport = oAnalysis20.GenerateUnSettledCashierSummary()

                    ' An empty result disables the option and moves the selection on. Together
                    ' with the other branches this forms a cycle: cashier, then summary, then
                    ' unsettled bills, then cashier again, each step taken only if its target is
                    ' still enabled.
                    If dtbExport.Rows.Count = 0 Then
                        rbUnSettledBill.Checked = False
                        rbUnSettledBill.Enabled = False
                        If rbCashier.Enabled Then
                            rbCashier.Checked = True
                        End If
                        Exit Sub
                    End If

                Case rbCashierSummaryReport.Checked
                    FileName = rbCashierSummaryReport.Text.Replace("&", "")
                    dtbExport = oAnalysis20.GenerateCashierSummary()

                    If dtbExport.Rows.Count = 0 Then
                        rbCashierSummaryReport.Checked = False
                        rbCashierSummaryReport.Enabled = False
                        If rbUnSettledBill.Enabled Then
                            rbUnSettledBill.Checked = True
                        End If
                        Exit Sub
                    End If

                Case Else
                    Exit Sub

            End Select

            ' Only the cashier branch can reach this point with no rows, since the other two exit
            ' earlier. It gets a message box instead of being disabled.
            If dtbExport.Rows.Count = 0 Then
                Dim frm As New LiveLineD20.MessageBox2("No results were found for specified criteria." & vbCrLf & vbCrLf & "Revise dates or other filters applicable and try again.", "No results were found", LiveLineD20.MessageBox2.MessageIcons.Information, _
                                                       bBeep, 10)
                frm.ShowDialog()
                Exit Sub
            End If

            'Export To CSV
            DLLObjects.DB.ExportCSV(dtbExport, FileName & ".CSV", _MyOrganizationTitle & vbCrLf & FileName, Address)

        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub

    Private Sub PrintReports(sender As System.Object, e As System.EventArgs) Handles lblPrint.Click

        Dim MyPrinterDetails As LiveLineD20.Print40.PrinterDetails
        Dim Content As String = Nothing
        Dim MyAnalysis20 As Analysis20

        Try

            ' Today's business is reported for all users, so the user filter is cleared. The other
            ' option restricts the report to the logged-in user.
            If rbTodaysBusiness.Checked Then
                _AnalysisParameters.AuthenticationSignature = Nothing
                _AnalysisParameters.UserAutoID = Nothing
            Else
                _AnalysisParameters.AuthenticationSignature = Nothing
                _AnalysisParameters.UserAutoID = DLLObjects.CurrentUser.UserInfoAutoID
            End If

            ' A new Analysis20 is built after the parameters are changed, so it sees the user
            ' filter chosen above.
            MyAnalysis20 = New Analysis20(_AnalysisParameters)

            Select Case True

                Case rbMyTodaysReport.Checked
                    Content = MyAnalysis20.GenerateTodaysReport(AppEnums.ReportID.TODAYS_CASHIER_REPORT)

                    ' An empty report disables its option with no fallback selection. Unchecking
                    ' it fires the shared handler, which disables Print and enables Export.
                    If Content = Nothing Then
                        rbMyTodaysReport.Checked = False
                        rbMyTodaysReport.Enabled = False
                        Exit Sub
                    End If

                Case rbTodaysBusiness.Checked
                    Content = MyAnalysis20.GenerateTodaysReport(AppEnums.ReportID.TODAYS_BUSINESS_REPORT, _SaleVariation)

                    If Content = Nothing Then
                        rbTodaysBusiness.Checked = False
                        rbTodaysBusiness.Enabled = False
                        Exit Sub
                    End If

                Case Else
                    Exit Sub

            End Select

            'Get Printer Details
            MyPrinterDetails = MyPrint40.GetPrinter(DLLObjects.License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.BILL_PRINT, clsPrinterSettings.REPORT_ID.CASHIER_REPORTS)

            ' With browser printing, the content is previewed instead of being sent to the printer
            ' found above.
            If objSetting.LocalSetting.BrowserPrinting Then
                'Browser Printer - Preview Using IE
                MyBrowserPrint10.Print(Content, True)
            Else
                'Print To Report Printer
                MyPrint40.Print(Content, MyPrinterDetails, 1, True)
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub

    Private Sub CloseForm(sender As System.Object, e As System.EventArgs) Handles lblReturn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles both print-only options. The button raising the event decides the labels, so
    ''' checking either enables Print and disables Export, and unchecking reverses that.
    ''' </summary>
    Private Sub rbMyTodaysReport_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbMyTodaysReport.CheckedChanged, rbTodaysBusiness.CheckedChanged
        lblPrint.Enabled = CType(sender, RadioButton).Checked
        lblExportToCSV.Enabled = Not CType(sender, RadioButton).Checked
    End Sub


End Class
