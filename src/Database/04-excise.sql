-- Stored queries and the report template of the excise and permit reports (ExciseReports, the ExciseReport screen,
-- Analysis20's permit reports), written for MariaDB over tblInvoice30, tblSettlement30, tblPermitInformation and the
-- stock tables (tblStockLevel, tblPurchaseM/D, tblStockTransactionM/D).
-- Callers fill the var... placeholders with String.Replace: the permit-controlled club groups (varItemSubGroupID, the
-- outlet's PermitRequiredGroupID list), the local or imported item groups (varItemGroupID, from
-- Environment\LocalandImportedGroup.SETTINGS), the month (varMonth, varYear), the sections (id1','id2 inside
-- IN ('...')) and dates as 'dd MMM yyyy[ HH:mm[:ss]]' text (the DB rewrite turns those literals into ISO dates).
-- Sub items (bottle sizes) are the ST_Prompts 2005 tags of SubItemID.
-- Permit sales are billed invoice lines (InvoiceStatusID 1, not void 99, not deleted). Stock sales (the excise forms'
-- sales and the closing balances) are the order lines not deleted, as ExciseReports.GetClosingBalance counts them.

USE `DordeRo`;

-- 120 GET_PERMIT_INFORMATION (ExciseReports / Analysis20 GeneratePermitSummaryReport): each invoice line of a
-- permit-controlled group with the permit of its bill, in invoice order.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (120,
'SELECT tblInvoice30.InvoiceNumber, DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS InvoiceDate,
    MIN(tblPermitInformation.PermitHolderName) AS PermitHolderName, MIN(tblPermitInformation.PermitNumber) AS PermitNumber,
    DATE_FORMAT(MIN(tblPermitInformation.ExpiryDate),''%d %b %Y'') AS ExpiryDate,
    SUM(tblInvoice30.ItemQuantity) AS ItemQuantity, tblInvoice30.FullItemName
FROM tblInvoice30
    LEFT JOIN tblSettlement30 ON tblSettlement30.GroupAutoID=tblInvoice30.GroupAutoID AND tblSettlement30.IsDeleted=0
    LEFT JOIN tblPermitInformation ON tblPermitInformation.PermitInformationAutoID=tblSettlement30.ReferenceAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99
    AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.GroupAutoID, tblInvoice30.InvoiceNumber, tblInvoice30.FullItemName
ORDER BY MIN(tblInvoice30.CheckInDateTime), tblInvoice30.InvoiceNumber, tblInvoice30.FullItemName');

-- 121 GET_PERMIT_REQUIRED_ITEMS (the permit summary's footer): quantity and amount per permit-controlled item.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (121,
'SELECT tblInvoice30.FullItemName, SUM(tblInvoice30.ItemQuantity) AS ItemQuantity, SUM(tblInvoice30.ItemAmount) AS ItemAmount
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99
    AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.FullItemName
ORDER BY tblInvoice30.FullItemName');

-- 126 GET_PURCHASE_QUANTITY (ExciseReports.GetItemsClosingBalance): purchases received before varToDate (invoice-only
-- references, ReferenceTypeID 2, are not receipts). varItemCondition: ' AND ItemSubGroupID IN (..)' or ' AND ItemGroupID IN(..)';
-- varLocationCondition: ' AND StoreAutoID=''..'''.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (126,
'SELECT tblPurchaseM.StoreAutoID, tblPurchaseD.ItemMAutoID, tblPurchaseD.SubItemID, SUM(tblPurchaseD.ApplicableQuantity) AS PurchaseQuantity
FROM tblPurchaseM INNER JOIN tblPurchaseD ON tblPurchaseD.PurchaseMAutoID=tblPurchaseM.PurchaseMAutoID
WHERE tblPurchaseM.IsDeleted=0 AND tblPurchaseD.IsDeleted=0 AND tblPurchaseM.ReferenceTypeID<>2 AND tblPurchaseM.PurchaseDate<''varToDate''
    varLocationCondition varItemCondition
GROUP BY tblPurchaseM.StoreAutoID, tblPurchaseD.ItemMAutoID, tblPurchaseD.SubItemID');

-- 127 GET_STN_IN_QUANTITY: stock transferred into a location before varToDate (varLocationCondition: DestinationAutoID).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (127,
'SELECT tblStockTransactionM.DestinationAutoID, tblStockTransactionD.ItemMAutoID, tblStockTransactionD.SubItemID,
    SUM(tblStockTransactionD.TransactionQuantity) AS TransactionQuantity
FROM tblStockTransactionM INNER JOIN tblStockTransactionD ON tblStockTransactionD.StockTransactionMAutoID=tblStockTransactionM.StockTransactionMAutoID
WHERE tblStockTransactionM.IsDeleted=0 AND tblStockTransactionD.IsDeleted=0 AND tblStockTransactionM.TransactionDateTime<''varToDate''
    varLocationCondition varItemCondition
GROUP BY tblStockTransactionM.DestinationAutoID, tblStockTransactionD.ItemMAutoID, tblStockTransactionD.SubItemID');

-- 128 GET_STN_OUT_QUANTITY: stock sent out of a location (transfers, breakages) before varToDate (varLocationCondition: SourceAutoID).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (128,
'SELECT tblStockTransactionM.SourceAutoID, tblStockTransactionD.ItemMAutoID, tblStockTransactionD.SubItemID,
    SUM(tblStockTransactionD.TransactionQuantity) AS TransactionQuantity
FROM tblStockTransactionM INNER JOIN tblStockTransactionD ON tblStockTransactionD.StockTransactionMAutoID=tblStockTransactionM.StockTransactionMAutoID
WHERE tblStockTransactionM.IsDeleted=0 AND tblStockTransactionD.IsDeleted=0 AND tblStockTransactionM.TransactionDateTime<''varToDate''
    varLocationCondition varItemCondition
GROUP BY tblStockTransactionM.SourceAutoID, tblStockTransactionD.ItemMAutoID, tblStockTransactionD.SubItemID');

-- 141 GET_SALE_QUANTITY: quantities sold at a location (its sections' order lines) before varToDate (varLocationCondition: LocationAutoID).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (141,
'SELECT tblSection.LocationAutoID, tblInvoice30.ItemAutoID AS ItemMAutoID, tblInvoice30.SubItemID, SUM(tblInvoice30.ItemQuantity) AS TransactionQuantity
FROM tblInvoice30 INNER JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblSection.IsDeleted=0 AND tblInvoice30.CheckInDateTime<''varToDate''
    varLocationCondition varItemCondition
GROUP BY tblSection.LocationAutoID, tblInvoice30.ItemAutoID, tblInvoice30.SubItemID');

-- 162 GET_FLR_OPENING_BALANCE: the stock levels (opening balance of each location, item and sub item) of the items of
-- varItemCondition; the caller computes ClosingBalance into the result.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (162,
'SELECT tblStockLevel.DepartmentAutoID, tblStockLevel.ItemMAutoID, tblItemM.ItemName, tblStockLevel.SubItemID, tblStockLevel.OpeningBalance,
    tblStockLevel.OpeningBalance AS ClosingBalance, IFNULL(SubItem.PromptTag,CAST(tblStockLevel.SubItemID AS CHAR)) AS SubItem
FROM tblStockLevel
    INNER JOIN tblItemM ON tblItemM.ItemMAutoID=tblStockLevel.ItemMAutoID
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblStockLevel.SubItemID
WHERE tblStockLevel.IsDeleted=0 AND tblItemM.IsDeleted=0 varLocationCondition varItemCondition
ORDER BY tblItemM.ItemName, tblStockLevel.SubItemID');

-- 159 GET_SUB_ITEMS (FLR-1A): the sub items priced for the items of the permit-controlled groups.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (159,
'SELECT IFNULL(MIN(SubItem.PromptTag),CAST(tblItemD.SubItemID AS CHAR)) AS SubItem
FROM tblItemD
    INNER JOIN tblItemM ON tblItemM.ItemMAutoID=tblItemD.ItemMAutoID
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblItemD.SubItemID
WHERE tblItemD.IsDeleted=0 AND tblItemM.IsDeleted=0 AND tblItemM.ItemSubGroupID IN (varItemSubGroupID)
GROUP BY tblItemD.SubItemID
ORDER BY MIN(SubItem.PromptPriority), tblItemD.SubItemID');

-- 161 GET_PERTICULAR_GROUP_SUB_ITEMS (FLR-3, FLR-4): as 159, for the items of the item groups varItemGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (161,
'SELECT IFNULL(MIN(SubItem.PromptTag),CAST(tblItemD.SubItemID AS CHAR)) AS SubItem
FROM tblItemD
    INNER JOIN tblItemM ON tblItemM.ItemMAutoID=tblItemD.ItemMAutoID
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblItemD.SubItemID
WHERE tblItemD.IsDeleted=0 AND tblItemM.IsDeleted=0 AND tblItemM.ItemSubGroupID IN (varItemSubGroupID) AND tblItemM.ItemGroupID IN (varItemGroupID)
GROUP BY tblItemD.SubItemID
ORDER BY MIN(SubItem.PromptPriority), tblItemD.SubItemID');

-- 160 GET_FLR1A_ITEM_QUANTITY: the day's sold quantity of each permit-controlled item and sub item in the sections
-- (varToDate is 'dd MMM yyyy 23:59': the whole last minute counts).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (160,
'SELECT tblInvoice30.ItemAutoID, IFNULL(MIN(SubItem.PromptTag),CAST(tblInvoice30.SubItemID AS CHAR)) AS SubItem, SUM(tblInvoice30.ItemQuantity) AS ItemQuantity
FROM tblInvoice30
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblInvoice30.SubItemID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID) AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
    AND tblInvoice30.CheckInDateTime>=''varFromDate'' AND tblInvoice30.CheckInDateTime<''varToDate'' + INTERVAL 1 MINUTE
GROUP BY tblInvoice30.ItemAutoID, tblInvoice30.SubItemID');

-- 163 GET_FLR3_SALES_ITEM: the month's sold quantity per day (CheckInDateTime as dd MMM yyyy) and sub item of the
-- permit-controlled items of the item groups varItemGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (163,
'SELECT IFNULL(MIN(SubItem.PromptTag),CAST(tblInvoice30.SubItemID AS CHAR)) AS SubItem,
    DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS CheckInDateTime, SUM(tblInvoice30.ItemQuantity) AS ItemQuantity
FROM tblInvoice30
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblInvoice30.SubItemID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID) AND tblInvoice30.ItemGroupID IN (varItemGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.SubItemID');

-- 165 GET_FLR4_SOLD_ITEMS: the sold quantity per sub item between the dates, of the permit-controlled items of varItemGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (165,
'SELECT IFNULL(MIN(SubItem.PromptTag),CAST(tblInvoice30.SubItemID AS CHAR)) AS SubItem, SUM(tblInvoice30.ItemQuantity) AS ItemQuantity
FROM tblInvoice30
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblInvoice30.SubItemID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID) AND tblInvoice30.ItemGroupID IN (varItemGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
    AND tblInvoice30.CheckInDateTime>=''varFromDate'' AND tblInvoice30.CheckInDateTime<''varToDate'' + INTERVAL 1 MINUTE
GROUP BY tblInvoice30.SubItemID');

-- 164 GET_SUB_ITEM_WISE_DISPOSAL_QUANTITY (breakages and ullages): the month's stock transactions of the types
-- varTransactionTypeID out of the location varSourceAutoID, per sub item.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (164,
'SELECT IFNULL(MIN(SubItem.PromptTag),CAST(tblStockTransactionD.SubItemID AS CHAR)) AS SubItem, SUM(tblStockTransactionD.TransactionQuantity) AS ItemQuantity
FROM tblStockTransactionM
    INNER JOIN tblStockTransactionD ON tblStockTransactionD.StockTransactionMAutoID=tblStockTransactionM.StockTransactionMAutoID
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblStockTransactionD.SubItemID
WHERE tblStockTransactionM.IsDeleted=0 AND tblStockTransactionD.IsDeleted=0 AND tblStockTransactionM.SourceAutoID=''varSourceAutoID''
    AND tblStockTransactionM.TransactionTypeID IN (varTransactionTypeID)
    AND tblStockTransactionD.ItemSubGroupID IN (varItemSubGroupID) AND tblStockTransactionD.ItemGroupID IN (varItemGroupID)
    AND MONTH(tblStockTransactionM.TransactionDateTime)=varMonth AND YEAR(tblStockTransactionM.TransactionDateTime)=varYear
GROUP BY tblStockTransactionD.SubItemID');

-- 155 (FLR-5): the sub items of the month's permit sales.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (155,
'SELECT IFNULL(MIN(SubItem.PromptTag),CAST(tblInvoice30.SubItemID AS CHAR)) AS SubItem
FROM tblInvoice30
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblInvoice30.SubItemID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear
GROUP BY tblInvoice30.SubItemID
ORDER BY MIN(SubItem.PromptPriority), tblInvoice30.SubItemID');

-- 156 (FLR-5): the month's bills with permit sales: number, date (dd MMM yyyy) and quantity.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (156,
'SELECT tblInvoice30.GroupAutoID, MIN(tblInvoice30.InvoiceNumber) AS InvoiceNumber, DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS CheckInDateTime,
    SUM(tblInvoice30.ItemQuantity) AS ItemQuantity
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear
GROUP BY tblInvoice30.GroupAutoID
ORDER BY MIN(tblInvoice30.CheckInDateTime), MIN(tblInvoice30.InvoiceNumber)');

-- 157 (FLR-5): the permit holder of each of those bills.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (157,
'SELECT tblSettlement30.GroupAutoID, tblPermitInformation.PermitHolderName
FROM tblSettlement30 INNER JOIN tblPermitInformation ON tblPermitInformation.PermitInformationAutoID=tblSettlement30.ReferenceAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.GroupAutoID IN (SELECT tblInvoice30.GroupAutoID FROM tblInvoice30
    WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear)');

-- 158 (FLR-5): each bill's permit quantity per sub item, for the items of the item groups varItemGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (158,
'SELECT tblInvoice30.GroupAutoID, IFNULL(MIN(SubItem.PromptTag),CAST(tblInvoice30.SubItemID AS CHAR)) AS SubItem, SUM(tblInvoice30.ItemQuantity) AS ItemQuantity
FROM tblInvoice30
    LEFT JOIN ST_Prompts AS SubItem ON SubItem.PromptSeparator=2005 AND SubItem.PromptValue=tblInvoice30.SubItemID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.ItemGroupID IN (varItemGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear
GROUP BY tblInvoice30.GroupAutoID, tblInvoice30.SubItemID');

-- 134 (permit sale summary): the permit-controlled items sold in the month. varPriceListCondition: ' AND PriceListTitleID=n'
-- or empty; varGroupCondition: ' AND ItemGroupID IN(..)' or empty.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (134,
'SELECT tblInvoice30.FullItemName
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear
    varPriceListCondition varGroupCondition
GROUP BY tblInvoice30.FullItemName
ORDER BY tblInvoice30.FullItemName');

-- 135 (permit sale summary): each bill's quantity of each of those items.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (135,
'SELECT tblInvoice30.GroupAutoID, tblInvoice30.FullItemName, SUM(tblInvoice30.ItemQuantity) AS ItemQuantity
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear
    varPriceListCondition varGroupCondition
GROUP BY tblInvoice30.GroupAutoID, tblInvoice30.FullItemName');

-- 136 (permit sale summary): each bill's permit lines: number, date, quantity and amounts.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (136,
'SELECT tblInvoice30.GroupAutoID, MIN(tblInvoice30.InvoiceNumber) AS InvoiceNumber, DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS CheckInDateTime,
    SUM(tblInvoice30.ItemQuantity) AS ItemQuantity, SUM(tblInvoice30.ItemAmount) AS ItemAmount, SUM(tblInvoice30.DiscountAmount) AS DiscountAmount,
    SUM(tblInvoice30.VATAmount) AS VATAmount, SUM(tblInvoice30.ServiceTaxAmount) AS ServiceTaxAmount, SUM(tblInvoice30.ServiceChargeAmount) AS ServiceChargeAmount
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.ItemSubGroupID IN (varItemSubGroupID)
    AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND MONTH(tblInvoice30.CheckInDateTime)=varMonth AND YEAR(tblInvoice30.CheckInDateTime)=varYear
    varPriceListCondition varGroupCondition
GROUP BY tblInvoice30.GroupAutoID
ORDER BY MIN(tblInvoice30.CheckInDateTime), MIN(tblInvoice30.InvoiceNumber)');

-- Report 12: Permit Summary (ExciseReports / Analysis20 GeneratePermitSummaryReport). Tables: 0 the permit holders and
-- their invoice lines (PermitInformation, HTML text), 1 the items (121).
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (12, 'Permit Summary',
'<html><head><meta charset="utf-8"><title>Permit Summary</title>
<style>body{font-family:Tahoma,Arial;font-size:12px} table{border-collapse:collapse} td{padding:2px 8px} td.n{text-align:right}</style></head><body>
<h4>Permit Summary - varFromDate to varToDate</h4>
<table>
<!--ROWS 0--><tr><td>{PermitInformation}</td></tr>
<!--/ROWS 0--></table>
<h4>Items</h4><table>
<!--ROWS 1--><tr><td>{FullItemName}</td><td class="n">{ItemQuantity}</td><td class="n">{ItemAmount:0.00}</td></tr>
<!--/ROWS 1--><tr><td>Total</td><td></td><td class="n">varTotalAmount</td></tr>
</table>
</body></html>');

-- 48 GUEST_ANALYSIS_GET_SECTION_WISE (Analysis20.GenerateSectionWiseGuest, the sale reports' section-wise guests): guests,
-- bills and amount per section, void left out (as 47 per invoice type).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (48,
'SELECT IFNULL(MIN(tblSection.SectionTitle),tblSettlement30.SectionAutoID) AS `Section Title`,
    SUM(tblSettlement30.GuestCount) AS PAX, COUNT(*) AS `Invoice Count`, SUM(tblSettlement30.NetPaidAmount) AS Amount
FROM tblSettlement30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblSettlement30.SectionAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID<>99 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblSettlement30.SectionAutoID
ORDER BY MIN(tblSection.SectionOrder)');
