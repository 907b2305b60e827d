' Shows a report picker for a date range and section set, and exports the chosen report to a CSV
' file. The constructor stores the analysis parameters. On load, the form fills two combos from
' stored queries and turns off options that have nothing to list. The radio-button handlers switch
' the merge and day-wise checkboxes on or off to suit the selected report. Export builds an
' Analysis20 from the same parameters and calls the generator for the first checked radio button.
' An empty result disables that option and moves the selection to the next report in a fixed
' cycle.
Imports LiveLineD20

Public Class CollectionReports

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set once in the constructor. It supplies the date range and section IDs to every query
    ''' placeholder, the subtitle and each Analysis20 instance.
    ''' </summary>
    Private _AnalysisParameters As Analysis20.AnalysisParameters
    Public Sub New(ByVal MyParameters As Analysis20.AnalysisParameters)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ApplySkin()
        ' FormLoad, GetSettlementType and PopulateComboWithQuery all read this field, so it must
        ' be set before the form is shown.
        _AnalysisParameters = MyParameters
    End Sub

    ''' <summary>
    ''' Applies the shared skin to the form, the report panel and both title labels.
    ''' </summary>
    Private Sub ApplySkin()
        DLLObjects.Skin.SkinForm(Me)
        DLLObjects.Skin.SkinPanel(pnlReports)
        DLLObjects.Skin.SkinTitle(lblTitle)
        DLLObjects.Skin.SkinSubTitle(lblSubTitle)
    End Sub

    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        Try
            ' FromDate and ToDate go through CDate, so they must hold parseable dates. A range of
            ' 1 to 31 March shows as "01 Mar - 31 Mar", with no year.
            lblSubTitle.Text = Format(CDate(_AnalysisParameters.FromDate), "dd MMM") & " - " & Format(CDate(_AnalysisParameters.ToDate), "dd MMM")
            ' The combos must be filled before their item counts are checked below.
            PopulateContents()
            ' With no payment types in the range, the bill statement option is unusable, so it is
            ' disabled and the groupwise report is preselected.
            If cmbBillStatement.Items.Count = 0 Then
                rbBillStatement.Checked = False
                rbBillStatement.Enabled = False
                cmbBillStatement.Enabled = False
                rbGroupwiseReport.Checked = True
            End If

            If cmbInvoiceGroup.Items.Count = 0 Then
                rbInvoiceGroupwiseCollection.Enabled = False
                cmbInvoiceGroup.Enabled = False
            End If

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Escape and Ctrl+Q close the form, Ctrl+E and Enter export, and Ctrl+P goes through
    ''' PrintReports. In each Ctrl case, the Boolean comparison becomes -1 when Ctrl is held, so And
    ''' leaves the key code to match. Otherwise it becomes 0, which matches no pressed key.
    ''' </summary>
    Private Sub KeyOperation(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape, (e.Modifiers = Keys.Control) And Keys.Q
                    Me.Close()
                Case (e.Modifiers = Keys.Control) And Keys.E
                    ExportToCSV(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.P
                    PrintReports(Nothing, Nothing)
                Case Keys.Enter
                    ExportToCSV(Nothing, Nothing)
            End Select
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Both combos are filled here, and FormLoad then reads their item counts.
    ''' </summary>
    Private Sub PopulateContents()
        Try
            ' The stored query must return DisplayMember and ValueMember columns, which become the
            ' combo's text and value.
            PopulateComboWithQuery(cmbInvoiceGroup, 19)
            GetSettlementType()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Builds the payment-type list for the bill statement combo from the settlement totals. Each
    ''' value is the name of a payment column, and ExportToCSV passes it on as the report filter.
    ''' </summary>
    Private Sub GetSettlementType()
        Dim Query As String = Nothing
        Dim Result As DataTable
        Dim dt As New DataTable
        Try
            Query = DLLObjects.LoadQuery.GetQuery(59)
            ' Placeholders are swapped in as plain text, the same way as in
            ' PopulateComboWithQuery.
            Query = Query.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            Query = Query.Replace("varFromDate", _AnalysisParameters.FromDate)
            Query = Query.Replace("varToDate", _AnalysisParameters.ToDate)
            Result = DLLObjects.DB.ExecuteQuery(Query)
            dt.Columns.Add("DisplayMember")
            dt.Columns.Add("ValueMember")

            Dim dr As DataRow
            ' Each result row adds one entry per payment column whose amount is above zero. For
            ' example, a row with PaidCashAmount 500, PaidCoupon 0 and PaidCreditCard 200 adds
            ' "Cash" and "Credit Card" only. If the query returns several rows, the same payment
            ' type can appear more than once.
            For Each dr1 As DataRow In Result.Rows
                If dr1("PaidCashAmount") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Cash"
                    dr.Item("ValueMember") = "PaidCashAmount"
                    dt.Rows.Add(dr)
                End If
                If dr1("PaidCreditCard") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Credit Card"
                    dr.Item("ValueMember") = "PaidCreditCard"
                    dt.Rows.Add(dr)
                End If
                If dr1("PaidRoomService") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Room Service"
                    dr.Item("ValueMember") = "PaidRoomService"
                    dt.Rows.Add(dr)
                End If
                If dr1("PaidMembershipCard") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Membership Card"
                    dr.Item("ValueMember") = "PaidMembershipCard"
                    dt.Rows.Add(dr)
                End If
                If dr1("PaidCoupon") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Coupon"
                    dr.Item("ValueMember") = "PaidCoupon"
                    dt.Rows.Add(dr)
                End If
                If dr1("PaidCreditOnly") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Credit Only"
                    dr.Item("ValueMember") = "PaidCreditOnly"
                    dt.Rows.Add(dr)
                End If
                If dr1("PaidComplementary") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Complementary"
                    dr.Item("ValueMember") = "PaidComplementary"
                    dt.Rows.Add(dr)
                End If
                If dr1("PaidOtherAmount") > 0 Then
                    dr = dt.NewRow
                    dr.Item("DisplayMember") = "Other Amount"
                    dr.Item("ValueMember") = "PaidOtherAmount"
                    dt.Rows.Add(dr)
                End If
            Next
            ' If the query fails, the catch runs before this line, so the combo stays empty and
            ' FormLoad disables the bill statement option.
            cmbBillStatement.DataSource = dt
            cmbBillStatement.DisplayMember = "DisplayMember"
            cmbBillStatement.ValueMember = "ValueMember"

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Loads any combo from a stored query by ID, using the same placeholder replacement as
    ''' GetSettlementType. On error, the combo keeps its previous contents.
    ''' </summary>
    Private Sub PopulateComboWithQuery(ByVal sComboName As ComboBox, ByVal iQueryID As Integer)
        Dim Query As String = Nothing
        Dim Result As DataTable

        Try
            Query = DLLObjects.LoadQuery.GetQuery(iQueryID)
            Query = Query.Replace("varSectionAutoID", _AnalysisParameters.SectionAutoIDs)
            Query = Query.Replace("varFromDate", _AnalysisParameters.FromDate)
            Query = Query.Replace("varToDate", _AnalysisParameters.ToDate)
            Result = DLLObjects.DB.ExecuteQuery(Query)
            sComboName.DataSource = Result
            sComboName.DisplayMember = "DisplayMember"
            sComboName.ValueMember = "ValueMember"
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Each CheckedChanged handler runs both when its button is checked and when it is unchecked,
    ''' so the states are taken from the button's own Checked value.
    ''' </summary>
    Private Sub rbCollectionReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBillStatement.CheckedChanged
        chkMergeSection.Enabled = Not rbBillStatement.Checked
        chkDayWiseMenuItem.Enabled = rbBillStatement.Checked
        chkMergeSection.Checked = False
        cmbBillStatement.Enabled = True
    End Sub

    ''' <summary>
    ''' Merging and day-wise grouping are both offered for the groupwise report. The payment-type
    ''' combo applies only to the bill statement.
    ''' </summary>
    Private Sub rbGroupwiseReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGroupwiseReport.CheckedChanged
        chkMergeSection.Enabled = rbGroupwiseReport.Checked
        chkDayWiseMenuItem.Enabled = rbGroupwiseReport.Checked
        cmbBillStatement.Enabled = False
    End Sub

    Private Sub rbSubGroupwiseReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSubGroupwiseReport.CheckedChanged
        chkMergeSection.Enabled = rbSubGroupwiseReport.Checked
        chkDayWiseMenuItem.Enabled = rbSubGroupwiseReport.Checked
        cmbBillStatement.Enabled = False
    End Sub

    ''' <summary>
    ''' The tax report offers merging but no day-wise split, so the day-wise box is also cleared to
    ''' keep a stale tick out of the export.
    ''' </summary>
    Private Sub rbTaxReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTaxReport.CheckedChanged
        chkMergeSection.Enabled = rbTaxReport.Checked
        chkDayWiseMenuItem.Enabled = Not rbTaxReport.Checked
        chkDayWiseMenuItem.Checked = False
        cmbBillStatement.Enabled = False
    End Sub

    ''' <summary>
    ''' The item-detail report takes no options, so both checkboxes are cleared and disabled.
    ''' </summary>
    Private Sub rbCollectionReportwithItemDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCollectionReportwithItemDetails.CheckedChanged
        chkMergeSection.Enabled = Not rbCollectionReportwithItemDetails.Checked
        chkDayWiseMenuItem.Enabled = Not rbCollectionReportwithItemDetails.Checked
        chkDayWiseMenuItem.Checked = False
        chkMergeSection.Checked = False
        cmbBillStatement.Enabled = False
    End Sub

    ''' <summary>
    ''' The invoice-group combo is enabled only while this report is selected. Day-wise is offered,
    ''' but merging is not.
    ''' </summary>
    Private Sub rbInvoiceGroupwiseCollection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbInvoiceGroupwiseCollection.CheckedChanged
        chkMergeSection.Enabled = Not rbInvoiceGroupwiseCollection.Checked
        chkDayWiseMenuItem.Enabled = rbInvoiceGroupwiseCollection.Checked
        cmbInvoiceGroup.Enabled = rbInvoiceGroupwiseCollection.Checked
        chkDayWiseMenuItem.Checked = False
        chkMergeSection.Checked = False
        cmbBillStatement.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs the generator for the first checked radio button in the Select order and writes the
    ''' result as CSV. The Print button, Ctrl+P, Ctrl+E and Enter all come here.
    ''' </summary>
    Private Sub ExportToCSV(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExportToCSV.Click
        Dim bIsByDay As Boolean = False
        Dim bIsByDayGroup As Boolean = False
        Dim bIsMerged As Boolean = False
        Dim bIsMergedSubGroup As Boolean = False
        Dim bIsTaxMerge As Boolean = False

        Dim DayDetail As String
        Dim Result As New DataTable
        Dim FileName As String = Nothing
        Dim AnalysisTool As Analysis20
        Dim Msg As MessageBox2
        ' This text is passed to ExportCSV along with the table. For 1 March to 31 March 2024 it
        ' reads "Between 01 Mar 2024 to 31 Mar 2024".
        DayDetail = "Between " & Format(CDate(_AnalysisParameters.FromDate), "dd MMM yyyy") & " to " & Format(CDate(_AnalysisParameters.ToDate), "dd MMM yyyy") & vbCrLf
        Try
            AnalysisTool = New Analysis20(_AnalysisParameters)
            ' Select Case True takes the first case whose radio button is checked. With none
            ' checked, Case Else exits without exporting.
            Select Case True
                Case rbBillStatement.Checked
                    If chkDayWiseMenuItem.Checked Then
                        bIsByDay = True
                    End If
                    ' Removing "&" drops the mnemonic marker from the button text, so "&Bill
                    ' Statement" becomes the file name "Bill Statement".
                    FileName = rbBillStatement.Text.Replace("&", "")
                    ' SelectedValue is a payment column name such as "PaidCashAmount", which comes
                    ' from GetSettlementType.
                    Result = AnalysisTool.GenerateCollectionReport(bIsByDay, cmbBillStatement.SelectedValue)
                    ' An empty result disables this option and checks the next one in the cycle:
                    ' bill statement, groupwise, subgroup, tax, item details, invoice group, then
                    ' back to bill statement. Checking the next button fires its handler, which
                    ' resets the checkboxes. The user has to export again to run it.
                    If Result.Rows.Count = 0 Then
                        rbBillStatement.Checked = False
                        rbBillStatement.Enabled = False
                        If rbGroupwiseReport.Enabled Then rbGroupwiseReport.Checked = True
                        Exit Sub
                    End If
                Case rbGroupwiseReport.Checked
                    If chkMergeSection.Checked Then
                        bIsMerged = True
                    End If
                    If chkDayWiseMenuItem.Checked Then
                        bIsByDayGroup = True
                    End If
                    FileName = rbGroupwiseReport.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateGroupCollectionReport(bIsMerged, bIsByDayGroup)
                    If Result.Rows.Count = 0 Then
                        rbGroupwiseReport.Checked = False
                        rbGroupwiseReport.Enabled = False
                        If rbSubGroupwiseReport.Enabled Then rbSubGroupwiseReport.Checked = True
                        Exit Sub
                    End If
                Case rbSubGroupwiseReport.Checked
                    If chkMergeSection.Checked Then
                        bIsMergedSubGroup = True
                    End If
                    If chkDayWiseMenuItem.Checked Then
                        bIsByDayGroup = True
                    End If
                    FileName = rbSubGroupwiseReport.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateSubGroupCollectionReport(bIsMergedSubGroup, bIsByDayGroup)
                    If Result.Rows.Count = 0 Then
                        rbSubGroupwiseReport.Checked = False
                        rbSubGroupwiseReport.Enabled = False
                        If rbTaxReport.Enabled Then rbTaxReport.Checked = True
                        Exit Sub
                    End If
                Case rbTaxReport.Checked
                    If chkMergeSection.Checked Then
                        bIsTaxMerge = True
                    End If
                    FileName = rbTaxReport.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateTaxCollectionReport(bIsTaxMerge)
                    If Result.Rows.Count = 0 Then
                        rbTaxReport.Checked = False
                        rbTaxReport.Enabled = False
                        If rbCollectionReportwithItemDetails.Enabled Then rbCollectionReportwithItemDetails.Checked = True
                        Exit Sub
                    End If

                Case rbCollectionReportwithItemDetails.Checked
                    FileName = rbCollectionReportwithItemDetails.Text.Replace("&", "")
                    Result = AnalysisTool.GenerateCollectionWithItemDetails()
                    If Result.Rows.Count = 0 Then
                        rbCollectionReportwithItemDetails.Checked = False
                        rbCollectionReportwithItemDetails.Enabled = False
                        If rbInvoiceGroupwiseCollection.Enabled Then rbInvoiceGroupwiseCollection.Checked = True
                        Exit Sub
                    End If
                Case rbInvoiceGroupwiseCollection.Checked
                    If chkDayWiseMenuItem.Checked Then
                        bIsByDayGroup = True
                        ' The invoice group's name is added to the file name only for the day-wise
                        ' variant.
                        FileName = rbInvoiceGroupwiseCollection.Text.Replace("&", "") & " [" & cmbInvoiceGroup.Text & " ]"
                    Else
                        FileName = rbInvoiceGroupwiseCollection.Text.Replace("&", "")
                    End If

                    ' SelectedValue is the ValueMember of the invoice-group row that was filled by
                    ' the stored query in PopulateContents.
                    Result = AnalysisTool.GenerateInvoiceGroupWiseCollectionReport(cmbInvoiceGroup.SelectedValue, bIsByDayGroup)
                    If Result.Rows.Count = 0 Then
                        rbInvoiceGroupwiseCollection.Checked = False
                        rbInvoiceGroupwiseCollection.Enabled = False
                        If rbBillStatement.Enabled Then rbBillStatement.Checked = True
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select
            If Result.Rows.Count = 0 Then
                Msg = New MessageBox2("No results were found for specified criteria." & vbCrLf & vbCrLf & _
                "Revise dates or other filters applicable and try again.", "No results were found", _
                 MessageBox2.MessageIcons.Information, bBeep)
                Msg.ShowDialog()
                Exit Sub
            End If
            ' The file is named from the report title plus ".CSV", and its heading combines the
            ' organisation title and the report name.
            DLLObjects.DB.ExportCSV(Result, FileName & ".CSV", _MyOrganizationTitle & vbCrLf & FileName, DayDetail, True, True, True)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Printing produces the same CSV export as ExportToCSV, and any error from it is reported
    ''' here.
    ''' </summary>
    Private Sub PrintReports(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPrint.Click
        Try
            ExportToCSV(Nothing, Nothing)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Return closes the form the same way as Escape or Ctrl+Q.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblReturn.Click
        Me.Close()
    End Sub
End Class
