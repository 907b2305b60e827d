-- Report templates the classic POS (POS2Invoice30) prints with. Issue 6's 04-billing.sql loads
-- first and ships the billing templates; INSERT IGNORE keeps those where they exist, and these
-- stand in where they do not. The classic invoice fills the same tokens as Invoice30's except
-- varInvoiceDateWithoutTime, which this invoice template therefore does not use.

USE `DordeRo`;

-- 1: the invoice of one invoice group (ST_InvoiceGroup.InvoiceTempletID). Table 0: the lines,
-- table 1: the taxes (TaxTitle, TaxValue).
INSERT IGNORE INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (1, 'Invoice',
'<html><body style="font-family:monospace;width:300px">
<h3 style="text-align:center">varOutletName</h3><div style="text-align:center">varOutletAddress</div>
<div>varInvoiceGroup Invoice: varInvoiceNumber</div><div>Table: varTableNumber  KOT: varOTNumbers</div>
<div>Date: varCheckOutDate</div><div>Guest: varGuestName varGuestAddress</div>
<table width="100%"><tr><th align="left">Item</th><th>Qty</th><th>Rate</th><th align="right">Amount</th></tr>
<!--ROWS 0--><tr><td>{FullItemName}</td><td align="center">{ItemQuantity}</td><td align="right">{ItemPrice:0.00}</td><td align="right">{ItemAmount:0.00}</td></tr><!--/ROWS 0-->
<tr><td colspan="3">Amount</td><td align="right">varInvoiceAmount</td></tr>
<!--ROWS 1--><tr><td colspan="3">{TaxTitle}</td><td align="right">{TaxValue:0.00}</td></tr><!--/ROWS 1-->
<tr><td colspan="3">varXDiscountTitle</td><td align="right">varDiscount</td></tr>
<tr><th colspan="3" align="left">Net Payable</th><th align="right">varNetPayAmount</th></tr></table>
<div>varFooter</div><div>Cashier: varCashierName</div><div>varLicenseInfo</div></body></html>');

-- 13: an order-ticket cancellation (table 0: the cancelled tblInvoice30 lines).
INSERT IGNORE INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (13, 'Cancelled Order Ticket',
'<html><body style="font-family:monospace;width:300px"><h3>CANCELLED varKOTGroup</h3>
<div>varSectionTitle / varTableNumber  KOT varKOTNumber</div><div>varCurrentDateTime  varSalesPerson</div>
<table><!--ROWS 0--><tr><td>{ItemQuantity}</td><td>{FullItemName}</td></tr><!--/ROWS 0--></table></body></html>');

-- 14: the totalling slip of a session with more than one invoice.
INSERT IGNORE INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (14, 'Totalling Slip',
'<html><body style="font-family:monospace;width:300px"><h3>Totalling Slip varTableNumber</h3>
<table width="100%"><!--ROWS 0--><tr><td>{InvoiceGroupTitle} {InvoiceNumber}</td><td align="right">{NetPaidAmount:0.00}</td></tr><!--/ROWS 0-->
<tr><th align="left">Total</th><th align="right">varTotalAmount</th></tr></table></body></html>');

-- 15: the order check, every live item of a session by ticket.
INSERT IGNORE INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (15, 'Order Check',
'<html><body style="font-family:monospace;width:300px"><h3>Order Check varTableNumber</h3>
<table><!--ROWS 0--><tr><td>{OTNumber}</td><td>{ItemQuantity}</td><td>{FullItemName}</td></tr><!--/ROWS 0--></table></body></html>');
