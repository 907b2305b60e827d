''' <summary>
''' Lets the user pick one guest report from a set of radio buttons and export it as a CSV file for
''' the date range and sections carried in an Analysis20.AnalysisParameters object. The constructor
''' stores those parameters, and every later step reads them, so they must be set before the form
''' loads. On load, the subtitle shows the date range, and the alliance combo is filled from a
''' stored query. The individual report option stays usable only when that query returns rows.
''' Export builds an Analysis20 for the checked option and writes the resulting DataTable. An option
''' whose result is empty is disabled, and the selection moves on to another option.
''' </summary>
Public Class GuestReports
    ' Delcare local variables for this form
    Private _AnalysisParameters As Analysis20.AnalysisParameters
    Public Sub New(ByVal MyParameters As Analysis20.AnalysisParameters)
        InitializeComponent()
        ApplySkin()
        ' Assigned here because FormLoad, PopulateContents and ExportToCSV all read these
        ' parameters, and the Load event only fires after construction finishes.
        _AnalysisParameters = MyParameters
    End Sub
    ''' <summary>
    ''' Applies the shared LiveLineD20 look to the form, the report panel and both title labels.
    ''' </summary>
    Private Sub ApplySkin()
        LiveLineD20.DLLObjects.Skin.SkinForm(Me)

        ' skin the panels..
        LiveLineD20.DLLObjects.Skin.SkinPanel(pnlReports)

        ' Skin title
        LiveLineD20.DLLObjects.Skin.SkinTitle(lblTitle)
        LiveLineD20.DLLObjects.Skin.SkinSubTitle(lblSubTitle)

    End Sub
    ''' <summary>
    ''' CDate must accept FromDate and ToDate, or the exception is shown through ShowError and the
    ''' combo is never populated. The subtitle shows each date as day and abbreviated month, joined
    ''' by a dash.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            lblSubTitle.Text = Format(CDate(_AnalysisParameters.FromDate), "dd MMM") & " - " & Format(CDate(_AnalysisParameters.ToDate), "dd MMM")

            ' The combo has to be filled before its item count is checked below.
            PopulateContents()
            ' disable the Prominent REport choice when not allowed.
            If cmbAlliance.Items.Count = 0 Then
                ' With no alliances there is nothing to pass to the individual report, so both the
                ' combo and that option are switched off.
                cmbAlliance.Enabled = False
                rbIndividualProminantReport.Enabled = False
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Escape closes the form and Enter runs the export, just as clicking the export label does.
    ''' Any exception is reported through ShowError rather than propagated.
    ''' </summary>
    Private Sub KeyOperation(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Close the dialog box...
            Select Case e.KeyCode
                Case Keys.Escape, e.Modifiers = Keys.Control And Keys.Q
                    Close()
                Case e.Modifiers = Keys.Control And Keys.E
                    ExportToCSV(Nothing, Nothing)
                Case e.Modifiers = Keys.Control And Keys.P
                    PrintReports(Nothing, Nothing)
                Case Keys.Enter
                    ExportToCSV(Nothing, Nothing)

                Case Else

            End Select
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches stored query 54 and substitutes the literal placeholders varFromDate, varToDate and
    ''' varSectionAutoID with the parameter values by plain text replacement of every occurrence. It
    ''' then fills the combo so that ContactTitle is shown and ContactManagerAutoID becomes
    ''' SelectedValue.
    ''' </summary>
    Private Sub PopulateContents()
        Dim sSQL As String = Nothing

        Try

            sSQL = LiveLineD20.DLLObjects.LoadQuery.GetQuery(54)
            ' Set FROM date
            sSQL = sSQL.Replace("varFromDate", _AnalysisParameters.FromDate)
            ' Set TO date
            sSQL = sSQL.Replace("varToDate", _AnalysisParameters.ToDate)
            ' Set restaurant AutoIDs
            sSQL = sSQL.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)

            ' Populate combo of alliances
            LiveLineD20.DLLObjects.DB.PopulateCombo(Me.cmbAlliance, "ST_ContactManager", "ContactTitle", "ContactManagerAutoID", "ContactTitle", sSQL)

        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the combo usable only while the individual report is chosen. This also runs when
    ''' ExportToCSV changes which option is checked.
    ''' </summary>
    Private Sub rbIndividualProminantReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbIndividualProminantReport.CheckedChanged
        If rbIndividualProminantReport.Checked Then
            cmbAlliance.Enabled = True
        Else
            cmbAlliance.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Select Case True runs the first branch whose radio button is checked, so exactly one report
    ''' is generated per call.
    ''' </summary>
    Private Sub ExportToCSV(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExportToCSV.Click
        Dim DT As New DataTable
        Dim sTitle As String = Nothing
        Dim sPresentedAt As String = "Between " & Format(CDate(_AnalysisParameters.FromDate), "dd MMM yyyy") & " to " & Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & vbNewLine

        Try

            Dim objAnalysis As New Analysis20(_AnalysisParameters)

            Select Case True
                Case rbAPCAnalysis.Checked
                    ' The ampersand mnemonic marker is removed so the button text can serve as
                    ' both file name and report heading.
                    sTitle = rbAPCAnalysis.Text.Replace("&", "")
                    DT = objAnalysis.GenerateAPCAnalysis
                    ' Do not execute when no rows exist
                    If DT.Rows.Count = 0 Then
                        ' An empty result disables this option and checks the next one in a fixed
                        ' cycle: APC, time slab, invoice type, individual, prominent, creditor,
                        ' then back to APC. The next option is checked only if it is still
                        ' enabled. Otherwise nothing stays checked, and the next export falls to
                        ' Case Else.
                        rbAPCAnalysis.Checked = False
                        rbAPCAnalysis.Enabled = False
                        If rbPAXAnalysisTimeSlsb.Enabled Then rbPAXAnalysisTimeSlsb.Checked = True
                        Exit Sub
                    End If
                Case rbPaxAnalysisInvoiceType.Checked
                    sTitle = rbPaxAnalysisInvoiceType.Text.Replace("&", "")
                    DT = objAnalysis.GeneratePaxAnalysisInvoiceType
                    ' Do not execute when no rows exist
                    If DT.Rows.Count = 0 Then
                        rbPaxAnalysisInvoiceType.Checked = False
                        rbPaxAnalysisInvoiceType.Enabled = False
                        If rbIndividualProminantReport.Enabled Then rbIndividualProminantReport.Checked = True
                        Exit Sub
                    End If
                Case rbPAXAnalysisTimeSlsb.Checked
                    sTitle = rbPAXAnalysisTimeSlsb.Text.Replace("&", "")
                    DT = objAnalysis.GeneratePaxAnalysisTimeSlab
                    ' Do not execute when no rows exist
                    If DT.Rows.Count = 0 Then
                        rbPAXAnalysisTimeSlsb.Checked = False
                        rbPAXAnalysisTimeSlsb.Enabled = False
                        If rbPaxAnalysisInvoiceType.Enabled Then rbPaxAnalysisInvoiceType.Checked = True
                        Exit Sub
                    End If
                Case rbProminantReport.Checked
                    sTitle = rbProminantReport.Text.Replace("&", "")
                    DT = objAnalysis.GenerateProminentReport
                    ' Do not execute when no rows exist
                    If DT.Rows.Count = 0 Then
                        rbProminantReport.Checked = False
                        rbProminantReport.Enabled = False
                        If rbCreditorReport.Enabled Then rbCreditorReport.Checked = True
                        Exit Sub
                    End If
                Case rbIndividualProminantReport.Checked
                    sTitle = rbIndividualProminantReport.Text.Replace("&", "")
                    ' SelectedValue is the ContactManagerAutoID bound in PopulateContents.
                    DT = objAnalysis.GenerateIndividualProminantReport(CStr(Me.cmbAlliance.SelectedValue))
                    ' Do not execute when no rows exist
                    If DT.Rows.Count = 0 Then
                        rbIndividualProminantReport.Checked = False
                        rbIndividualProminantReport.Enabled = False
                        If rbProminantReport.Enabled Then rbProminantReport.Checked = True
                        Exit Sub
                    End If
                Case rbCreditorReport.Checked
                    sTitle = rbCreditorReport.Text.Replace("&", "")
                    DT = objAnalysis.GenerateCreditorReport
                    ' Do not execute when no rows exist
                    If DT.Rows.Count = 0 Then
                        rbCreditorReport.Checked = False
                        rbCreditorReport.Enabled = False
                        If rbAPCAnalysis.Enabled Then rbAPCAnalysis.Checked = True
                        Exit Sub
                    End If
                ' Reached when no option is checked, for example after the fallback cycle found
                ' every target disabled.
                Case Else
                    ' Do nothing
                    Exit Sub
            End Select

            ' The file is named after the report title. The header carries the organisation title
            ' and report title on separate lines, followed by the "Between … to …" date line.
            If DT.Rows.Count = 0 Then
                Dim msg As New LiveLineD20.MessageBox2("No results were found for specified criteria." & vbNewLine & vbNewLine & _
                                                      "Revise dates or other filters applicable and try again.", _
                                                      "No results were found", LiveLineD20.MessageBox2.MessageIcons.Information, DefaultModule.bBeep)
                msg.ShowDialog()
            Else
                ' Export the data
                LiveLineD20.DLLObjects.DB.ExportCSV(DT, sTitle & ".CSV", DefaultModule._MyOrganizationTitle & vbNewLine & sTitle, sPresentedAt, True)
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so in the code shown it is reached only from KeyOperation. It
    ''' produces the same CSV export.
    ''' </summary>
    Private Sub PrintReports(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ExportToCSV(Nothing, Nothing)
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Bound to the return label and simply closes the form.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles lblReturn.Click
        Close()
    End Sub


End Class
