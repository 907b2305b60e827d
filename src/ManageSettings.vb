''' <summary>
''' Settings form that loads the global and local configuration into its controls, lets the user
''' edit it, and writes it back through the shared objSetting object. On load it refreshes the
''' application date and fills the lookup combos and time-slab labels from the database. It then
''' copies the local values into the controls, followed by the global values. Saving runs the global
''' and local updates separately, each gated by its own access right, and reports which parts
''' succeeded through the shared blnUpdateFailed flag. Keyboard shortcuts and clickable labels open
''' related management dialogs, and closing the form shows a restart notice.
''' </summary>
Public Class ManageSettings
    ''' <summary>
    ''' Set to True by UpdateGlobleSettingData or UpdateLocalSettingData when their save throws.
    ''' UpdateData clears it before each call and reads it right after, so it only reflects the most
    ''' recent save step.
    ''' </summary>
    Private blnUpdateFailed As Boolean
#Region "Methods and Functions"
    ''' <summary>
    ''' Skin is applied after InitializeComponent because ApplySkin styles the designer-created
    ''' logo, title and main panel.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ApplySkin()
    End Sub

    ''' <summary>
    ''' Styles the form and its logo, title and main panel through the shared skin object. An
    ''' exception here is reported and the constructor still finishes, so the form opens without the
    ''' remaining styling.
    ''' </summary>
    Private Sub ApplySkin()
        Try

            LiveLineD20.DLLObjects.Skin.SkinForm(Me)
            LiveLineD20.DLLObjects.Skin.SkinLogo(picLogo)
            LiveLineD20.DLLObjects.Skin.SkinTitle(lblTitle)
            LiveLineD20.DLLObjects.Skin.SkinPanel(pnlMain)

        Catch ex As System.Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#End Region

