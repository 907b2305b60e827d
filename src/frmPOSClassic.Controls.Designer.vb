Partial Class frmPOSClassic
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox

    Friend WithEvents pnlInvoiceHeader As System.Windows.Forms.Panel
    Friend WithEvents picGroupUngroup As System.Windows.Forms.PictureBox
    Friend WithEvents picHomeDelivery As System.Windows.Forms.PictureBox
    Friend WithEvents lblCheckInDateTime As System.Windows.Forms.Label
    Friend WithEvents lblNetPay As System.Windows.Forms.Label
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents pnlIcons As System.Windows.Forms.Panel
    Friend WithEvents lblRefresh As System.Windows.Forms.Label
    Friend WithEvents lblItemManegment As System.Windows.Forms.Label
    Friend WithEvents lblAnalysis As System.Windows.Forms.Label
    Friend WithEvents lblSetting As System.Windows.Forms.Label
    Friend WithEvents lblPriceList As System.Windows.Forms.Label
    Friend WithEvents lblPay As System.Windows.Forms.Label
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents lblOrderTicket As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblLastInvoiceDetails As System.Windows.Forms.Label
    Friend WithEvents lblShowHide As System.Windows.Forms.Label
    Friend WithEvents pnlInvoice As System.Windows.Forms.Panel
    Friend WithEvents dgvInvoiceDetails As System.Windows.Forms.DataGridView
    Friend WithEvents lblItemCodeCaption As System.Windows.Forms.Label
    Friend WithEvents lblItemNameCaption As System.Windows.Forms.Label
    Friend WithEvents lblUnitPriceCaption As System.Windows.Forms.Label
    Friend WithEvents lblQuantityCaption As System.Windows.Forms.Label
    Friend WithEvents lblVATCaption As System.Windows.Forms.Label
    Friend WithEvents lblSTCaption As System.Windows.Forms.Label
    Friend WithEvents lblSCCaption As System.Windows.Forms.Label
    Friend WithEvents lblDiscountCaption As System.Windows.Forms.Label
    Friend WithEvents lblNetAmountCaption As System.Windows.Forms.Label
    Friend WithEvents ttBalloon As System.Windows.Forms.ToolTip
    Friend WithEvents ttPOS As System.Windows.Forms.ToolTip
    Friend WithEvents tmrPOS As System.Windows.Forms.Timer
    Friend WithEvents cmsPOS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmSetRefreshTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtItemCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbMenuItem As System.Windows.Forms.ComboBox
    Friend WithEvents txtItemQuantity As System.Windows.Forms.TextBox
    Friend WithEvents lblGuestName As System.Windows.Forms.Label
    Friend WithEvents picMember As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSalePoint As System.Windows.Forms.Panel
    Friend WithEvents lblSelectedSalePoint As System.Windows.Forms.Label
    Friend WithEvents lblSelectedSection As System.Windows.Forms.Label
    Friend WithEvents pnlContent As System.Windows.Forms.Panel
    Friend WithEvents txtUnitPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblDeleteOrderTicket As System.Windows.Forms.Label
    Friend WithEvents lblIncreaseQuantity As System.Windows.Forms.Label
    Friend WithEvents lblDecreaseQuantity As System.Windows.Forms.Label
    Friend WithEvents txtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents lblPercent As System.Windows.Forms.Label

End Class
