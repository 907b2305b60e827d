-- DordeRo first-run rows: the administrator, the look-up lists the screens read, one invoice group,
-- one section with six tables, one price list and a few items in two groups.
-- The outlet's settings (tblSettingsG) hold GlobalSettings' defaults and name the stand-in hotel database;
-- no tblSettingsL row: with none, LocalSettings loads its defaults, the program opens ManageSettings, and
-- saving there inserts this machine's row (its Update inserts when the loaded key is empty).

USE `DordeRo`;

INSERT INTO tblSettingsG (SettingGAutoID, OutletID, DwellInnDatabase, InvoiceNumberStrategyID, NetAmountRoundTypeID,
    NetAmountRoundingDigits, TaxAmountRoundingDigits, PermitRequiredGroupID, VATOnDiscountedAmount,
    ServiceTaxOnDiscountedAmount, ServiceChargeOnDiscountedAmount, StopClockAtMidnight, TimeUptoID1, TimeUptoID2,
    TimeUptoID3, TimeUptoID4, TimeUptoID5, IconSize, PrintNCOrderTicket, CancelBatchOrderTicket, AddItemOnEnter)
VALUES ('SG-1', '1', 'DwellInn', 1, 2, 0, 2, '999', -1, -1, -1, -1, 7, 10, 13, 20, 24, 36, -1, -1, -1);

-- Administrator: sign in as admin / admin123.
INSERT INTO ST_UP_UserInfo20 (UserInfoAutoID, UserTitle, UserPassword, OrganizationID, LocationID, IsDeleted)
VALUES ('ADMIN', 'admin', SHA2('admin123', 256), '1', 'PS', 0);

-- Every value of AppEnums.AccessRights.
INSERT INTO ST_UP_UserRights (UserInfoAutoID, AccessRightID) VALUES
('ADMIN', 10), ('ADMIN', 15), ('ADMIN', 20), ('ADMIN', 30), ('ADMIN', 40), ('ADMIN', 50), ('ADMIN', 60), ('ADMIN', 70),
('ADMIN', 80), ('ADMIN', 90), ('ADMIN', 100), ('ADMIN', 110), ('ADMIN', 120), ('ADMIN', 130), ('ADMIN', 140), ('ADMIN', 150),
('ADMIN', 160), ('ADMIN', 170), ('ADMIN', 180), ('ADMIN', 190), ('ADMIN', 200), ('ADMIN', 210),
('ADMIN', 220), ('ADMIN', 230),
('ADMIN', 240), ('ADMIN', 250), ('ADMIN', 260), ('ADMIN', 270),
('ADMIN', 280), ('ADMIN', 290), ('ADMIN', 300), ('ADMIN', 310), ('ADMIN', 320), ('ADMIN', 330),
('ADMIN', 340), ('ADMIN', 350),
('ADMIN', 360),
('ADMIN', 370),
('ADMIN', 380), ('ADMIN', 390), ('ADMIN', 400), ('ADMIN', 410), ('ADMIN', 420),
('ADMIN', 430), ('ADMIN', 440),
('ADMIN', 450), ('ADMIN', 460), ('ADMIN', 650);

