<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaymentSettlement
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents cmdSettle As System.Windows.Forms.Button
    Friend WithEvents cmdVoid As System.Windows.Forms.Button
    Friend WithEvents chkIncludeNonChargeable As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCashDrawer As System.Windows.Forms.CheckBox
    Friend WithEvents cmsPay As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsPayRefreshTime As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents colInvoiceGroupTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSalePointTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSectionTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSettlementAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblClubMember As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblDateInBetween As System.Windows.Forms.Label
    Friend WithEvents lblDiscount As System.Windows.Forms.Label
    Friend WithEvents lblDiscountAmount As System.Windows.Forms.Label
    Friend WithEvents lblDown As System.Windows.Forms.Label
    Friend WithEvents lblEdit As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceNumber As System.Windows.Forms.Label
    Friend WithEvents lblNarration As System.Windows.Forms.Label
    Friend WithEvents lblNetAmount As System.Windows.Forms.Label
    Friend WithEvents lblNetPayAmount As System.Windows.Forms.Label
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents lblRemoveContactReference As System.Windows.Forms.Label
    Friend WithEvents lblResultFound As System.Windows.Forms.Label
    Friend WithEvents lblRoomService As System.Windows.Forms.Label
    Friend WithEvents lblShowInvoiceNumber As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblTipAmount As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents lblUp As System.Windows.Forms.Label
    Friend WithEvents lbldgvAmount As System.Windows.Forms.Label
    Friend WithEvents lbldgvInvoiceDate As System.Windows.Forms.Label
    Friend WithEvents lbldgvInvoiceGroup As System.Windows.Forms.Label
    Friend WithEvents lbldgvInvoiceNumber As System.Windows.Forms.Label
    Friend WithEvents lbldgvSalePoints As System.Windows.Forms.Label
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents txtInvoiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtTipAmount As System.Windows.Forms.TextBox
    Friend WithEvents tsmBillEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttPaymentSettlement As System.Windows.Forms.ToolTip

End Class
