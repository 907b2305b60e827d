USE DordeRo;
-- Touch POS (issue 5): the ticket templates Invoice30 fills with MyReport.Generate.
-- 13: cancellation ticket (Invoice30.PrintCancellationOrderTicket; table 0 = the cancelled tblInvoice30 rows).
-- 15: running order check (Invoice30.PrintOTCheck; table 0 = FullItemName, ItemQuantity, OTNumber per ticket).
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES
(13, 'Cancelled Order Ticket',
'<html><body style="font-family:monospace"><h3>CANCELLED ORDER TICKET</h3><p>varKOTGroup [ varTableNumber ]<br/>varSectionTitle<br/>KOT varKOTNumber - varCurrentDateTime</p><table><!--ROWS 0--><tr><td>{ItemQuantity:0}</td><td>{FullItemName}</td><td>{OTTag}</td></tr><!--/ROWS 0--></table><p>varSalesPerson</p></body></html>'),
(15, 'Order Check',
'<html><body style="font-family:monospace"><h3>ORDER CHECK</h3><p>Table varTableNumber</p><table><tr><th>KOT</th><th>Qty</th><th>Item</th></tr><!--ROWS 0--><tr><td>{OTNumber}</td><td>{ItemQuantity:0}</td><td>{FullItemName}</td></tr><!--/ROWS 0--></table></body></html>');
