' Sets up the classic point-of-sale form. The constructor records the section and applies the
' skin. On load, the form reads the machine identity, then lays out a row of clickable sale-point
' labels across the top panel. It sizes the invoice caption labels and grid columns as percentages
' of the invoice panel width, builds the invoice calculator from global and local settings, and
' opens the sale-point view. The layout step must run before the sale-point view is created,
' because the view is sized from the number of labels the layout produced.
Imports LiveLineD20

Partial Public Class frmPOSClassic
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region

#Region "Draw the sale points"

    ''' <summary>
    ''' Running sum of column widths placed by SetCaptionPosition. It is reset before each layout
    ''' pass, and the pixels it does not cover go to the net amount column.
    ''' </summary>
    Private TotalWidth As Integer = 0

#End Region

#Region "SalePoint View"
    Private WithEvents _SalePointView As POS2SalePointView

#End Region

#Region "Item View"
    Private WithEvents _ItemView As New POS2Items20(1, 10, False)

#End Region

#Region "Invoice"

    Private WithEvents _Invoice30 As POS2Invoice30

#End Region

#Region "Auto refresh"
    Private _AutoRefresh As Boolean = False

#End Region

#Region "Invoice printing"

    Private bPrintingPendingKOTs As Boolean = False

#End Region

    ''' <summary>
    ''' The section id is stored before any other setup because FormLoad later hands it to
    ''' POS2SalePointView.
    ''' </summary>
    Public Sub New(ByVal SectionAutoID As String)
        _SectionAutoID = SectionAutoID
        InitializeComponent()
        ApplySkin()
    End Sub

    ''' <summary>
    ''' Failures are reported through ShowError and not rethrown, so construction still completes
    ''' with whatever styling was applied before the error.
    ''' </summary>
    Private Sub ApplySkin()
        Try
            LiveLineD20.DLLObjects.Skin.SkinForm(Me)
            picLogo.Image = LiveLineD20.DLLObjects.Skin.MySkin.LogoImage
            pnlInvoiceHeader.BackgroundImage = LiveLineD20.DLLObjects.Skin.MySkin.ButtonBackGroundImage
            pnlInvoice.BackColor = LiveLineD20.DLLObjects.Skin.MySkin.PanelBackGroundColor

            LiveLineD20.DLLObjects.Skin.SkinSubTitle(lblGuestName, Nothing)

            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblItemCodeCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblItemNameCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblQuantityCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblUnitPriceCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblVATCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblSTCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblSCCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblDiscountCaption, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinCellHeader(lblNetAmountCaption, Nothing)

            LiveLineD20.DLLObjects.Skin.SkinPanel(pnlInvoice, Nothing)
            LiveLineD20.DLLObjects.Skin.SkinGrid(dgvInvoiceDetails, Nothing)

            chbSkipPrint.ForeColor = LiveLineD20.DLLObjects.Skin.MySkin.SubTitleColor

        Catch ex As Exception
            ' The VB Err object is passed, not the caught exception.
            LiveLine20Functions.ShowError(Err)
        End Try
    End Sub

    Private Sub InitializeEnvironment()
        ' _MyPath is joined to the file name with no separator added, so it must already end with
        ' one.
        OPEN_SALE_POINT = Image.FromFile(_MyPath + "OpenSalePoint.png")
        OCCUPIED_SALE_POINT = Image.FromFile(_MyPath + "OccupiedSalePoint.png")
        RESERVED_SALE_POINT = Image.FromFile(_MyPath + "ReservedSalePoint.png")
        EDITED_SALE_POINT = Image.FromFile(_MyPath + "EditedSalePoint.png")
        BLOCKED_SALE_POINT = Image.FromFile(_MyPath + "BlockedSalePoint.png")

        lblItemManegment.Image = Image.FromFile(_MyPath + "Items.png")

        Dim INVOICES_PAGE_RIGHT_EDGE As Integer

        Dim SalePointWidth As Integer = 60
        Dim SalePointHeight As Integer = 80

        Dim lblSalePoint As Label
        Dim ptSalePointStartLocation As New Point(200, 0)


        INVOICES_PAGE_RIGHT_EDGE = pnlTop.Width

        ' Divides the space left after the fixed controls by 60 px and truncates. For example, a
        ' 1000 px panel with 400 px of other controls gives 10 labels. If the space is negative,
        ' the loop below runs zero times.
        Dim MySalePointCount As Integer = CInt(Int((INVOICES_PAGE_RIGHT_EDGE - (pnlSalePoint.Width + lblSalePointPageDown.Width + lblAddSalePoint.Width + picLogo.Width)) / SalePointWidth))

        ' The collection is rebuilt on each call. Its Count becomes the page size given to the
        ' sale-point view.
        MySalePointCollection = New Collection()

        For I As Integer = 1 To MySalePointCount
            ' Names come out as lblSalePoint01, lblSalePoint02 and so on.
            Dim lblName As String = "lblSalePoint" + Format(I, "00")

            lblSalePoint = New Label()
            lblSalePoint.Name = lblName
            lblSalePoint.Size = New Point(SalePointWidth, SalePointHeight)
            lblSalePoint.Location = ptSalePointStartLocation
            lblSalePoint.BorderStyle = BorderStyle.None
            lblSalePoint.BackColor = Color.Transparent
            lblSalePoint.Parent = pnlTop
            lblSalePoint.Cursor = Cursors.Hand
            lblSalePoint.Image = OPEN_SALE_POINT
            lblSalePoint.ForeColor = LiveLineD20.DLLObjects.Skin.MySkin.SubTitleColor
            lblSalePoint.TextAlign = ContentAlignment.BottomCenter
            lblSalePoint.Font = New Font("Tahoma", 8.0!, FontStyle.Bold)
            lblSalePoint.BringToFront()
            lblSalePoint.AllowDrop = True
            ' Every label shares one click handler, which must tell the labels apart by sender.
            AddHandler lblSalePoint.Click, AddressOf SelectSalePoint
            Me.pnlTop.Controls.Add(lblSalePoint)

            MySalePointCollection.Add(lblSalePoint)

            ' Labels are placed side by side, starting at x = 200 and stepping 60 px each time.
            ptSalePointStartLocation = New Point(CInt(ptSalePointStartLocation.X + SalePointWidth), CInt(ptSalePointStartLocation.Y))

        Next

        'Draw the invoice details

        Dim Ratio As Integer = CInt((pnlInvoice.Width - 10) / 100)
        Dim ColPosition As Integer = CInt(5)
        ' The grid starts just below the caption row, since captions sit at Top = 5.
        Dim ptInvoiceStartLocation As New Point(5, CInt(5 + lblItemCodeCaption.Height))

        ' The reset is required because SetCaptionPosition only ever adds to TotalWidth.
        TotalWidth = 0
        ' The percentages sum to 100 (10+32+8+8+8+7+7+7+13), and Ratio is pixels per percent. With
        ' an 810 px panel, Ratio = 8, so item code takes 80 px at x = 5 and the next column starts
        ' at x = 85.
        ColPosition = SetCaptionPosition(lblItemCodeCaption, Ratio, CInt(10), ColPosition, "colItemCode")
        ColPosition = SetCaptionPosition(lblItemNameCaption, Ratio, CInt(32), ColPosition, "colFullItemName")
        ColPosition = SetCaptionPosition(lblQuantityCaption, Ratio, CInt(8), ColPosition, "colItemQuantity")
        ColPosition = SetCaptionPosition(lblUnitPriceCaption, Ratio, CInt(8), ColPosition, "colItemPrice")
        ColPosition = SetCaptionPosition(lblDiscountCaption, Ratio, CInt(8), ColPosition, "colDiscountAmount")
        ColPosition = SetCaptionPosition(lblVATCaption, Ratio, CInt(7), ColPosition, "colVATAmount")
        ColPosition = SetCaptionPosition(lblSTCaption, Ratio, CInt(7), ColPosition, "colServiceTaxAmount")
        ColPosition = SetCaptionPosition(lblSCCaption, Ratio, CInt(7), ColPosition, "colServiceChargeAmount")

        ColPosition = SetCaptionPosition(lblNetAmountCaption, Ratio, CInt(13), ColPosition, "colItemNetAmount")

        dgvInvoiceDetails.Width = CInt(pnlInvoice.Width - 10)
        dgvInvoiceDetails.Height = CInt(pnlInvoice.Height - (lblItemCodeCaption.Height + 65))
        dgvInvoiceDetails.Location = ptInvoiceStartLocation
        ' Absorbs the pixels lost when Ratio was rounded. With an 815 px panel, Ratio = CInt(8.05)
        ' = 8 and TotalWidth = 800, so the caption grows by 815-10-800-1 = 4, from 103 to 107, and
        ' the column copies that width. If Ratio rounds up instead, this value is negative and the
        ' last column shrinks.
        lblNetAmountCaption.Width += CInt(pnlInvoice.Width - 10 - TotalWidth - 1)
        dgvInvoiceDetails.Columns("colItemNetAmount").Width = lblNetAmountCaption.Width

        ' The entry controls line up under their captions, and the item combo spans both the code
        ' and name columns.
        cmbMenuItem.Width = lblItemCodeCaption.Width + lblItemNameCaption.Width
        cmbMenuItem.Left = lblItemCodeCaption.Left

        txtItemQuantity.Width = lblQuantityCaption.Width
        txtItemQuantity.Left = lblQuantityCaption.Left

        txtUnitPrice.Width = lblUnitPriceCaption.Width
        txtUnitPrice.Left = lblUnitPriceCaption.Left

        ' The discount box is kept 20 px narrower so the percent label and the save button fit to
        ' its right.
        txtDiscount.Width = CInt(lblDiscountCaption.Width - 20)
        txtDiscount.Left = lblDiscountCaption.Left

        lblPercent.Left = CInt(txtDiscount.Left + txtDiscount.Width)
        cmdSaveDetails.Left = CInt(lblPercent.Left + lblPercent.Width + 1)

    End Sub

    ''' <summary>
    ''' Each caption is one pixel narrower than its grid column. The function returns the left edge
    ''' for the next column. After an error it returns 0, so the following captions would start
    ''' again from x = 0.
    ''' </summary>
    Private Function SetCaptionPosition(ByVal MyLabel As Label, ByVal Ratio As Integer, ByVal PercentageWidth As Integer, ByVal XPos As Integer, ByVal GridColumnName As String) As Integer
        Try
            Dim CaptionWidth As Integer = CInt(PercentageWidth * Ratio)
            MyLabel.Width = CInt(CaptionWidth - 1)
            MyLabel.Top = 5
            MyLabel.Left = XPos
            ' The grid column is looked up by name. A name that does not exist raises an error
            ' that the Catch reports.
            dgvInvoiceDetails.Columns(GridColumnName).Width = CaptionWidth
            TotalWidth += CaptionWidth
            Return CInt(XPos + CaptionWidth)
        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try
    End Function

    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _MachineID = LiveLineD20.DLLObjects.License.Info.LocalMACAddress
            _MachineName = objSetting.LocalSetting.ComputerName

            ' Must run before POS2SalePointView is constructed, because it fills
            ' MySalePointCollection.
            InitializeEnvironment()

            ' The displayed date comes from the database call, not the local clock.
            _MyTodaysDate = CType(LiveLineD20.DLLObjects.DB.GetDateTime(0), DateTime)
            lblCheckInDateTime.Text = Format(_MyTodaysDate, "dd MMM yyyy HH:mm").ToString

            ' Settings are cast into the calculator's typed parameters, including the rounding
            ' digits, the rounding type and the invoice numbering strategy.
            _Invoice30 = New POS2Invoice30(CInt(objSetting.LocalSetting.DefaultItemQuantity), CBool(objSetting.GlobalSetting.VATOnDiscountedAmount), CBool(objSetting.GlobalSetting.ServiceTaxOnDiscountedAmount), CBool(objSetting.GlobalSetting.ServiceChargeOnDiscountedAmount), POS2Invoice30.SortItemViewBy.INSERTION_DATE_TIME, CType(objSetting.GlobalSetting.TaxAmountRoundingDigits, Short), CType(objSetting.GlobalSetting.NetAmountRoundingDigits, Short), CType(objSetting.GlobalSetting.NetAmountRoundTypeID, LiveLine20Functions.RoundType), CType(objSetting.GlobalSetting.InvoiceNumberStrategyID, AppEnums.InvoiceStrategies))

            _SalePointView = New POS2SalePointView(MySalePointCollection.Count, _MachineID, _SectionAutoID)
            ' When the section has no sale points, section management opens modally and the form
            ' closes. Exit Sub skips the paging and focus steps.
            If _SalePointView.GetSalePoints(Nothing).Rows.Count = 0 Then
                Dim frm As New ManageSection
                frm.ShowDialog()
                Me.Close()

                Exit Sub
            End If
            ' Shows the current page of sale points on the labels built earlier.
            _SalePointView.GetPage(POS2SalePointView.PageType.SAME_PAGE, Nothing)

            txtItemCode.Focus()

        Catch ex As Exception
            LiveLine20Functions.ShowError(Err)
        End Try

    End Sub

End Class
