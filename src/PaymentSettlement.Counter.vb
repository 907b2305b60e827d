Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects

Partial Public Class PaymentSettlement
    Inherits System.Windows.Forms.Form

    Private objInvoice30 As Invoice30
    Private bAutoRefresh As Boolean
    Private WithEvents DBRemote As Remote

    Friend WithEvents lblCash As System.Windows.Forms.Label
    Friend WithEvents lblCreditCard As System.Windows.Forms.Label
    Friend WithEvents lblCuppon As System.Windows.Forms.Label
    Friend WithEvents lblMembershipCard As System.Windows.Forms.Label
    Friend WithEvents lblCreditOnly As System.Windows.Forms.Label
    Friend WithEvents lblOtherAmount As System.Windows.Forms.Label
    Friend WithEvents dgvSearch As System.Windows.Forms.DataGridView
    Friend WithEvents txtCuppon As System.Windows.Forms.TextBox
    Friend WithEvents txtMembershipCard As System.Windows.Forms.TextBox
    Friend WithEvents txtCreditOnly As System.Windows.Forms.TextBox
    Friend WithEvents txtCreditCard As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtNarration As System.Windows.Forms.TextBox
    Friend WithEvents lblCashAmount As System.Windows.Forms.Label
    Friend WithEvents lblRefresh As System.Windows.Forms.Label
    Friend WithEvents chkComplementary As System.Windows.Forms.CheckBox
    Friend WithEvents lblCustomerName As System.Windows.Forms.Label
    Friend WithEvents txtSearchCustomer As System.Windows.Forms.TextBox
    Friend WithEvents tmrPaymentSettelement As System.Windows.Forms.Timer
    Friend WithEvents tsmSetRefreshInterval As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblContactManager As System.Windows.Forms.Label
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents lblAnalysis As System.Windows.Forms.Label
    Friend WithEvents colSettlementTypeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIsSettled As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNetPaidAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGroupAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSessionAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblSettlmentDate As System.Windows.Forms.Label

    Private Sub ShowDate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFromDate.Click, lblToDate.Click
        Try
            Dim lbl As Label = CType(sender, Label)
            ModifyDate(lbl)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub


    Private Sub SelectionofRowFromGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUp.Click, lblDown.Click
        Try
            Me.tmrPaymentSettelement.Enabled = False
            Me.dgvSearch.Focus()
            Dim lbl As Label = CType(sender, Label)
            If lbl.Tag = -1 Then
                SendKeys.Send("{PGUP}")
            Else
                SendKeys.Send("{PGDN}")
            End If

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub LostFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvoiceNumber.LostFocus, txtCreditCard.LostFocus, txtCreditOnly.LostFocus, txtCuppon.LostFocus, txtMembershipCard.LostFocus, txtOtherAmount.LostFocus, txtTipAmount.LostFocus, txtNarration.LostFocus, txtSearchCustomer.LostFocus
        Skin.SetHoverColor(sender, Skin20.FocusType.Leave)
    End Sub

    Private Sub GotFocusForTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvoiceNumber.GotFocus, txtCreditCard.GotFocus, txtCreditOnly.GotFocus, txtCuppon.GotFocus, txtMembershipCard.GotFocus, txtOtherAmount.GotFocus, txtTipAmount.GotFocus, txtNarration.GotFocus, txtSearchCustomer.GotFocus
        Dim txtBox As TextBox = CType(sender, TextBox)
        Skin.SetHoverColor(sender, Skin20.FocusType.GotFocus)
        txtBox.SelectAll()
    End Sub

    Private Sub SetAmount(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCash.Click, lblCreditCard.Click, lblCreditOnly.Click, lblCuppon.Click, lblMembershipCard.Click, lblOtherAmount.Click
        Try
            txtCreditCard.Text = 0
            txtCreditOnly.Text = 0
            txtCuppon.Text = 0
            txtMembershipCard.Text = 0
            txtOtherAmount.Text = 0
            chkComplementary.Checked = False
            Dim lbl As Label = CType(sender, Label)
            Select Case lbl.Name.ToString
                Case "lblCreditCard"
                    txtCreditCard.Text = lblCashAmount.Text
                    txtCreditCard.Focus()
                Case "lblCreditOnly"
                    txtCreditOnly.Text = lblCashAmount.Text
                    txtCreditOnly.Focus()
                Case "lblCuppon"
                    txtCuppon.Text = lblCashAmount.Text
                    txtCuppon.Focus()
                Case "lblMembershipCard"
                    txtMembershipCard.Text = lblCashAmount.Text
                    txtMembershipCard.Focus()
                Case "lblOtherAmount"
                    txtOtherAmount.Text = lblCashAmount.Text
                    txtOtherAmount.Focus()
                Case "lblCash"
                    lblCashAmount.Text = lblCashAmount.Text
                    lblCashAmount.Focus()
            End Select

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub SelectCustomerName(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCustomerName.Click
        Try
            If Me.lblCustomerName.Visible = False Then
                Exit Sub
            End If

            Dim drArray() As DataRow
            Dim SearchText As String = ItemList.EscapeLikeText(Me.txtSearchCustomer.Text.Trim).Replace("'", "''")

            drArray = objBuffer.GetMembers.Select("ContactTitle LIKE '*" & SearchText & "*' OR MembershipNumber LIKE '*" & SearchText & "*'")
            If drArray.Length = 1 Then
                lblCustomerName.Tag = drArray(0)("ContactManagerAutoID").ToString
                lblCustomerName.Text = drArray(0)("ContactTitle").ToString
                txtNarration.Focus()
            Else

                Dim search As New ShowSearch("Select Customer", objBuffer.GetMembers, "Membership No.", "Name", "ContactManagerAutoID", "MembershipNumber", "ContactTitle", True, Nothing)
                search.ShowDialog()

                Dim objResults As ShowSearch.MyResults
                objResults = search.GetResults
                If objResults.ReturnColumnID <> Nothing Then
                    lblCustomerName.Tag = objResults.ReturnColumnID
                    lblCustomerName.Text = objResults.ReturnColumnValue2
                    txtNarration.Focus()
                Else
                    txtSearchCustomer.Focus()
                End If

            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub GetClubMember()
        Try
            If txtSearchCustomer.Text.Trim <> Nothing Then
                ShowWait(objWaiting, True, "Please Wait ...")
                Dim pMembershipNumber As String = Me.txtSearchCustomer.Text.Trim
                Dim objRemote As New Remote(_MyConnectionString)

                Dim pSql As String = "SELECT ClubMemberAutoID,MemberName,MembershipNumber FROM tblClubMembers WHERE IsDeleted=0 AND MembershipNumber='varMembershipNumber'"
                pSql = pSql.Replace("varMembershipNumber", pMembershipNumber.Replace("'", "''"))
                Dim dt As DataTable
                dt = objRemote.LoadDataTable(pSql)
                objRemote = Nothing
                If dt.Rows.Count = 1 Then
                    lblCustomerName.Text = dt.Rows(0).Item("MemberName").ToString
                    lblCustomerName.Tag = dt.Rows(0).Item("ClubMemberAutoID").ToString
                    txtNarration.Focus()
                    ShowWait(objWaiting, False, "Please Wait ...")
                Else
                    Dim msg As MessageBox2
                    msg = New MessageBox2("Membership Number " & vbNewLine & pMembershipNumber, "Membership Not Found.", MessageBox2.MessageIcons.Information, True, 5, Nothing, False)
                    msg.ShowDialog()
                    ShowWait(objWaiting, False, "Please Wait ...")
                    Exit Sub
                End If

            End If
            ShowWait(objWaiting, False, "Please Wait ...")
        Catch ex As Exception
            ShowWait(objWaiting, False, "Please Wait ...")
            ShowError(Err)
        End Try
    End Sub

    Private Sub SetRefreshInterval(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSetRefreshInterval.Click
        Try
            If Me.bAutoRefresh = False Then
                Exit Sub
            End If
            If CheckAccessRight(AppEnums.AccessRights.SET_REFRESH_TIMER, True, False) = False Then Exit Sub

            Dim frmSetInterval As New frmDiscount("Auto Refresh Time", CStr(Me.tmrPaymentSettelement.Interval / 60000), Nothing)
            frmSetInterval.ShowDialog()
            Dim objResults As frmDiscount.MyResults = frmSetInterval.GetResults
            If objResults.ReturnType = LiveLineD20.DLLObjects.MyReturnType.Succesfull Then
                tmrPaymentSettelement.Stop()
                objResults = frmSetInterval.GetResults
                If (objResults.DiscountValue = Nothing) Then
                    Me.tmrPaymentSettelement.Interval = 60000
                Else
                    Me.tmrPaymentSettelement.Interval = frmSetInterval.GetResults.DiscountValue * 60000
                End If
                Me.tmrPaymentSettelement.Start()
                _Enivornment.SettlmentRefreshTime = tmrPaymentSettelement.Interval
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub cmsPaymentSetellement_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsPayRefreshTime.Opening
        Try
            If bAutoRefresh Then
                tsmSetRefreshInterval.Visible = True
            Else
                tsmSetRefreshInterval.Visible = False
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub tmrPaymentSettelement_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPaymentSettelement.Tick
        LoadTransactions(Settlement30.SearchMode.LOAD)
    End Sub

    Private Sub ShowUnsettleInvoices(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRefresh.Click
        If Me.bAutoRefresh = True Then
            txtSearchCustomer.Text = Nothing
            Me.tmrPaymentSettelement.Enabled = True
            Me.bAutoRefresh = True
            lblRefresh.BackColor = Color.Green
        End If
        LoadTransactions(Settlement30.SearchMode.LOAD)
    End Sub

    Private Sub SortResults(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbldgvInvoiceNumber.Click, lbldgvInvoiceGroup.Click
        Try
            Dim lblbtn As Label
            lblbtn = CType(sender, Label)
            dgvSearch.Sort(dgvSearch.Columns.Item(lblbtn.Tag), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub InvoicePreview(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPreview.Click
        Try
            If dgvSearch.RowCount = 0 Then Exit Sub
            Dim strGroupAutoID As String = dgvSearch.Item("colGroupAutoID", dgvSearch.CurrentRow.Index).Value.ToString
            objInvoice30.PrintInvoice(strGroupAutoID, 1, True, False)

        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub InvoicePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPrint.Click, tsmPrint.Click
        If dgvSearch.RowCount = 0 Then Exit Sub
        Dim strSessionAutoID As String = dgvSearch.Item("colSessionAutoID", dgvSearch.CurrentRow.Index).Value.ToString
        objInvoice30.PrintInvoices(strSessionAutoID, 1, Nothing)
    End Sub

    Private Sub EditInvoice(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEdit.Click, tsmBillEdit.Click
        Try
            If dgvSearch.RowCount = 0 Then Exit Sub
            If CheckAccessRight(AppEnums.AccessRights.SETTLEMENT_EDIT_INVOICE, False, False) = False Then Exit Sub
            Dim eSettlementTypeID As AppEnums.SettlementTypeID = Val(dgvSearch.Item("colSettlementTypeID", dgvSearch.CurrentRow.Index).Value.ToString)

            Dim bUnSettle As Boolean = True


            If eSettlementTypeID <> AppEnums.SettlementTypeID.NON_CHARGEABLE Then
                Dim bIsSettled As Boolean = CBool(dgvSearch.Item("colIsSettled", dgvSearch.CurrentRow.Index).Value.ToString)
                If bIsSettled = True Then Exit Sub
                bUnSettle = False
            End If

            Dim strGroupAutoID As String = dgvSearch.Item("colGroupAutoID", dgvSearch.CurrentRow.Index).Value.ToString
            Dim objEditInvoice As New frmEditInvoice(strGroupAutoID, bUnSettle)
            objEditInvoice.ShowDialog()
            If objEditInvoice.GetResult = MyReturnType.Succesfull Then
                LoadTransactions(Settlement30.SearchMode.LOAD)
            End If
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub LoadSubMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAnalysis.Click, lblAccount.Click, lblContactManager.Click
        Dim lbl As Label = CType(sender, Label)
        Dim objForm As Form = Nothing
        Select Case lbl.Name
            Case "lblAnalysis"
                If CheckAccessRight(AppEnums.AccessRights.ANALYSIS_ACCESS, False, False) = False Then Exit Sub
                objForm = New AnalysisDashboard
            Case "lblAccount"
                If CheckAccessRight(AppEnums.AccessRights.MANAGE_ACCOUNTS, False, False) = False Then Exit Sub
                If lblCustomerName.Tag = Nothing Then
                    objForm = New Accounts(objBuffer.LoadMember, "ContactManagerAutoID", "ContactTitle", "MembershipNumber")
                Else
                    objForm = New Accounts(lblCustomerName.Tag, lblCustomerName.Text, 999)
                End If

            Case "lblContactManager"
                If CheckAccessRight(AppEnums.AccessRights.MANAGE_CONTACTS, False, False) = False Then Exit Sub
                If lblCustomerName.Tag = Nothing Then
                    objForm = New ContactsManager(LiveLineD20.clsContactManager.ContactSubType.MEMBER)
                Else
                    objForm = New ContactsManager(lblCustomerName.Tag.ToString)
                End If

        End Select
        If objForm Is Nothing Then objForm = New Form
        objForm.ShowDialog()
        objForm.Dispose()

    End Sub

    Private Sub RemoveContactReference(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRemoveContactReference.Click
        lblCustomerName.Text = "Select Customer [F7]"
        lblCustomerName.Tag = Nothing
    End Sub

    Private Sub lblSettlmentDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSettlmentDate.Click
        Try
            If Me.lblSettlmentDate.Text = Nothing Then Exit Sub
            ModifyDate(lblSettlmentDate)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub UpdateClubMember(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClubMember.Click
        Try
            If dgvSearch.Rows.Count = 0 Then Exit Sub
            If _Enivornment.Setting10 = False Then Exit Sub
            Dim strGroupAutoID As String = dgvSearch.Item("colGroupAutoID", dgvSearch.CurrentRow.Index).Value.ToString
            Dim dtInvoiceDate As Date = CType(dgvSearch.Item("colInvoiceDate", dgvSearch.CurrentRow.Index).Value, Date)
            Dim strInvoiceNumber As String = dgvSearch.Item("colInvoiceNumber", dgvSearch.CurrentRow.Index).Value.ToString
            Dim dNetAmount As Double = Val(dgvSearch.Item("colNetPaidAmount", dgvSearch.CurrentRow.Index).Value)

            Dim objmembership As New SingleLineInput("Enter Membership Number", Nothing, 50)
            objmembership.ShowDialog()

            If objmembership.GetResult <> Nothing Then
                Dim pMembershipNumber As String
                pMembershipNumber = objmembership.GetResult
                If CDbl(pMembershipNumber) < 10 Then
                    Exit Sub
                End If
                Call ShowWait(objWaiting, True, "Please Wait ...")
                DBRemote = New Remote(_MyConnectionString)

                Dim pSql As String = "SELECT ClubMemberAutoID,MemberName,MembershipNumber FROM tblClubMembers WHERE IsDeleted=0 AND MembershipNumber LIKE '*varMembershipNumber*'"
                pSql = pSql.Replace("varMembershipNumber", pMembershipNumber.Replace("'", "''"))
                Dim dt As DataTable
                dt = DBRemote.LoadDataTable(pSql)
                If dt.Rows.Count = 1 Then
                    lblCustomerName.Text = dt.Rows(0).Item("MemberName").ToString
                    lblCustomerName.Tag = dt.Rows(0).Item("ClubMemberAutoID").ToString
                    pSql = "INSERT INTO [tblClubPurchase](ClubPurchaseAutoID,ClubMemberAutoID,PurchaseDate,OutletAutoID,BillAmount,BillNumber,IsDeleted) VALUES('" & strGroupAutoID & "','" & lblCustomerName.Tag & "','" & Format(dtInvoiceDate, "dd-MMM-yyyy HH:mm:ss") & "','" & objSetting.GlobalSetting.OutletID & "'," & dNetAmount & ",'" & strInvoiceNumber & "',0)"
                    DBRemote.Execute(pSql)
                    DBRemote = Nothing
                    ShowWait(objWaiting, False, "Please Wait ...")
                Else
                    ShowWait(objWaiting, False, "Please Wait ...")
                    Dim msg As MessageBox2
                    msg = New MessageBox2("Membership Number " & vbNewLine & pMembershipNumber, "Membership Not Found.", MessageBox2.MessageIcons.Information, True, 5, Nothing, False)
                    msg.ShowDialog()
                    Exit Sub
                End If
            End If
            ShowWait(objWaiting, False, "Please Wait ...")
        Catch ex As Exception
            ShowWait(objWaiting, False, "Please Wait ...")
            ShowError(Err)
        End Try
    End Sub

    Private Sub DBRemote_OnError(ByVal ErrorObject As Microsoft.VisualBasic.ErrObject) Handles DBRemote.OnError
        Select Case ErrorObject.Number
            Case 5  'Duplicate Primary Key
                Dim objMessage As MessageBox2
                objMessage = New MessageBox2("Invoice Already Registered", "Duplicate", MessageBox2.MessageIcons.Information, True, 5, Nothing, False)

                objMessage.ShowDialog()
            Case Else
                ShowError(Err)
        End Select


    End Sub

    Private Sub dgvSearch_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvSearch.DoubleClick
        InvoicePreview(Nothing, Nothing)
    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExit.Click
        tmrPaymentSettelement.Enabled = False
        Me.Close()
    End Sub

End Class