#Region "Events"

    Private Sub FormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            ' Refreshes the shared current date from the database clock rather than the local
            ' machine clock.
            ApplicationEssential.MyTodaysDate = LiveLineD20.DLLObjects.DB.GetDateTime
            ' Order matters: PopulateContains binds cmbClassicSection to its section list before
            ' SetDataToLocalControls sets its SelectedValue, which could not match an item in an
            ' unbound combo. Each step catches and reports its own errors, so a failure in one
            ' still lets the next run.
            PopulateContains()
            SetDataToLocalControls()
            SetDataToDefaultControls()
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Maps keys to actions. Escape closes the form, F8 to F11 open the same submenus as the
    ''' matching labels, and F12 asks for authentication before opening the environment settings.
    ''' </summary>
    Private Sub KeyOperation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Dim CTRLPress As Boolean = e.Control
            Dim SHIFTCRLPress As Boolean = e.Shift
            Dim ALTCTRLPress As Boolean = False

            If CTRLPress And SHIFTCRLPress Then
                ALTCTRLPress = True
            End If

            Select Case e.KeyCode
                Case Keys.Escape, e.Modifiers = Keys.Control And Keys.Q
                    CloseForm(Nothing, Nothing)
                Case ALTCTRLPress And Keys.F12
                    ' The access log is keyed by the global settings record ID, so nothing opens
                    ' while global settings have no ID.
                    If objSetting.GlobalSetting.SettingGAutoID Is Nothing Then
                        Exit Sub
                    End If
                    Dim objAccessLog As New LiveLineD20.AccessLog(objSetting.GlobalSetting.SettingGAutoID)
                    objAccessLog.ShowDialog()

                Case ALTCTRLPress And Keys.F1
                    ' The framework studio opens only after the SA authentication prompt returns
                    ' True.
                    If LiveLineD20.LiveLine20Functions.AskSAAuthentication Then
                        Dim objFrameWork As New LiveLineD20.LiveLineFrameWorkManagementStudio
                        objFrameWork.ShowDialog()
                    End If

                Case e.Modifiers = Keys.Control And Keys.S
                    UpdateData(Nothing, Nothing)
                Case Keys.F8
                    ' Passing the label as sender makes LoadSubMenu take the same branch,
                    ' including its access-right check, as a click on that label.
                    LoadSubMenu(lblManageUserInfo, Nothing)

                Case Keys.F9
                    LoadSubMenu(lblManagePrinterSetting, Nothing)

                Case Keys.F10
                    LoadSubMenu(lblManageSection, Nothing)

                Case Keys.F11
                    LoadSubMenu(lblManageInvoiceGroup, Nothing)

                Case Keys.F12
                    Dim objAuthentication As New LiveLineD20.Authentication(390, True)
                    objAuthentication.ShowDialog()
                    Dim AuthResults As LiveLineD20.Authentication.MyResults = objAuthentication.GetResults
                    ' Only a Successful authentication result opens the environment settings
                    ' dialog; any other result returns without further action.
                    If AuthResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.Successful Then
                        Dim ObjEnview As New frmEnvironmentSettings
                        ObjEnview.ShowDialog()
                    End If
                    Exit Sub

                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the permit group combo, the five time-slab labels and the classic section combo from
    ''' the database. It must run before the saved values are pushed into these controls.
    ''' </summary>
    Private Sub PopulateContains()
        Try
            Dim strSQL As String = "SELECT PromptTag,PromptValue FROM  ST_Prompts WHERE PromptSeparator= " & AppEnums.PromptSeparator.ITEM_GROUP & " AND IsDeleted=0"
            Dim Dt_PermitRequiredGroupID As DataTable = LiveLineD20.DLLObjects.DB.LoadDataTable(strSQL)
            ' A row with value 999 and tag Unspecified is appended after the query rows so the
            ' combo has a default entry. It exists only in this DataTable, not in ST_Prompts.
            Dim dr As DataRow = Dt_PermitRequiredGroupID.NewRow
            dr!PromptValue = 999
            dr!PromptTag = "Unspecified"
            Dt_PermitRequiredGroupID.Rows.Add(dr)
            cmbPermitRequiredGroupID.DataSource = Dt_PermitRequiredGroupID
            cmbPermitRequiredGroupID.DisplayMember = "PromptTag"
            cmbPermitRequiredGroupID.ValueMember = "PromptValue"


            strSQL = "SELECT PromptTag,PromptValue FROM ST_Prompts WHERE PromptSeparator= " & AppEnums.PromptSeparator.TIME_SLAB & " AND IsDeleted=0 ORDER BY PromptPriority"
            Dim Dt_TimeSlab As DataTable = LiveLineD20.DLLObjects.DB.LoadDataTable(strSQL)
            ' Exactly five time-slab rows are read, in PromptPriority order. With fewer than five
            ' rows the missing index throws, which is caught below and also skips the section
            ' combo binding.
            lblTimeSlabUptoID1.Text = Dt_TimeSlab.Rows.Item(0)("PromptTag").ToString
            lblTimeSlabUptoID2.Text = Dt_TimeSlab.Rows.Item(1)("PromptTag").ToString
            lblTimeSlabUptoID3.Text = Dt_TimeSlab.Rows.Item(2)("PromptTag").ToString
            lblTimeSlabUptoID4.Text = Dt_TimeSlab.Rows.Item(3)("PromptTag").ToString
            lblTimeSlabUptoID5.Text = Dt_TimeSlab.Rows.Item(4)("PromptTag").ToString

            ' Each label's Tag keeps its PromptValue so EditTimeSlabText can update the matching
            ' ST_Prompts row when the label is clicked.
            lblTimeSlabUptoID1.Tag = Dt_TimeSlab.Rows.Item(0)("PromptValue").ToString
            lblTimeSlabUptoID2.Tag = Dt_TimeSlab.Rows.Item(1)("PromptValue").ToString
            lblTimeSlabUptoID3.Tag = Dt_TimeSlab.Rows.Item(2)("PromptValue").ToString
            lblTimeSlabUptoID4.Tag = Dt_TimeSlab.Rows.Item(3)("PromptValue").ToString
            lblTimeSlabUptoID5.Tag = Dt_TimeSlab.Rows.Item(4)("PromptValue").ToString

            ' Selects the Unspecified row added above as the starting choice.
            cmbPermitRequiredGroupID.SelectedValue = 999

            strSQL = "SELECT SectionAutoID,SectionTitle FROM tblSection WHERE IsDeleted=0 AND BlockSection=0"
            ' Blocked and deleted sections are left out of the classic section list.
            Dim dt As DataTable = LiveLineD20.DLLObjects.DB.ExecuteQuery(strSQL)
            cmbClassicSection.DataSource = dt
            cmbClassicSection.DisplayMember = "SectionTitle"
            cmbClassicSection.ValueMember = "SectionAutoID"


        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Lets a user with global configuration rights rename a time slab by clicking its label. The
    ''' new title is shown at once and written to the ST_Prompts row matched by the label's Tag, the
    ''' time-slab separator and the not-deleted flag.
    ''' </summary>
    Private Sub EditTimeSlabText(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTimeSlabUptoID1.Click, lblTimeSlabUptoID2.Click, lblTimeSlabUptoID3.Click, lblTimeSlabUptoID4.Click, lblTimeSlabUptoID5.Click
        Try
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_GLOBAL, True) Then Exit Sub
            Dim ObjLabel As Label = CType(sender, Label)
            Dim objSingleInput As New LiveLineD20.SingleLineInput("Time Slab Title", ObjLabel.Text, 50)
            objSingleInput.ShowDialog()
            ' An empty or Nothing result from the input dialog leaves both the label and the
            ' database unchanged.
            If objSingleInput.GetResult <> Nothing Then
                ObjLabel.Text = objSingleInput.GetResult
                ' Single quotes are doubled so titles containing apostrophes still form a valid
                ' SQL literal.
                Dim Query As String = "UPDATE ST_Prompts SET PromptTag='" & objSingleInput.GetResult.Replace("'", "''") & "' WHERE PromptValue=" & ObjLabel.Tag & " AND IsDeleted=0 AND PromptSeparator=" & AppEnums.PromptSeparator.TIME_SLAB & ""
                LiveLineD20.DLLObjects.DB.Execute(Query)
            End If
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Saves settings from the Update label or from Ctrl+S. The outlet title must be non-empty
    ''' first. After that, the global and local saves run independently, each only if the user holds
    ''' its access right, and their outcomes choose the message shown.
    ''' </summary>
    Private Sub UpdateData(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUpdate.Click
        Try
            If Not LiveLineD20.LiveLine20Functions.ValidateTextInput(txtOutlet, "Enter Oulet Title", lblStatus) Then Exit Sub
            Dim BoolGlobel As Boolean = False
            Dim BoolLocal As Boolean = False
            If ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_GLOBAL, True, True) Then
                ' The flag is reset before each save so a failure in the global step does not mark
                ' the local step as failed.
                blnUpdateFailed = False
                UpdateGlobleSettingData()
                BoolGlobel = Not blnUpdateFailed
            End If
            If ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_LOCAL, True, True) Then
                blnUpdateFailed = False
                UpdateLocalSettingData()
                BoolLocal = Not blnUpdateFailed
            End If
            Dim Msg As String = Nothing
            ' Example: a user with global rights only whose save succeeds gets BoolGlobel True and
            ' BoolLocal False, which selects the global-only message. A user with neither right,
            ' or whose saves both threw, keeps both False and falls through to the access-denied
            ' text.
            If BoolGlobel And BoolLocal Then
                Msg = "Settings Updated Successfully."
            End If
            If BoolGlobel And BoolLocal = False Then
                Msg = "Global Settings Updated Successfully..." & ControlChars.NewLine & " Local Settings Cannot be Updated"
            End If
            If BoolLocal And BoolGlobel = False Then
                Msg = "Local Settings Updated Successfully..." & ControlChars.NewLine & " Global Settings Cannot be Updated"
            End If
            If Msg = Nothing Then Msg = "Access Denied...Setting Cannot be Updated."

            Dim objMsg As New LiveLineD20.MessageBox2(Msg, Me.lblTitle.Text, LiveLineD20.MessageBox2.MessageIcons.Information, bBeep)
            objMsg.ShowDialog()
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the global controls into objSetting.GlobalSetting, persists them with Update, then
    ''' logs the change against the current user. Any exception sets blnUpdateFailed, so UpdateData
    ''' reports the global part as not saved.
    ''' </summary>
    Private Sub UpdateGlobleSettingData()
        Try
            objSetting.GlobalSetting.OutletTitle = txtOutlet.Text.Trim
            ' Line breaks are stored as </br> markers; SetDataToDefaultControls turns them back
            ' into new lines when loading.
            objSetting.GlobalSetting.OutletAddress = txtAddress.Text.Trim.Replace(ControlChars.NewLine, "</br>")
            objSetting.GlobalSetting.FooterNote = txtFooter.Text.Trim.Replace(ControlChars.NewLine, "</br>")
            objSetting.GlobalSetting.LicenseInfo = txtLicenseInfo.Text.Trim.Replace(ControlChars.NewLine, "</br>")
            objSetting.GlobalSetting.CheckPermit = chkIsPermitAvailable.Checked
            ' The combo index is zero-based while the stored round type starts at 1. Index 0 saves
            ' 1, and loading subtracts 1 again. The invoice strategy, by contrast, is stored as
            ' the raw index.
            objSetting.GlobalSetting.NetAmountRoundTypeID = cmbRoundingStrategy.SelectedIndex + 1
            objSetting.GlobalSetting.InvoiceNumberStrategyID = cmbInvoiceStrategy.SelectedIndex
            ' Rounding digits are saved from the combo text but loaded back by SelectedIndex. The
            ' list items must therefore be digit counts in order from 0, for example item "2" at
            ' index 2, for a save and reload to agree.
            objSetting.GlobalSetting.NetAmountRoundingDigits = cmbRoundingDigits.Text
            objSetting.GlobalSetting.TaxAmountRoundingDigits = cmbTaxRoundingDigits.Text
            objSetting.GlobalSetting.VATOnDiscountedAmount = chkVATOnDiscountedAmount.Checked
            objSetting.GlobalSetting.ServiceTaxOnDiscountedAmount = chkServiceTaxOnDiscountedAmount.Checked
            objSetting.GlobalSetting.ServiceChargeOnDiscountedAmount = chkServiceChargeOnDiscountedAmount.Checked
            objSetting.GlobalSetting.PrintTotallingSlip = chkPrintTotallingSlip.Checked
            objSetting.GlobalSetting.PrintNCOrderTicket = chkNCKotPrint.Checked
            ' Time limits are saved as the displayed text. Loading formats them with 00.00, so a
            ' stored 9.5 shows as 09.50.
            objSetting.GlobalSetting.TimeUptoID1 = cmbTimeUptoID1.Text
            objSetting.GlobalSetting.TimeUptoID2 = cmbTimeUptoID2.Text
            objSetting.GlobalSetting.TimeUptoID3 = cmbTimeUptoID3.Text
            objSetting.GlobalSetting.TimeUptoID4 = cmbTimeUptoID4.Text
            objSetting.GlobalSetting.TimeUptoID5 = cmbTimeUptoID5.Text
            objSetting.GlobalSetting.StopClockAtMidnight = chkStopClockAtMidnight.Checked
            objSetting.GlobalSetting.Update()
            ' The access log entry is written only when Update returns normally, since an
            ' exception there jumps straight to the handler.
            LiveLineD20.LiveLine20Functions.UpdateAccessLog(objSetting.GlobalSetting.SettingGAutoID, LiveLineD20.DLLObjects.CurrentUser.UserInfoAutoID, LiveLineD20.DLLObjects.CurrentUser.LoginInfo.AuthenticationSignature)
        Catch ex As Exception
            blnUpdateFailed = True
            Me.Cursor = Cursors.Default
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the local controls into objSetting.LocalSetting, tags the record with this machine's
    ''' computer name and persists it with Update. An exception sets blnUpdateFailed for UpdateData.
    ''' </summary>
    Private Sub UpdateLocalSettingData()
        Try
            If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_LOCAL, True) Then Exit Sub
            objSetting.LocalSetting.ClassicSectionAutoID = cmbClassicSection.SelectedValue
            objSetting.LocalSetting.ComputerName = System.Windows.Forms.SystemInformation.ComputerName.ToString
            objSetting.LocalSetting.ShowCategory = chkShowCategory.Checked
            objSetting.LocalSetting.Sound = chkBeep.Checked
            objSetting.LocalSetting.QuickPrint = chkQuickPrint.Checked
            objSetting.LocalSetting.TouchScreenMode = chkTouchScreenMode.Checked
            ' The startup choice is stored one-based: combo index 0 saves 1, matching the minus
            ' one in SetDataToLocalControls.
            objSetting.LocalSetting.StartUpID = cmbStartupID.SelectedIndex + 1
            objSetting.LocalSetting.Update()
        Catch ex As Exception
            blnUpdateFailed = True
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the global settings into the controls, reversing the conversions made in
    ''' UpdateGlobleSettingData.
    ''' </summary>
    Private Sub SetDataToDefaultControls()
        Try
            Me.txtOutlet.Text = objSetting.GlobalSetting.OutletTitle
            ' These checks skip Replace when a value is missing or empty, leaving the text box
            ' with its existing text.
            If Not objSetting.GlobalSetting.OutletAddress = Nothing Then
                Me.txtAddress.Text = objSetting.GlobalSetting.OutletAddress.Replace("</br>", ControlChars.NewLine)
            End If
            If Not objSetting.GlobalSetting.FooterNote = Nothing Then
                Me.txtFooter.Text = objSetting.GlobalSetting.FooterNote.Replace("</br>", ControlChars.NewLine)
            End If
            If Not objSetting.GlobalSetting.LicenseInfo = Nothing Then
                Me.txtLicenseInfo.Text = objSetting.GlobalSetting.LicenseInfo.Replace("</br>", ControlChars.NewLine)
            End If
            Me.chkIsPermitAvailable.Checked = objSetting.GlobalSetting.CheckPermit
            ' An out-of-range stored index throws here. That jumps to the handler and leaves every
            ' later control in this method unset.
            Me.cmbRoundingDigits.SelectedIndex = objSetting.GlobalSetting.NetAmountRoundingDigits
            Me.cmbTaxRoundingDigits.SelectedIndex = objSetting.GlobalSetting.TaxAmountRoundingDigits
            Me.cmbRoundingStrategy.SelectedIndex = objSetting.GlobalSetting.NetAmountRoundTypeID - 1
            Me.cmbInvoiceStrategy.SelectedIndex = objSetting.GlobalSetting.InvoiceNumberStrategyID
            Me.chkVATOnDiscountedAmount.Checked = objSetting.GlobalSetting.VATOnDiscountedAmount
            Me.chkServiceTaxOnDiscountedAmount.Checked = objSetting.GlobalSetting.ServiceTaxOnDiscountedAmount
            chkServiceChargeOnDiscountedAmount.Checked = objSetting.GlobalSetting.ServiceChargeOnDiscountedAmount
            chkNCKotPrint.Checked = objSetting.GlobalSetting.PrintNCOrderTicket
            chkPrintTotallingSlip.Checked = objSetting.GlobalSetting.PrintTotallingSlip
            Me.cmbTimeUptoID1.Text = Format(objSetting.GlobalSetting.TimeUptoID1, "00.00")
            Me.cmbTimeUptoID2.Text = Format(objSetting.GlobalSetting.TimeUptoID2, "00.00")
            Me.cmbTimeUptoID3.Text = Format(objSetting.GlobalSetting.TimeUptoID3, "00.00")
            Me.cmbTimeUptoID4.Text = Format(objSetting.GlobalSetting.TimeUptoID4, "00.00")
            Me.cmbTimeUptoID5.Text = Format(objSetting.GlobalSetting.TimeUptoID5, "00.00")
            chkStopClockAtMidnight.Checked = objSetting.GlobalSetting.StopClockAtMidnight
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the local settings and enables the section choice only in POS_CLASSIC mode.
    ''' </summary>
    Private Sub SetDataToLocalControls()
        Try
            ' The inner Try swallows a failing section selection, so a stored section that cannot
            ' be applied does not stop the other local values from loading.
            Try
                cmbClassicSection.SelectedValue = objSetting.LocalSetting.ClassicSectionAutoID
            Catch ex As Exception

            End Try
            chkShowCategory.Checked = objSetting.LocalSetting.ShowCategory
            chkBeep.Checked = objSetting.LocalSetting.Sound
            chkTouchScreenMode.Checked = objSetting.LocalSetting.TouchScreenMode
            chkQuickPrint.Checked = objSetting.LocalSetting.QuickPrint
            cmbStartupID.SelectedIndex = objSetting.LocalSetting.StartUpID - 1
            ' POS mode is only read here. It decides whether the section combo is usable and what
            ' its label says, and any mode not listed leaves the designer state untouched.
            Select Case CType(objSetting.LocalSetting.POSModeID, AppEnums.POSMODE)
                Case AppEnums.POSMODE.POS
                    Me.lblClassicSection.Enabled = False
                    cmbClassicSection.Enabled = False

                Case AppEnums.POSMODE.POS_CLASSIC
                    cmbClassicSection.Enabled = True
                    lblClassicSection.Enabled = True
                    lblClassicSection.Text = "Classic Section"


                Case AppEnums.POSMODE.POS_DUOS
                    cmbClassicSection.Enabled = False
                    lblClassicSection.Enabled = False
                    lblClassicSection.Text = "Default Section"
            End Select
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' The four text boxes share this handler and its GotFocus partner, which switch the highlight
    ''' through the skin on leave and enter.
    ''' </summary>
    Private Sub LostFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFooter.LostFocus, txtAddress.LostFocus, txtOutlet.LostFocus, txtLicenseInfo.LostFocus
        LiveLineD20.DLLObjects.Skin.SetHoverColor(sender, LiveLineD20.Skin20.FocusType.Leave)
    End Sub

    Private Sub GotFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFooter.GotFocus, txtAddress.GotFocus, txtOutlet.GotFocus, txtLicenseInfo.GotFocus
        LiveLineD20.DLLObjects.Skin.SetHoverColor(sender, LiveLineD20.Skin20.FocusType.Enter)
    End Sub

    Private Sub PermitRequiredGroup(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIsPermitAvailable.CheckedChanged
        Try
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Opens one management dialog, chosen by the Name of the label passed as sender, after
    ''' checking that dialog's own access right. A denied right exits without opening anything;
    ''' otherwise the dialog is shown modally and disposed once it closes.
    ''' </summary>
    Private Sub LoadSubMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblManageUserInfo.Click, lblManageInvoiceGroup.Click, lblManageSection.Click, lblManagePrinterSetting.Click
        Try
            ' Clears any earlier status message, such as the outlet title prompt from UpdateData.
            lblStatus.Text = Nothing
            Dim objLabel As Label = CType(sender, Label)
            Dim frmToBeOpened As New Form
            Select Case objLabel.Name
                Case "lblManagePrinterSetting"
                    If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_PRINTER, True) Then Exit Sub
                    ' The printer dialog receives the non-deleted machine records, with the ID and
                    ' computer name columns renamed to MachineID and MachineName.
                    Dim strSQL As String = "SELECT SettingLAutoID AS MachineID,ComputerName AS MachineName FROM tblSettingsL WHERE IsDeleted=0"
                    Dim dt As DataTable = LiveLineD20.DLLObjects.DB.ExecuteQuery(strSQL)
                    frmToBeOpened = New LiveLineD20.PrinterSetting(dt)
                Case "lblManageSection"
                    If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.SECTION_ACCESS, True) Then Exit Sub
                    Dim objManageSections As New ManageSection
                    frmToBeOpened = objManageSections
                Case "lblManageInvoiceGroup"
                    If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_INVOICE_GROUP, True) Then Exit Sub
                    frmToBeOpened = New LiveLineD20.ManageInvoiceGroup
                Case "lblManageUserInfo"
                    If Not ApplicationEssential.CheckAccessRight(AppEnums.AccessRights.CONFIGURATION_MANAGE_USERS, True) Then Exit Sub
                    frmToBeOpened = New LiveLineD20.UserManagement
            End Select
            frmToBeOpened.ShowDialog()
            frmToBeOpened.Dispose()
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the Exit label and the Escape key in KeyOperation.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on FormClosed however the form was closed, so the restart notice appears whether or not
    ''' anything was saved.
    ''' </summary>
    Private Sub ClosingForm(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Dim objMessage As New LiveLineD20.MessageBox2("Some of the Settings may Require Software to Restart." & ControlChars.NewLine + "Please Close this Application and Restart.", "Configuration", LiveLineD20.MessageBox2.MessageIcons.Information, bBeep)
            objMessage.ShowDialog()
        Catch ex As Exception
            LiveLineD20.LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

#End Region

End Class
