' A Windows form for listing, editing, saving and deleting restaurant sections, along with their
' invoice numbering, kitchen-order printing and sale-point settings. A search grid is filled from
' a stored query, and choosing a row loads a Section object whose properties are copied into the
' controls. Saving reloads that Section by its ID, copies the controls back onto it and persists
' it. The grid is then refreshed and the saved row selected again. The module-level objSection,
' bShowLayout and _SalePointView tie these steps together: saving and removing are refused while
' _SalePointView does not allow a new session, and each success ends with CreateSession(True).
Imports LiveLineD20

Public Class ManageSection

    ''' <summary>
    ''' The section currently being edited. AddNew replaces it, and so do row selection and
    ''' UpdateData; the access-log shortcut, the layout designer and the reset-date handler read it.
    ''' </summary>
    Private objSection As Section
    ''' <summary>
    ''' Stays False until FormLoad finishes filling the combos, so the cmbReset and cmbSectionType
    ''' change handlers ignore the selection changes made during startup.
    ''' </summary>
    Private bLoading As Boolean = False
    ''' <summary>
    ''' One sale-point view for the whole form, built from the local MAC address; its
    ''' AllowCreateSession and CreateSession calls guard and follow every save and removal.
    ''' </summary>
    Private _SalePointView As New SalePointView(DLLObjects.License.Info.LocalMACAddress)
    Private _MyTodaysDate As Date
    ''' <summary>
    ''' True only after a grid row has been loaded or a save has succeeded; ShowTableLayout refuses
    ''' to open the designer while it is False.
    ''' </summary>
    Private bShowLayout As Boolean = False

#Region "Constructeur"

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        ApplySkin()


    End Sub

    ''' <summary>
    ''' The combo boxes are not skinned here, only the form, logo, panels, title, grid and the two
    ''' search header labels.
    ''' </summary>
    Private Sub ApplySkin()
        Try

            DLLObjects.Skin.SkinForm(Me)
            DLLObjects.Skin.SkinLogo(Me.picLogo)
            DLLObjects.Skin.SkinPanel(pnlRight)
            DLLObjects.Skin.SkinPanel(pnlLeft)
            DLLObjects.Skin.SkinTitle(lblTitle)
            DLLObjects.Skin.SkinGrid(Me.dgvSearchResult)
            DLLObjects.Skin.SkinCellHeader(lblSearchTitle)
            DLLObjects.Skin.SkinCellHeader(lblSearchType)

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub


#End Region

