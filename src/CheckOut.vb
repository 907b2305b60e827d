' Shows a check-out summary for the logged-in user and lets them print a summary report before
' leaving. On load it fills labels with the user's open invoice group count, unsettled settlement
' count and amount, and login time, each read by its own query. Enter or the select label either
' prints the report and keeps the form open, or sets the Finance result and closes. Escape or the
' return label sets Cancel and closes. Callers read the outcome through GetResult once the form
' has closed.
Imports LiveLineD20

Public Class CheckOut


#Region "ComplusModule "
    ''' <summary>
    ''' Holds its default value unless MyCollectionReport or CloseForm assigns Finance or Cancel
    ''' before closing.
    ''' </summary>
    Private _Result As DLLObjects.MyReturnType
    Public ReadOnly Property GetResult() As DLLObjects.MyReturnType
        Get
            Return _Result
        End Get
    End Property
#End Region

    Dim MyMessenger As Messenger20
    Public Sub New()

        ' This call is required by the designer.
        MyMessenger = New Messenger20()
        InitializeComponent()
        ' Runs after InitializeComponent because it skins pnlMain and lblTitle, which must already
        ' exist.
        ApplySkin()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub ApplySkin()
        Try
            Skin.SkinForm(Me)
            Skin.SkinPanel(pnlMain, Nothing)
            Skin.SkinTitle(lblTitle, Nothing)
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Each query method catches its own errors, so a failure in GetOpenInvoices still lets
    ''' GetUnsettleInvoices and the label setup run.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GetOpenInvoices()
            GetUnsettleInvoices()
            lblUserName.Text = CurrentUser.UserTitle.ToString
            lblCheckInDate.Text = Format(CurrentUser.LoginInfo.LoginDateTime, "dd MMMM yyyy") & " @ " & Format(CurrentUser.LoginInfo.LoginDateTime, "HH:mm")
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Private Sub KeyOperations(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.M And e.Modifiers = Keys.Control
                    MailAndSMS(Nothing, Nothing)
                Case Keys.Escape
                    CloseForm(Nothing, Nothing)
                Case Keys.Enter
                    MyCollectionReport(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    Private Sub GetUnsettleInvoices()
        Try
            ' SUM over no matching rows yields NULL, so IIF/ISNULL turns that into 0; COUNT
            ' returns 0 in that case.
            Dim SQLiST As String = "SELECT COUNT(SettlementAutoID) AS UnSettleCount,IIF(ISNULL(SUM(NetPaidAmount)),0,SUM(NetPaidAmount)) AS UnSettleAmount" & _
                                    " FROM tblSettlement30 WHERE IsSettled=0" & _
                                    " AND UserAutoID='" & CurrentUser.UserInfoAutoID & "' AND IsDeleted=0"

            Dim CurrentData As Common.DbDataReader = DB.LoadDataReader(SQLiST)
            Dim InvoiceCount As Int32 = 0
            Dim AmountValue As Double = 0
            ' With no row, both values keep their zero defaults and the labels show 0.
            If CurrentData.Read = True Then
                InvoiceCount = Val(CurrentData("UnSettleCount").ToString)
                AmountValue = Val(CurrentData("UnSettleAmount").ToString)
            End If
            CurrentData.Close()
            lblUnSettleInvoiceCount.Text = InvoiceCount.ToString
            lblUnsettleInvoiceAmount.Text = LiveLine20Functions.FormatText(AmountValue.ToString, LiveLine20Functions.FormatType.Amount, 2)
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Private Sub GetOpenInvoices()
        Try

            Dim OpenInvoice As Int32 = 0
            ' Counts distinct GroupAutoID values rather than rows, so several invoice rows sharing
            ' a group count once.
            Dim SQLiST As String = "SELECT COUNT(DISTINCT GroupAutoID) AS InviceCount FROM tblInvoice30" & _
                                                " WHERE IsDeleted=0 AND UserAutoID='" & CurrentUser.UserInfoAutoID & "' AND InvoiceStatusID IN (0,2) "

            Dim tblTable As DataTable = DB.ExecuteQuery(SQLiST)

            ' The aggregate query returns a single row, which is why only row 0 is read.
            OpenInvoice = Val(tblTable.Rows(0)("InviceCount").ToString)

            lblOpenInvoiceCount.Text = OpenInvoice.ToString


        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Private Sub MyCollectionReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSelect.Click
        Try
            If chkPrintMySummaryReport.Checked = True Then


                Dim Params As New Analysis20.AnalysisParameters
                With Params
                    .UserAutoID = CurrentUser.UserInfoAutoID
                    .AuthenticationSignature = CurrentUser.LoginInfo.AuthenticationSignature
                    .TodaysDate = MyTodaysDate
                    ' Subtracting Day and adding one gives the first of the current month; on the
                    ' 17th this is AddDays(-16), which lands on the 1st.
                    .FromDate = FormatText(MyTodaysDate.AddDays(MyTodaysDate.Day * -1 + 1), 0, 0)
                    .ToDate = FormatText(MyTodaysDate, 0, 0)
                    .SectionAutoIDs = Nothing
                    .GroupCaption = Nothing
                    .GroupTypeID = -1
                    ' The two checkbox states differ only in whether the session signature is
                    ' passed to the report.
                    If chkCurrentSessionOnly.Checked = False Then
                        .AuthenticationSignature = Nothing
                    End If
                End With
                Dim MyAnalysisReport As New Analysis20(Params)
                Dim MyText As String = MyAnalysisReport.GenerateTodaysReport(AppEnums.ReportID.TODAYS_CASHIER_REPORT, Nothing)


                ' The printer is looked up before the branch but is only used when browser
                ' printing is off.
                Dim Printer As Print40.PrinterDetails = MyPrint40.GetPrinter(License.Info.LocalMACAddress, clsPrinterSettings.PRINT_GROUP.INVOICES, 16, True)
                If objSetting.LocalSetting.BrowserPrinting Then
                    MyBrowserPrint10.Print(MyText, chkPreview.Checked)
                Else
                    MyPrint40.Print(MyText, Printer, 1, chkPreview.Checked)
                End If
            End If

            ' After a print the checkbox is cleared and the form stays open, so a second Enter
            ' with the box unchecked closes with Finance; clearing it also fires the
            ' CheckedChanged handler, which disables the two sub-options.
            If chkPrintMySummaryReport.Checked = True Then
                chkPrintMySummaryReport.Checked = False
            Else
                _Result = DLLObjects.MyReturnType.Finance
                Me.Close()
            End If

        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    Private Sub MailAndSMS(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMailAndSMS.Click
    End Sub

    ''' <summary>
    ''' Session-only and preview apply only to the printed report, so they are enabled only while
    ''' printing is selected.
    ''' </summary>
    Private Sub chkPrintMySummaryReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintMySummaryReport.CheckedChanged
        chkCurrentSessionOnly.Enabled = chkPrintMySummaryReport.Checked
        chkPreview.Enabled = chkPrintMySummaryReport.Checked
    End Sub

    Private Sub PublishforMIS(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPublish.Click
        Try
            Dim OpenForm As New frmPublish
            OpenForm.ShowDialog()
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Sets Cancel before closing so the caller can tell this exit apart from the Finance path.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblReturn.Click
        _Result = DLLObjects.MyReturnType.Cancel
        Me.Close()
    End Sub


End Class
