-- Report templates of billing (ST_Reports, read by Report10.Generate(ReportID, tables, ...)); ids are
-- AppEnums.ReportID. <!--ROWS n--> ... <!--/ROWS n--> repeats once per row of tables(n), with {Column} or
-- {Column:format} from that row; the var... placeholders are filled by the caller's ReplaceString.
-- Invoice templates (1, 2, 3: the invoice group's InvoiceTempletID), filled by Invoice30.PrintInvoice(GroupAutoID)
-- and POS2Invoice30: table 0 = the invoice lines (ItemCode, FullItemName, ItemQuantity, ItemPrice, ItemAmount ...),
-- table 1 = the taxes (TaxTitle, TaxValue); the discount and net amount come as placeholders.

USE `DordeRo`;

-- 1 INVOICE_THERMAL: Invoice30.PrintInvoice(GroupAutoID), ST_InvoiceGroup.InvoiceTempletID 1: a receipt-width invoice.
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (1, 'INVOICE_THERMAL',
'<html><head><meta charset="utf-8"><title>Invoice varInvoiceNumber varInvoiceDateWithoutTime</title>
<style>
body { font-family: monospace; font-size: 12px; width: 72mm; margin: 0 auto; background-image: url(''varInvoiceBg''); }
div.logo { height: 0; background-image: url(''varSectionLogo''), url(''varLogo''); }
div.section { background-image: url(''varSectionBg''); }
h1 { font-size: 16px; text-align: center; margin: 2px 0; }
p.c { text-align: center; margin: 1px 0; }
table { width: 100%; border-collapse: collapse; }
th { text-align: left; border-bottom: 1px dashed #000; }
.r { text-align: right; }
tr.t td { border-top: 1px dashed #000; font-weight: bold; }
</style></head><body><div class="logo"></div><div class="section">
<h1>varOutletName</h1>
<p class="c">varOutletAddress</p>
<p class="c"><b>varInvoiceGroup Invoice: varInvoiceNumber</b></p>
<table>
<tr><td>Section: varSectionTitle</td><td class="r">Table: varTableNumber</td></tr>
<tr><td>Date: varCheckOutDate</td><td class="r">KOT: varOTNumbers (varOTCount)</td></tr>
<tr><td colspan="2">Guest: varGuestName varGuestAddress</td></tr>
</table>
<table>
<tr><th>Item</th><th class="r">Qty</th><th class="r">Rate</th><th class="r">Amount</th></tr>
<!--ROWS 0--><tr><td>{FullItemName}</td><td class="r">{ItemQuantity:0.##}</td><td class="r">{ItemPrice:0.00}</td><td class="r">{ItemAmount:0.00}</td></tr>
<!--/ROWS 0--><tr class="t"><td colspan="3">Amount</td><td class="r">varInvoiceAmount</td></tr>
<tr><td colspan="3">varXDiscountTitle</td><td class="r">varDiscount</td></tr>
<!--ROWS 1--><tr><td colspan="3">{TaxTitle}</td><td class="r">{TaxValue:0.00}</td></tr>
<!--/ROWS 1--><tr class="t"><td colspan="3">Net Amount</td><td class="r">varNetPayAmount</td></tr>
</table>
<p class="c">varFooter</p>
<p class="c">varLicenseInfo</p>
<p class="c">Cashier: varCashierName</p>
</div></body></html>');

-- 2 INVOICE_THERMAL_WITHOUT_RATE: InvoiceTempletID 2: the receipt-width invoice without the rate column.
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (2, 'INVOICE_THERMAL_WITHOUT_RATE',
'<html><head><meta charset="utf-8"><title>Invoice varInvoiceNumber varInvoiceDateWithoutTime</title>
<style>
body { font-family: monospace; font-size: 12px; width: 72mm; margin: 0 auto; background-image: url(''varInvoiceBg''); }
div.logo { height: 0; background-image: url(''varSectionLogo''), url(''varLogo''); }
div.section { background-image: url(''varSectionBg''); }
h1 { font-size: 16px; text-align: center; margin: 2px 0; }
p.c { text-align: center; margin: 1px 0; }
table { width: 100%; border-collapse: collapse; }
th { text-align: left; border-bottom: 1px dashed #000; }
.r { text-align: right; }
tr.t td { border-top: 1px dashed #000; font-weight: bold; }
</style></head><body><div class="logo"></div><div class="section">
<h1>varOutletName</h1>
<p class="c">varOutletAddress</p>
<p class="c"><b>varInvoiceGroup Invoice: varInvoiceNumber</b></p>
<table>
<tr><td>Section: varSectionTitle</td><td class="r">Table: varTableNumber</td></tr>
<tr><td>Date: varCheckOutDate</td><td class="r">KOT: varOTNumbers (varOTCount)</td></tr>
<tr><td colspan="2">Guest: varGuestName varGuestAddress</td></tr>
</table>
<table>
<tr><th>Item</th><th class="r">Qty</th><th class="r">Amount</th></tr>
<!--ROWS 0--><tr><td>{FullItemName}</td><td class="r">{ItemQuantity:0.##}</td><td class="r">{ItemAmount:0.00}</td></tr>
<!--/ROWS 0--><tr class="t"><td colspan="2">Amount</td><td class="r">varInvoiceAmount</td></tr>
<tr><td colspan="2">varXDiscountTitle</td><td class="r">varDiscount</td></tr>
<!--ROWS 1--><tr><td colspan="2">{TaxTitle}</td><td class="r">{TaxValue:0.00}</td></tr>
<!--/ROWS 1--><tr class="t"><td colspan="2">Net Amount</td><td class="r">varNetPayAmount</td></tr>
</table>
<p class="c">varFooter</p>
<p class="c">varLicenseInfo</p>
<p class="c">Cashier: varCashierName</p>
</div></body></html>');

-- 3 INVOICE_LASER: InvoiceTempletID 3: a page-width invoice with item codes.
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (3, 'INVOICE_LASER',
'<html><head><meta charset="utf-8"><title>Invoice varInvoiceNumber varInvoiceDateWithoutTime</title>
<style>
body { font-family: monospace; font-size: 12px; width: 180mm; margin: 0 auto; background-image: url(''varInvoiceBg''); }
div.logo { height: 0; background-image: url(''varSectionLogo''), url(''varLogo''); }
div.section { background-image: url(''varSectionBg''); }
h1 { font-size: 16px; text-align: center; margin: 2px 0; }
p.c { text-align: center; margin: 1px 0; }
table { width: 100%; border-collapse: collapse; }
th { text-align: left; border-bottom: 1px dashed #000; }
.r { text-align: right; }
tr.t td { border-top: 1px dashed #000; font-weight: bold; }
</style></head><body><div class="logo"></div><div class="section">
<h1>varOutletName</h1>
<p class="c">varOutletAddress</p>
<p class="c"><b>varInvoiceGroup Invoice: varInvoiceNumber</b></p>
<table>
<tr><td>Section: varSectionTitle</td><td class="r">Table: varTableNumber</td></tr>
<tr><td>Date: varCheckOutDate</td><td class="r">KOT: varOTNumbers (varOTCount)</td></tr>
<tr><td colspan="2">Guest: varGuestName varGuestAddress</td></tr>
</table>
<table>
<tr><th>Code</th><th>Item</th><th class="r">Qty</th><th class="r">Rate</th><th class="r">Amount</th></tr>
<!--ROWS 0--><tr><td>{ItemCode}</td><td>{FullItemName}</td><td class="r">{ItemQuantity:0.##}</td><td class="r">{ItemPrice:0.00}</td><td class="r">{ItemAmount:0.00}</td></tr>
<!--/ROWS 0--><tr class="t"><td colspan="4">Amount</td><td class="r">varInvoiceAmount</td></tr>
<tr><td colspan="4">varXDiscountTitle</td><td class="r">varDiscount</td></tr>
<!--ROWS 1--><tr><td colspan="4">{TaxTitle}</td><td class="r">{TaxValue:0.00}</td></tr>
<!--/ROWS 1--><tr class="t"><td colspan="4">Net Amount</td><td class="r">varNetPayAmount</td></tr>
</table>
<p class="c">varFooter</p>
<p class="c">varLicenseInfo</p>
<p class="c">Cashier: varCashierName</p>
</div></body></html>');

-- 13 CANCELLED_ORDER_TICKET: Invoice30.PrintCancellationOrderTicket: table 0 = the cancelled tblInvoice30 rows.
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (13, 'CANCELLED_ORDER_TICKET',
'<html><head><meta charset="utf-8"><title>Cancelled Order Ticket varKOTNumber</title>
<style>
body { font-family: monospace; font-size: 12px; width: 72mm; margin: 0 auto; background-image: url(''varInvoiceBg''); }
div.logo { height: 0; background-image: url(''varSectionLogo''), url(''varLogo''); }
div.section { background-image: url(''varSectionBg''); }
h1 { font-size: 16px; text-align: center; margin: 2px 0; }
p.c { text-align: center; margin: 1px 0; }
table { width: 100%; border-collapse: collapse; }
th { text-align: left; border-bottom: 1px dashed #000; }
.r { text-align: right; }
tr.t td { border-top: 1px dashed #000; font-weight: bold; }
</style></head><body>
<h1>*** CANCELLED ***</h1>
<p class="c">varKOTGroup - Order Ticket varKOTNumber</p>
<table>
<tr><td>Section: varSectionTitle</td><td class="r">Table: varTableNumber</td></tr>
<tr><td>By: varSalesPerson</td><td class="r">varCurrentDateTime</td></tr>
</table>
<table>
<tr><th>Item</th><th class="r">Qty</th></tr>
<!--ROWS 0--><tr><td>{FullItemName} {OTTag}</td><td class="r">{ItemQuantity:0.##}</td></tr>
<!--/ROWS 0--></table>
</body></html>');

-- 14 TOTALLING_SLIP: Invoice30.PrintTotallingSlip: table 0 = one row per invoice of the table (InvoiceGroupTitle, InvoiceNumber, NetPaidAmount).
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (14, 'TOTALLING_SLIP',
'<html><head><meta charset="utf-8"><title>Totalling Slip varTableNumber</title>
<style>
body { font-family: monospace; font-size: 12px; width: 72mm; margin: 0 auto; background-image: url(''varInvoiceBg''); }
div.logo { height: 0; background-image: url(''varSectionLogo''), url(''varLogo''); }
div.section { background-image: url(''varSectionBg''); }
h1 { font-size: 16px; text-align: center; margin: 2px 0; }
p.c { text-align: center; margin: 1px 0; }
table { width: 100%; border-collapse: collapse; }
th { text-align: left; border-bottom: 1px dashed #000; }
.r { text-align: right; }
tr.t td { border-top: 1px dashed #000; font-weight: bold; }
</style></head><body>
<h1>Totalling Slip</h1>
<p class="c">Table: varTableNumber</p>
<table>
<tr><th>Invoice Group</th><th>Invoice</th><th class="r">Amount</th></tr>
<!--ROWS 0--><tr><td>{InvoiceGroupTitle}</td><td>{InvoiceNumber}</td><td class="r">{NetPaidAmount:0.00}</td></tr>
<!--/ROWS 0--><tr class="t"><td colspan="2">Total</td><td class="r">varTotalAmount</td></tr>
</table>
</body></html>');

-- 15 ORDER_TICKET_CHECK: Invoice30.PrintOTCheck: table 0 = OTNumber, FullItemName, ItemQuantity of the table.
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (15, 'ORDER_TICKET_CHECK',
'<html><head><meta charset="utf-8"><title>Order Check varTableNumber</title>
<style>
body { font-family: monospace; font-size: 12px; width: 72mm; margin: 0 auto; background-image: url(''varInvoiceBg''); }
div.logo { height: 0; background-image: url(''varSectionLogo''), url(''varLogo''); }
div.section { background-image: url(''varSectionBg''); }
h1 { font-size: 16px; text-align: center; margin: 2px 0; }
p.c { text-align: center; margin: 1px 0; }
table { width: 100%; border-collapse: collapse; }
th { text-align: left; border-bottom: 1px dashed #000; }
.r { text-align: right; }
tr.t td { border-top: 1px dashed #000; font-weight: bold; }
</style></head><body>
<h1>Order Check</h1>
<p class="c">Table: varTableNumber</p>
<table>
<tr><th>KOT</th><th>Item</th><th class="r">Qty</th></tr>
<!--ROWS 0--><tr><td>{OTNumber}</td><td>{FullItemName}</td><td class="r">{ItemQuantity:0.##}</td></tr>
<!--/ROWS 0--></table>
</body></html>');