#Region "Constructeur de form"

    ''' <summary>
    ''' Constructeur du form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The server's date and time is used rather than the local clock.
            _MyTodaysDate = DLLObjects.DB.GetDateTime()

            dtpInvoiceStartDate.Visible = False

            PopulateContains()
            ' Clears the editor before the first search, so the form opens on a blank section
            ' rather than on a grid row.
            AddNew(Nothing, Nothing)

            ' With the search box still empty, the full section list is loaded.
            SetDataToGrid(Nothing, Nothing)

            ' Set only after the combos and the blank section are in place, so none of the change
            ' events fired above took effect.
            bLoading = True

            ' The billing group is editable only when the global invoice-number strategy is 0;
            ' SetDataToObject copies the billing fields only while this group is enabled.
            If DefaultModule.objSetting.GlobalSetting.InvoiceNumberStrategyID = 0 Then
                gbBillingPolicy.Enabled = True
            Else
                gbBillingPolicy.Enabled = False
            End If


            txtSearch.Focus()

            txtSalePoints.Enabled = True

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Keyboard operations"
    Private Sub KeyOperations(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Dim bCtrl As Boolean = e.Control
            Dim bShift As Boolean = e.Shift
            Dim bOptionKey As Boolean = False

            '=== Only on one Ctrl + Shift
            If bCtrl And bShift Then
                bOptionKey = True
            End If

            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
                ' When bOptionKey is True, True And Keys.F12 evaluates to Keys.F12; otherwise it
                ' evaluates to 0 and matches no ordinary key. Because Select Case takes the first
                ' match, Ctrl+Shift+F12 reaches this case and not the plain F12 case further down.
                Case bOptionKey And Keys.F12
                    ' A section that has not been loaded or saved has no ID to look up in the
                    ' access log.
                    If objSection.SectionAutoID Is Nothing = True Then Exit Sub
                    Dim frm1 As New AccessLog(objSection.SectionAutoID)
                    frm1.ShowDialog()
                ' The same trick applies: the comparison yields True only when Control is the sole
                ' modifier, and True And Keys.N gives Keys.N. Ctrl+Shift+N therefore falls
                ' through.
                Case (e.Modifiers = Keys.Control) And Keys.N
                    AddNew(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.S
                    UpdateData(Nothing, Nothing)
                Case (e.Modifiers = Keys.Control) And Keys.F
                    SetDataToGrid(Nothing, Nothing)
                Case Keys.F4
                    dgvSearchResult.Focus()
                Case Keys.F3
                    txtSearch.Focus()
                Case Keys.F8
                    ShowTableLayout(Nothing, Nothing)
                Case Keys.F12
                    AddPriceList(Nothing, Nothing)
            End Select

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    SetDataToGrid(Nothing, Nothing)
            End Select

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub dgvSearchResult_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvSearchResult.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    SetDataToControls(Nothing, Nothing)
            End Select

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Populate Contains"
    ''' <summary>
    ''' Fills every lookup combo. Most come from ST_Prompts filtered by a separator group and with
    ''' some prompt values excluded; locations are limited to category 1, and price lists come from
    ''' the shared buffer.
    ''' </summary>
    Private Sub PopulateContains()
        Try

            Dim sQuery As String

            sQuery = "SELECT * FROM ST_Prompts WHERE PromptSeparator=2013 AND PromptValue  IN (1,4,0) AND IsDeleted=0"
            DLLObjects.DB.PopulateCombo(cmbAutoSettlement, "ST_Prompts", "PromptTag", "PromptValue", "", sQuery)
            sQuery = "SELECT * FROM ST_Prompts WHERE PromptSeparator=2046 AND PromptValue<>51 AND IsDeleted=0 "
            DLLObjects.DB.PopulateCombo(cmbSectionType, "ST_Prompts", "PromptTag", "PromptValue", "", sQuery)
            DLLObjects.DB.PopulateCombo(cmbLocation, _
                                        "tblLocation", "LocationTitle", "LocationAutoID", _
                                        "LocationCategoryID=" & 1 & "", Nothing)

            DLLObjects.DB.PopulateCombo(cmbCancellationState, "ST_Prompts", "PromptTag", "PromptValue", "", "SELECT * FROM ST_Prompts WHERE PromptSeparator=2006  AND IsDeleted=0 AND PromptValue NOT IN (5,4,6) ORDER BY PromptPriority")
            DefaultModule.objBuffer.PopulateContains(cmbPriceList, DefaultModule.objBuffer.GetPriceLists, "PriceListTitle", "PriceListTitleID")

            DLLObjects.Prompts.PopulateCombo(cmbReset, 2031)
            ' Assumes the designer gives the format combo at least one item; AddNew resets it to
            ' the same index.
            cmbInvoiceFormatNumber.SelectedIndex = 0
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Add New"
    ''' <summary>
    ''' [Add New]
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddNew(sender As System.Object, e As System.EventArgs) Handles lblAddNew.Click
        Try
            lblStatus.Text = Nothing
            ' A sentinel date. cmbReset_SelectedIndexChanged compares the picker against "01 JAN
            ' 1800" to tell that no start date has been chosen yet.
            dtpInvoiceStartDate.Value = "1 JAN 1800"

            txtSectionTitle.Text = Nothing
            txtCharacter.Text = Nothing
            txtSalePoints.Text = Nothing
            txtInvoicePrefix.Text = Nothing
            ' The numeric fields start at 1 and not blank, so Val() in SetDataToObject never reads
            ' an empty box as 0 for a fresh section.
            txtInvoiceStartNumber.Text = 1
            txtInvoicePrintCount.Text = 1
            txtKOTPrintCount.Text = 1

            cmbPriceList.SelectedValue = 0
            chkKOTPrintConfirmation.Checked = False
            chkAutoPrintKOT.Checked = False

            txtSalePoints.Enabled = True
            cmbReset.SelectedIndex = 0
            cmbInvoiceFormatNumber.SelectedIndex = 0

            bShowLayout = False

            ' Drops the previously loaded section. UpdateData rebuilds from this object's
            ' SectionAutoID, and ShowTableLayout reads the same ID.
            objSection = New Section("")

            cmbSectionType.Focus()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Update Data"
    ''' <summary>
    ''' [Update Data]
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateData(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUpdate.Click
        Try
            ' The same SECTION_UPDATE right also guards removal and the price-list editor.
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.SECTION_UPDATE, True) Then Exit Sub

            If LiveLine20Functions.ValidateTextInput(txtSectionTitle, "Enter Section Title", lblStatus) = False Then Exit Sub

            ' Take-away and home-delivery sections need a character. All other types need a
            ' sale-point list instead, because the type handler disables the sale-point box for
            ' those two types.
            If (cmbSectionType.SelectedValue = AppEnums.SectionType.TAKE_AWAY Or cmbSectionType.SelectedValue = AppEnums.SectionType.HOME_DELIVERY) Then
                If LiveLine20Functions.ValidateTextInput(txtCharacter, "Enter Section Character", lblStatus) = False Then Exit Sub

            Else
                If LiveLine20Functions.ValidateTextInput(txtSalePoints, "Specify Sale Points", lblStatus) = False Then Exit Sub

            End If
            ' Checked before any write, so a section is never changed while the sale-point view
            ' refuses a new session.
            If Not _SalePointView.AllowCreateSession Then
                Dim _msg As New MessageBox2("Section cannot be Updated as it is in use", "Section in Use", MessageBox2.MessageIcons.Information, bBeep, 10)
                _msg.ShowDialog()
                Exit Sub
            End If

            ' Reloads the stored section by its ID, so values not shown on the form, such as the
            ' billing fields when the group is disabled, keep their stored state before the
            ' controls are copied over.
            objSection = New Section(objSection.SectionAutoID)

            ' The current section's ID is passed alongside the title, so the uniqueness check is
            ' made against the other rows. A True result aborts the save with a red status
            ' message.
            If DLLObjects.DB.CheckUnique("tblSection", "SectionAutoID", objSection.SectionAutoID, "SectionTitle", txtSectionTitle.Text.Trim) Then
                LiveLine20Functions.DisplayStatusMessage("Section '" & txtSectionTitle.Text.Trim.ToUpper & "' Already Exist.", lblStatus, Color.Red)
                Exit Sub
            End If

            If DLLObjects.DB.CheckUnique("tblSection", "SectionAutoID", objSection.SectionAutoID, "SectionCharacter", txtCharacter.Text.Trim) Then
                LiveLine20Functions.DisplayStatusMessage("Section Character '" & txtCharacter.Text.Trim.ToUpper & "' Already Exist.", lblStatus, Color.Red)
                Exit Sub
            End If


            ' Exceptions here are rethrown, so a failed save skips the grid refresh, the success
            ' message and the session call below.
            SetDataToObject()

            SetDataToGrid(Nothing, Nothing)

            ' The refresh loses the selection, so the saved row is found by its title and made
            ' current; the first matching row wins.
            For Each xRow As DataGridViewRow In dgvSearchResult.Rows
                If xRow.Cells("colSectionTitle").Value = objSection.SectionTitle Then
                    dgvSearchResult.CurrentCell = dgvSearchResult("colSectionTitle", xRow.Index)
                    dgvSearchResult.CurrentRow.Selected = True
                    Exit For
                End If
            Next

            LiveLine20Functions.DisplayStatusMessage("Section '" & objSection.SectionTitle & "' Updated Successfully.", lblStatus, Color.Green)

            ' A saved section has an ID, so the layout designer may now open for it.
            bShowLayout = True

            _SalePointView.CreateSession(True)

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Read Data"

    ''' <summary>
    ''' Lecture d'un item
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDataToControls(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvSearchResult.DoubleClick
        Try
            lblStatus.Text = Nothing
            If dgvSearchResult.Rows.Count = 0 Then Exit Sub

            ' The section is loaded fresh from the ID in the current row, not from the row's
            ' displayed columns.
            objSection = New Section(dgvSearchResult("colSectionAutoID", dgvSearchResult.CurrentRow.Index).Value.ToString)

            txtSectionTitle.Text = objSection.SectionTitle
            txtSalePoints.Text = objSection.SalePointTitles
            txtCharacter.Text = objSection.SectionCharacter
            cmbSectionType.SelectedValue = objSection.SectionTypeID
            chkSkipServiceCharge.Checked = objSection.SkipServiceCharge
            chkBlock.Checked = objSection.BlockSection

            txtInvoicePrefix.Text = objSection.InvoicePrefix
            txtInvoiceStartNumber.Text = objSection.InvoiceStartNumber
            txtInvoicePrintCount.Text = objSection.InvoicePrintCount

            cmbAutoSettlement.SelectedValue = objSection.AutoSettelmentTypeID

            cmbInvoiceFormatNumber.Text = objSection.InvoiceNumberFormat
            cmbReset.SelectedValue = objSection.InvoiceResetTypeID
            txtKOTPrintCount.Text = objSection.KOTPrintCount
            chkKOTPrintConfirmation.Checked = objSection.KOTPrintConfirmation
            cmbCancellationState.SelectedValue = objSection.KOTCancellationStateID
            cmbPriceList.SelectedValue = objSection.PriceListID
            chkAutoPrintKOT.Checked = objSection.AutoPrintKOT
            chkPrintOrderCanceledTicket.Checked = objSection.PrintOrderCanceledTicket

            cmbLocation.SelectedValue = objSection.LocationAutoID

            ' The start date is formatted as "dd MMM yyyy" and converted back when assigned, which
            ' drops any time part.
            dtpInvoiceStartDate.Value = Format(objSection.InvoiceStartDate, "dd MMM yyyy")

            cmbSectionType.Focus()

            bShowLayout = True

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Set Data to Object"

    ''' <summary>
    ''' Affectation des proprietes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDataToObject()
        ' Copies the controls onto objSection and persists it, then logs the change under the
        ' current user's ID and authentication signature. Callers must have reloaded objSection
        ' first.
        Try
            objSection.SectionTitle = txtSectionTitle.Text.ToString.Trim
            objSection.SectionCharacter = txtCharacter.Text.ToString.Trim
            objSection.SalePointTitles = txtSalePoints.Text.ToString.Trim
            objSection.SectionTypeID = cmbSectionType.SelectedValue

            objSection.SkipServiceCharge = chkSkipServiceCharge.Checked
            objSection.BlockSection = chkBlock.Checked

            ' While the billing group is disabled, the reset type, prefix, start number, number
            ' format and start date are left as they were loaded.
            If gbBillingPolicy.Enabled Then
                objSection.InvoiceResetTypeID = cmbReset.SelectedValue
                objSection.InvoicePrefix = txtInvoicePrefix.Text
                ' Val() reads leading digits and returns 0 for text without them. For example,
                ' "12a" stores 12, and "abc" stores 0.
                objSection.InvoiceStartNumber = Val(txtInvoiceStartNumber.Text)
                objSection.InvoiceNumberFormat = cmbInvoiceFormatNumber.SelectedIndex
                ' The picker's date is stored only for reset type 4; for any other type
                ' InvoiceStartDate keeps its loaded value.
                If objSection.InvoiceResetTypeID = 4 Then
                    objSection.InvoiceStartDate = Format(dtpInvoiceStartDate.Value, "dd MMM yyyy")
                End If
            End If

            objSection.AutoSettelmentTypeID = cmbAutoSettlement.SelectedValue
            objSection.SkipServiceCharge = chkSkipServiceCharge.Checked
            objSection.InvoicePrintCount = Val(txtInvoicePrintCount.Text)
            objSection.KOTPrintCount = Val(txtKOTPrintCount.Text).ToString
            objSection.KOTPrintConfirmation = chkKOTPrintConfirmation.Checked
            objSection.KOTCancellationStateID = cmbCancellationState.SelectedValue
            objSection.PriceListID = cmbPriceList.SelectedValue
            objSection.AutoPrintKOT = chkAutoPrintKOT.Checked
            objSection.PrintOrderCanceledTicket = chkPrintOrderCanceledTicket.Checked
            objSection.LocationAutoID = cmbLocation.SelectedValue
            objSection.Update()
            LiveLine20Functions.UpdateAccessLog(objSection.SectionAutoID, DLLObjects.CurrentUser.UserInfoAutoID, DLLObjects.CurrentUser.LoginInfo.AuthenticationSignature)
        Catch ex As Exception
            ' Rethrown rather than shown here, so UpdateData's handler reports the error and stops
            ' its remaining steps.
            Throw
        End Try
    End Sub
#End Region

#Region "Set Data to Grid"
    ''' <summary>
    ''' [Generic Search]
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDataToGrid(sender As System.Object, e As System.EventArgs) Handles lblSearch.Click
        Try
            lblStatus.Text = Nothing
            ' The stored query contains placeholder tokens. The search text replaces
            ' varSearchText, and the section-type prompt separator replaces varPromptSeparator.
            Dim sQuery As String = DLLObjects.LoadQuery.GetQuery(AppEnums.Query.GET_SECTIONS)
            Dim dt As DataTable
            ' Doubling single quotes keeps a search such as O'Neil inside the SQL string literal
            ' instead of ending it.
            sQuery = sQuery.Replace("varSearchText", txtSearch.Text.Trim.Replace("'", "''"))
            sQuery = sQuery.Replace("varPromptSeparator", AppEnums.PromptSeparator.SECTION_TYPE)
            dt = DLLObjects.DB.ExecuteQuery(sQuery)
            ' An empty result sends focus back to the search box so the user can type again;
            ' otherwise the grid gets focus for Enter-to-load.
            If dt.Rows.Count = 0 Then
                txtSearch.Focus()
            Else
                dgvSearchResult.Focus()
            End If
            dgvSearchResult.DataSource = dt
            ' The count is read from the grid after binding, so it matches the rows actually
            ' displayed.
            lblResultCount.Text = dgvSearchResult.RowCount & " Section(s) Found."
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Textbox Color"

    ''' <summary>
    ''' One handler serves all the listed text boxes; the sender decides which control is recoloured
    ''' as focus leaves.
    ''' </summary>
    Private Sub LostFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSectionTitle.LostFocus, _
        txtSalePoints.LostFocus, txtInvoiceStartNumber.LostFocus, _
        txtInvoicePrefix.LostFocus, txtInvoicePrintCount.LostFocus, txtCharacter.LostFocus, txtSearch.LostFocus

        DLLObjects.Skin.SetHoverColor(sender, Skin20.FocusType.LostFocus)

    End Sub

    Private Sub GotFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSectionTitle.GotFocus, _
            txtSalePoints.GotFocus, txtInvoiceStartNumber.GotFocus, _
            txtInvoicePrefix.GotFocus, txtInvoicePrintCount.GotFocus, txtCharacter.GotFocus, txtSearch.GotFocus

        DLLObjects.Skin.SetHoverColor(sender, Skin20.FocusType.GotFocus)

    End Sub

#End Region

#Region "Remove"
    ''' <summary>
    ''' [Remove]
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveSection(sender As System.Object, e As System.EventArgs) Handles tsmDelete.Click
        ' Removal works on the grid's current row and not on objSection, so the row selected is
        ' the row deleted, even if it was never loaded into the editor.
        Try
            lblStatus.Text = Nothing
            If dgvSearchResult.RowCount = 0 Then Exit Sub

            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.SECTION_UPDATE, True) Then Exit Sub
            Dim sAutoId As String = dgvSearchResult("colSectionAutoID", dgvSearchResult.CurrentRow.Index).Value.ToString
            Dim sTitle As String = dgvSearchResult("colSectionTitle", dgvSearchResult.CurrentRow.Index).Value.ToString

            ' A section referenced by any invoice not marked deleted cannot be removed; the ID's
            ' quotes are doubled before it is put into the filter.
            If DLLObjects.DB.GetRowCount("tblInvoice30", "SectionAutoID='" & sAutoId.Replace("'", "''") & "' AND IsDeleted=0") > 0.0R Then
                Dim _msg As New MessageBox2("Section '" & sTitle.ToString.ToUpper & "' cannot be removed as it is used in some of the Invoices generated.", lblTitle.Text, MessageBox2.MessageIcons.Information, bBeep, 10)
                _msg.ShowDialog()
                Exit Sub
            End If

            If Not _SalePointView.AllowCreateSession Then
                Dim _msg As New MessageBox2("Section cannot be Removed as it is in use", "Section in Use", MessageBox2.MessageIcons.Information, bBeep, 10)
                _msg.ShowDialog()
                Exit Sub
            End If

            Dim msg As New MessageBox2("Do you really want to remove Section " & vbNewLine & "'" & sTitle.ToString.ToUpper & "'?", "Remove Section", MessageBox2.MessageIcons.Question, bBeep, 10)
            msg.ShowDialog()

            ' Only an explicit Yes continues; closing the dialog or answering No leaves the
            ' section in place.
            If msg.GetResults <> DLLObjects.MyReturnType.Yes_ Then Exit Sub

            objSection.Delete(sAutoId)
            ' Clearing the search first makes the refresh show the full list, not a filter that
            ' may have matched only the removed section.
            txtSearch.Text = Nothing

            SetDataToGrid(Nothing, Nothing)
            ' Resets the editor so objSection no longer refers to the deleted section.
            AddNew(Nothing, Nothing)

            LiveLine20Functions.DisplayStatusMessage("Section '" & sTitle.ToString.ToUpper & "' removed.", lblStatus, Color.Green)
            _SalePointView.CreateSession(True)

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Add new price list"

    Private Sub AddPriceList(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPriceList.Click
        Try

            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.SECTION_UPDATE, True) Then Exit Sub

            ' The dialog is modal, so the price-list cache is reloaded only after the user closes
            ' it.
            Dim _ManagePriceList As New ManagePriceList
            _ManagePriceList.ShowDialog()

            ' The shared buffer is reloaded before the combo is refilled; otherwise lists added in
            ' the dialog would not appear.
            DefaultModule.objBuffer.LoadPriceLists()
            DefaultModule.objBuffer.PopulateContains(cmbPriceList, DefaultModule.objBuffer.GetPriceLists, "PriceListTitle", "PriceListTitleID")

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

#End Region

#Region "SalePoints"
    Private Sub lblSalePoints_Click(sender As System.Object, e As System.EventArgs) Handles lblSalePoints.Click
        Try
            ' Sale points do not apply to home-delivery and take-away sections, matching the
            ' disabled box set by the type handler.
            If cmbSectionType.SelectedValue = AppEnums.SectionType.HOME_DELIVERY Or cmbSectionType.SelectedValue = AppEnums.SectionType.TAKE_AWAY Then Exit Sub
            Dim _Numeric_InputBox As New NumericInputBox("Number of Sale Points")
            _Numeric_InputBox.ShowDialog()
            If _Numeric_InputBox.GetResults.ReturnType = DLLObjects.MyReturnType.OK_ Then
                ' Int(Val(...)) truncates the entry; for example, "3.7" gives 3.
                Dim n As Integer = Int(Val(_Numeric_InputBox.GetResults.ReturnValue))
                ' Zero exits here because the loop below would leave s as Nothing, and Remove
                ' would then fail.
                If n = 0 Then Exit Sub

                Dim s As String = Nothing
                ' The list is built with a leading comma that is then cut off. For n = 3, s grows
                ' ",1" → ",1,2" → ",1,2,3", and Remove(0, 1) leaves "1,2,3".
                For i As Integer = 1 To n
                    s = s & "," & i
                Next
                s = s.Remove(0, 1)
                txtSalePoints.Text = s

            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Reset "

    Private Sub cmbReset_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbReset.SelectedIndexChanged
        Try
            ' Ignores the selection changes made while the form is still loading.
            If bLoading = False Then Exit Sub
            If cmbReset.SelectedValue = AppEnums.INVOICE_RESET_POLICY.AS_ON_PERTICULAR_DATE Then
                dtpInvoiceStartDate.Visible = True
                ' If the picker still holds the AddNew sentinel, the date defaults to 1 April of
                ' the year after ApplicationEssential.MyTodaysDate. Otherwise the loaded section's
                ' stored start date is restored.
                If Format(dtpInvoiceStartDate.Value, "dd MMM yyyy").ToUpper = "01 JAN 1800" Then
                    dtpInvoiceStartDate.Value = "1 Apr " & Year(ApplicationEssential.MyTodaysDate) + 1
                Else
                    dtpInvoiceStartDate.Value = Format(objSection.InvoiceStartDate, "dd MMM yyyy")
                End If
            Else
                ' Hiding the picker does not clear it; SetDataToObject ignores the date unless the
                ' reset type is 4.
                dtpInvoiceStartDate.Visible = False
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Disable sale point panel on section dine-in, take way and home delivery "
    Private Sub cmbSectionType_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cmbSectionType.SelectedValueChanged
        Try
            If bLoading = False Then Exit Sub
            ' Only home delivery and take-away disable the sale-point box; every other type
            ' re-enables it.
            If cmbSectionType.SelectedValue = AppEnums.SectionType.HOME_DELIVERY Or cmbSectionType.SelectedValue = AppEnums.SectionType.TAKE_AWAY Then
                txtSalePoints.Enabled = False
            Else
                txtSalePoints.Enabled = True
            End If
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub
#End Region

#Region "Layout"
    Private Sub ShowTableLayout(sender As System.Object, e As System.EventArgs) Handles lblLayout.Click
        Try
            lblStatus.Text = Nothing
            ' Both an empty grid and a section that has never been loaded or saved stop here. The
            ' second case shows a prompt in the status label.
            If dgvSearchResult.Rows.Count = 0 Then Exit Sub
            If Not bShowLayout Then LiveLine20Functions.DisplayStatusMessage("Please Select Section", lblStatus, Color.Red) : Exit Sub
            ' Table layouts exist only for default-sale-point sections; other types exit without a
            ' message.
            If cmbSectionType.SelectedValue <> AppEnums.SectionType.DEFAULT_SALE_POINT Then Exit Sub
            Dim sAutoId As String = objSection.SectionAutoID
            If sAutoId = Nothing Then LiveLine20Functions.DisplayStatusMessage("Please Select Section", lblStatus, Color.Red) : Exit Sub
            ' Layout editing needs its own MANAGE_LAYOUT right, separate from SECTION_UPDATE.
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.MANAGE_LAYOUT, True, False) Then Exit Sub
            Dim frm As New LayoutDesigner(sAutoId)
            frm.ShowDialog()
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

#End Region

#Region "Close Form"
    ''' <summary>
    ''' Escape in KeyOperations closes the form the same way.
    ''' </summary>
    Private Sub CloseForm(sender As System.Object, e As System.EventArgs) Handles lblExit.Click
        Me.Close()

    End Sub
#End Region
End Class
