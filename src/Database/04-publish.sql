-- Stored queries of publishing to the MIS database (frmPublish), written for MariaDB.
-- frmPublish replaces varFromDate / varToDate with 'dd MMM yyyy HH:mm:ss' text (the last publish and
-- the cut-off); a bill belongs to the window by its tblSettlement30.InvoiceDate, after the last
-- publish and up to the cut-off. frmPublish writes every value back unquoted or formatted, so no
-- column may come back NULL.

USE `DordeRo`;

-- 175 PUBLISH_GET_SALE_DATA (PublishDataOutletWise): the order lines of the bills in the window.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (175,
'SELECT tblInvoice30.GroupAutoID, IFNULL(tblSettlement30.InvoiceNumber, '''') AS InvoiceNumber, tblInvoice30.CheckInDateTime,
    tblInvoice30.ItemCategoryID, tblInvoice30.ItemGroupID, tblInvoice30.ItemSubGroupID, IFNULL(tblInvoice30.ItemAutoID, '''') AS ItemAutoID,
    tblInvoice30.SubItemID, IFNULL(tblInvoice30.FullItemName, '''') AS FullItemName, IFNULL(tblItemM.ItemName, IFNULL(tblInvoice30.FullItemName, '''')) AS ItemName,
    tblInvoice30.InvoiceTypeID, tblInvoice30.VATPercentage, tblInvoice30.ServiceTaxPercentage, tblInvoice30.ServiceChargesPercentage,
    tblInvoice30.DiscountPercentage, tblInvoice30.InvoiceGroupID, tblInvoice30.ItemQuantity, tblInvoice30.ItemAmount,
    tblInvoice30.ServiceChargeAmount, tblInvoice30.ServiceTaxAmount, tblInvoice30.VATAmount, tblInvoice30.DiscountAmount, tblInvoice30.ItemNetAmount
FROM tblInvoice30
    INNER JOIN tblSettlement30 ON tblSettlement30.GroupAutoID=tblInvoice30.GroupAutoID AND tblSettlement30.IsDeleted=0
    LEFT JOIN tblItemM ON tblItemM.ItemMAutoID=tblInvoice30.ItemAutoID
WHERE tblInvoice30.IsDeleted=0
    AND tblSettlement30.InvoiceDate > ''varFromDate'' AND tblSettlement30.InvoiceDate <= ''varToDate''
ORDER BY tblSettlement30.InvoiceDate, tblInvoice30.CheckInDateTime');

-- 176 PUBLISH_GET_COLLECTION_DATA (PublishDataOutletWise): the bills in the window with their payments,
-- the permit holder (ReferenceAutoID) and the member (AllianceAutoID).
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (176,
'SELECT tblSettlement30.GroupAutoID, IFNULL(tblSettlement30.AllianceAutoID, '''') AS AllianceAutoID, IFNULL(tblSettlement30.ReferenceAutoID, '''') AS ReferenceAutoID,
    IFNULL(tblPermitInformation.PermitHolderName, '''') AS PermitHolderName, IFNULL(ST_ContactManager.MembershipNumber, '''') AS MembershipNumber,
    IFNULL(tblSettlement30.GuestName, '''') AS GuestName, IFNULL(ST_ContactManager.ContactTitle, '''') AS ContactTitle,
    IFNULL(tblSettlement30.InvoiceNumber, '''') AS InvoiceNumber, tblSettlement30.InvoiceDate,
    IFNULL(tblSettlement30.PaymentDate, tblSettlement30.InvoiceDate) AS PaymentDate,
    IFNULL(tblSettlement30.SettlementDateTime, tblSettlement30.InvoiceDate) AS SettlementDateTime,
    tblSettlement30.NetPaidAmount, tblSettlement30.PaidCashAmount, tblSettlement30.PaidCreditCard, tblSettlement30.PaidRoomService,
    tblSettlement30.PaidMembershipCard, tblSettlement30.PaidCoupon, tblSettlement30.PaidCreditOnly, tblSettlement30.PaidComplementary,
    tblSettlement30.PaidOtherAmount, tblSettlement30.SettlementTypeID, tblSettlement30.GuestCount, IFNULL(tblSettlement30.Narration, '''') AS Narration
FROM tblSettlement30
    LEFT JOIN tblPermitInformation ON tblPermitInformation.PermitInformationAutoID=tblSettlement30.ReferenceAutoID
    LEFT JOIN ST_ContactManager ON ST_ContactManager.ContactManagerAutoID=tblSettlement30.AllianceAutoID
WHERE tblSettlement30.IsDeleted=0
    AND tblSettlement30.InvoiceDate > ''varFromDate'' AND tblSettlement30.InvoiceDate <= ''varToDate''
ORDER BY tblSettlement30.InvoiceDate');

-- 177 PUBLISH_GET_SALE_DATA_SECTIONWISE (PublishDataSectionWise): as 175, with OutletAutoID = the
-- line's section.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (177,
'SELECT IFNULL(tblInvoice30.SectionAutoID, '''') AS OutletAutoID, tblInvoice30.GroupAutoID, IFNULL(tblSettlement30.InvoiceNumber, '''') AS InvoiceNumber, tblInvoice30.CheckInDateTime,
    tblInvoice30.ItemCategoryID, tblInvoice30.ItemGroupID, tblInvoice30.ItemSubGroupID, IFNULL(tblInvoice30.ItemAutoID, '''') AS ItemAutoID,
    tblInvoice30.SubItemID, IFNULL(tblInvoice30.FullItemName, '''') AS FullItemName, IFNULL(tblItemM.ItemName, IFNULL(tblInvoice30.FullItemName, '''')) AS ItemName,
    tblInvoice30.InvoiceTypeID, tblInvoice30.VATPercentage, tblInvoice30.ServiceTaxPercentage, tblInvoice30.ServiceChargesPercentage,
    tblInvoice30.DiscountPercentage, tblInvoice30.InvoiceGroupID, tblInvoice30.ItemQuantity, tblInvoice30.ItemAmount,
    tblInvoice30.ServiceChargeAmount, tblInvoice30.ServiceTaxAmount, tblInvoice30.VATAmount, tblInvoice30.DiscountAmount, tblInvoice30.ItemNetAmount
FROM tblInvoice30
    INNER JOIN tblSettlement30 ON tblSettlement30.GroupAutoID=tblInvoice30.GroupAutoID AND tblSettlement30.IsDeleted=0
    LEFT JOIN tblItemM ON tblItemM.ItemMAutoID=tblInvoice30.ItemAutoID
WHERE tblInvoice30.IsDeleted=0
    AND tblSettlement30.InvoiceDate > ''varFromDate'' AND tblSettlement30.InvoiceDate <= ''varToDate''
ORDER BY tblSettlement30.InvoiceDate, tblInvoice30.CheckInDateTime');

-- 178 PUBLISH_GET_COLLECTION_DATA_SECTIONWISE (PublishDataSectionWise): as 176, with OutletAutoID =
-- the bill's section.
INSERT INTO ST_Queries (QueryID, QueryText) VALUES (178,
'SELECT IFNULL(tblSettlement30.SectionAutoID, '''') AS OutletAutoID, tblSettlement30.GroupAutoID, IFNULL(tblSettlement30.AllianceAutoID, '''') AS AllianceAutoID, IFNULL(tblSettlement30.ReferenceAutoID, '''') AS ReferenceAutoID,
    IFNULL(tblPermitInformation.PermitHolderName, '''') AS PermitHolderName, IFNULL(ST_ContactManager.MembershipNumber, '''') AS MembershipNumber,
    IFNULL(tblSettlement30.GuestName, '''') AS GuestName, IFNULL(ST_ContactManager.ContactTitle, '''') AS ContactTitle,
    IFNULL(tblSettlement30.InvoiceNumber, '''') AS InvoiceNumber, tblSettlement30.InvoiceDate,
    IFNULL(tblSettlement30.PaymentDate, tblSettlement30.InvoiceDate) AS PaymentDate,
    IFNULL(tblSettlement30.SettlementDateTime, tblSettlement30.InvoiceDate) AS SettlementDateTime,
    tblSettlement30.NetPaidAmount, tblSettlement30.PaidCashAmount, tblSettlement30.PaidCreditCard, tblSettlement30.PaidRoomService,
    tblSettlement30.PaidMembershipCard, tblSettlement30.PaidCoupon, tblSettlement30.PaidCreditOnly, tblSettlement30.PaidComplementary,
    tblSettlement30.PaidOtherAmount, tblSettlement30.SettlementTypeID, tblSettlement30.GuestCount, IFNULL(tblSettlement30.Narration, '''') AS Narration
FROM tblSettlement30
    LEFT JOIN tblPermitInformation ON tblPermitInformation.PermitInformationAutoID=tblSettlement30.ReferenceAutoID
    LEFT JOIN ST_ContactManager ON ST_ContactManager.ContactManagerAutoID=tblSettlement30.AllianceAutoID
WHERE tblSettlement30.IsDeleted=0
    AND tblSettlement30.InvoiceDate > ''varFromDate'' AND tblSettlement30.InvoiceDate <= ''varToDate''
ORDER BY tblSettlement30.InvoiceDate');
