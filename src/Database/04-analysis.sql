-- Stored queries of the analysis dashboard and its reports (Analysis20, AnalysisDashboard, CollectionReports,
-- CashierReports, GuestReports, GraphicalAnalysis and the small sale / order-ticket screens), written for MariaDB.
-- Callers fill the var... placeholders with String.Replace: the dates as 'dd MMM yyyy[ HH:mm:ss]' text (the DB
-- rewrite turns those literals into ISO dates), the sections as id1','id2 inside IN ('...'). Result columns keep
-- the names (with their spaces) that the callers read. Sales are billed invoices (InvoiceStatusID 1) that are not
-- non-chargeable (1) or void (99); collections are settlements that are not non-chargeable or void.

USE `DordeRo`;

-- 4 ANALYSIS_GROUP_AND_SUB_GROUP_WISE_TOTAL_SALE (Analysis20 today's and period business): the sale (item amount) per group.
-- varGroupCondition: the group column; varInvoiceStatusID: status list; varCondition: period, sections, not deleted.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (4,
'SELECT tblInvoice30.varGroupCondition AS GroupID, SUM(tblInvoice30.ItemAmount) AS SaleAmount
FROM tblInvoice30
WHERE tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND varCondition
GROUP BY tblInvoice30.varGroupCondition');

-- 5 ANALYSIS_GET_GROUP_AND_SUB_GROUP (Analysis20.GenerateSaleTable): the groups (varGroupID column, prompts varPromptSeparator) sold in varCondition.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (5,
'SELECT tblInvoice30.varGroupID AS GroupID
FROM tblInvoice30
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=varPromptSeparator AND ST_Prompts.PromptValue=tblInvoice30.varGroupID
WHERE tblInvoice30.InvoiceTypeID NOT IN (1,99) AND varCondition
GROUP BY tblInvoice30.varGroupID
ORDER BY MIN(ST_Prompts.PromptPriority), tblInvoice30.varGroupID');

-- 6 ANALYSIS_GET_NUMBER_OF_WORKING_DAYS (Analysis20.SetDateRangeAndWorkingDays): the caller appends its condition to this text.
-- StartDate, UpToDate (dd MMM yyyy), TotalBusinessDays: the days with billed sales.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (6,
'SELECT DATE_FORMAT(MIN(CheckInDateTime),''%d %b %Y'') AS StartDate, DATE_FORMAT(MAX(CheckInDateTime),''%d %b %Y'') AS UpToDate,
    COUNT(DISTINCT DATE(CheckInDateTime)) AS TotalBusinessDays
FROM tblInvoice30
WHERE tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND');

-- 11 ANALYSIS_TOTAL_SALE_BETWEEN_DATE (Analysis20.GenerateCategoryWiseSales): billed sales (not non-chargeable or void) per category and item.
-- DS plus the item filters (each an ' AND ...' fragment or empty).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (11,
'SELECT IFNULL(MIN(Category.PromptTag),'''') AS `Item Category`, tblInvoice30.FullItemName AS `Full Item Name`,
    SUM(tblInvoice30.ItemQuantity) AS Quantity, tblInvoice30.InvoiceTypeID, SUM(tblInvoice30.ItemAmount) AS Amount,
    SUM(tblInvoice30.ItemAmount) AS `Sale Valuation`, SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service Tax`,
    SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`, SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Net Amount`
FROM tblInvoice30
    LEFT JOIN ST_Prompts AS Category ON Category.PromptSeparator=2001 AND Category.PromptValue=tblInvoice30.ItemCategoryID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
    varCategoryID varGroupID varSubGroupID varMenuItemAutoID vatPriceListTitleID varSalePersonAutoID varNonChargeable
GROUP BY tblInvoice30.ItemCategoryID, tblInvoice30.FullItemName, tblInvoice30.InvoiceTypeID
ORDER BY MIN(Category.PromptPriority), tblInvoice30.FullItemName');

-- 19 GET_INVOICE_GROUP (CollectionReports): the invoice groups billed in the period and sections: DisplayMember, ValueMember.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (19,
'SELECT ST_InvoiceGroup.InvoiceGroupTitle AS DisplayMember, ST_InvoiceGroup.InvoiceGroupID AS ValueMember
FROM ST_InvoiceGroup
WHERE ST_InvoiceGroup.InvoiceGroupID IN (SELECT tblSettlement30.InvoiceGroupID FROM tblSettlement30 WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID''))
ORDER BY ST_InvoiceGroup.InvoiceGroupTitle');

-- 21 SALE_GET_DATE_WISE_SALE_ITEM (Analysis20.GenerateCategoryWiseSales, day-wise): as 11, per day.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (21,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Sale Date`, IFNULL(MIN(Category.PromptTag),'''') AS `Item Category`, tblInvoice30.FullItemName AS `Full Item Name`,
    SUM(tblInvoice30.ItemQuantity) AS Quantity, tblInvoice30.InvoiceTypeID, SUM(tblInvoice30.ItemAmount) AS Amount,
    SUM(tblInvoice30.ItemAmount) AS `Sale Valuation`, SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service Tax`,
    SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`, SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Net Amount`
FROM tblInvoice30
    LEFT JOIN ST_Prompts AS Category ON Category.PromptSeparator=2001 AND Category.PromptValue=tblInvoice30.ItemCategoryID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
    varCategoryID varGroupID varSubGroupID varMenuItemAutoID vatPriceListTitleID varSalePersonAutoID varNonChargeable
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemCategoryID, tblInvoice30.FullItemName, tblInvoice30.InvoiceTypeID
ORDER BY DATE(tblInvoice30.CheckInDateTime), MIN(Category.PromptPriority), tblInvoice30.FullItemName');

-- 24 COLLECTION_GET_COLLECTION_SUMMARY (Analysis20.GenerateCollectionReport): each bill of the period paid in the chosen mode (varIsSettled).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (24,
'SELECT DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS `Invoice Date`, tblSettlement30.InvoiceNumber AS `Invoice Number`, tblSettlement30.SalePointTitle AS `Sale Point`,
    tblInvoice30.ItemAmount AS `Invoice Amount`, tblInvoice30.VATAmount AS VAT, tblInvoice30.ServiceTaxAmount AS `Service TAX`,
    tblInvoice30.ServiceChargeAmount AS `Service Charges`, tblInvoice30.DiscountAmount AS Discount, tblSettlement30.NetPaidAmount AS `Net Amount`,
    tblSettlement30.PaidCashAmount AS Cash, tblSettlement30.PaidCreditCard AS `Credit Card`, tblSettlement30.PaidRoomService AS `Room Service`,
    tblSettlement30.PaidMembershipCard AS Membership, tblSettlement30.PaidCoupon AS Coupon, tblSettlement30.PaidCreditOnly AS `Credit Only`,
    tblSettlement30.PaidComplementary AS Complementary, tblSettlement30.PaidOtherAmount AS Other, tblSettlement30.TipAmount AS Tip, tblSettlement30.GuestCount AS `Guest Count`
FROM tblSettlement30
    INNER JOIN (SELECT GroupAutoID, InvoiceGroupID, SUM(ItemAmount) AS ItemAmount, SUM(VATAmount) AS VATAmount,
        SUM(ServiceTaxAmount) AS ServiceTaxAmount, SUM(ServiceChargeAmount) AS ServiceChargeAmount,
        SUM(DiscountAmount) AS DiscountAmount, SUM(ItemNetAmount) AS ItemNetAmount
    FROM tblInvoice30 WHERE IsDeleted=0 AND InvoiceStatusID=1 GROUP BY GroupAutoID, InvoiceGroupID) AS tblInvoice30
    ON tblInvoice30.GroupAutoID=tblSettlement30.GroupAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'') varIsSettled
ORDER BY tblSettlement30.InvoiceDate');

-- 28 COLLECTION_GET_DAY_WISE_COLLECTION_SUMMARY_ (Analysis20 collection reports): each bill with its amounts and payments, by invoice group and day.
-- varIsSettled: ' AND <payment column> >0' or 'AND IsSettled=1'; varInvoiceGroup: ' AND tblInvoice30.InvoiceGroupID=n' or empty.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (28,
'SELECT tblSettlement30.InvoiceGroupID, DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS `Invoice Date`, tblInvoice30.ItemAmount AS `Invoice Amount`, tblInvoice30.VATAmount AS VAT, tblInvoice30.ServiceTaxAmount AS `Service Tax`,
    tblInvoice30.ServiceChargeAmount AS `Service Charges`, tblInvoice30.DiscountAmount AS Discount, tblSettlement30.NetPaidAmount AS `Net Amount`,
    tblSettlement30.PaidCashAmount AS Cash, tblSettlement30.PaidCreditCard AS `Credit Card`, tblSettlement30.PaidRoomService AS `Room Service`,
    tblSettlement30.PaidMembershipCard AS Membership, tblSettlement30.PaidCoupon AS Coupon, tblSettlement30.PaidCreditOnly AS `Credit Only`,
    tblSettlement30.PaidComplementary AS Complementary, tblSettlement30.PaidOtherAmount AS Other, tblSettlement30.TipAmount AS Tip, tblSettlement30.GuestCount AS `Guest Count`
FROM tblSettlement30
    INNER JOIN (SELECT GroupAutoID, InvoiceGroupID, SUM(ItemAmount) AS ItemAmount, SUM(VATAmount) AS VATAmount,
        SUM(ServiceTaxAmount) AS ServiceTaxAmount, SUM(ServiceChargeAmount) AS ServiceChargeAmount,
        SUM(DiscountAmount) AS DiscountAmount, SUM(ItemNetAmount) AS ItemNetAmount
    FROM tblInvoice30 WHERE IsDeleted=0 AND InvoiceStatusID=1 GROUP BY GroupAutoID, InvoiceGroupID) AS tblInvoice30
    ON tblInvoice30.GroupAutoID=tblSettlement30.GroupAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'') varIsSettled varInvoiceGroup
ORDER BY tblSettlement30.InvoiceDate');

-- 30 COLLECTION_GET_GROUP_WISE (… Analysis20.GenerateGroupCollectionReport): sale per section and item group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (30,
'SELECT tblInvoice30.SectionAutoID, MAX(tblSection.SectionTitle) AS `Section Title`, tblInvoice30.ItemGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Item Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2002 AND ST_Prompts.PromptValue=tblInvoice30.ItemGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, tblInvoice30.ItemGroupID
ORDER BY tblInvoice30.SectionAutoID, tblInvoice30.ItemGroupID');

-- 31 COLLECTION_GET_GROUP_WISE_DAY_WISE (Analysis20.GenerateGroupCollectionReport): per section, day and item group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (31,
'SELECT tblInvoice30.SectionAutoID, MAX(tblSection.SectionTitle) AS `Section Title`, DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.ItemGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Item Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2002 AND ST_Prompts.PromptValue=tblInvoice30.ItemGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemGroupID
ORDER BY tblInvoice30.SectionAutoID, DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemGroupID');

-- 32 COLLECTION_GET_GROUP_WISE_MERGE_SECTION (Analysis20.GenerateGroupCollectionReport): per item group, sections merged.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (32,
'SELECT tblInvoice30.ItemGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Item Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2002 AND ST_Prompts.PromptValue=tblInvoice30.ItemGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.ItemGroupID
ORDER BY tblInvoice30.ItemGroupID');

-- 38 COLLECTION_GET_INVOICE_GROUP_WISE_COLLECTION (Analysis20.GenerateInvoiceGroupWiseCollectionReport): each settled bill of invoice group vatInvoiceGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (38,
'SELECT DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS `Invoice Date`, tblSettlement30.InvoiceNumber AS `Invoice Number`, tblSettlement30.SalePointTitle AS `Sale Point`,
    tblInvoice30.ItemAmount AS `Invoice Amount`, tblInvoice30.VATAmount AS VAT, tblInvoice30.ServiceTaxAmount AS `Service TAX`,
    tblInvoice30.ServiceChargeAmount AS `Service Charges`, tblInvoice30.DiscountAmount AS Discount, tblSettlement30.NetPaidAmount AS `Net Amount`,
    tblSettlement30.PaidCashAmount AS Cash, tblSettlement30.PaidCreditCard AS `Credit Card`, tblSettlement30.PaidRoomService AS `Room Service`,
    tblSettlement30.PaidMembershipCard AS Membership, tblSettlement30.PaidCoupon AS Coupon, tblSettlement30.PaidCreditOnly AS `Credit Only`,
    tblSettlement30.PaidComplementary AS Complementary, tblSettlement30.PaidOtherAmount AS Other, tblSettlement30.TipAmount AS Tip, tblSettlement30.GuestCount AS `Guest Count`
FROM tblSettlement30
    INNER JOIN (SELECT GroupAutoID, InvoiceGroupID, SUM(ItemAmount) AS ItemAmount, SUM(VATAmount) AS VATAmount,
        SUM(ServiceTaxAmount) AS ServiceTaxAmount, SUM(ServiceChargeAmount) AS ServiceChargeAmount,
        SUM(DiscountAmount) AS DiscountAmount, SUM(ItemNetAmount) AS ItemNetAmount
    FROM tblInvoice30 WHERE IsDeleted=0 AND InvoiceStatusID=1 GROUP BY GroupAutoID, InvoiceGroupID) AS tblInvoice30
    ON tblInvoice30.GroupAutoID=tblSettlement30.GroupAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'') AND tblSettlement30.IsSettled=1 AND tblSettlement30.InvoiceGroupID=vatInvoiceGroupID
ORDER BY tblSettlement30.InvoiceDate');

-- 39 COLLECTION_GET_COLLECTION_WITH_ITEM_DETAILS (Analysis20.GenerateCollectionWithItemDetails): the item lines of the billed invoices, invoice by invoice.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (39,
'SELECT tblInvoice30.InvoiceNumber AS `Invoice Number`, DATE_FORMAT(tblInvoice30.CheckInDateTime,''%d %b %Y %H:%i'') AS `Check In Date Time`,
    IFNULL(ST_InvoiceGroup.InvoiceGroupTitle,'''') AS `Group Title`, tblInvoice30.ItemAmount AS `Item Amount`, tblInvoice30.VATAmount AS VAT,
    tblInvoice30.ServiceTaxAmount AS `Service Tax`, tblInvoice30.ServiceChargeAmount AS `Service Charges`, tblInvoice30.DiscountAmount AS Discount,
    tblInvoice30.ItemNetAmount AS `Net Amount`, tblInvoice30.ItemQuantity AS Quantity, tblInvoice30.FullItemName AS `Full Item Name`
FROM tblInvoice30
    LEFT JOIN ST_InvoiceGroup ON ST_InvoiceGroup.InvoiceGroupID=tblInvoice30.InvoiceGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
ORDER BY tblInvoice30.InvoiceNumber, tblInvoice30.CheckInDateTime');

-- 40 CASHIER_GET_USERS_ (CashierReports): the cashiers with bills in the period and sections: UserAutoID, UserTitle.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (40,
'SELECT ST_UP_UserInfo20.UserInfoAutoID AS UserAutoID, ST_UP_UserInfo20.UserTitle
FROM ST_UP_UserInfo20
WHERE ST_UP_UserInfo20.UserInfoAutoID IN (SELECT tblSettlement30.UserAutoID FROM tblSettlement30 WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID''))
ORDER BY ST_UP_UserInfo20.UserTitle');

-- 41 GET_CASHIER__REPORT (Analysis20.GenerateCashier): the settled bills of one cashier (varUserCondition) or of all.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (41,
'SELECT DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS `Invoice Date`, tblSettlement30.InvoiceNumber AS `Invoice Number`, tblSettlement30.SalePointTitle AS `Sale Point`,
    IFNULL(ST_UP_UserInfo20.UserTitle,'''') AS Cashier, tblSettlement30.NetPaidAmount AS Amount, tblSettlement30.PaidCashAmount AS Cash, tblSettlement30.PaidCreditCard AS `Credit Card`, tblSettlement30.PaidRoomService AS `Room Service`,
    tblSettlement30.PaidMembershipCard AS Membership, tblSettlement30.PaidCoupon AS Coupon, tblSettlement30.PaidCreditOnly AS `Credit Only`,
    tblSettlement30.PaidComplementary AS Complementary, tblSettlement30.PaidOtherAmount AS Other, tblSettlement30.TipAmount AS Tip, tblSettlement30.GuestCount AS `Guest Count`
FROM tblSettlement30
    LEFT JOIN ST_UP_UserInfo20 ON ST_UP_UserInfo20.UserInfoAutoID=tblSettlement30.UserAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.IsSettled=1 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'') varUserCondition
ORDER BY tblSettlement30.InvoiceDate');

-- 42 CASHIER_GET_CASHIER_UNSETTLED_BILL_REPORT (Analysis20.GenerateUnSettledCashierSummary): the bills not settled yet.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (42,
'SELECT DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS `Invoice Date`, tblSettlement30.InvoiceNumber AS `Invoice Number`, tblSettlement30.SalePointTitle AS `Sale Point`,
    IFNULL(ST_UP_UserInfo20.UserTitle,'''') AS Cashier, tblSettlement30.NetPaidAmount AS Amount, tblSettlement30.PaidCashAmount AS Cash, tblSettlement30.PaidCreditCard AS `Credit Card`, tblSettlement30.PaidRoomService AS `Room Service`,
    tblSettlement30.PaidMembershipCard AS Membership, tblSettlement30.PaidCoupon AS Coupon, tblSettlement30.PaidCreditOnly AS `Credit Only`,
    tblSettlement30.PaidComplementary AS Complementary, tblSettlement30.PaidOtherAmount AS Other, tblSettlement30.TipAmount AS Tip, tblSettlement30.GuestCount AS `Guest Count`
FROM tblSettlement30
    LEFT JOIN ST_UP_UserInfo20 ON ST_UP_UserInfo20.UserInfoAutoID=tblSettlement30.UserAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.IsSettled=0 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
ORDER BY tblSettlement30.InvoiceDate');

-- 43 ORDER_TICKER_GET_ORDER_TICKET (Analysis20.GenerateOrderTicket): the order-ticket lines of the invoices; varInvoiceType is ' AND InvoiceTypeID IN(..) AND InvoiceStatusID=1'.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (43,
'SELECT tblInvoice30.OTStatusID, DATE_FORMAT(tblInvoice30.CheckInDateTime,''%d %b %Y %H:%i'') AS `Check In Date`,
    DATE_FORMAT(tblInvoice30.UpdateDateTime,''%d %b %Y %H:%i'') AS `Updated Date`, tblInvoice30.SalePointTitle AS `Sale Point`,
    tblInvoice30.OTNumber AS `Order Ticket`, tblInvoice30.FullItemName AS `Full Item Name`, tblInvoice30.ItemQuantity AS `Item Quantity`,
    tblInvoice30.ItemPrice AS `Unit Price`, tblInvoice30.ItemQuantity*tblInvoice30.ItemPrice AS Amount, tblInvoice30.ItemNetAmount AS `Net Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') varInvoiceType
ORDER BY tblInvoice30.CheckInDateTime, tblInvoice30.OTNumber');

-- 44 ORDER_TICKET_GET_DELETED_ORDER_TICKET (Analysis20.GenerateDeletedOrderTicket): lines deleted before their order ticket was printed.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (44,
'SELECT DATE_FORMAT(tblInvoice30.CheckInDateTime,''%d %b %Y %H:%i'') AS `Check In Date`, DATE_FORMAT(tblInvoice30.UpdateDateTime,''%d %b %Y %H:%i'') AS `Deleted Date`,
    tblInvoice30.SalePointTitle AS `Sale Point`, tblInvoice30.FullItemName AS `Full Item Name`, tblInvoice30.ItemQuantity AS `Item Quantity`,
    tblInvoice30.ItemPrice AS `Unit Price`, tblInvoice30.ItemQuantity*tblInvoice30.ItemPrice AS Amount
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=1 AND tblInvoice30.OTStatusID=0 AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
ORDER BY tblInvoice30.CheckInDateTime');

-- 46 GUEST_APC__ANALYSIS (Analysis20.GenerateAPCAnalysis): amounts per time slab (PromptValue); the caller fills PAX and the averages from 119.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (46,
'SELECT IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Time Slab`, tblSettlement30.TimeSlabID AS PromptValue, CAST(0 AS DOUBLE) AS PAX,
    SUM(tblInvoice30.ItemAmount) AS `Invoice Amount`, SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`,
    SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charge`, SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblSettlement30.NetPaidAmount) AS `Net Amount`,
    CAST(0 AS DOUBLE) AS `Avg VAT`, CAST(0 AS DOUBLE) AS `Avg Service Tax`, CAST(0 AS DOUBLE) AS `Avg Service Charge`, CAST(0 AS DOUBLE) AS `Avg Discount`, CAST(0 AS DOUBLE) AS APC
FROM tblSettlement30
    INNER JOIN (SELECT GroupAutoID, InvoiceGroupID, SUM(ItemAmount) AS ItemAmount, SUM(VATAmount) AS VATAmount,
        SUM(ServiceTaxAmount) AS ServiceTaxAmount, SUM(ServiceChargeAmount) AS ServiceChargeAmount,
        SUM(DiscountAmount) AS DiscountAmount, SUM(ItemNetAmount) AS ItemNetAmount
    FROM tblInvoice30 WHERE IsDeleted=0 AND InvoiceStatusID=1 GROUP BY GroupAutoID, InvoiceGroupID) AS tblInvoice30
    ON tblInvoice30.GroupAutoID=tblSettlement30.GroupAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2015 AND ST_Prompts.PromptValue=tblSettlement30.TimeSlabID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblSettlement30.TimeSlabID
ORDER BY tblSettlement30.TimeSlabID');

-- 47 GUEST_PAX_ANALYSIS (Analysis20.GeneratePaxAnalysisInvoiceType): guests, bills and amount per invoice (settlement) type, void left out.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (47,
'SELECT CASE tblSettlement30.SettlementTypeID WHEN 0 THEN ''Standard'' WHEN 1 THEN ''Non Chargeable'' WHEN 2 THEN ''Complementary''
        WHEN 3 THEN ''Package'' WHEN 4 THEN ''Room Service'' ELSE '''' END AS `Invoice Type`,
    SUM(tblSettlement30.GuestCount) AS PAX, COUNT(*) AS `Invoice Count`, SUM(tblSettlement30.NetPaidAmount) AS Amount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID<>99 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblSettlement30.SettlementTypeID
ORDER BY tblSettlement30.SettlementTypeID');

-- 50 GUEST_ANALYSIS_GET_INDIVIDUAL_PROMINANT_REPORT (Analysis20.GenerateIndividualProminantReport): the bills of guest varAllienceAutoID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (50,
'SELECT DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS `Invoice Date`, MAX(tblSettlement30.InvoiceNumber) AS `Invoice Number`, SUM(tblSettlement30.NetPaidAmount) AS `Total Bill`, SUM(tblSettlement30.PaidCashAmount) AS `Cash Amount`, SUM(tblSettlement30.PaidCreditCard) AS `Credit Card`,
    SUM(tblSettlement30.PaidRoomService) AS `Room Service`, SUM(tblSettlement30.PaidMembershipCard) AS `Membership Card`, SUM(tblSettlement30.PaidCoupon) AS Coupon,
    SUM(tblSettlement30.PaidCreditOnly) AS `Credit Only`, SUM(tblSettlement30.PaidOtherAmount) AS `Other Amount`
FROM tblSettlement30
    INNER JOIN ST_ContactManager ON ST_ContactManager.ContactManagerAutoID=tblSettlement30.AllianceAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'') AND tblSettlement30.AllianceAutoID=''varAllienceAutoID''
GROUP BY tblSettlement30.SettlementAutoID
ORDER BY MIN(tblSettlement30.InvoiceDate)');

-- 51 GUEST_ANALYSIS_PROMINANT_REPORT (Analysis20.GenerateProminentReport): bills and amounts per guest, the biggest first.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (51,
'SELECT MAX(ST_ContactManager.ContactTitle) AS Guest, COUNT(*) AS `Invoice Count`, SUM(tblSettlement30.NetPaidAmount) AS `Total Bill`, SUM(tblSettlement30.PaidCashAmount) AS `Cash Amount`, SUM(tblSettlement30.PaidCreditCard) AS `Credit Card`,
    SUM(tblSettlement30.PaidRoomService) AS `Room Service`, SUM(tblSettlement30.PaidMembershipCard) AS `Membership Card`, SUM(tblSettlement30.PaidCoupon) AS Coupon,
    SUM(tblSettlement30.PaidCreditOnly) AS `Credit Only`, SUM(tblSettlement30.PaidOtherAmount) AS `Other Amount`
FROM tblSettlement30
    INNER JOIN ST_ContactManager ON ST_ContactManager.ContactManagerAutoID=tblSettlement30.AllianceAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblSettlement30.AllianceAutoID
ORDER BY `Total Bill` DESC');

-- 52 GUEST_ANALYSIS_CREDITOR_REPORT (Analysis20.GenerateCreditorReport): the guests who owe (bills on credit or not settled yet).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (52,
'SELECT MAX(ST_ContactManager.ContactTitle) AS Guest, SUM(tblSettlement30.NetPaidAmount) AS `Total Bill`, SUM(tblSettlement30.PaidCreditCard) AS `Credit Card`,
    SUM(tblSettlement30.PaidRoomService) AS `Room Service`, SUM(tblSettlement30.PaidMembershipCard) AS `Membership Card`, SUM(tblSettlement30.PaidCoupon) AS Coupon,
    SUM(tblSettlement30.PaidCreditOnly) AS `Credit Only`, SUM(tblSettlement30.PaidOtherAmount) AS `Other Amount`
FROM tblSettlement30
    INNER JOIN ST_ContactManager ON ST_ContactManager.ContactManagerAutoID=tblSettlement30.AllianceAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'') AND (tblSettlement30.PaidCreditOnly>0 OR tblSettlement30.IsSettled=0)
GROUP BY tblSettlement30.AllianceAutoID
ORDER BY MAX(ST_ContactManager.ContactTitle)');

-- 53 CASHIER_GET_CASHIER_SUMMARY (Analysis20.GenerateCashierSummary): the settled bills per cashier.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (53,
'SELECT IFNULL(MAX(ST_UP_UserInfo20.UserTitle),'''') AS Cashier, COUNT(*) AS `Invoice Count`, SUM(tblSettlement30.NetPaidAmount) AS Amount, SUM(tblSettlement30.PaidCashAmount) AS Cash, SUM(tblSettlement30.PaidCreditCard) AS `Credit Card`, SUM(tblSettlement30.PaidRoomService) AS `Room Service`,
    SUM(tblSettlement30.PaidMembershipCard) AS Membership, SUM(tblSettlement30.PaidCoupon) AS Coupon, SUM(tblSettlement30.PaidCreditOnly) AS `Credit Only`,
    SUM(tblSettlement30.PaidComplementary) AS Complementary, SUM(tblSettlement30.PaidOtherAmount) AS Other, SUM(tblSettlement30.TipAmount) AS Tip,
    SUM(tblSettlement30.GuestCount) AS `Guest Count`
FROM tblSettlement30
    LEFT JOIN ST_UP_UserInfo20 ON ST_UP_UserInfo20.UserInfoAutoID=tblSettlement30.UserAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.IsSettled=1 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblSettlement30.UserAutoID
ORDER BY Cashier');

-- 54 GET_ALLIENCE_NAME_FOR_ACCOUNT_STATEMENT (GuestReports): the guests (contacts) billed in the period: ContactManagerAutoID, ContactTitle.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (54,
'SELECT ST_ContactManager.ContactManagerAutoID, ST_ContactManager.ContactTitle
FROM ST_ContactManager
WHERE ST_ContactManager.ContactManagerAutoID IN (SELECT tblSettlement30.AllianceAutoID FROM tblSettlement30 WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID''))
ORDER BY ST_ContactManager.ContactTitle');

-- 55 GET_TIME_SLAB_COLUMN (Analysis20.GeneratePaxAnalysisTimeSlab): the time slabs (prompts 2015) as SlabValue.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (55,
'SELECT PromptValue AS SlabValue FROM ST_Prompts WHERE PromptSeparator=2015 AND IsDeleted=0 ORDER BY PromptPriority, PromptValue');

-- 56 GUEST_SECTION_WISE_PAX (Analysis20.GeneratePaxAnalysisTimeSlab): guests per section between varFromDate and varToDate.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (56,
'SELECT tblSettlement30.SectionAutoID, IFNULL(MAX(tblSection.SectionTitle),'''') AS `Section Title`, SUM(tblSettlement30.GuestCount) AS PAX
FROM tblSettlement30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblSettlement30.SectionAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID<>99 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate''
GROUP BY tblSettlement30.SectionAutoID
ORDER BY `Section Title`');

-- 57 GUEST_GET_TIME_SLAB_COUNT (Analysis20.GeneratePaxAnalysisTimeSlab): guests per time slab and section.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (57,
'SELECT tblSettlement30.TimeSlabID, tblSettlement30.SectionAutoID, SUM(tblSettlement30.GuestCount) AS `PAX Count`
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID<>99 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate''
GROUP BY tblSettlement30.TimeSlabID, tblSettlement30.SectionAutoID');

-- 59 COLLECTION_GET_SETTLEMENT_TYPE (CollectionReports): the totals of each payment mode in the period and sections (one row).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (59,
'SELECT IFNULL(SUM(PaidCashAmount),0) AS PaidCashAmount, IFNULL(SUM(PaidCreditCard),0) AS PaidCreditCard, IFNULL(SUM(PaidRoomService),0) AS PaidRoomService,
    IFNULL(SUM(PaidMembershipCard),0) AS PaidMembershipCard, IFNULL(SUM(PaidCoupon),0) AS PaidCoupon, IFNULL(SUM(PaidCreditOnly),0) AS PaidCreditOnly,
    IFNULL(SUM(PaidComplementary),0) AS PaidComplementary, IFNULL(SUM(PaidOtherAmount),0) AS PaidOtherAmount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')');

-- 114 GET_CLUB_GROUP_WISE_SALE (Analysis20.GenerateTodaysReport): the day's sale (varToDate, dd MMM yyyy) per club group; varSectionCondition is the quoted section list.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (114,
'SELECT IFNULL(MIN(ST_Prompts.PromptTag),'''') AS ClubGroup, SUM(tblInvoice30.ItemAmount) AS Amount, SUM(tblInvoice30.ItemAmount) AS ClubAmount
FROM tblInvoice30
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2033 AND ST_Prompts.PromptValue=tblInvoice30.ItemSubGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND DATE(tblInvoice30.CheckInDateTime)=''varToDate'' AND tblInvoice30.SectionAutoID IN (varSectionCondition)
GROUP BY tblInvoice30.ItemSubGroupID
ORDER BY MIN(ST_Prompts.PromptPriority)');

-- 115 GET_ALL_PAYMENTTYPE_TRANSACTIONS (Analysis20.GenerateTodaysReport): the day's takings per payment mode (one row);
-- varSectionCondition and varUserCondition are ' AND tblSettlement30...' conditions or empty.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (115,
'SELECT IFNULL(SUM(PaidCashAmount),0) AS PaidCashAmount, IFNULL(SUM(PaidCreditCard),0) AS PaidCreditCard, IFNULL(SUM(PaidRoomService),0) AS PaidRoomService,
    IFNULL(SUM(PaidMembershipCard),0) AS PaidMembershipCard, IFNULL(SUM(PaidCoupon),0) AS PaidCoupon, IFNULL(SUM(PaidCreditOnly),0) AS PaidCreditOnly,
    IFNULL(SUM(PaidOtherAmount),0) AS PaidOtherAmount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.IsSettled=1 AND DATE(tblSettlement30.InvoiceDate)=''varToDate'' varSectionCondition varUserCondition');

-- 116 COLLECTION_GET_GROUP_WISE_MERGE_SECTION_DAY_WISE_ (Analysis20.GenerateGroupCollectionReport): per day and item group, sections merged.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (116,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.ItemGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Item Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2002 AND ST_Prompts.PromptValue=tblInvoice30.ItemGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemGroupID
ORDER BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemGroupID');

-- 118 COLLECTION_GET_DAY_WISE_INVOICE_NUMBER (Analysis20 collection reports): one row per invoice group and day with its bill numbers; the caller fills the amounts from 28.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (118,
'SELECT tblSettlement30.InvoiceGroupID, DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS `Invoice Date`, MAX(ST_InvoiceGroup.InvoiceGroupTitle) AS `Invoice Group`,
    CONCAT(MIN(tblSettlement30.InvoiceNumber),'' - '',MAX(tblSettlement30.InvoiceNumber)) AS `Invoice Number`, COUNT(*) AS `Invoice Count`,
    CAST(0 AS DOUBLE) AS `Invoice Amount`, CAST(0 AS DOUBLE) AS VAT, CAST(0 AS DOUBLE) AS `Service Tax`, CAST(0 AS DOUBLE) AS `Service Charges`, CAST(0 AS DOUBLE) AS Discount, CAST(0 AS DOUBLE) AS `Net Amount`,
    CAST(0 AS DOUBLE) AS Cash, CAST(0 AS DOUBLE) AS `Credit Card`, CAST(0 AS DOUBLE) AS `Room Service`, CAST(0 AS DOUBLE) AS Membership, CAST(0 AS DOUBLE) AS Coupon, CAST(0 AS DOUBLE) AS `Credit Only`,
    CAST(0 AS DOUBLE) AS Complementary, CAST(0 AS DOUBLE) AS Other, CAST(0 AS DOUBLE) AS Tip, CAST(0 AS DOUBLE) AS `Guest Count`
FROM tblSettlement30
    INNER JOIN (SELECT GroupAutoID, InvoiceGroupID, SUM(ItemAmount) AS ItemAmount, SUM(VATAmount) AS VATAmount,
        SUM(ServiceTaxAmount) AS ServiceTaxAmount, SUM(ServiceChargeAmount) AS ServiceChargeAmount,
        SUM(DiscountAmount) AS DiscountAmount, SUM(ItemNetAmount) AS ItemNetAmount
    FROM tblInvoice30 WHERE IsDeleted=0 AND InvoiceStatusID=1 GROUP BY GroupAutoID, InvoiceGroupID) AS tblInvoice30
    ON tblInvoice30.GroupAutoID=tblSettlement30.GroupAutoID
    LEFT JOIN ST_InvoiceGroup ON ST_InvoiceGroup.InvoiceGroupID=tblSettlement30.InvoiceGroupID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'') varIsSettled varInvoiceGroup
GROUP BY DATE(tblSettlement30.InvoiceDate), tblSettlement30.InvoiceGroupID
ORDER BY DATE(tblSettlement30.InvoiceDate), tblSettlement30.InvoiceGroupID');

-- 119 GET_GUEST_COUNT (Analysis20.GenerateAPCAnalysis): the guests per time slab (PromptValue), over the same bills as 46.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (119,
'SELECT tblSettlement30.TimeSlabID AS PromptValue, SUM(tblSettlement30.GuestCount) AS PAX
FROM tblSettlement30
    INNER JOIN (SELECT GroupAutoID, InvoiceGroupID, SUM(ItemAmount) AS ItemAmount, SUM(VATAmount) AS VATAmount,
        SUM(ServiceTaxAmount) AS ServiceTaxAmount, SUM(ServiceChargeAmount) AS ServiceChargeAmount,
        SUM(DiscountAmount) AS DiscountAmount, SUM(ItemNetAmount) AS ItemNetAmount
    FROM tblInvoice30 WHERE IsDeleted=0 AND InvoiceStatusID=1 GROUP BY GroupAutoID, InvoiceGroupID) AS tblInvoice30
    ON tblInvoice30.GroupAutoID=tblSettlement30.GroupAutoID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblSettlement30.TimeSlabID');

-- 122 GET_COLLECTION (Analysis20.GenerateCollection): the chargeable bills (not non-chargeable, complementary or void) with their amounts.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (122,
'SELECT tblInvoice30.GroupAutoID, MAX(tblInvoice30.InvoiceNumber) AS `Invoice Number`,
    DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Invoice Date`, MAX(tblInvoice30.SalePointTitle) AS `Sale Point`,
    SUM(tblInvoice30.ItemAmount) AS `Basic Amount`, SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS ST,
    SUM(tblInvoice30.ServiceChargeAmount) AS SC, SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Net Amount`,
    CAST(0 AS DOUBLE) AS `Rounding Diff`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,2,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.GroupAutoID
ORDER BY MIN(tblInvoice30.CheckInDateTime)');

-- 123 GET_TAX_CHARGES (Analysis20.GenerateTaxReport): a tax (varTitle, rate column varVATPercentage, amount column varTaxField) per rate.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (123,
'SELECT ''varTitle'' AS `Tax Title`, tblInvoice30.varVATPercentage AS `Tax Percentage`, SUM(tblInvoice30.ItemAmount) AS `Item Amount`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, CAST(0 AS DOUBLE) AS `Effective Amount`, SUM(tblInvoice30.varTaxField) AS `Tax Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND tblInvoice30.varTaxField<>0
GROUP BY tblInvoice30.varVATPercentage
ORDER BY tblInvoice30.varVATPercentage');

-- 129 GET_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT (Analysis20.GenerateGroupCollectionReport): the taxed sale (net of the lines' discount) per section and varGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (129,
'SELECT tblInvoice30.SectionAutoID, tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, tblInvoice30.varGroupID');

-- 130 GET_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT_DAY_WISE (Analysis20.GenerateGroupCollectionReport): per section, day and varGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (130,
'SELECT tblInvoice30.SectionAutoID, DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, DATE(tblInvoice30.CheckInDateTime), tblInvoice30.varGroupID');

-- 131 GET_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT_MERGE_SECTION (Analysis20.GenerateGroupCollectionReport): per varGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (131,
'SELECT tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.varGroupID');

-- 132 GET_ALL_VAT_AND_SERVICE_TAX_EFFECTIVE_AMOUNT (Analysis20.GenerateGroupCollectionReport): per day and varGroupID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (132,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount-tblInvoice30.DiscountAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.varGroupID');

-- 133 GET_CANCELLED_ORDER_TICKET (Analysis20.GenerateOrderTicket): order-ticket lines cancelled after printing.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (133,
'SELECT tblInvoice30.OTStatusID, DATE_FORMAT(tblInvoice30.CheckInDateTime,''%d %b %Y %H:%i'') AS `Check In Date`,
    DATE_FORMAT(tblInvoice30.UpdateDateTime,''%d %b %Y %H:%i'') AS `Updated Date`, tblInvoice30.SalePointTitle AS `Sale Point`,
    tblInvoice30.OTNumber AS `Order Ticket`, tblInvoice30.FullItemName AS `Full Item Name`, tblInvoice30.ItemQuantity AS `Item Quantity`,
    tblInvoice30.ItemPrice AS `Unit Price`, tblInvoice30.ItemQuantity*tblInvoice30.ItemPrice AS Amount, tblInvoice30.ItemNetAmount AS `Net Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=1 AND tblInvoice30.OTStatusID<>0 AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
ORDER BY tblInvoice30.CheckInDateTime, tblInvoice30.OTNumber');

-- 139 GET_ORDER_TICKET_SUMMARY (Analysis20.GenerateOrderTicketItemSummary): quantities per item on billed invoices of the types varInvoiceTypeID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (139,
'SELECT tblInvoice30.FullItemName AS `Full Item Name`, SUM(tblInvoice30.ItemQuantity) AS `Item Quantity`,
    SUM(tblInvoice30.ItemQuantity*tblInvoice30.ItemPrice) AS Amount, SUM(tblInvoice30.ItemNetAmount) AS `Net Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID IN (varInvoiceTypeID) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.FullItemName
ORDER BY tblInvoice30.FullItemName');

-- 140 GET_CANCELLED_ORDER_TICKET_SUMMARY (Analysis20.GenerateOrderTicketItemSummary): cancelled quantities per item.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (140,
'SELECT tblInvoice30.FullItemName AS `Full Item Name`, SUM(tblInvoice30.ItemQuantity) AS `Item Quantity`,
    SUM(tblInvoice30.ItemQuantity*tblInvoice30.ItemPrice) AS Amount, SUM(tblInvoice30.ItemNetAmount) AS `Net Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=1 AND tblInvoice30.OTStatusID<>0 AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.FullItemName
ORDER BY tblInvoice30.FullItemName');

-- 150 GET_TOTAL_SALE_ITEMS (Analysis20.GenerateItemWiseSales): the items billed (void left out); the caller fills the three quantities from 151.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (150,
'SELECT tblInvoice30.FullItemName AS `Full Item Name`, CAST(0 AS DOUBLE) AS `Chargeable Quantity`, CAST(0 AS DOUBLE) AS `Complementary Quantity`,
    CAST(0 AS DOUBLE) AS `Non Chargeable Quantity`, SUM(tblInvoice30.ItemQuantity) AS `Total Quantity`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
    varCategoryID varGroupID varSubGroupID varMenuItemAutoID vatPriceListTitleID varSalePersonAutoID
GROUP BY tblInvoice30.FullItemName
ORDER BY tblInvoice30.FullItemName');

-- 151 GET_ITEMS_QUANTITY_INVOICETYPE_WISE (Analysis20.GenerateItemWiseSales): the quantity of each item per invoice type.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (151,
'SELECT tblInvoice30.InvoiceTypeID, tblInvoice30.FullItemName AS `Full Item Name`, SUM(tblInvoice30.ItemQuantity) AS `Item Quantity`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID<>99 AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
    varCategoryID varGroupID varSubGroupID varMenuItemAutoID vatPriceListTitleID varSalePersonAutoID
GROUP BY tblInvoice30.InvoiceTypeID, tblInvoice30.FullItemName');

-- 194 ANALYSIS_INVOICE_DETAILS (Analysis20.SetCalculatedSummary): sale, taxes, discount and net of the invoices of the types and statuses given.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (194,
'SELECT IFNULL(SUM(ItemAmount),0) AS InvoiceValue, IFNULL(SUM(VATAmount),0) AS VATValue, IFNULL(SUM(ServiceTaxAmount),0) AS SaleTaxValue,
    IFNULL(SUM(ServiceChargeAmount),0) AS ServiceChargesValue, IFNULL(SUM(DiscountAmount),0) AS DiscountValue, IFNULL(SUM(ItemNetAmount),0) AS NetValue
FROM tblInvoice30
WHERE tblInvoice30.InvoiceTypeID IN (varInvoiceTypeID) AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) AND varSQLCondition');

-- 195 ANALYSIS_SETTLEMENT_DETAILS (Analysis20.SetCalculatedSummary): the amount billed (rounded) on the settlements of the types given.
-- varSectionAutoIDs comes with its outer quotes.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (195,
'SELECT IFNULL(SUM(NetPaidAmount),0) AS NetPaidAmount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID IN (varSettlementTypeID)
    AND tblSettlement30.SectionAutoID IN (varSectionAutoIDs) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate''');

-- 196 ANALYSIS_INVOICE_SUMMARY (Analysis20.SetCalculatedSummary): the value (quantity x price) of the non-chargeable and complementary invoices.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (196,
'SELECT IFNULL(SUM(ItemQuantity*ItemPrice),0) AS NCComplementryValue
FROM tblInvoice30
WHERE tblInvoice30.InvoiceTypeID IN (varInvoiceTypeID) AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) AND varSQLCondition');

-- 197 ANALYSIS_SETTLEMENT_GROUP (Analysis20.GenerateCollection): the amount billed per bill, leaving out the settlement types given.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (197,
'SELECT tblSettlement30.GroupAutoID, SUM(tblSettlement30.NetPaidAmount) AS NetPaidAmount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (varSettlementTypeID) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblSettlement30.GroupAutoID');

-- 198 ANALYSIS_BAR_GRAPH (Analysis20.GenerateBarGraph): the sale per day (whole days varFromDate to varToDate).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (198,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b'') AS `Sale Date`, SUM(tblInvoice30.ItemAmount) AS Amount
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND DATE(tblInvoice30.CheckInDateTime) BETWEEN DATE(''varFromDate'') AND DATE(''varToDate'') AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime)
ORDER BY DATE(tblInvoice30.CheckInDateTime)');

-- 199 ANALYSIS_GROUP_PIE_CHART (Analysis20.GenerateGroupPieChart): the sale per ItemGroupID (prompts varPromptSeparator).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (199,
'SELECT IFNULL(MIN(ST_Prompts.PromptTag),CAST(tblInvoice30.ItemGroupID AS CHAR)) AS `Item Group`, SUM(tblInvoice30.ItemAmount) AS Amount
FROM tblInvoice30
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=varPromptSeparator AND ST_Prompts.PromptValue=tblInvoice30.ItemGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND DATE(tblInvoice30.CheckInDateTime) BETWEEN DATE(''varFromDate'') AND DATE(''varToDate'') AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.ItemGroupID
ORDER BY Amount DESC');

-- 200 ANALYSIS_SUB_GROUP_PIE_CHART (Analysis20.GenerateSubGroupPieChart): the sale per ItemSubGroupID (prompts varPromptSeparator).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (200,
'SELECT IFNULL(MIN(ST_Prompts.PromptTag),CAST(tblInvoice30.ItemSubGroupID AS CHAR)) AS `Club Group`, SUM(tblInvoice30.ItemAmount) AS Amount
FROM tblInvoice30
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=varPromptSeparator AND ST_Prompts.PromptValue=tblInvoice30.ItemSubGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND DATE(tblInvoice30.CheckInDateTime) BETWEEN DATE(''varFromDate'') AND DATE(''varToDate'') AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.ItemSubGroupID
ORDER BY Amount DESC');

-- 201 ANASLYSIS_INVOICE_GROUP_PIE_CHART (Analysis20.GenerateInvoiceGroupPieChart): the sale per invoice group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (201,
'SELECT IFNULL(MIN(ST_InvoiceGroup.InvoiceGroupTitle),CAST(tblInvoice30.InvoiceGroupID AS CHAR)) AS `Invoice Group`, SUM(tblInvoice30.ItemAmount) AS Amount
FROM tblInvoice30
    LEFT JOIN ST_InvoiceGroup ON ST_InvoiceGroup.InvoiceGroupID=tblInvoice30.InvoiceGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND DATE(tblInvoice30.CheckInDateTime) BETWEEN DATE(''varFromDate'') AND DATE(''varToDate'') AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.InvoiceGroupID
ORDER BY Amount DESC');

-- 207 ANALYSIS_TODAYS_TOTAL_SALE (Analysis20.GenerateTodaysReport): the day's bills (varCheckInDateTime) leaving out the types varInvoiceTypeID, one row each.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (207,
'SELECT tblInvoice30.GroupAutoID, SUM(tblInvoice30.ItemAmount) AS ItemAmount, SUM(tblInvoice30.VATAmount) AS VATAmount,
    SUM(tblInvoice30.ServiceTaxAmount) AS ServiceTaxAmount, SUM(tblInvoice30.ServiceChargeAmount) AS ServiceChargeAmount,
    SUM(tblInvoice30.DiscountAmount) AS DiscountAmount, SUM(tblInvoice30.ItemNetAmount) AS ItemNetAmount
FROM tblInvoice30
    INNER JOIN tblSettlement30 ON tblSettlement30.GroupAutoID=tblInvoice30.GroupAutoID AND tblSettlement30.IsDeleted=0
WHERE tblInvoice30.IsDeleted=0 AND DATE(tblInvoice30.CheckInDateTime)=''varCheckInDateTime'' AND tblInvoice30.InvoiceTypeID NOT IN (varInvoiceTypeID)
    AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) varSectionCondition varUserCondition
GROUP BY tblInvoice30.GroupAutoID');

-- 208 ANALYSIS_NC_AMOUNT (Analysis20.GenerateTodaysReport): the value (quantity x price) of the day's invoices of the types varInvoiceTypeID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (208,
'SELECT IFNULL(SUM(tblInvoice30.ItemQuantity*tblInvoice30.ItemPrice),0) AS NCAmount
FROM tblInvoice30
    INNER JOIN tblSettlement30 ON tblSettlement30.GroupAutoID=tblInvoice30.GroupAutoID AND tblSettlement30.IsDeleted=0
WHERE tblInvoice30.IsDeleted=0 AND DATE(tblInvoice30.CheckInDateTime)=''varCheckInDateTime'' AND tblInvoice30.InvoiceTypeID IN (varInvoiceTypeID)
    AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) varSectionCondition varUserCondition');

-- 209 ANALYSIS_TODAYS_PAX (Analysis20.GenerateTodaysReport): the day's guests and amount billed, leaving out the settlement types varSettlementTypeID.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (209,
'SELECT IFNULL(SUM(GuestCount),0) AS PAX, IFNULL(SUM(NetPaidAmount),0) AS NetPaidAmount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND DATE(tblSettlement30.InvoiceDate)=''varInvoiceDate'' AND tblSettlement30.SettlementTypeID NOT IN (varSettlementTypeID)
    varSectionCondition varUserCondition');

-- 210 ANALYSIS_MONTHLY_AVERAGE_SALE (Analysis20.GenerateTodaysReport): the net sale per business day between the dates.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (210,
'SELECT IFNULL(SUM(tblInvoice30.ItemNetAmount)/COUNT(DISTINCT DATE(tblInvoice30.CheckInDateTime)),0) AS AvgSalePerDay
FROM tblInvoice30
    INNER JOIN tblSettlement30 ON tblSettlement30.GroupAutoID=tblInvoice30.GroupAutoID AND tblSettlement30.IsDeleted=0
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.InvoiceTypeID NOT IN (varInvoiceTypeID)
    AND tblInvoice30.InvoiceStatusID IN (varInvoiceStatusID) varSectionCondition varUserCondition');

-- 211 ANALYSIS_UNSETTLE_DETAILS (Analysis20.GenerateTodaysReport): the bills still to settle (one row).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (211,
'SELECT COUNT(*) AS UnsettleCount, IFNULL(SUM(NetPaidAmount),0) AS UnsettleAmount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.IsSettled=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) varSectionCondition varUserCondition');

-- 214 GROUP_WISE_COLLECTION (Analysis20.GenerateTodaysReport): the day's bills and takings per invoice group (report rows).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (214,
'SELECT IFNULL(MAX(ST_InvoiceGroup.InvoiceGroupTitle),'''') AS InvoiceGroupTitle, COUNT(*) AS Invoices, SUM(tblSettlement30.NetPaidAmount) AS Amount
FROM tblSettlement30
    LEFT JOIN ST_InvoiceGroup ON ST_InvoiceGroup.InvoiceGroupID=tblSettlement30.InvoiceGroupID
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND DATE(tblSettlement30.InvoiceDate)=''varToDate'' varUserCondition
GROUP BY tblSettlement30.InvoiceGroupID
ORDER BY tblSettlement30.InvoiceGroupID');

-- 301 REP_analReportSubGroupDailyWiseCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): sale per section and club group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (301,
'SELECT tblInvoice30.SectionAutoID, MAX(tblSection.SectionTitle) AS `Section Title`, tblInvoice30.ItemSubGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Club Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2033 AND ST_Prompts.PromptValue=tblInvoice30.ItemSubGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, tblInvoice30.ItemSubGroupID
ORDER BY tblInvoice30.SectionAutoID, tblInvoice30.ItemSubGroupID');

-- 302 REP_analReportSubGroupVATDailyWiseCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): taxed sale per section and club group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (302,
'SELECT tblInvoice30.SectionAutoID, tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, tblInvoice30.varGroupID');

-- 303 REP_analReportDayWiseSubGroupCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): per section, day and club group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (303,
'SELECT tblInvoice30.SectionAutoID, MAX(tblSection.SectionTitle) AS `Section Title`, DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.ItemSubGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Club Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2033 AND ST_Prompts.PromptValue=tblInvoice30.ItemSubGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemSubGroupID
ORDER BY tblInvoice30.SectionAutoID, DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemSubGroupID');

-- 304 REP_analReportDayWiseSubGroupVATCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): taxed sale per section, day and club group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (304,
'SELECT tblInvoice30.SectionAutoID, DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.SectionAutoID, DATE(tblInvoice30.CheckInDateTime), tblInvoice30.varGroupID');

-- 305 REP_analReportSectionWiseSubGroupCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): per club group, sections merged.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (305,
'SELECT tblInvoice30.ItemSubGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Club Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2033 AND ST_Prompts.PromptValue=tblInvoice30.ItemSubGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.ItemSubGroupID
ORDER BY tblInvoice30.ItemSubGroupID');

-- 306 REP_analReportSectionWiseSubGroupVATCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): taxed sale per club group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (306,
'SELECT tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY tblInvoice30.varGroupID');

-- 307 REP_analReportDayWiseSectionSubGroupCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): per day and club group, sections merged.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (307,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.ItemSubGroupID, IFNULL(MIN(ST_Prompts.PromptTag),'''') AS `Club Group`,
    SUM(tblInvoice30.ItemAmount) AS `Item Amount`, CAST(0 AS DOUBLE) AS `VAT Effective Amount`, CAST(0 AS DOUBLE) AS `Service Tax Effective Amount`,
    SUM(tblInvoice30.VATAmount) AS VAT, SUM(tblInvoice30.ServiceTaxAmount) AS `Service TAX`, SUM(tblInvoice30.ServiceChargeAmount) AS `Service Charges`,
    SUM(tblInvoice30.DiscountAmount) AS Discount, SUM(tblInvoice30.ItemNetAmount) AS `Gross Amount`
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2033 AND ST_Prompts.PromptValue=tblInvoice30.ItemSubGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemSubGroupID
ORDER BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemSubGroupID');

-- 308 REP_analReportDayWiseSectionSubGroupVATCollection (flgPOS20; Analysis20.GenerateSubGroupCollectionReport): taxed sale per day and club group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (308,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS `Date`, tblInvoice30.varGroupID,
    SUM(IF(tblInvoice30.VATAmount<>0,tblInvoice30.ItemAmount,0)) AS `VAT Effective Amount`,
    SUM(IF(tblInvoice30.ServiceTaxAmount<>0,tblInvoice30.ItemAmount,0)) AS `Service Tax Effective Amount`
FROM tblInvoice30
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.varGroupID');

-- 309 REP_analReportTaxCollection (flgPOS20; Analysis20.GenerateTaxCollectionReport): each tax per section and rate.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (309,
'SELECT MAX(tblSection.SectionTitle) AS `Section Title`, ''VAT'' AS `Tax Title`, tblInvoice30.VATPercentage AS `Tax Percentage`, SUM(tblInvoice30.ItemAmount) AS `Item Amount`,
    SUM(tblInvoice30.VATAmount) AS `Tax Amount`, SUM(tblInvoice30.DiscountAmount) AS Discount
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND tblInvoice30.VATAmount<>0
GROUP BY tblInvoice30.SectionAutoID, tblInvoice30.VATPercentage
UNION ALL
SELECT MAX(tblSection.SectionTitle) AS `Section Title`, ''Service Tax'' AS `Tax Title`, tblInvoice30.ServiceTaxPercentage AS `Tax Percentage`, SUM(tblInvoice30.ItemAmount) AS `Item Amount`,
    SUM(tblInvoice30.ServiceTaxAmount) AS `Tax Amount`, SUM(tblInvoice30.DiscountAmount) AS Discount
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND tblInvoice30.ServiceTaxAmount<>0
GROUP BY tblInvoice30.SectionAutoID, tblInvoice30.ServiceTaxPercentage
UNION ALL
SELECT MAX(tblSection.SectionTitle) AS `Section Title`, ''Service Charge'' AS `Tax Title`, tblInvoice30.ServiceChargesPercentage AS `Tax Percentage`, SUM(tblInvoice30.ItemAmount) AS `Item Amount`,
    SUM(tblInvoice30.ServiceChargeAmount) AS `Tax Amount`, SUM(tblInvoice30.DiscountAmount) AS Discount
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND tblInvoice30.ServiceChargeAmount<>0
GROUP BY tblInvoice30.SectionAutoID, tblInvoice30.ServiceChargesPercentage');

-- 310 REP_analReportSectionMergeTaxCollection (flgPOS20; Analysis20.GenerateTaxCollectionReport): each tax per rate, sections merged.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (310,
'SELECT ''VAT'' AS `Tax Title`, tblInvoice30.VATPercentage AS `Tax Percentage`, SUM(tblInvoice30.ItemAmount) AS `Item Amount`,
    SUM(tblInvoice30.VATAmount) AS `Tax Amount`, SUM(tblInvoice30.DiscountAmount) AS Discount
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND tblInvoice30.VATAmount<>0
GROUP BY tblInvoice30.VATPercentage
UNION ALL
SELECT ''Service Tax'' AS `Tax Title`, tblInvoice30.ServiceTaxPercentage AS `Tax Percentage`, SUM(tblInvoice30.ItemAmount) AS `Item Amount`,
    SUM(tblInvoice30.ServiceTaxAmount) AS `Tax Amount`, SUM(tblInvoice30.DiscountAmount) AS Discount
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND tblInvoice30.ServiceTaxAmount<>0
GROUP BY tblInvoice30.ServiceTaxPercentage
UNION ALL
SELECT ''Service Charge'' AS `Tax Title`, tblInvoice30.ServiceChargesPercentage AS `Tax Percentage`, SUM(tblInvoice30.ItemAmount) AS `Item Amount`,
    SUM(tblInvoice30.ServiceChargeAmount) AS `Tax Amount`, SUM(tblInvoice30.DiscountAmount) AS Discount
FROM tblInvoice30
    LEFT JOIN tblSection ON tblSection.SectionAutoID=tblInvoice30.SectionAutoID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'') AND tblInvoice30.ServiceChargeAmount<>0
GROUP BY tblInvoice30.ServiceChargesPercentage');

-- 1001 GET_COLLECTION_REPORT (LoadQuery.Queries; AnalysisDashboard.SaleSummaryReport): collection per day (dd MMM yyyy) and invoice group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (1001,
'SELECT DATE_FORMAT(tblSettlement30.InvoiceDate,''%d %b %Y'') AS PaymentDate, tblSettlement30.InvoiceGroupID, COUNT(*) AS InvoiceCount,
    CONCAT(MIN(tblSettlement30.InvoiceNumber),'' - '',MAX(tblSettlement30.InvoiceNumber)) AS InvoiceNumber,
    SUM(tblSettlement30.PaidCashAmount) AS CashAmount, SUM(tblSettlement30.PaidCreditCard) AS CreditCard, SUM(tblSettlement30.PaidCreditOnly) AS CreditOnly,
    SUM(tblSettlement30.PaidMembershipCard) AS MembershipCard, SUM(tblSettlement30.PaidCoupon) AS Coupon, SUM(tblSettlement30.PaidComplementary) AS Complementary,
    SUM(tblSettlement30.PaidOtherAmount+tblSettlement30.PaidRoomService) AS OtherAmount, SUM(tblSettlement30.NetPaidAmount) AS NetPaidAmount
FROM tblSettlement30
WHERE tblSettlement30.IsDeleted=0 AND tblSettlement30.SettlementTypeID NOT IN (1,99) AND tblSettlement30.InvoiceDate BETWEEN ''varFromDate'' AND ''varToDate'' AND tblSettlement30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblSettlement30.InvoiceDate), tblSettlement30.InvoiceGroupID');

-- 1002 GET_SALES_REPORT_SUMMARY_REPORT_WISE_CATEGORY (LoadQuery.Queries; AnalysisDashboard.SaleSummaryReport): sales per day, ItemCategoryID (caption ItemGroup) and invoice group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (1002,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS SaleDate, tblInvoice30.ItemCategoryID AS PromptValue,
    IFNULL(MIN(ST_Prompts.PromptTag),CAST(tblInvoice30.ItemCategoryID AS CHAR)) AS ItemGroup, tblInvoice30.InvoiceGroupID,
    SUM(tblInvoice30.ItemAmount) AS ItemAmount, SUM(tblInvoice30.DiscountAmount) AS DiscountAmount, SUM(tblInvoice30.VATAmount) AS VATAmount,
    SUM(tblInvoice30.ServiceChargeAmount) AS ServiceChargeAmount, SUM(tblInvoice30.ServiceTaxAmount) AS ServiceTaxAmount, SUM(tblInvoice30.ItemNetAmount) AS ItemNetAmount
FROM tblInvoice30
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2001 AND ST_Prompts.PromptValue=tblInvoice30.ItemCategoryID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemCategoryID, tblInvoice30.InvoiceGroupID');

-- 1003 GET_SALES_REPORT_SUMMARY_REPORT_WISE_CLUB_GROUP (LoadQuery.Queries; AnalysisDashboard.SaleSummaryReport): sales per day, ItemSubGroupID (caption ItemGroup) and invoice group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (1003,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS SaleDate, tblInvoice30.ItemSubGroupID AS PromptValue,
    IFNULL(MIN(ST_Prompts.PromptTag),CAST(tblInvoice30.ItemSubGroupID AS CHAR)) AS ItemGroup, tblInvoice30.InvoiceGroupID,
    SUM(tblInvoice30.ItemAmount) AS ItemAmount, SUM(tblInvoice30.DiscountAmount) AS DiscountAmount, SUM(tblInvoice30.VATAmount) AS VATAmount,
    SUM(tblInvoice30.ServiceChargeAmount) AS ServiceChargeAmount, SUM(tblInvoice30.ServiceTaxAmount) AS ServiceTaxAmount, SUM(tblInvoice30.ItemNetAmount) AS ItemNetAmount
FROM tblInvoice30
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2033 AND ST_Prompts.PromptValue=tblInvoice30.ItemSubGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemSubGroupID, tblInvoice30.InvoiceGroupID');

-- 1004 GET_SALES_REPORT_SUMMARY_REPORT_WISE_GROUP (LoadQuery.Queries; AnalysisDashboard.SaleSummaryReport): sales per day, ItemGroupID (caption ItemGroup) and invoice group.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (1004,
'SELECT DATE_FORMAT(MIN(tblInvoice30.CheckInDateTime),''%d %b %Y'') AS SaleDate, tblInvoice30.ItemGroupID AS PromptValue,
    IFNULL(MIN(ST_Prompts.PromptTag),CAST(tblInvoice30.ItemGroupID AS CHAR)) AS ItemGroup, tblInvoice30.InvoiceGroupID,
    SUM(tblInvoice30.ItemAmount) AS ItemAmount, SUM(tblInvoice30.DiscountAmount) AS DiscountAmount, SUM(tblInvoice30.VATAmount) AS VATAmount,
    SUM(tblInvoice30.ServiceChargeAmount) AS ServiceChargeAmount, SUM(tblInvoice30.ServiceTaxAmount) AS ServiceTaxAmount, SUM(tblInvoice30.ItemNetAmount) AS ItemNetAmount
FROM tblInvoice30
    LEFT JOIN ST_Prompts ON ST_Prompts.PromptSeparator=2002 AND ST_Prompts.PromptValue=tblInvoice30.ItemGroupID
WHERE tblInvoice30.IsDeleted=0 AND tblInvoice30.InvoiceStatusID=1 AND tblInvoice30.InvoiceTypeID NOT IN (1,99) AND tblInvoice30.CheckInDateTime BETWEEN ''varFromDate'' AND ''varToDate'' AND tblInvoice30.SectionAutoID IN (''varSectionAutoID'')
GROUP BY DATE(tblInvoice30.CheckInDateTime), tblInvoice30.ItemGroupID, tblInvoice30.InvoiceGroupID');

-- Report 10: Today's Business (Analysis20.GenerateTodaysReport). Tables: 0 invoice groups (214), 1 club groups (114), 2 payments (115)
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (10, 'Today''s Business',
'<html><head><meta charset="utf-8"><title>Today''s Business</title>
<style>body{font-family:Tahoma,Arial;font-size:12px} table{border-collapse:collapse} td{padding:2px 8px} td.n{text-align:right}</style></head><body>
<h3>VAROUTLETNAME</h3><h4>Today''s Business - varDate</h4><p>varSubTitle</p>
<table>
<tr><td>Invoices</td><td class="n">varTotalInvoice</td></tr>
<tr><td>Total Sale</td><td class="n">varTotalsale</td></tr>
<tr><td>Discount</td><td class="n">varDiscount</td></tr>
<tr><td>VAT</td><td class="n">varVAT</td></tr>
<tr><td>Service Tax</td><td class="n">varST</td></tr>
<tr><td>Service Charge</td><td class="n">varSC</td></tr>
<tr><td>Rounding</td><td class="n">varRoundingDiff</td></tr>
<tr><td>Net Amount</td><td class="n">varNetAmount</td></tr>
<tr><td>Non Chargeable + Complementary</td><td class="n">varNCCharges</td></tr>
<tr><td>Unsettled Invoices</td><td class="n">varUnsetteledInvoices</td></tr>
<tr><td>Unsettled Amount</td><td class="n">varUnsettledAmount</td></tr>
<tr><td>Average Per Invoice</td><td class="n">avgInv</td></tr>
<tr><td>Month''s Average Per Day</td><td class="n">varMonthAvg</td></tr>
<tr><td>Guests (PAX)</td><td class="n">varPax</td></tr>
<tr><td>Average Per Cover (APC)</td><td class="n">varApc</td></tr>
<tr><td>Today Against Average</td><td class="n">varTodaysStat</td></tr>
</table>
<h4>Invoice Groups</h4><table>
<!--ROWS 0--><tr><td>{InvoiceGroupTitle}</td><td class="n">{Invoices}</td><td class="n">{Amount:0.00}</td></tr>
<!--/ROWS 0--></table>
<h4>Club Groups</h4><table>
<!--ROWS 1--><tr><td>{ClubGroup}</td><td class="n">{Amount:0.00}</td></tr>
<!--/ROWS 1--></table>
<h4>Payments</h4><table>
<!--ROWS 2--><tr><td>{PaymentType}</td><td class="n">{Amount:0.00}</td></tr>
<!--/ROWS 2--></table>
</body></html>');

-- Report 16: Cashier's Report (Analysis20.GenerateTodaysReport). Tables: 0 invoice groups (214), 1 payments (115)
INSERT INTO ST_Reports (ReportID, ReportTitle, ReportText) VALUES (16, 'Cashier''s Report',
'<html><head><meta charset="utf-8"><title>Cashier''s Report</title>
<style>body{font-family:Tahoma,Arial;font-size:12px} table{border-collapse:collapse} td{padding:2px 8px} td.n{text-align:right}</style></head><body>
<h3>VAROUTLETNAME</h3><h4>Cashier''s Report - varDate</h4><p>varSubTitle</p>
<table>
<tr><td>Invoices</td><td class="n">varTotalInvoice</td></tr>
<tr><td>Total Sale</td><td class="n">varTotalsale</td></tr>
<tr><td>Discount</td><td class="n">varDiscount</td></tr>
<tr><td>VAT</td><td class="n">varVAT</td></tr>
<tr><td>Service Tax</td><td class="n">varST</td></tr>
<tr><td>Service Charge</td><td class="n">varSC</td></tr>
<tr><td>Rounding</td><td class="n">varRoundingDiff</td></tr>
<tr><td>Net Amount</td><td class="n">varNetAmount</td></tr>
<tr><td>Non Chargeable + Complementary</td><td class="n">varNCCharges</td></tr>
<tr><td>Unsettled Invoices</td><td class="n">varUnsetteledInvoices</td></tr>
<tr><td>Unsettled Amount</td><td class="n">varUnsettledAmount</td></tr>
</table>
<h4>Invoice Groups</h4><table>
<!--ROWS 0--><tr><td>{InvoiceGroupTitle}</td><td class="n">{Invoices}</td><td class="n">{Amount:0.00}</td></tr>
<!--/ROWS 0--></table>
<h4>Payments</h4><table>
<!--ROWS 1--><tr><td>{PaymentType}</td><td class="n">{Amount:0.00}</td></tr>
<!--/ROWS 1--></table>
</body></html>');
