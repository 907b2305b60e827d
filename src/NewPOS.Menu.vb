' Menu and toolbar handlers for the point-of-sale form. They print queued order tickets, open the
' settlement, settings, item management and about dialogs, switch which machine's sale points are
' shown, re-login, toggle the icon panel and close the form. Most entry points call
' CheckAccessRight before showing a modal dialog. _MachineID and _MachineName are shared state:
' RemoteDesktop replaces them, while PrintPendingKOTS, the title text and POSRefresh read them.
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects
Imports System.Text
Partial Public Class NewPOS
    Inherits System.Windows.Forms.Form

    Public Enum DragDropMode
        ItemTransfer = 0
        TableTransfer = 1
    End Enum
    Public Enum DailyReport
        Totalling_Slip = 0
        My_Todays_Report = 1
    End Enum

    ''' <summary>
    ''' Prints each non-deleted, unprinted pending order ticket for the current machine, then marks
    ''' all of them printed in one batched statement. If a print throws partway, control jumps to
    ''' Catch before the batch runs, so no ticket is marked printed. bPrintingPendingKOTs stays True
    ''' for the whole run and is reset in Finally.
    ''' </summary>
    Private Sub PrintPendingKOTS()
        bPrintingPendingKOTs = True
        Try
            ' Single quotes in the machine ID are doubled so the value stays inside the SQL string
            ' literal.
            Dim sql As String = "SELECT * FROM tblPendingOrderTickets WHERE IsDeleted=0 AND IsPrinted=0 AND MachineID='" & Replace(_MachineID, "'", "''") & "'"
            Dim dt As DataTable = DB.ExecuteQuery(sql)
            Dim sqlOut As New StringBuilder
            For Each dr As DataRow In dt.Rows
                _Invoice30.PrintOrderTicket(dr("SessionAutoID"), dr("OrderTicketNumber"), 1, Nothing)
                ' Each UPDATE begins with ";", so two tickets build ";UPDATE ...;UPDATE ..." and
                ' the whole batch is sent in one Execute call.
                sql = ";UPDATE tblPendingOrderTickets SET IsPrinted=1 WHERE PendingOrderTicketAutoID='" & Replace(dr("PendingOrderTicketAutoID").ToString, "'", "''") & "'"
                sqlOut.Append(sql)
            Next
            sql = sqlOut.ToString
            ' With no rows the builder is empty, and VB treats an empty string as equal to
            ' Nothing, so nothing is executed.
            If sql <> Nothing Then DB.Execute(sql)
        Catch ex As Exception
            ShowError(Err())
        Finally
            bPrintingPendingKOTs = False
        End Try
    End Sub
    ''' <summary>
    ''' Opens the settlement dialog only if the user holds SETTLEMENT_ACCESS.
    ''' </summary>
    Private Sub PaymentSettelment(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPay.Click
        Try
            If CheckAccessRight(AppEnums.AccessRights.SETTLEMENT_ACCESS, False, False) = False Then Exit Sub
            Dim frm As New DordeRo.PaymentSettlement
            frm.ShowDialog()
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub
    ''' <summary>
    ''' Prints pending order tickets for the current sale point's section. It does nothing when the
    ''' invoice grid has no rows.
    ''' </summary>
    Private Sub OrderTicket(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOrderTicket.Click
        Try
            If dgvInvoiceDetails.Rows.Count = 0 Then Exit Sub
            ' Takes the first section row that matches the current sale point's SectionAutoID.
            Dim dr() As DataRow = objBuffer.GetSections.Select("SectionAutoID='" & _CurrentSalePoint.SectionAutoID & "'")
            Dim oSec As New Section(dr(0))
            ' A nonzero KOTPrintConfirmation asks the user first, and a NoData answer cancels
            ' printing.
            If oSec.KOTPrintConfirmation <> 0 Then
                Dim frm As New LiveLineD20.MessageBox2("Do You Want to Print Order Ticket?", "Print Order Ticket", LiveLineD20.MessageBox2.MessageIcons.Question, bBeep, 10, Nothing, True)
                frm.ShowDialog()
                If frm.GetResults = MyReturnType.NoData Then Exit Sub
            End If

            _Invoice30.PrintPendingOrderTickets(oSec.KOTPrintCount, _Enivornment.Setting2)

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick another machine with active sessions, then repoints the form at that
    ''' machine and reloads its sale points.
    ''' </summary>
    Private Sub RemoteDesktop()
        Try

            If CheckAccessRight(AppEnums.AccessRights.POS_REMOTE_DESKTOP, True, False) = False Then Exit Sub
            ' Counts sessions whose SalePointStatusID is 1 per machine, so a machine with three
            ' such sessions is listed as "TILL2 [3]".
            Dim sql As String = "SELECT SettingLAutoID,CONCAT(tblSettingsL.ComputerName,' [',COUNT (SalePointStatusID),']') AS ComputerName,COUNT (SalePointStatusID) AS MyCount,ComputerName AS MachineName FROM tblSettingsL LEFT OUTER JOIN tblSession ON tblSettingsL.SettingLAutoID=tblSession.MachineID WHERE IsDeleted=0  AND SalePointStatusID=1 AND tblSettingsL.IsDeleted=0 GROUP BY SettingLAutoID,ComputerName  ORDER BY ComputerName"
            Dim dt As DataTable = DB.ExecuteQuery(sql)
            Dim frm As New LiveLineD20.ShowChoice("Remote Desktop", LiveLineD20.ShowChoice.FORM_MODE.POPUP, dt, "SettingLAutoID", "ComputerName", False, True, Nothing, False)
            frm.ShowDialog()
            If frm.GetResults.ReturnType = MyReturnType.Selected Then
                _MachineID = frm.GetResults.ReturnValue

                ' Looks up the chosen row again to get the plain MachineName and the count.
                ' _MachineID has already been replaced before this check.
                Dim dr() As DataRow = dt.Select("SettingLAutoID='" & _MachineID & "'", "")
                If dr.Length = 0 Then Exit Sub
                _MachineName = dr(0)("MachineName")
                Me.Text = "DordeRo [" & CurrentUser.UserTitle & "@" & _MachineName & "] " & dr(0)("MyCount")
                lblLayoutView.Text = dr(0)("MyCount")
                POSRefresh(_MachineID, True)

            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the dialog by the sender label's Name. After the dialog closes, the icon panel is
    ''' hidden and the sale points are reloaded.
    ''' </summary>
    Private Sub LoadSubMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItemManegment.Click, lblSetting.Click
        Dim Tag As Label = CType(sender, Label)
        Dim frm As New Form
        Select Case Tag.Name
            Case "lblAnalysis"
                If CheckAccessRight(AppEnums.AccessRights.ANALYSIS_ACCESS, False, False) = False Then Exit Sub
                frm = New AnalysisDashboard
            Case "lblItemManegment"
                If CheckAccessRight(AppEnums.AccessRights.ITEM_MANAGEMENT_ACCESS, False, False) = False Then Exit Sub
                frm = New ItemManagement(AppEnums.ITEMPOSMODE.DORDERO)
            Case "lblSetting"
                ' Settings opens only after the Authentication dialog returns Selected.
                Dim frm2 As New LiveLineD20.Authentication(390, True)
                frm2.ShowDialog()
                If frm2.GetResults.ReturnType = MyReturnType.Selected Then
                    frm = New ManageSettings
                Else
                    Exit Sub
                End If
            Case "lblManageSalePerson"
                If CheckAccessRight(AppEnums.AccessRights.MANAGE_STAFF_MEMBERS, False, False) = False Then Exit Sub
                frm = New LiveLineD20.ContactsManager( _
                    LiveLineD20.clsContactManager.ContactSubType.Sales_Person)
        End Select
        frm.ShowDialog()
        ' Setting the tag to "-1" makes ShowHideIcons take its hide branch, so the icons are
        ' hidden and the last-invoice details are shown.
        lblShowHide.Tag = "-1"
        ShowHideIcons(Nothing, Nothing)
        POSRefresh(_MachineID, True)
        bPrintingPendingKOTs = False
    End Sub

    Private Sub About(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click
        Dim frm As New LiveLineD20.About
        frm.ShowDialog()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Saves the current user before the login dialog and restores that user if the dialog ends
    ''' without a logged-in user, so a cancelled login keeps the previous session.
    ''' </summary>
    Private Sub QuickLogin()
        Dim oCurrentUser As New LiveLineD20.UserInfo20
        oCurrentUser = CurrentUser
        Dim frm As New LiveLineD20.Login
        frm.ShowDialog()
        frm = Nothing
        If CurrentUser.IsLoggedIn = False Then
            CurrentUser = oCurrentUser
        End If
        ' Title format, e.g. "DordeRo [Cashier@TILL1] 5", where the number is the active sale point
        ' count.
        Me.Text = "DordeRo [" & CurrentUser.UserTitle & "@" & _MachineName & "] " & _SalePointView.GetActiveSalePointCount(Nothing)
        lblLayoutView.Text = _SalePointView.GetActiveSalePointCount(Nothing)
    End Sub
    ''' <summary>
    ''' Toggles on the tag value: "1" shows the icon panel and "-1" hides it. Each branch flips the
    ''' tag for the next call, and any other tag value changes nothing.
    ''' </summary>
    Private Sub ShowHideIcons(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Select Case lblShowHide.Tag
                Case "1"
                    pnlIcons.Visible = True
                    lblShowHide.Tag = "-1"
                    lblShowHide.Text = "4"
                    ttPOS.SetToolTip(lblShowHide, "Hide Icons [Home]")
                    lblLastInvoiceDetails.Visible = False
                Case "-1"
                    pnlIcons.Visible = False
                    lblShowHide.Tag = "1"
                    lblShowHide.Text = "3"
                    ttPOS.SetToolTip(lblShowHide, "Show Hidden Icons [Home]")
                    lblLastInvoiceDetails.Visible = True
            End Select

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExit.Click
        ' The POS timer is stopped before Close so its ticks do not run while the form is closing.
        tmrPOS.Enabled = False
        tmrPOS.Stop()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closing goes ahead only when the CheckOut dialog returns Selected. Any other result cancels
    ''' the close.
    ''' </summary>
    Private Sub NewPOS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Dim frm As New CheckOut
        frm.ShowDialog()
        If frm.GetResult = MyReturnType.Selected Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected menu item's code into txtItemCode. Exceptions are swallowed, so a failed
    ''' lookup leaves the text as it was.
    ''' </summary>
    Private Sub cmbMenuItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oItem As ItemD = _ItemView.GetItemDetails(cmbMenuItem.SelectedValue)
            txtItemCode.Text = oItem.ItemCode

        Catch ex As Exception

        End Try

    End Sub

End Class
