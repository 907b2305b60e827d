Imports LiveLineD20
Imports LiveLineD20.LiveLine20Functions
Imports LiveLineD20.DLLObjects

Partial Public Class PaymentSettlement
    Inherits System.Windows.Forms.Form

    ''' <summary>The net amount of the bill on screen: the base of the cash and complimentary amounts.</summary>
    Private iNetAmount As Double
    ''' <summary>The voucher that a credit settlement posts to the customer's account.</summary>
    Private objVoucher As AccountsLib

    Public Sub New()
        ' The payment boxes recalculate on every change, from the designer's first values on, and
        ' that reads the settlement, so an empty one stands until a row is chosen.
        objPaymentSettlement = New Settlement30
        InitializeComponent()
    End Sub

    ''' <summary>The settlement or void date: the date on screen, else the business date.</summary>
    Private ReadOnly Property MyDate() As Date
        Get
            If IsDate(lblSettlmentDate.Text) Then Return CDate(lblSettlmentDate.Text)
            Return MyTodaysDate
        End Get
    End Property

    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Skin.SkinForm(Me)
            Skin.SkinTitle(lblTitle)
            picLogo.Image = Skin.MySkin.LogoImage

            With objSetting.GlobalSetting
                objInvoice30 = New Invoice30(objSetting.LocalSetting.DefaultItemQuantity, .VATOnDiscountedAmount, .ServiceTaxOnDiscountedAmount, .ServiceChargeOnDiscountedAmount, Invoice30.SortItemViewBy.INSERTION_DATE_TIME, .TaxAmountRoundingDigits, .NetAmountRoundingDigits, .NetAmountRoundTypeID, .InvoiceNumberStrategyID)
            End With

            ' Today's bills are listed first; the auto refresh and its interval come from the
            ' environment settings.
            MyTodaysDate = DB.GetDateTime
            lblFromDate.Text = Format(MyTodaysDate, "dd MMM yyyy")
            lblToDate.Text = Format(MyTodaysDate, "dd MMM yyyy")
            bAutoRefresh = _Enivornment.SettlmentRefreshMode
            lblRefresh.Visible = bAutoRefresh
            If _Enivornment.SettlmentRefreshTime > 0 Then tmrPaymentSettelement.Interval = _Enivornment.SettlmentRefreshTime
            ShowUnsettleInvoices(Nothing, Nothing)
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    ''' <summary>The shortcuts that the tooltips name.</summary>
    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control Then
                Select Case e.KeyCode
                    Case Keys.D1 : ShowDate(lblFromDate, Nothing)
                    Case Keys.D2 : ShowDate(lblToDate, Nothing)
                    Case Keys.F : SearchTransactions(cmdSearch, Nothing)
                    Case Keys.S : If cmdSettle.Enabled Then SettlePayment(cmdSettle, Nothing)
                    Case Keys.F12 : If cmdVoid.Enabled Then SettleVoid(cmdVoid, Nothing)
                    Case Keys.E : EditInvoice(lblEdit, Nothing)
                    Case Keys.P : InvoicePrint(lblPrint, Nothing)
                    Case Keys.X
                        ' Elsewhere Ctrl+X stays the text boxes' cut.
                        If Not lblRemoveContactReference.Visible Then Exit Sub
                        RemoveContactReference(lblRemoveContactReference, Nothing)
                    Case Keys.F9 : LoadSubMenu(lblContactManager, Nothing)
                    Case Keys.F10 : LoadSubMenu(lblAccount, Nothing)
                    Case Else : Exit Sub
                End Select
            Else
                Select Case e.KeyCode
                    Case Keys.F5 : ShowUnsettleInvoices(lblRefresh, Nothing)
                    Case Keys.F7 : SelectCustomerName(lblCustomerName, Nothing)
                    Case Keys.F11 : LoadSubMenu(lblAnalysis, Nothing)
                    Case Keys.Escape : CloseForm(lblExit, Nothing)
                    Case Else : Exit Sub
                End Select
            End If
            e.Handled = True
        Catch ex As Exception
            ShowError(Err)
        End Try
    End Sub

    Private Sub SearchTransactions(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        LoadTransactions(Settlement30.SearchMode.SEARCH)
    End Sub

    ''' <summary>
    ''' Empties the payment fields before a row is shown. Settle and void stay off until the row's
    ''' type turns them on, so an empty list settles nothing.
    ''' </summary>
    Private Sub ClearControls()
        iNetAmount = 0
        lblShowInvoiceNumber.Text = Nothing
        lblSettlmentDate.Text = Nothing
        lblNetAmount.Text = "0.0"
        lblDiscountAmount.Text = "0"
        lblStatus.Text = Nothing
        chkComplementary.Checked = False
        ' Emptied rather than zeroed, so the row's amounts written next change them and the cash
        ' is worked out again from its net amount.
        txtCreditCard.Text = Nothing
        txtCreditOnly.Text = Nothing
        txtCuppon.Text = Nothing
        txtMembershipCard.Text = Nothing
        txtOtherAmount.Text = Nothing
        txtTipAmount.Text = Nothing
        txtNarration.Text = Nothing
        lblCashAmount.Text = "0.00"
        RemoveContactReference(lblRemoveContactReference, Nothing)
        cmdSettle.Enabled = False
        cmdVoid.Enabled = False
    End Sub

    ''' <summary>
    ''' The accounting year of a date, named by the calendar year it starts in; StartMonth is its
    ''' first month (4: April to March, so 15 Mar 2026 is in 2025 and 1 Apr 2026 in 2026).
    ''' </summary>
    Private Function GetYearID(ByVal MyDate As Date, ByVal StartMonth As Integer) As Integer
        If MyDate.Month >= StartMonth Then Return MyDate.Year
        Return MyDate.Year - 1
    End Function

End Class