-- Look-up lists (separators: AppEnums.PromptSeparator).
INSERT INTO ST_Prompts (PromptSeparator, PromptValue, PromptTag, PromptPriority, IsDeleted) VALUES
-- 2001 item categories
(2001, 1, 'STARTERS', 1, 0),
(2001, 2, 'MAIN COURSE', 2, 0),
(2001, 3, 'SOFT DRINKS', 3, 0),
-- 2002 item groups
(2002, 1, 'FOOD', 1, 0),
(2002, 2, 'BEVERAGES', 2, 0),
-- 2005 sub items
(2005, 0, 'REGULAR', 1, 0),
-- 2006 order-ticket states (AppEnums.KOTStatusID); the section editor offers those up to 3
(2006, 0, 'Open', 1, 0),
(2006, 1, 'Order Ticket Printed', 2, 0),
(2006, 2, 'Preparation Accepted', 3, 0),
(2006, 3, 'Prepared', 4, 0),
(2006, 4, 'Served', 5, 0),
(2006, 5, 'Canceled', 6, 0),
(2006, 6, 'Billed', 7, 0),
-- 2013 auto-settlement modes (AppEnums.AutoSettlementType)
(2013, 0, 'Do not settle', 1, 0),
(2013, 1, 'Cash', 2, 0),
(2013, 4, 'Coupon', 3, 0),
-- 2015 time slabs: exactly five, ending at tblSettingsG.TimeUptoID1..5 (7, 10, 13, 20, 24 h); the values are the
-- TimeSlabID that Invoice30/POS2Invoice30.GetTimeSlabID give each slab (4 before 7 h, then 0, 1, 2, 3)
(2015, 4, 'Early Morning', 1, 0),
(2015, 0, 'Morning', 2, 0),
(2015, 1, 'Afternoon', 3, 0),
(2015, 2, 'Evening', 4, 0),
(2015, 3, 'Night', 5, 0),
-- 2021 order-ticket counters (tblItemD.CounterID); 0 takes custom items and items saved without a counter
(2021, 0, 'OTHERS', 3, 0),
(2021, 1, 'KITCHEN', 1, 0),
(2021, 2, 'BAR', 2, 0),
-- 2031 invoice number reset types (AppEnums.INVOICE_RESET_POLICY)
(2031, 0, 'Never', 1, 0),
(2031, 1, 'Daily', 2, 0),
(2031, 2, 'Monthly', 3, 0),
(2031, 3, 'Yearly', 4, 0),
(2031, 4, 'From Start Date', 5, 0),
-- 2033 item club groups (ItemSubGroupID)
(2033, 1, 'FOOD', 1, 0),
(2033, 2, 'BEVERAGES', 2, 0),
-- 2046 section types (AppEnums.SectionType)
(2046, 0, 'Dine In', 1, 0),
(2046, 1, 'Home Delivery', 2, 0),
(2046, 50, 'Take Away', 3, 0),
(2046, 51, 'Room Service', 4, 0),
-- 2050 caption of the service charge on bills
(2050, 0, 'Service Charge', 1, 0);

-- One invoice group; InvoiceTempletID 1 = AppEnums.ReportID.INVOICE_THERMAL.
INSERT INTO ST_InvoiceGroup (InvoiceGroupID, InvoiceGroupTitle, InvoiceTempletID, InvoicePrefix, InvoiceStartNumber,
    InvoiceNumberFormat, InvoiceStartDate, InvoiceResetTypeID, IsDeleted)
VALUES (1, 'FOOD', 1, 'F', 1, 4, '2024-01-01 00:00:00', 0, 0);

-- The section's location (the section editor lists locations of category 1, POS).
INSERT INTO tblLocation (LocationAutoID, LocationTitle, LocationCategoryID, IsDeleted)
VALUES ('PS', 'Restaurant', 1, 0);

-- One price list, every day, all day.
INSERT INTO tblPriceList (PriceListAutoID, PriceListTitleID, PriceListTitle, ActivationDate, ExpiryDate, StartTime, EndTime,
    WeekDays, IsDefault, IsForce, IsPause, IsSystemDefined, IsDeleted)
VALUES ('PL-1', 1, 'Regular', '2000-01-01 00:00:00', '2099-12-31 23:59:59', '2000-01-01 00:00:00', '2000-01-01 23:59:59',
    '1111111', 1, 0, 0, 1, 0);

