' Shows a sales dashboard for a date range and a chosen set of sections, with drill-down reports
' and CSV exports. On load the section checklist is bound and fully checked and the date labels
' are set. ShowAnalysis then builds parameters from the labels, checklist and group buttons, runs
' Analysis20, and passes the three returned tables through ShowResults into three grids and the
' summary labels. MyAnalysisParameters, filled by SetParameters, is read by every later report,
' print and export handler, so those handlers work on whatever the last ShowAnalysis call set. The
' full result tables stay in fields, so column paging in the grids redraws without a new query.
Imports LiveLineD20
Imports LiveLineD20.DLLObjects

Public Class AnalysisDashboard
    ''' <summary>
    ''' Stays False until PopulateContents has bound and checked the sections, and is read only by
    ''' chklSection_ItemCheck.
    ''' </summary>
    Dim bLoadSection As Boolean = False
    ''' <summary>
    ''' Shared with every report form and Analysis20 instance in this form. It is refilled by
    ''' SetParameters on each ShowAnalysis call, and lblTodaysBusinessDateCaption_Click clears two
    ''' of its members.
    ''' </summary>
    Dim MyAnalysisParameters As Analysis20.AnalysisParameters
    ''' <summary>
    ''' Last result of DoAnalysis. ShowAnalysis and ShowAnalysisSummary read their captions and
    ''' amounts from it.
    ''' </summary>
    Dim _ReturnParameters As Analysis20.ReturnParameters
    ''' <summary>
    ''' Full, unpaged result tables. ShowResults copies from them and never changes them, so
    ''' NavigatePrevious_Next can re-page the grids from these fields.
    ''' </summary>
    Dim dtTodaysBusiness As New DataTable
    Dim dtTotalBusinessBetween As New DataTable
    Dim dtAverageSale As New DataTable
    ''' <summary>
    ''' Holds the SalesVariation value as a Double, which CalculatePercentage formats for the
    ''' percentage label.
    ''' </summary>
    Dim iPercentageBusiness As Double
    ''' <summary>
    ''' Gate for SetRefreshTimer. FormLoad can set it.
    ''' </summary>
    Dim _AutoRefresh As Boolean = False