-- One dine-in section with tables T1..T6 (tblSession rows are made by the program on first start).
INSERT INTO tblSection (SectionAutoID, SectionTitle, SalePointTitles, SectionTypeID, SectionOrder, SectionCharacter,
    LocationAutoID, InvoiceStartNumber, InvoiceNumberFormat, InvoiceStartDate, InvoicePrefix, InvoiceResetTypeID,
    InvoicePrintCount, PriceListID, AutoSettelmentTypeID, AutoPrintKOT, KOTPrintCount, KOTCancellationStateID,
    KOTPrintConfirmation, PrintOrderCanceledTicket, IsSystemDefined, SkipServiceCharge, BlockSection, IsDeleted)
VALUES ('S-1', 'Restaurant', '1,2,3,4,5,6', 0, 1, 'T',
    'PS', 1, 4, '2024-01-01 00:00:00', 'R', 0,
    1, 1, 0, 0, 1, 1,
    0, 0, 0, 0, 0, 0);

-- Items: ItemTypeID 0 is the sellable type (ItemType.POS_ITEM must be 0).
INSERT INTO tblItemM (ItemMAutoID, ItemName, ItemCategoryID, ItemGroupID, ItemSubGroupID, ItemTypeID,
    AllowPriceEditing, FlavorTitles, IsFavorite, ShelfLife, IsDead, IsDeleted) VALUES
('IM-1', 'Paneer Tikka',    1, 1, 1, 0, 0, NULL, 0, 0, 0, 0),
('IM-2', 'Veg Spring Roll', 1, 1, 1, 0, 0, NULL, 0, 0, 0, 0),
('IM-3', 'Dal Makhani',     2, 1, 1, 0, 0, NULL, 0, 0, 0, 0),
('IM-4', 'Butter Naan',     2, 1, 1, 0, 0, NULL, 0, 0, 0, 0),
('IM-5', 'Fresh Lime Soda', 3, 2, 2, 0, 0, NULL, 0, 0, 0, 0),
('IM-6', 'Masala Chai',     3, 2, 2, 0, 0, NULL, 0, 0, 0, 0);

-- Their prices in price list 1 (sub item 0, REGULAR); food to the kitchen, drinks to the bar.
INSERT INTO tblItemD (ItemDAutoID, ItemMAutoID, SubItemID, PriceListTitleID, ItemCode, FullItemName, Amount,
    VATPercentage, ServiceTaxPrecentage, ServiceChargesPercentage, InvoiceGroupID, DiscountApplicable, CounterID,
    FoodCost, ApplicablePurchaseUnitPrice, IsDeleted) VALUES
('ID-1', 'IM-1', 0, 1, '101', 'Paneer Tikka',    250, 5, 0, 0, 1, 1, 1, 0, 0, 0),
('ID-2', 'IM-2', 0, 1, '102', 'Veg Spring Roll', 180, 5, 0, 0, 1, 1, 1, 0, 0, 0),
('ID-3', 'IM-3', 0, 1, '103', 'Dal Makhani',     220, 5, 0, 0, 1, 1, 1, 0, 0, 0),
('ID-4', 'IM-4', 0, 1, '104', 'Butter Naan',      60, 5, 0, 0, 1, 1, 1, 0, 0, 0),
('ID-5', 'IM-5', 0, 1, '201', 'Fresh Lime Soda',  90, 5, 0, 0, 1, 1, 2, 0, 0, 0),
('ID-6', 'IM-6', 0, 1, '202', 'Masala Chai',      40, 5, 0, 0, 1, 1, 2, 0, 0, 0);

-- The stand-in hotel's checked-in bookings and the stand-in club's members.
INSERT INTO `DwellInn`.DwellBooking (BookingAutoID, BookingMAutoID, RoomTitle, BookingName, BookingDetails) VALUES
('BD-1', 'BM-1', 'Room 101', 'A. Sharma', 'Room 101 - A. Sharma'),
('BD-2', 'BM-2', 'Room 204', 'R. Mehta', 'Room 204 - R. Mehta');

INSERT INTO `DordeRoClub`.tblClubMembers (ClubMemberAutoID, MemberName, MembershipNumber) VALUES
('CM-1', 'K. Iyer', '1021'),
('CM-2', 'S. Rao', '57');