#Region "Form Events"
    ''' <summary>
    ''' The skin is applied before the access check. A user without ANALYSIS_DASHBOARD still gets
    ''' the form and FormLoad still runs the analysis, but the result panels and group buttons stay
    ''' hidden until F5 passes the access check again.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ApplySkin()
        If CheckAccessRight(AppEnums.AccessRights.ANALYSIS_DASHBOARD, False, True) = False Then
            pnlTodaysBusiness.Visible = False
            pnlYestardayBuisness.Visible = False
            pnlMonthBusiness.Visible = False
            pnlAnalysisGraph.Visible = False
            rbGroup.Visible = False
            rbSubGroup.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Skinning errors go to ShowError instead of stopping the form from being built.
    ''' </summary>
    Private Sub ApplySkin()
        Try
            Skin.SkinForm(Me)
            Skin.SkinLogo(picLogo)
            Skin.SkinTitle(lblTitle, Nothing)
            Skin.SkinPanel(pnlAnalysisGraph, Nothing)
            Skin.SkinPanel(pnlFilter, Nothing)
            chklSection.BackColor = Skin.MySkin.PanelBackGroundColor
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the default date range, fills the sections and runs the first analysis.
    ''' PopulateContents must come before ShowAnalysis, because the section IDs are read from the
    ''' checked items and would be Nothing with an empty list.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' With Setting5 on, the range is today only. Otherwise it starts on the first of the
            ' current month. For example, on day 17, AddDays(17 * -1 + 1) = AddDays(-16) lands on
            ' day 1.
            If _Enivornment.Setting5 = True Then
                lblFromDate.Text = Format(MyTodaysDate, "dd MMM yyyy")
            Else
                lblFromDate.Text = Format(MyTodaysDate.AddDays(MyTodaysDate.Day * -1 + 1), "dd MMM yyyy")
            End If
            lblToDate.Text = Format(MyTodaysDate, "dd MMM yyyy")
            PopulateContents()
            ShowAnalysis()

            'update auto refresh
            If _Enivornment.AnalysisRefreshMode = True Then
                ' Inside this branch AnalysisRefreshMode is True, so _AutoRefresh is set to True
                ' here. SetRefreshTimer returns at once while _AutoRefresh is False.
                _AutoRefresh = _Enivornment.AnalysisRefreshMode
                RefreshAnalysis(Nothing, Nothing)

            End If
            ' The interval is in milliseconds, the same unit SetRefreshTimer writes back to
            ' AnalysisRefreshTime.
            tmrAnalysis.Interval = _Enivornment.AnalysisRefreshTime
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for closing, dates, graph, reports and reload. Each Control combination
    ''' is written as (Modifiers = Control) And key.
    ''' </summary>
    Private Sub KeyOperation(ByVal sender As Object, _
                             ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case e.KeyCode
                ' With Control held, the comparison is True (-1, all bits set), so the expression
                ' equals Keys.Q and matches KeyCode Q. Without Control it is 0, which matches no
                ' real key.
                Case (e.Modifiers = Keys.Control) And Keys.Q, _
                Keys.Escape
                    Me.Close()
                Case (e.Modifiers = Keys.Control) And Keys.M
                    ShowMenuEngineering(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.NumPad1, _
                (e.Modifiers = Keys.Control) And Keys.D1
                    ShowDate(lblFromDate, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.NumPad2, _
                (e.Modifiers = Keys.Control) And Keys.D2
                    ShowDate(lblToDate, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.G
                    ShowGraph(Nothing, Nothing)
                ' F3 moves focus to the section checklist so sections can be toggled from the
                ' keyboard.
                Case Keys.F3
                    chklSection.Focus()
                Case Keys.F6
                    ShowReportsMenu(lblSaleReport, Nothing)
                Case Keys.F7
                    ShowReportsMenu(lblCollectonReport, Nothing)
                Case Keys.F8
                    ShowReportsMenu(lblCashierReport, Nothing)
                Case Keys.F9
                    ShowReportsMenu(lblOrderTicketReport, Nothing)
                Case Keys.F10
                    ShowReportsMenu(lblGuestReport, Nothing)
                Case Keys.F11
                    ShowReportsMenu(lblPermitReport, Nothing)
                ' F5 checks the access right again, shows the hidden panels and reloads. On denial
                ' it leaves without reloading.
                Case Keys.F5
                    If CheckAccessRight(AppEnums.AccessRights.ANALYSIS_DASHBOARD, False, False) = True Then
                        pnlTodaysBusiness.Visible = True
                        pnlYestardayBuisness.Visible = True
                        pnlMonthBusiness.Visible = True
                        pnlAnalysisGraph.Visible = True
                        rbGroup.Visible = True
                        rbSubGroup.Visible = True
                    Else : Exit Sub
                    End If
                    ShowAnalysis()
            End Select
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Binds the checklist to the buffered sections, with titles shown and AutoIDs as values, and
    ''' checks every entry so the first analysis covers all sections.
    ''' </summary>
    Private Sub PopulateContents()
        Try
            chklSection.DataSource = objBuffer.GetSections
            chklSection.DisplayMember = "SectionTitle"
            chklSection.ValueMember = "SectionAutoID"

            For i As Integer = 0 To chklSection.Items.Count - 1
                chklSection.SetItemChecked(i, True)
            Next
            ' The flag is set only after binding and checking are done. Until then,
            ' chklSection_ItemCheck returns early, so filling the list does not start a
            ' reload for each change.
            bLoadSection = True

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the AutoIDs of the checked sections with "','" so the result fits inside the IN
    ''' ('varSectionAutoID') placeholders. For example, checked IDs 3 and 7 give "3','7", which
    ''' becomes IN ('3','7'). With nothing checked it returns Nothing.
    ''' </summary>
    Private Function GetSectionAutiIDs()
        ' Processes pending window messages before CheckedItems is read.
        System.Windows.Forms.Application.DoEvents()
        Dim SectionAutoID As String = Nothing
        Try
            Dim drv As DataRowView
            For Each drv In chklSection.CheckedItems
                ' For strings, Nothing and "" compare equal, so the first ID is appended without a
                ' separator and each later one is preceded by "','".
                If SectionAutoID <> Nothing Then
                    SectionAutoID += "','"
                End If
                SectionAutoID &= (drv.Row("SectionAutoID"))
            Next
        Catch ex As Exception
            ShowError(Err)
        End Try
        Return SectionAutoID
    End Function

    ''' <summary>
    ''' Copies the screen state into MyAnalysisParameters. The sub-group button selects
    ''' ItemSubGroupID with ITEM_CLUB_GROUP; any other state selects ItemGroupID with ITEM_GROUP.
    ''' </summary>
    Private Sub SetParameters()
        Try
            Dim sGroupCaption As String = Nothing
            Dim iGroupTypeID As Integer

            If rbSubGroup.Checked = True Then
                sGroupCaption = "ItemSubGroupID"
                iGroupTypeID = AppEnums.PromptSeparator.ITEM_CLUB_GROUP
            Else
                sGroupCaption = "ItemGroupID"
                iGroupTypeID = AppEnums.PromptSeparator.ITEM_GROUP
            End If


            ' Today's date comes from DB.GetDateTime, not the local clock.
            MyAnalysisParameters.TodaysDate = DB.GetDateTime
            ' The label text is in "dd MMM yyyy" form. Adding 00:00:00 and 23:59:59 makes both end
            ' days count in full. These strings are later parsed with CDate and pasted into SQL
            ' between # marks.
            MyAnalysisParameters.FromDate = lblFromDate.Text & " 00:00:00"
            MyAnalysisParameters.ToDate = lblToDate.Text & " 23:59:59"
            ' Can be Nothing when no section is checked. ShowReports exits early in that case, and
            ' ShowGraph checks it separately.
            MyAnalysisParameters.SectionAutoIDs = GetSectionAutiIDs()

            MyAnalysisParameters.GroupCaption = sGroupCaption
            MyAnalysisParameters.GroupTypeID = iGroupTypeID

            ' The current user's signature and AutoID go into the shared parameters.
            ' lblTodaysBusinessDateCaption_Click blanks them, and they come back only on the next
            ' SetParameters call.
            MyAnalysisParameters.AuthenticationSignature = CurrentUser.LoginInfo.AuthenticationSignature
            MyAnalysisParameters.UserAutoID = CurrentUser.UserInfoAutoID

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads everything: it sets the parameters, runs DoAnalysis, pages the three tables into
    ''' their grids, then sets the captions, summary amounts and percentage. It is called from load,
    ''' F5, date changes, group changes, section checks and the timer.
    ''' </summary>
    Private Sub ShowAnalysis()
        ' Sets the wait cursor and status text, and DoEvents lets them paint before the blocking
        ' analysis call.
        Me.Cursor = Cursors.WaitCursor
        lblStatus.Text = "Loading Plaese Wait ..."
        System.Windows.Forms.Application.DoEvents()
        Try

            ' Binding the grids to an empty table first leaves them blank while loading, and blank
            ' as well if the analysis throws.
            Dim _DataTable As New DataTable
            dgvTodaysBusiness.DataSource = _DataTable
            dgvAverageSale.DataSource = _DataTable
            dgvTotalBusinessBetween.DataSource = _DataTable
            ' Must run before Analysis20 is constructed, because the constructor receives
            ' MyAnalysisParameters.
            SetParameters()


            Dim _Analysis As New Analysis20(MyAnalysisParameters)
            _ReturnParameters = _Analysis.DoAnalysis

            ' Kept in fields so NavigatePrevious_Next can page the same data later.
            dtTodaysBusiness = _ReturnParameters.TodaysBusiness
            dtTotalBusinessBetween = _ReturnParameters.TotalBusinessBetween
            dtAverageSale = _ReturnParameters.AverageBusiness


            ' False pages forward. When a grid has no rows, ShowResults starts from the table's
            ' first column.
            ShowResults(dtTodaysBusiness, dgvTodaysBusiness, False)
            ShowResults(dtTotalBusinessBetween, dgvTotalBusinessBetween, False)
            ShowResults(dtAverageSale, dgvAverageSale, False)

            ' ToDate is a string with a time part, so it is parsed back with CDate before being
            ' formatted for the caption.
            lblTodaysBusinessDateCaption.Text = "Today's Sale" & " [ " & Format(CDate(MyAnalysisParameters.ToDate), "dd MMM yyyy") & " ]"
            lblTotalSaleCaption.Text = "Total Sale Between" & " [ " & _ReturnParameters.StartDateString & _
            "  -  " & _ReturnParameters.LastDateString & " ]"

            lblAverage.Text = "Average Sale Per Day" & " [ " & _ReturnParameters.TotalBusinessDays & " ]"

            ' The summary labels and the percentage both read _ReturnParameters, so they must
            ' follow DoAnalysis.
            ShowAnalysisSummary()
            iPercentageBusiness = _ReturnParameters.SalesVariation
            CalculatePercentage()

        Catch ex As Exception
            ShowError(Err)
        End Try
        ' Cursor and status are reset outside the Try, so they are restored after an error too.
        Me.Cursor = Cursors.Default
        lblStatus.Text = Nothing
    End Sub

    ''' <summary>
    ''' Shows a window of at most five data columns plus "Sale Total", working on copies so the
    ''' source table keeps all its columns. When bPrevious is False, the window starts after the
    ''' last data column now shown in the grid and wraps to the first page at the end. When
    ''' bPrevious is True, it steps back from the first visible column. The column names on screen
    ''' are matched against the data column names.
    ''' </summary>
    Private Sub ShowResults(ByVal _DataTable As DataTable, ByRef _DataGridView As DataGridView, _
    ByVal bPrevious As Boolean)
        Try
            Dim _DataTable2 As New DataTable
            Dim _DataTable1 As New DataTable
            ' Clone copies only the schema and ImportRow copies the rows. Columns outside the
            ' window are removed from this copy, not from the field passed in.
            _DataTable1 = _DataTable.Clone

            For Each dr As DataRow In _DataTable.Rows
                _DataTable1.ImportRow(dr)
            Next
            Dim iColumnIndex As Integer = 0
            Dim sColumnName As String = Nothing

            ' The backward step reads the first visible grid column. If that column is the table's
            ' first column, or its table index is below the grid's column count, the first page is
            ' shown. Otherwise the new window starts five columns earlier, at iColumnIndex.
            If bPrevious = True Then
                If _DataGridView.RowCount = 0 Then
                    sColumnName = _DataTable.Columns(0).ColumnName
                Else
                    Dim _GridColumn As DataGridViewColumn = _DataGridView.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
                    If _GridColumn.Name.ToString = _DataTable.Columns(0).ColumnName Then
                        sColumnName = _DataTable.Columns(0).ColumnName
                    Else

                        Dim iIndex As Integer = _DataTable.Columns.IndexOf(_GridColumn.Name.ToString)
                        ' For example, if the first visible column sits at table index 3 while the
                        ' grid has 6 columns, iIndex becomes 0 and the first page is shown.
                        If iIndex < _DataGridView.Columns.Count Then
                            iIndex = 0
                        Else
                            If _DataGridView.Columns.Count < 5 Then
                                iColumnIndex = iIndex - 5
                            Else
                                iColumnIndex = iIndex - 5
                            End If
                        End If
                        sColumnName = _DataTable.Columns(iIndex).ColumnName
                    End If
                End If
            Else
                ' Going forward, the column just left of "Sale Total" in the grid is the last data
                ' column shown. Tables with six columns or fewer always show from the start.
                If _DataGridView.RowCount = 0 Then
                    sColumnName = _DataTable.Columns(0).ColumnName
                Else
                    Dim iColumIndex As Integer = _DataGridView.Columns.IndexOf(_DataGridView.Columns.Item("Sale Total"))
                    If _DataTable.Columns.Count <= 6 Then
                        sColumnName = _DataTable.Columns(0).ColumnName
                    Else
                        If iColumIndex = 0 Then
                            sColumnName = _DataTable.Columns(0).ColumnName
                        Else
                            sColumnName = _DataGridView.Columns.Item(iColumIndex - 1).Name.ToString
                        End If
                        ' When the last data column shown is the table's second-to-last column,
                        ' the next page wraps to the start.
                        If sColumnName = _DataTable.Columns(_DataTable.Columns.Count - 2).ColumnName Then
                            sColumnName = _DataTable.Columns(0).ColumnName
                        End If

                    End If

                End If
            End If
            Dim bStart As Boolean = False
            Dim iCount As Integer = 0

            ' Backward loop. Starting at iColumnIndex, the next five columns are kept. "Sale
            ' Total" is always kept, and every other column is removed from the copy. For example,
            ' with columns Group,A..G,Sale Total and the grid showing E,F,G,Sale Total, iIndex is
            ' 5, so iColumnIndex is 0 and Group,A,B,C,D,Sale Total is shown.
            If bPrevious = True Then
                For Each _DataColumn As DataColumn In _DataTable.Columns
                    If sColumnName = _DataTable.Columns(0).ColumnName Then
                        If iCount < 5 Then
                            _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                            iCount += 1
                        Else
                            If _DataColumn.ColumnName.ToString = "Sale Total" Then
                                _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                            Else
                                _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                            End If
                        End If
                    Else
                        If iColumnIndex = _DataTable.Columns.IndexOf(_DataColumn.ColumnName.ToString) Then
                            If iCount < 5 Then
                                _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                                iColumnIndex += 1
                                iCount += 1

                            Else
                                If _DataColumn.ColumnName.ToString = "Sale Total" Then
                                    _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                                Else
                                    _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                                End If
                            End If
                        Else
                            If _DataColumn.ColumnName.ToString = "Sale Total" Then
                                _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                            Else
                                _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                            End If
                        End If
                    End If
                Next
            Else
                ' Forward loop. Columns up to and including sColumnName are removed, the next five
                ' are kept, and "Sale Total" is always kept. For example, with Group,A..G,Sale
                ' Total and the grid showing Group,A,B,C,D,Sale Total, sColumnName is D, so the
                ' grid shows E,F,G,Sale Total. The next press finds G, the second-to-last column,
                ' and wraps back to Group,A,B,C,D.
                For Each _DataColumn As DataColumn In _DataTable.Columns

                    If _DataGridView.RowCount = 0 Then
                        If iCount < 5 Then
                            _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                            iCount += 1
                        Else
                            If _DataColumn.ColumnName.ToString = "Sale Total" Then
                                _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                            Else
                                _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                            End If
                        End If
                    Else
                        If sColumnName = _DataTable.Columns(0).ColumnName Then
                            If iCount < 5 Then
                                _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                                iCount += 1
                            Else
                                If _DataColumn.ColumnName.ToString = "Sale Total" Then
                                    _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                                Else
                                    _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                                End If
                            End If
                        Else
                            ' Reaching the last column already shown turns on bStart. Every column
                            ' after it is then a candidate for the new window.
                            If _DataColumn.ColumnName.ToString = sColumnName Then
                                _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                                bStart = True
                            Else
                                If bStart = True Then
                                    If iCount < 5 Then
                                        _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                                        iCount += 1
                                    Else
                                        If _DataColumn.ColumnName.ToString = "Sale Total" Then
                                            _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                                        Else
                                            _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                                        End If
                                    End If
                                Else
                                    bStart = False
                                    If _DataColumn.ColumnName.ToString = "Sale Total" Then
                                        _DataTable2.Columns.Add(_DataColumn.ColumnName.ToString)
                                    Else
                                        _DataTable1.Columns.Remove(_DataColumn.ColumnName)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' ImportRow matches values by column name, so only the window's columns carry data
            ' into _DataTable2. Columns added by name alone are String typed.
            For Each drr As DataRow In _DataTable1.Rows
                _DataTable2.ImportRow(drr)
            Next

            Dim _Temp As New DataTable
            ' Binding an empty table first, then the new page, gives the grid a column set taken
            ' only from _DataTable2.
            _DataGridView.DataSource = _Temp
            _DataGridView.DataSource = _DataTable2

            For Each dgvColumn As DataGridViewColumn In _DataGridView.Columns
                ' Columns share the grid width evenly. For example, a width of 600 over 6 columns
                ' gives 100 each. A fractional result such as 600/7 is rounded when stored in the
                ' Integer Width.
                dgvColumn.Width = _DataGridView.Width / _DataTable2.Columns.Count
                _DataGridView.Columns(dgvColumn.Index).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Row colours are set on the today grid on every call, whichever grid was passed. This
            ' needs at least three rows there; otherwise the exception goes to the empty Catch and
            ' the header styling below is skipped.
            dgvTodaysBusiness.Rows(0).DefaultCellStyle.ForeColor = Color.Green
            dgvTodaysBusiness.Rows(1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
            dgvTodaysBusiness.Rows(2).DefaultCellStyle.ForeColor = Color.Brown
            _DataGridView.EnableHeadersVisualStyles = False
            _DataGridView.ColumnHeadersDefaultCellStyle.BackColor = Skin.MySkin.GridSelectedBackGroundColor
            _DataGridView.ColumnHeadersDefaultCellStyle.ForeColor = Skin.MySkin.GridSelectedForeColor
            _DataGridView.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold)
            _DataGridView.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            _DataGridView.ClearSelection()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the amount labels from _ReturnParameters, so it is only meaningful after DoAnalysis.
    ''' Each of these labels is also a click target for ShowReports.
    ''' </summary>
    Private Sub ShowAnalysisSummary()
        Try
            lblInvoiceAmount.Text = FormatText(_ReturnParameters.InvoiceValue, FormatType.Amount, 2)
            lblVat.Text = FormatText(_ReturnParameters.VATValue, FormatType.Amount, 2)
            lblServiceTax.Text = FormatText(_ReturnParameters.SaleTaxValue, FormatType.Amount, 2)
            lblServiceCharge.Text = FormatText(_ReturnParameters.ServiceChargesValue, FormatType.Amount, 2)
            lblDiscount.Text = FormatText(_ReturnParameters.DiscountValue, FormatType.Amount, 2)
            lblNetPayAmount.Text = FormatText(_ReturnParameters.NetValue, FormatType.Amount, 2)
            lblNonChargeableAmount.Text = FormatText(_ReturnParameters.NCComplementryValue, FormatType.Amount, 2)
            ' The rounding difference is negated before formatting and wrapped in parentheses. For
            ' example, 0.4 is passed as -0.4.
            lblRoundingDifference.Text = "(" & FormatText(-_ReturnParameters.RoundingDifference, FormatType.Amount, 2) & ")"

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Caps the displayed variation at ±100. For example, 135 shows "100% Plus", -150 shows "-100%"
    ''' and 12.5 shows "12.5%". Only values above zero turn green; zero and negatives turn red. The
    ''' label text is later passed to CashierReports and GenerateTodaysReport.
    ''' </summary>
    Private Sub CalculatePercentage()
        Try

            Select Case iPercentageBusiness
                Case Is > 100
                    lblTodaysPercentage.Text = "100%" & " " & "Plus"
                Case Is < -100
                    lblTodaysPercentage.Text = "-100%"
                Case Else
                    lblTodaysPercentage.Text = iPercentageBusiness.ToString & "%"
            End Select
            If iPercentageBusiness > 0 Then
                lblTodaysPercentage.ForeColor = Color.Green
            Else : lblTodaysPercentage.ForeColor = Color.Red
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Control Events"

    ''' <summary>
    ''' Opens the report form matching the clicked label; F6 to F11 call it with the labels as
    ''' sender. Each case checks its own access right and leaves before anything is shown when the
    ''' right is missing. Every report except the permit report receives the shared parameters as
    ''' last set by ShowAnalysis.
    ''' </summary>
    Private Sub ShowReportsMenu(ByVal sender As Object, ByVal e As EventArgs) Handles lblSaleReport.Click, lblCollectonReport.Click, _
    lblCashierReport.Click, lblOrderTicketReport.Click, lblGuestReport.Click, lblPermitReport.Click

        Dim lblFrom As Label
        Try

            lblFrom = sender
            ' Starts as a plain Form, which every handled label name replaces before ShowDialog.
            Dim _Reports As New Form
            Select Case lblFrom.Name
                Case "lblSaleReport"
                    If CheckAccessRight(AppEnums.AccessRights.REPORTS_SALE, False, False) = False Then Exit Sub
                    _Reports = New SaleReports(MyAnalysisParameters)
                Case "lblCollectonReport"
                    If CheckAccessRight(AppEnums.AccessRights.REPORTS_COLLECTION, False, False) = False Then Exit Sub
                    _Reports = New CollectionReports(MyAnalysisParameters)

                Case "lblCashierReport"
                    If CheckAccessRight(AppEnums.AccessRights.REPORTS_CASHIER, False, False) = False Then Exit Sub
                    _Reports = New CashierReports(MyAnalysisParameters, lblTodaysPercentage.Text)
                Case "lblOrderTicketReport"
                    If CheckAccessRight(AppEnums.AccessRights.REPORTS_ORDER_TICKET, False, False) = False Then Exit Sub
                    _Reports = New OrderTicketReports(MyAnalysisParameters)
                Case "lblGuestReport"
                    If CheckAccessRight(AppEnums.AccessRights.REPORTS_GUEST, False, False) = False Then Exit Sub
                    _Reports = New GuestReports(MyAnalysisParameters)
                Case "lblPermitReport"
                    ' A PermitRequiredGroupID of 999 shows the "not configured" notice and opens
                    ' no report.
                    If objSetting.GlobalSetting.PermitRequiredGroupID = 999 Then
                        Dim bIcon As New MessageBox2("Permit Group Not Configure", "Permit", MessageBox2.MessageIcons.Information, False, 5, Nothing, False)
                        bIcon.ShowDialog()
                        Exit Sub
                    End If
                    If CheckAccessRight(AppEnums.AccessRights.REPORTS_PERMIT, False, False) = False Then Exit Sub
                    ' The permit report takes only the to-date string and the joined section IDs.
                    _Reports = New ExciseReport(MyAnalysisParameters.ToDate, MyAnalysisParameters.SectionAutoIDs)
            End Select

            _Reports.ShowDialog()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the clicked date label to ModifyDate, then reloads. SetParameters reads the label
    ''' text, so any change made there sets the new range. Control+1 and Control+2 route here as
    ''' well.
    ''' </summary>
    Private Sub ShowDate(ByVal sender As Object, ByVal e As EventArgs) Handles lblFromDate.Click, lblToDate.Click
        Try

            Dim lblFrom As Label = sender
            ModifyDate(lblFrom)
            ShowAnalysis()

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the menu engineering form only for users with that access right. It receives nothing
    ''' from this form.
    ''' </summary>
    Private Sub ShowMenuEngineering(ByVal sender As Object, ByVal e As EventArgs) Handles lblMenuEngineering.Click
        Try
            If CheckAccessRight(AppEnums.AccessRights.ANALYSIS_SHOW_MENU_ENGINEERING, False, False) = False Then Exit Sub
            Dim _MenuEngineering As New MenuEngineering
            _MenuEngineering.ShowDialog()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Both buttons go back to the plain colours, and the clicked one is highlighted. A radio
    ''' button's Checked state is set before its Click event is raised, so SetParameters already
    ''' sees the new choice when ShowAnalysis runs.
    ''' </summary>
    Private Sub StatusTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbGroup.Click, rbSubGroup.Click
        Try
            rbGroup.ForeColor = Color.White
            rbSubGroup.ForeColor = Color.White
            rbGroup.BackColor = Color.DarkOliveGreen
            rbSubGroup.BackColor = Color.DarkOliveGreen

            Dim rbStatus As RadioButton = sender
            rbStatus.BackColor = Color.Chartreuse
            rbStatus.ForeColor = Color.Black
            ShowAnalysis()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Needs the graph access right and at least one checked section. The graph form itself
    ''' receives no parameters from here.
    ''' </summary>
    Private Sub ShowGraph(ByVal sender As Object, ByVal e As EventArgs) Handles lblGraph.Click
        Try
            If CheckAccessRight(AppEnums.AccessRights.ANALYSIS_SHOW_GRAPH, False, False) = False Then Exit Sub
            Dim sSectionAutoIDs As String = GetSectionAutiIDs()
            If sSectionAutoIDs = Nothing Then
                Dim bInfo As New MessageBox2("Please Select Section", "", MessageBox2.MessageIcons.Information, bBeep, 10, Nothing, False)
                bInfo.ShowDialog()
                Exit Sub
            End If
            Dim _GraphicalAnalysis As New GraphicalAnalysis
            _GraphicalAnalysis.ShowDialog()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub


    ''' <summary>
    ''' Any check or uncheck in the section list reloads the whole analysis, after the new state is
    ''' set, once loading has finished.
    ''' </summary>
    Private Sub chklSection_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chklSection.ItemCheck
        Try
            If bLoadSection = False Then Exit Sub
            ' Queued instead of called directly: ItemCheck is raised before CheckedItems changes,
            ' so only a deferred ShowAnalysis reads the new selection.
            Me.BeginInvoke(New MethodInvoker(AddressOf ShowAnalysis))
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles lblExit.Click
        ' The timer is stopped before closing so no tick can reload the form during or after
        ' closing.
        Me.tmrAnalysis.Stop()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pages all three grids in the same direction from the stored tables, with no new query. Each
    ''' grid steps from its own current columns, so grids whose tables differ in width can end up on
    ''' different pages.
    ''' </summary>
    Private Sub NavigatePrevious_Next(ByVal sender As Object, ByVal e As EventArgs) Handles lblNavigateNext.Click, _
    lblNavigatePrevious.Click
        Try
            Dim _lbl As Label = sender
            Dim bPrevious As Boolean = False
            If _lbl.Name.ToString = "lblNavigatePrevious" Then bPrevious = True
            ShowResults(dtTodaysBusiness, dgvTodaysBusiness, bPrevious)
            ShowResults(dtTotalBusinessBetween, dgvTotalBusinessBetween, bPrevious)
            ShowResults(dtAverageSale, dgvAverageSale, bPrevious)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick runs a full reload with the current screen settings.
    ''' </summary>
    Private Sub ShowAnalysisOnTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnalysis.Tick
        ShowAnalysis()
    End Sub

    Private Sub RefreshAnalysis(ByVal sender As Object, ByVal e As EventArgs) Handles lblRefresh.Click
    End Sub

    ''' <summary>
    ''' Lets the user set the auto-refresh period in minutes and restarts the timer with it. It does
    ''' nothing unless _AutoRefresh is on or the access check fails.
    ''' </summary>
    Private Sub SetRefreshTimer(ByVal sender As Object, ByVal e As EventArgs) Handles tsmSetRefreshTime.Click
        Try
            If Not _AutoRefresh Then Exit Sub
            If CheckAccessRight(AppEnums.AccessRights.SET_REFRESH_TIMER, True, False) = False Then Exit Sub
            ' The current interval is shown in minutes. For example, 300000 ms is offered as 5.
            Dim NumericInput As New NumericInputBox("Auto Refresh Time", tmrAnalysis.Interval / 60000, Nothing)
            NumericInput.ShowDialog()
            Dim _Result As NumericInputBox.MyResults = NumericInput.GetResults
            If _Result.ReturnType = DLLObjects.MyReturnType.OK Then
                tmrAnalysis.Stop()
                ' Zero means one minute. Any other entry is converted to milliseconds, so 2.5
                ' becomes Int(150000) = 150000. The timer was stopped above, so if a negative
                ' entry makes the Interval setter throw, it stays stopped and the error goes to
                ' ShowError.
                If _Result.ReturnValue = 0 Then
                    tmrAnalysis.Interval = 60000
                Else
                    tmrAnalysis.Interval = Int(_Result.ReturnValue * 60000)
                End If
                tmrAnalysis.Start()
                ' Written back to _Enivornment.AnalysisRefreshTime, which FormLoad reads into the
                ' interval.
                _Enivornment.AnalysisRefreshTime = tmrAnalysis.Interval
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Prints today's business report. The user ID and signature in the shared parameters are
    ''' blanked first and stay blank until the next ShowAnalysis call. No report text means nothing
    ''' is printed.
    ''' </summary>
    Private Sub lblTodaysBusinessDateCaption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTodaysBusinessDateCaption.Click
        Try

            Dim _ReportText As String = Nothing
            MyAnalysisParameters.UserAutoID = Nothing
            MyAnalysisParameters.AuthenticationSignature = Nothing
            Dim _Analysis As New Analysis20(MyAnalysisParameters)
            _ReportText = _Analysis.GenerateTodaysReport(AppEnums.ReportID.TODAYS_BUSINESS_REPORT, lblTodaysPercentage.Text)

            If _ReportText = Nothing Then Exit Sub
            ' The report printer is looked up by the local MAC address. It is used only when
            ' browser printing is off.
            Dim _PrinterDetails As Print40.PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.REPORT_PRINTER, 10, True)
            If objSetting.LocalSetting.BrowserPrinting = True Then
                MyBrowserPrint10.Print(_ReportText, True)
            Else
                MyPrint40.Print(_ReportText, _PrinterDetails, 1, True)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the detail behind the clicked summary amount as CSV. The label name picks the report
    ''' and title, all built from the shared parameters. Nothing is written when no sections are set
    ''' or the result has no rows.
    ''' </summary>
    Private Sub ShowReports(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDiscount.Click, lblNetPayAmount.Click, _
    lblVat.Click, lblServiceTax.Click, lblServiceCharge.Click, lblInvoiceAmount.Click, lblRoundingDifference.Click, lblNonChargeableAmount.Click
        Try
            Dim lblComp As Label = sender
            Dim _DataTable As New DataTable
            Dim _Analysis As Analysis20
            Dim sAutoIDs As String = Nothing
            Dim sSectionTitle As String = Nothing


            If MyAnalysisParameters.SectionAutoIDs = Nothing Then Exit Sub
            ' A single section ID contains no comma, so the split yields one part and the section
            ' title is looked up for the header. For example, "3','7" splits into two parts and
            ' gets no title.
            If MyAnalysisParameters.SectionAutoIDs.Split(",").Length = 1 Then sSectionTitle = _
            objBuffer.GetCaption(objBuffer.GetSections, "SectionAutoID", MyAnalysisParameters.SectionAutoIDs, "SectionTitle", False)
            _Analysis = New Analysis20(MyAnalysisParameters)
            Dim sTitle As String = Nothing
            Dim sHeading As String = "Between " & Format(CDate(MyAnalysisParameters.FromDate), "dd MMM yyyy") & " to " & Format(CDate(MyAnalysisParameters.ToDate), "dd MMM yyyy") & vbNewLine

            Select Case lblComp.Name
                Case "lblInvoiceAmount"
                    sTitle = "Sale Report"
                    ' sAutoIDs is still Nothing at this point.
                    _DataTable = _Analysis.GenerateCategoryWiseSales(1000, 1000, 1000, "", 1000, "", sAutoIDs, False)
                Case "lblNetPayAmount"
                    sTitle = "Collection Report"
                    ' The two flags select the variant: the discount label sets the first flag,
                    ' the rounding label sets the second, and the net amount label sets neither.
                    _DataTable = _Analysis.GenerateCollection(False, False)
                Case "lblDiscount"
                    sTitle = "Collection Report"
                    _DataTable = _Analysis.GenerateCollection(True, False)
                Case "lblRoundingDifference"
                    sTitle = "Collection Report"
                    _DataTable = _Analysis.GenerateCollection(False, True)
                Case "lblNonChargeableAmount"
                    sTitle = "NC+ Complementry Report"
                    sAutoIDs = 1 & "," & 2
                    _DataTable = _Analysis.GenerateOrderTicket(sAutoIDs)
                Case "lblVat"
                    sTitle = "Value Added Tax (VAT)"
                    ' Each tax report receives a caption, the percentage and amount column names,
                    ' and the matching discounted-amount setting.
                    _DataTable = _Analysis.GenerateTaxReport("VAT", _
                    "VATPercentage", _
                    "VATAmount", _
                    objSetting.GlobalSetting.VATOnDiscountedAmount)
                Case "lblServiceTax"
                    sTitle = "Service Tax"
                    _DataTable = _Analysis.GenerateTaxReport("Service Tax", _
                    "ServiceTaxPercentage", _
                    "ServiceTaxAmount", _
                    objSetting.GlobalSetting.ServiceTaxOnDiscountedAmount)
                Case "lblServiceCharge"
                    sTitle = "Service Charges"
                    _DataTable = _Analysis.GenerateTaxReport("Service Charge", _
                    "ServiceChargesPercentage", _
                    "ServiceChargeAmount", _
                    objSetting.GlobalSetting.ServiceChargeOnDiscountedAmount)
            End Select


            ' The header is the organization title, plus the section title in brackets when
            ' exactly one section was found.
            If sSectionTitle <> Nothing Then
                sSectionTitle = _MyOrganizationTitle & " [" & sSectionTitle & "]"
            Else : sSectionTitle = _MyOrganizationTitle
            End If

            If _DataTable.Rows.Count > 0 Then
                DB.ExportCSV(_DataTable, _
            sTitle & ".CSV", sSectionTitle + vbNewLine + sTitle, sHeading, True, True, True)
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Sale Summary CSV with one row per date and invoice group. It has one column per
    ''' item category, club group or group (as chosen by the user), then the tax, net and payment
    ''' columns, and a final totals row. Payment and total columns whose total is zero are dropped.
    ''' All SQL placeholders are filled by plain text replacement from the shared parameters.
    ''' </summary>
    Private Sub SaleSummaryReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTotalSaleCaption.Click

        Dim sSQL As String = Nothing
        ' Uses the short date format of the current culture, unlike the "dd MMM yyyy" headings
        ' elsewhere in this form.
        Dim _date As String = "Between " & (FormatDateTime(CDate(MyAnalysisParameters.FromDate), DateFormat.ShortDate)) & " to " & (FormatDateTime(CDate(MyAnalysisParameters.ToDate), DateFormat.ShortDate)) + vbNewLine
        Dim sVarSection As String = Nothing
        Dim sTitle As String = Nothing
        Try
            Dim _Analysis As New Analysis20(MyAnalysisParameters)

            Dim _ShowPrompts As New DataTable
            Dim _Prompts As New DataTable
            ' The three choices offered map to the ITEM_CATEGORY, ITEM_CLUB_GROUP and ITEM_GROUP
            ' separators.
            _ShowPrompts.Columns.Add("PromptSeparator", GetType(AppEnums.PromptSeparator))
            _ShowPrompts.Columns.Add("PromptTag")
            Dim _NewDataRow As DataRow = _ShowPrompts.NewRow
            _NewDataRow.Item("PromptSeparator") = AppEnums.PromptSeparator.ITEM_CATEGORY
            _NewDataRow.Item("PromptTag") = "CATEGORY"
            _ShowPrompts.Rows.Add(_NewDataRow)
            _NewDataRow = _ShowPrompts.NewRow
            _NewDataRow.Item("PromptSeparator") = AppEnums.PromptSeparator.ITEM_CLUB_GROUP
            _NewDataRow.Item("PromptTag") = "CLUB GROUP"
            _ShowPrompts.Rows.Add(_NewDataRow)
            _NewDataRow = _ShowPrompts.NewRow
            _NewDataRow.Item("PromptSeparator") = AppEnums.PromptSeparator.ITEM_GROUP
            _NewDataRow.Item("PromptTag") = "GROUP"
            _ShowPrompts.Rows.Add(_NewDataRow)
            Dim _ShowChoice As New ShowChoice("SELECT ITEM GROUP", , _
            _ShowPrompts, "PromptSeparator", "PromptTag", True, , , False)
            _ShowChoice.ShowDialog()
            Dim _Result As ShowChoice.MyResults = _ShowChoice.GetResults
            ' Cancel leaves before any query runs.
            If _Result.ReturnType = DLLObjects.MyReturnType.Cancel Then Exit Sub
            _Result = _ShowChoice.GetResults
            ' Lists the distinct prompts of the chosen kind that occur in valid invoices within
            ' the range and sections, ordered by PromptPriority. Each one becomes a column below.
            Select Case _Result.ReturnValue
                Case AppEnums.PromptSeparator.ITEM_CLUB_GROUP
                    sTitle = "Club Group wise"
                    sSQL = "SELECT DISTINCT tblInvoice30.ItemSubGroupID,ST_Prompts.PromptTag,ST_Prompts.PromptValue,PromptPriority" & _
                    " FROM tblInvoice30 INNER JOIN ST_Prompts ON tblInvoice30.ItemSubGroupID=ST_Prompts.PromptValue" & _
                    " WHERE PromptSeparator=" & AppEnums.PromptSeparator.ITEM_CLUB_GROUP & _
                    " AND ST_Prompts.IsDeleted=0 AND tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID =1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99)" & _
                    " AND tblInvoice30.CheckInDateTime BETWEEN #varFromDate# AND #varToDate#" & _
                    "	AND tblInvoice30.SectionAutoID IN ('varSectionAutoID')" & _
                    " ORDER BY PromptPriority"
                Case AppEnums.PromptSeparator.ITEM_CATEGORY
                    sTitle = "Item Category wise"
                    sSQL = "SELECT DISTINCT tblInvoice30.ItemCategoryID,ST_Prompts.PromptTag,ST_Prompts.PromptValue,PromptPriority" & _
                    " FROM tblInvoice30 INNER JOIN ST_Prompts ON tblInvoice30.ItemCategoryID=ST_Prompts.PromptValue" & _
                    " WHERE PromptSeparator=" & AppEnums.PromptSeparator.ITEM_CATEGORY & _
                    " AND ST_Prompts.IsDeleted=0 AND tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID =1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99)" & _
                    " AND tblInvoice30.CheckInDateTime BETWEEN #varFromDate# AND #varToDate#" & _
                    "	AND tblInvoice30.SectionAutoID IN ('varSectionAutoID')" & _
                    " ORDER BY PromptPriority"
                Case AppEnums.PromptSeparator.ITEM_GROUP
                    sTitle = "Item Group wise"
                    sSQL = "SELECT DISTINCT tblInvoice30.ItemGroupID,ST_Prompts.PromptTag,ST_Prompts.PromptValue,PromptPriority" & _
                    " FROM tblInvoice30 INNER JOIN ST_Prompts ON tblInvoice30.ItemGroupID=ST_Prompts.PromptValue" & _
                    " WHERE PromptSeparator=" & AppEnums.PromptSeparator.ITEM_GROUP & _
                    " AND ST_Prompts.IsDeleted=0 AND tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID =1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99)" & _
                    " AND tblInvoice30.CheckInDateTime BETWEEN #varFromDate# AND #varToDate#" & _
                    "	AND tblInvoice30.SectionAutoID IN ('varSectionAutoID')" & _
                    " ORDER BY PromptPriority"
            End Select

            ' String.Replace with a Nothing value removes the placeholder, so an empty section
            ' selection leaves IN ('').
            sSQL = sSQL.Replace("varFromDate", MyAnalysisParameters.FromDate)
            sSQL = sSQL.Replace("varToDate", MyAnalysisParameters.ToDate)
            sSQL = sSQL.Replace("varSectionAutoID", MyAnalysisParameters.SectionAutoIDs)

            _Prompts = DB.ExecuteQuery(sSQL)
            Dim _DataTable As New DataTable

            ' MyDate and InvoiceGroupID are helpers for sorting and lookups and are removed before
            ' export. The dot columns are visual separators in the CSV.
            _DataTable.Columns.Add("MyDate", Type.GetType("System.DateTime"))
            _DataTable.Columns.Add("InvoiceGroupID", Type.GetType("System.Int32"))
            _DataTable.Columns.Add("Date")
            _DataTable.Columns.Add("Invoice Group", Type.GetType("System.String"))
            _DataTable.Columns.Add("Invoice Count", Type.GetType("System.Int32"))
            _DataTable.Columns.Add("Invoice Number", Type.GetType("System.String"))

            _DataTable.Columns.Add("..")
            For Each DR As DataRow In _Prompts.Rows
                ' Each prompt column is named by its PromptValue text for the lookups, and is
                ' renamed to its caption when totals are made. A default of 0 leaves cells with no
                ' sales at zero.
                Dim _DataColumn As DataColumn = _DataTable.Columns.Add(CStr(DR("PromptValue")), Type.GetType("System.Double"))
                _DataColumn.DefaultValue = 0

            Next
            _DataTable.Columns.Add("...")
            _DataTable.Columns.Add("Discount", Type.GetType("System.Double"))
            _DataTable.Columns.Add("VAT", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Service Tax", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Service Charge", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Rounding", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Net Amount", Type.GetType("System.Double"))
            _DataTable.Columns.Add(".....")
            _DataTable.Columns.Add("Cash", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Credit Card", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Credit Only", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Membership Card", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Coupon", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Complementory", Type.GetType("System.Double"))
            _DataTable.Columns.Add("Other", Type.GetType("System.Double"))


            ' Finds each distinct pair of formatted date and invoice group in range. Each pair
            ' becomes one output row.
            sSQL = "SELECT DISTINCT FORMAT(CheckInDateTime,'dd MMM yyyy') AS MyDate,InvoiceGroupID" & _
            " FROM tblInvoice30 WHERE tblInvoice30.CheckInDateTime BETWEEN #varFromDate# AND #varToDate#" & _
            " AND SectionAutoID IN ('varSectionAutoID') AND IsDeleted=0 AND tblInvoice30.InvoiceStatusID =1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99)"
            sSQL = sSQL.Replace("varFromDate", MyAnalysisParameters.FromDate)
            sSQL = sSQL.Replace("varToDate", MyAnalysisParameters.ToDate)
            sSQL = sSQL.Replace("varSectionAutoID", MyAnalysisParameters.SectionAutoIDs)

            Dim _InvoiceDates As DataTable = DB.ExecuteQuery(sSQL)
            If _InvoiceDates.Rows.Count = 0 Then

                Dim bInfo As New MessageBox2("No results were found for specified criteria." & vbCrLf & vbCrLf & "Revise dates or other filters applicable and try again.", "No results were found", MessageBox2.MessageIcons.Information, bBeep, 10, Nothing, False)
                bInfo.ShowDialog()
                Exit Sub
            End If

            ' Each row starts at zero. "Date" keeps the formatted text, because the later Select
            ' filters compare it as a string with SaleDate and PaymentDate, while MyDate is parsed
            ' for sorting.
            For Each DR As DataRow In _InvoiceDates.Rows
                _newDataRow = _DataTable.NewRow()
                _newDataRow.Item("Date") = DR("MyDate").ToString
                _newDataRow.Item("MyDate") = CDate(DR("MyDate"))
                _newDataRow.Item("InvoiceGroupID") = Val(DR("InvoiceGroupID"))
                _newDataRow.Item("Invoice Count") = 0.0#
                _newDataRow.Item("Invoice Number") = Nothing
                _newDataRow.Item("..") = ".."
                _newDataRow.Item("...") = "...."
                _newDataRow.Item(".....") = "....."
                _newDataRow.Item("Discount") = 0.0#
                _newDataRow.Item("VAT") = 0.0#
                _newDataRow.Item("Service Tax") = 0.0#
                _newDataRow.Item("Service Charge") = 0.0#
                _newDataRow.Item("Net Amount") = 0.0#
                _newDataRow.Item("Cash") = 0.0#
                _newDataRow.Item("Credit Card") = 0.0#
                _newDataRow.Item("Credit Only") = 0.0#
                _newDataRow.Item("Membership Card") = 0.0#
                _newDataRow.Item("Coupon") = 0.0#
                _newDataRow.Item("Complementory") = 0.0#
                _newDataRow.Item("Other") = 0.0#
                _newDataRow.Item("Rounding") = 0.0#

                _DataTable.Rows.Add(_newDataRow)

            Next
            ' ToTable turns the sorted view into a new table, so the fill loop and the export
            ' follow invoice group, then date.
            _DataTable.DefaultView.Sort = "InvoiceGroupID,MyDate"
            _DataTable = _DataTable.DefaultView.ToTable
            Select Case _Result.ReturnValue
                Case AppEnums.PromptSeparator.ITEM_CLUB_GROUP
                    sSQL = LoadQuery.GetQuery(LoadQuery.Queries.GET_SALES_REPORT_SUMMARY_REPORT_WISE_CLUB_GROUP)
                Case AppEnums.PromptSeparator.ITEM_GROUP
                    sSQL = LoadQuery.GetQuery(LoadQuery.Queries.GET_SALES_REPORT_SUMMARY_REPORT_WISE_GROUP)
                Case AppEnums.PromptSeparator.ITEM_CATEGORY
                    sSQL = LoadQuery.GetQuery(LoadQuery.Queries.GET_SALES_REPORT_SUMMARY_REPORT_WISE_CATEGORY)
            End Select


            sSQL = sSQL.Replace("varFromDate", MyAnalysisParameters.FromDate)
            sSQL = sSQL.Replace("varToDate", MyAnalysisParameters.ToDate)
            sSQL = sSQL.Replace("varSectionAutoID", MyAnalysisParameters.SectionAutoIDs)

            Dim _CollectionPivotQuery As DataTable = DB.ExecuteQuery(sSQL)


            ' The placeholders are replaced in a different order here, but all three are filled.
            sSQL = LoadQuery.GetQuery(LoadQuery.Queries.GET_COLLECTION_REPORT)
            sSQL = sSQL.Replace("varFromDate", MyAnalysisParameters.FromDate)
            sSQL = sSQL.Replace("varSectionAutoID", MyAnalysisParameters.SectionAutoIDs)
            sSQL = sSQL.Replace("varToDate", MyAnalysisParameters.ToDate)
            Dim _Payment As DataTable = DB.ExecuteQuery(sSQL)

            ' For each row, each prompt column takes ItemAmount from the first pivot row with the
            ' same date text, PromptValue and invoice group. The fixed columns are skipped by
            ' name.
            For Each dr As DataRow In _DataTable.Rows
                For Each _DataColumn As DataColumn In _DataTable.Columns
                    If _DataColumn.ColumnName = "MyDate" Then Continue For
                    If _DataColumn.ColumnName = "InvoiceGroupID" Then Continue For
                    If _DataColumn.ColumnName = "Date" Then Continue For
                    If _DataColumn.ColumnName = "Invoice Group" Then Continue For
                    If _DataColumn.ColumnName = "Invoice Count" Then Continue For
                    If _DataColumn.ColumnName = "Invoice Number" Then Continue For
                    If _DataColumn.ColumnName = ".." Then Continue For
                    If _DataColumn.ColumnName = "..." Then Continue For
                    If _DataColumn.ColumnName = "....." Then Continue For
                    Dim _DataRow() As DataRow = _CollectionPivotQuery.Select("SaleDate='" & (dr("Date").ToString) & "' AND PromptValue=" & (Val(_DataColumn.ColumnName)) & " AND InvoiceGroupID=" & (dr("InvoiceGroupID")) & "")
                    If _DataRow.Length > 0 Then dr(_DataColumn) = CDbl(Val(_DataRow(0)("ItemAmount")))

                Next

                ' Discount, taxes and net are summed over every pivot row for the date and group.
                ' For example, discounts of 5 and 3 give 8.
                Dim _DataRow2() As DataRow = _CollectionPivotQuery.Select("SaleDate='" & (dr("Date").ToString) & "' AND InvoiceGroupID=" & (dr("InvoiceGroupID")) & "")
                For Each _InvoiceRow As DataRow In _DataRow2
                    dr("Discount") += Val(_InvoiceRow("DiscountAmount"))
                    dr("VAT") += Val(_InvoiceRow("VATAmount"))
                    dr("Service Charge") += Val(_InvoiceRow("ServiceChargeAmount"))
                    dr("Service Tax") += Val(_InvoiceRow("ServiceTaxAmount"))
                    dr("Net Amount") += Val(_InvoiceRow("ItemNetAmount"))
                Next
                ' Invoice group, count, number and payment columns come from the first matching
                ' collection row. Rounding is NetPaidAmount minus the item net, and adding it back
                ' makes Net Amount equal what was paid. For example, a net of 99.60 with 100 paid
                ' gives 0.40 rounding and a net of 100. Rows with no payment match keep zero
                ' rounding and an empty group name.
                Dim _PaymentDataRow() As DataRow = _Payment.Select("PaymentDate='" & (dr("Date").ToString) & "' AND InvoiceGroupID=" & (dr("InvoiceGroupID")) & "")
                If _PaymentDataRow.Length > 0 Then
                    dr("Invoice Group") = objBuffer.GetCaption(objBuffer.GetInvoiceGroups, "InvoiceGroupID", _PaymentDataRow(0)("InvoiceGroupID"), "InvoiceGroupTitle")
                    dr("Invoice Count") = Val(_PaymentDataRow(0)("InvoiceCount"))
                    dr("Invoice Number") = _PaymentDataRow(0)("InvoiceNumber").ToString
                    dr("Cash") = _PaymentDataRow(0)("CashAmount")
                    dr("Credit Card") = _PaymentDataRow(0)("CreditCard")
                    dr("Credit Only") = _PaymentDataRow(0)("CreditOnly")
                    dr("Membership Card") = _PaymentDataRow(0)("MembershipCard")
                    dr("Coupon") = _PaymentDataRow(0)("Coupon")
                    dr("Complementory") = _PaymentDataRow(0)("Complementary")
                    dr("Other") = _PaymentDataRow(0)("OtherAmount")
                    dr("Rounding") = Val(_PaymentDataRow(0)("NetPaidAmount")) - Val(dr("Net Amount"))
                    dr("Net Amount") += dr("Rounding")
                End If
            Next

            _DataTable.Columns.Remove("MyDate")
            _DataTable.Columns.Remove("InvoiceGroupID")
            If _DataTable.Rows.Count = 0 Then
                Dim bInfo As New MessageBox2("No results were found for specified criteria." & vbCrLf & vbCrLf & "Revise dates or other filters applicable and try again.", "No results were found", MessageBox2.MessageIcons.Information, bBeep, 10, Nothing, False)
                bInfo.ShowDialog()
                Exit Sub
            End If
            ' Builds the totals row. The name checks leave only the prompt columns in this loop.
            ' Each of those gets its column sum and is renamed to the ItemGroup caption from the
            ' pivot query; the lookup uses the numeric name, so it must run before the rename.
            Dim _SummaryDataRow As DataRow = _DataTable.NewRow
            For Each _DataColumn As DataColumn In _DataTable.Columns
                If _DataColumn.ColumnName = "Date" Then Continue For
                If _DataColumn.ColumnName = "Invoice Group" Then Continue For
                If _DataColumn.ColumnName = "Invoice Number" Then Continue For
                If _DataColumn.ColumnName = "Invoice Count" Then Continue For
                If _DataColumn.ColumnName = ".." Then Continue For
                If _DataColumn.ColumnName = "..." Then Continue For
                If _DataColumn.ColumnName = "....." Then Continue For
                If _DataColumn.ColumnName = "Discount" Then Continue For
                If _DataColumn.ColumnName = "VAT" Then Continue For
                If _DataColumn.ColumnName = "Service Tax" Then Continue For
                If _DataColumn.ColumnName = "Service Charge" Then Continue For
                If _DataColumn.ColumnName = "Net Amount" Then Continue For
                If _DataColumn.ColumnName = "Cash" Then Continue For
                If _DataColumn.ColumnName = "Credit Card" Then Continue For
                If _DataColumn.ColumnName = "Credit Only" Then Continue For
                If _DataColumn.ColumnName = "Membership Card" Then Continue For
                If _DataColumn.ColumnName = "Coupon" Then Continue For
                If _DataColumn.ColumnName = "Complementory" Then Continue For
                If _DataColumn.ColumnName = "Rounding" Then Continue For
                If _DataColumn.ColumnName = "Other" Then Continue For

                Dim GlobalPromptPropertiesDR As DataRow() = _CollectionPivotQuery.Select("PromptValue=" & _DataColumn.ColumnName & "")
                If GlobalPromptPropertiesDR.Length > 0 Then _SummaryDataRow(_DataColumn) = Val(_DataTable.Compute("SUM([" & _DataColumn.ColumnName & "])", ""))
                _DataColumn.ColumnName = (GlobalPromptPropertiesDR(0)("ItemGroup")).ToString
            Next
            _SummaryDataRow.Item("..") = ".."
            _SummaryDataRow.Item("...") = "...."
            _SummaryDataRow.Item(".....") = "....."
            _SummaryDataRow("Discount") = _DataTable.Compute("SUM([Discount])", "")
            ' Each total is stored first, and the column is dropped from the export when the total
            ' is zero. For example, with no coupon payments the Coupon column disappears.
            If _SummaryDataRow("Discount") = 0 Then _DataTable.Columns.Remove("Discount")
            _SummaryDataRow("VAT") = _DataTable.Compute("SUM([VAT])", "")
            If _SummaryDataRow("VAT") = 0 Then _DataTable.Columns.Remove("VAT")
            _SummaryDataRow("Service Tax") = _DataTable.Compute("SUM([Service Tax])", "")
            If _SummaryDataRow("Service Tax") = 0 Then _DataTable.Columns.Remove("Service Tax")
            _SummaryDataRow("Service Charge") = _DataTable.Compute("SUM([Service Charge])", "")
            If _SummaryDataRow("Service Charge") = 0 Then _DataTable.Columns.Remove("Service Charge")
            _SummaryDataRow("Net Amount") = _DataTable.Compute("SUM([Net Amount])", "")
            If _SummaryDataRow("Net Amount") = 0 Then _DataTable.Columns.Remove("Net Amount")
            _SummaryDataRow("Cash") = _DataTable.Compute("SUM([Cash])", "")
            If _SummaryDataRow("Cash") = 0 Then _DataTable.Columns.Remove("Cash")
            _SummaryDataRow("Credit Card") = _DataTable.Compute("SUM([Credit Card])", "")
            If _SummaryDataRow("Credit Card") = 0 Then _DataTable.Columns.Remove("Credit Card")
            _SummaryDataRow("Credit Only") = _DataTable.Compute("SUM([Credit Only])", "")
            If _SummaryDataRow("Credit Only") = 0 Then _DataTable.Columns.Remove("Credit Only")
            _SummaryDataRow("Membership Card") = _DataTable.Compute("SUM([Membership Card])", "")
            If _SummaryDataRow("Membership Card") = 0 Then _DataTable.Columns.Remove("Membership Card")
            _SummaryDataRow("Coupon") = _DataTable.Compute("SUM([Coupon])", "")
            If _SummaryDataRow("Coupon") = 0 Then _DataTable.Columns.Remove("Coupon")
            _SummaryDataRow("Complementory") = _DataTable.Compute("SUM([Complementory])", "")
            If _SummaryDataRow("Complementory") = 0 Then _DataTable.Columns.Remove("Complementory")
            _SummaryDataRow("Other") = _DataTable.Compute("SUM([Other])", "")
            If _SummaryDataRow("Other") = 0 Then _DataTable.Columns.Remove("Other")
            _SummaryDataRow("Rounding") = _DataTable.Compute("SUM([Rounding])", "")
            If _SummaryDataRow("Rounding") = 0 Then _DataTable.Columns.Remove("Rounding")
            ' Added after sorting, so the totals row stays last.
            _DataTable.Rows.Add(_SummaryDataRow)


            ' The title names all sections when every entry is checked. Otherwise it lists each
            ' checked title after "[ ". For example, Bar and Lounge give "Sale Summary Report [
            ' Bar [ Lounge  - Item Group wise ]".
            If chklSection.Items.Count = chklSection.CheckedItems.Count Then
                sVarSection = "Sale Summary Report" & " [All Sections - " & (sTitle) & "]"

            Else
                Dim sSectionName As String = Nothing
                Dim drSectionname As DataRowView
                For Each drSectionname In chklSection.CheckedItems
                    sSectionName = (sSectionName & "[ " & (drSectionname.Row("SectionTitle")) & " ")
                Next
                sVarSection = "Sale Summary Report" & " " & sSectionName & " - " & (sTitle) & " ]"
            End If
            ' The file name is the title plus ".CSV". The header holds the organization title and
            ' the report title, followed by the date range line.
            DB.ExportCSV(_DataTable, sVarSection & ".CSV", _MyOrganizationTitle & vbNewLine & (sVarSection), _
            _date, True, True, True)

        Catch ex As Exception
            ShowError(Err)
        End Try

    End Sub

#End Region


End Class
