-- DordeRo schema for MariaDB 10.11 (loaded by scripts/db.sh load, after the databases are dropped).
-- Every table and column that the program's SQL names, plus the framework's own tables.
-- Keys VARCHAR(50); flags signed TINYINT NOT NULL DEFAULT 0 (the code writes -1, 0, 1, '-1', True/False);
-- amounts and quantities DOUBLE NOT NULL DEFAULT 0; dates DATETIME.

CREATE DATABASE IF NOT EXISTS `DordeRo` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE DATABASE IF NOT EXISTS `DordeRoClub` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE DATABASE IF NOT EXISTS `DwellInn` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE DATABASE IF NOT EXISTS `DordeRoMIS` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;

USE `DordeRo`;

-- ---------------------------------------------------------------------------------------------
-- Framework tables
-- ---------------------------------------------------------------------------------------------

CREATE TABLE ST_UP_UserInfo20 (
    UserInfoAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    UserTitle VARCHAR(100) NOT NULL UNIQUE,
    UserPassword VARCHAR(128) NOT NULL DEFAULT '',          -- SHA2(password,256), lowercase hex
    OrganizationID VARCHAR(50) NULL,
    LocationID VARCHAR(50) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE ST_UP_UserRights (
    UserInfoAutoID VARCHAR(50) NOT NULL,
    AccessRightID INT NOT NULL,
    PRIMARY KEY (UserInfoAutoID, AccessRightID)
) ENGINE=InnoDB;

CREATE TABLE ST_AccessLog (
    AccessLogAutoID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    RecordID VARCHAR(50) NULL,
    UserInfoAutoID VARCHAR(50) NULL,
    AuthenticationSignature VARCHAR(100) NULL,
    LogDateTime DATETIME NULL
) ENGINE=InnoDB;

CREATE TABLE ST_PrinterSettings (
    MachineID VARCHAR(50) NOT NULL,
    PrintGroupID INT NOT NULL,
    ReportID INT NOT NULL DEFAULT -1,                       -- -1 the group's own printer; else a report of the group (2021: a counter, ST_Prompts 2021)
    PrinterName VARCHAR(255) NULL,
    PRIMARY KEY (MachineID, PrintGroupID, ReportID)
) ENGINE=InnoDB;

CREATE TABLE ST_Queries (
    QueryID INT NOT NULL PRIMARY KEY,
    QueryText LONGTEXT NOT NULL
) ENGINE=InnoDB;

CREATE TABLE ST_Reports (
    ReportID INT NOT NULL PRIMARY KEY,
    ReportTitle VARCHAR(200) NULL,
    ReportText LONGTEXT NOT NULL
) ENGINE=InnoDB;

-- Lookup lists, keyed by separator (AppEnums.PromptSeparator) and value.
CREATE TABLE ST_Prompts (
    PromptSeparator INT NOT NULL,
    PromptValue INT NOT NULL,
    PromptTag VARCHAR(255) NULL,
    PromptPriority INT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    PRIMARY KEY (PromptSeparator, PromptValue)
) ENGINE=InnoDB;

CREATE TABLE ST_InvoiceGroup (
    InvoiceGroupID INT NOT NULL PRIMARY KEY,
    InvoiceGroupTitle VARCHAR(100) NULL,
    InvoiceTempletID INT NOT NULL DEFAULT 0,                -- report template id (ST_Reports)
    InvoicePrefix VARCHAR(20) NULL,
    InvoiceStartNumber INT NOT NULL DEFAULT 0,
    InvoiceNumberFormat INT NOT NULL DEFAULT 0,             -- pad width
    InvoiceStartDate DATETIME NULL,
    InvoiceResetTypeID INT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- Staff (ContactSubTypeID 3) and members (1).
CREATE TABLE ST_ContactManager (
    ContactManagerAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    ContactTitle VARCHAR(255) NULL,
    ContactSubTypeID INT NOT NULL DEFAULT 0,
    MembershipNumber VARCHAR(50) NULL,
    Address VARCHAR(500) NULL,
    DefaultDiscount DOUBLE NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Settings
-- ---------------------------------------------------------------------------------------------

-- GlobalSettings.vb: flags are written quoted ('-1', '0'); CancelBatchOrderTicket and SectionWiseMIS
-- are read but never written, so they rely on their defaults.
CREATE TABLE tblSettingsG (
    SettingGAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    OutletID VARCHAR(50) NULL,
    OutletTitle VARCHAR(255) NULL,
    OutletAddress VARCHAR(1000) NULL,
    FooterNote VARCHAR(1000) NULL,
    LicenseInfo LONGTEXT NULL,
    DwellInnDatabase VARCHAR(100) NULL,
    InvoiceNumberStrategyID INT NOT NULL DEFAULT 0,
    NetAmountRoundTypeID INT NOT NULL DEFAULT 0,
    NetAmountRoundingDigits INT NOT NULL DEFAULT 0,
    TaxAmountRoundingDigits INT NOT NULL DEFAULT 0,
    CheckPermit TINYINT NOT NULL DEFAULT 0,
    PermitRequiredGroupID VARCHAR(255) NULL,
    AutoPermit TINYINT NOT NULL DEFAULT 0,
    VATOnDiscountedAmount TINYINT NOT NULL DEFAULT 0,
    ServiceTaxOnDiscountedAmount TINYINT NOT NULL DEFAULT 0,
    ServiceChargeOnDiscountedAmount TINYINT NOT NULL DEFAULT 0,
    PrintTotallingSlip TINYINT NOT NULL DEFAULT 0,
    StopClockAtMidnight TINYINT NOT NULL DEFAULT 0,
    TimeUptoID1 INT NOT NULL DEFAULT 0,
    TimeUptoID2 INT NOT NULL DEFAULT 0,
    TimeUptoID3 INT NOT NULL DEFAULT 0,
    TimeUptoID4 INT NOT NULL DEFAULT 0,
    TimeUptoID5 INT NOT NULL DEFAULT 0,
    IconSize DOUBLE NOT NULL DEFAULT 0,
    ReportToEmailAddress VARCHAR(255) NULL,
    ReportToMobileNumber VARCHAR(100) NULL,
    ReportToServer VARCHAR(255) NULL,
    PrintNCOrderTicket TINYINT NOT NULL DEFAULT 0,
    CancelBatchOrderTicket TINYINT NOT NULL DEFAULT 0,
    SectionWiseMIS TINYINT NOT NULL DEFAULT 0,
    AddItemOnEnter TINYINT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- LocalSettings.vb: one row per terminal, SettingLAutoID = machine id.
CREATE TABLE tblSettingsL (
    SettingLAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    ComputerName VARCHAR(100) NULL,
    Sound TINYINT NOT NULL DEFAULT 0,
    TouchScreenMode TINYINT NOT NULL DEFAULT 0,
    ShowCategory TINYINT NOT NULL DEFAULT 0,
    QuickPrint TINYINT NOT NULL DEFAULT 0,
    StartUpID INT NOT NULL DEFAULT 0,
    DefaultItemQuantity DOUBLE NOT NULL DEFAULT 0,
    DefaultLocationAutoID VARCHAR(50) NULL,
    MyCheckSum VARCHAR(255) NULL,
    BrowserPrinting TINYINT NOT NULL DEFAULT 0,
    ClassicSectionAutoID VARCHAR(50) NULL,
    POSModeID INT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Sections, sale points, price lists
-- ---------------------------------------------------------------------------------------------

CREATE TABLE tblLocation (
    LocationAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    LocationTitle VARCHAR(255) NULL,
    LocationCategoryID INT NOT NULL DEFAULT 0,              -- AppEnums.LOCATION_CATEGORY, 1 = POS
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- Section.vb. The flag columns are read without Val(), so they must never be NULL.
CREATE TABLE tblSection (
    SectionAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    SectionTitle VARCHAR(255) NULL,
    SalePointTitles VARCHAR(1000) NULL,                     -- comma list, e.g. '1,2,3'
    SectionTypeID INT NOT NULL DEFAULT 0,                   -- AppEnums.SectionType
    SectionOrder INT NOT NULL DEFAULT 0,
    SectionCharacter VARCHAR(20) NULL,
    LocationAutoID VARCHAR(50) NULL,
    InvoiceStartNumber INT NOT NULL DEFAULT 0,
    InvoiceNumberFormat INT NOT NULL DEFAULT 0,
    InvoiceStartDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    InvoicePrefix VARCHAR(20) NULL,
    InvoiceResetTypeID INT NOT NULL DEFAULT 0,
    InvoicePrintCount DOUBLE NOT NULL DEFAULT 0,
    PriceListID INT NOT NULL DEFAULT 0,                     -- tblPriceList.PriceListTitleID
    AutoSettelmentTypeID INT NOT NULL DEFAULT 0,
    AutoPrintKOT TINYINT NOT NULL DEFAULT 0,
    KOTPrintCount INT NOT NULL DEFAULT 0,
    KOTCancellationStateID INT NOT NULL DEFAULT 0,
    KOTPrintConfirmation TINYINT NOT NULL DEFAULT 0,
    PrintOrderCanceledTicket TINYINT NOT NULL DEFAULT 0,
    IsSystemDefined TINYINT NOT NULL DEFAULT 0,
    SkipServiceCharge TINYINT NOT NULL DEFAULT 0,
    BlockSection TINYINT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE tblFloorLayout (
    FloorLayoutAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    SectionAutoID VARCHAR(50) NULL,
    Layout LONGTEXT NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- Sale points per terminal; created by SalePointView from tblSection on first start.
-- No IsDeleted here: NewPOS.Menu.vb joins it to tblSettingsL with an unqualified IsDeleted.
CREATE TABLE tblSession (
    SessionAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    MachineID VARCHAR(50) NULL,
    SessionDateTime DATETIME NULL,
    SectionAutoID VARCHAR(50) NULL,
    UserAutoID VARCHAR(50) NULL,
    SalePointTitle VARCHAR(100) NULL,
    SalePointAlias VARCHAR(255) NULL,
    IsLocked TINYINT NOT NULL DEFAULT 0,
    SalePointStatusID INT NOT NULL DEFAULT 0,
    InvoiceTagAutoID VARCHAR(50) NULL,
    GuestName VARCHAR(255) NULL,
    GuestCount INT NOT NULL DEFAULT 0,
    GuestReferenceAutoID VARCHAR(50) NULL,
    SalePointTypeID INT NOT NULL DEFAULT 0,
    DiscountValue DOUBLE NOT NULL DEFAULT 0,
    DiscountTypeID INT NOT NULL DEFAULT 0,
    SalePersonAutoID VARCHAR(50) NULL,
    DefaultSection TINYINT NOT NULL DEFAULT 0,
    SerialNumber INT NOT NULL AUTO_INCREMENT UNIQUE,
    BookingAutoID VARCHAR(50) NULL
) ENGINE=InnoDB;

CREATE TABLE tblPriceList (
    PriceListAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    PriceListTitleID INT NOT NULL AUTO_INCREMENT UNIQUE,
    PriceListTitle VARCHAR(255) NULL,
    ActivationDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    ExpiryDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    StartTime DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,  -- only the time of day is used
    EndTime DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    WeekDays VARCHAR(7) NULL,                                -- '1111111', Sunday first
    IsDefault TINYINT NOT NULL DEFAULT 0,
    IsForce TINYINT NOT NULL DEFAULT 0,
    IsPause TINYINT NOT NULL DEFAULT 0,
    IsSystemDefined TINYINT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Items (read through stored queries 86, 87, 110)
-- ---------------------------------------------------------------------------------------------

-- Item master.
CREATE TABLE tblItemM (
    ItemMAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    ItemName VARCHAR(255) NULL,
    ItemCategoryID INT NOT NULL DEFAULT 0,                  -- ST_Prompts 2001
    ItemGroupID INT NOT NULL DEFAULT 0,                     -- ST_Prompts 2002
    ItemSubGroupID INT NOT NULL DEFAULT 0,                  -- ST_Prompts 2033 (club group)
    ItemTypeID INT NOT NULL DEFAULT 0,                      -- ItemType.POS_ITEM etc.
    AllowPriceEditing TINYINT NOT NULL DEFAULT 0,
    FlavorTitles VARCHAR(1000) NULL,
    IsFavorite TINYINT NOT NULL DEFAULT 0,
    ShelfLife DOUBLE NOT NULL DEFAULT 0,
    IsDead TINYINT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- Item detail: one row per item, sub item (ST_Prompts 2005) and price list, with its price.
CREATE TABLE tblItemD (
    ItemDAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    ItemMAutoID VARCHAR(50) NOT NULL,
    SubItemID INT NOT NULL DEFAULT 0,
    PriceListTitleID INT NOT NULL DEFAULT 0,
    ItemCode VARCHAR(50) NULL,
    FullItemName VARCHAR(255) NULL,
    Amount DOUBLE NOT NULL DEFAULT 0,
    VATPercentage DOUBLE NOT NULL DEFAULT 0,
    ServiceTaxPrecentage DOUBLE NOT NULL DEFAULT 0,         -- spelled as the code reads it
    ServiceChargesPercentage DOUBLE NOT NULL DEFAULT 0,
    InvoiceGroupID INT NOT NULL DEFAULT 0,
    DiscountApplicable TINYINT NOT NULL DEFAULT 0,
    CounterID INT NOT NULL DEFAULT 0,                       -- ST_Prompts 2021
    FoodCost DOUBLE NOT NULL DEFAULT 0,
    ApplicablePurchaseUnitPrice DOUBLE NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    KEY (ItemMAutoID),
    KEY (PriceListTitleID)
) ENGINE=InnoDB;

CREATE TABLE tblIngredientSetup (
    IngredientSetupAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    ItemMAutoID VARCHAR(50) NULL,
    ItemDAutoID VARCHAR(50) NULL,
    SubItemID INT NOT NULL DEFAULT 0,
    ReferenceID VARCHAR(50) NULL,
    IngredientQuantity DOUBLE NOT NULL DEFAULT 0,
    UOMID INT NOT NULL DEFAULT 0,
    UnitPrice DOUBLE NOT NULL DEFAULT 0,
    AuthenticationSignature VARCHAR(100) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Orders, bills, settlement
-- ---------------------------------------------------------------------------------------------

-- One row per order line; a bill is the rows sharing GroupAutoID.
CREATE TABLE tblInvoice30 (
    InvoiceAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    GroupAutoID VARCHAR(50) NULL,
    SessionAutoID VARCHAR(50) NULL,
    CheckInDateTime DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    UpdateDateTime DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    InsertionDateTime DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    SalePointTitle VARCHAR(100) NULL,
    InvoiceNumber VARCHAR(50) NULL,
    SalePersonAutoID VARCHAR(50) NULL,
    SectionAutoID VARCHAR(50) NULL,
    InvoiceStatusID INT NOT NULL DEFAULT 0,
    InvoiceTypeID INT NOT NULL DEFAULT 0,
    InvoiceGroupID INT NOT NULL DEFAULT 0,
    ItemCategoryID INT NOT NULL DEFAULT 0,
    ItemGroupID INT NOT NULL DEFAULT 0,
    ItemSubGroupID INT NOT NULL DEFAULT 0,
    ItemAutoID VARCHAR(50) NULL,                            -- tblItemM.ItemMAutoID
    ItemDAutoID VARCHAR(50) NULL,
    SubItemID INT NOT NULL DEFAULT 0,
    FullItemName VARCHAR(255) NULL,
    ItemCode VARCHAR(50) NULL,
    DiscountApplicable TINYINT NOT NULL DEFAULT 0,
    ItemQuantity DOUBLE NOT NULL DEFAULT 0,
    ItemPrice DOUBLE NOT NULL DEFAULT 0,
    ItemAmount DOUBLE NOT NULL DEFAULT 0,
    VATPercentage DOUBLE NOT NULL DEFAULT 0,
    VATAmount DOUBLE NOT NULL DEFAULT 0,
    ServiceTaxPercentage DOUBLE NOT NULL DEFAULT 0,
    ServiceTaxAmount DOUBLE NOT NULL DEFAULT 0,
    ServiceChargesPercentage DOUBLE NOT NULL DEFAULT 0,
    ServiceChargeAmount DOUBLE NOT NULL DEFAULT 0,
    DiscountPercentage DOUBLE NOT NULL DEFAULT 0,
    DiscountAmount DOUBLE NOT NULL DEFAULT 0,
    ItemNetAmount DOUBLE NOT NULL DEFAULT 0,
    CounterID INT NOT NULL DEFAULT 0,
    OTNumber INT NOT NULL DEFAULT 0,
    OTStatusID INT NOT NULL DEFAULT 0,
    OTTag VARCHAR(1000) NULL,
    PriceListTitleID INT NOT NULL DEFAULT 0,
    UserAutoID VARCHAR(50) NULL,
    AuthenticationSignature VARCHAR(100) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    KEY (GroupAutoID),
    KEY (SessionAutoID),
    KEY (CheckInDateTime)
) ENGINE=InnoDB;

-- One row per bill.
CREATE TABLE tblSettlement30 (
    SettlementAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    SessionAutoID VARCHAR(50) NULL,
    GroupAutoID VARCHAR(50) NULL,
    ReferenceAutoID VARCHAR(50) NULL,                       -- tblPermitInformation
    AllianceAutoID VARCHAR(50) NULL,                        -- member / club member
    SalePointTitle VARCHAR(100) NULL,
    InvoiceNumber VARCHAR(50) NULL,
    InvoiceDate DATETIME NULL,
    InvoiceGroupID INT NOT NULL DEFAULT 0,
    PaymentDate DATETIME NULL,
    NetPaidAmount DOUBLE NOT NULL DEFAULT 0,
    PaidCashAmount DOUBLE NOT NULL DEFAULT 0,
    PaidCreditCard DOUBLE NOT NULL DEFAULT 0,
    PaidRoomService DOUBLE NOT NULL DEFAULT 0,
    PaidMembershipCard DOUBLE NOT NULL DEFAULT 0,
    PaidCoupon DOUBLE NOT NULL DEFAULT 0,
    PaidCreditOnly DOUBLE NOT NULL DEFAULT 0,
    PaidComplementary DOUBLE NOT NULL DEFAULT 0,
    PaidOtherAmount DOUBLE NOT NULL DEFAULT 0,
    TipAmount DOUBLE NOT NULL DEFAULT 0,
    Narration VARCHAR(1000) NULL,
    SettlementTypeID INT NOT NULL DEFAULT 0,
    IsSettled TINYINT NOT NULL DEFAULT 0,
    SettlementDateTime DATETIME NULL,
    CheckoutDateTime DATETIME NULL,
    TimeSlabID INT NOT NULL DEFAULT 0,
    GuestName VARCHAR(255) NULL,
    GuestCount INT NOT NULL DEFAULT 0,
    SectionAutoID VARCHAR(50) NULL,
    IsModified TINYINT NOT NULL DEFAULT 0,
    UserAutoID VARCHAR(50) NULL,
    AuthenticationSignature VARCHAR(100) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    KEY (GroupAutoID),
    KEY (SessionAutoID),
    KEY (InvoiceDate)
) ENGINE=InnoDB;

-- Kitchen order tickets queued by another program for a terminal to print.
CREATE TABLE tblPendingOrderTickets (
    PendingOrderTicketAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    SessionAutoID VARCHAR(50) NULL,
    OrderTicketNumber VARCHAR(255) NULL,                    -- comma list of OT numbers
    MachineID VARCHAR(50) NULL,
    IsPrinted TINYINT NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- Delivery details of a take-away / home-delivery order.
CREATE TABLE tblParcelTag (
    ParcelTagAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    SessionAutoID VARCHAR(50) NULL,
    SalePoints VARCHAR(255) NULL,
    Name VARCHAR(255) NULL,
    Address VARCHAR(1000) NULL,
    Phone VARCHAR(100) NULL,
    SalesAgentAutoID VARCHAR(50) NULL,
    ScheduleDate DATETIME NULL,
    ScheduleTime DATETIME NULL,
    OrderDateTime DATETIME NULL,
    Narration VARCHAR(1000) NULL,
    TransactionStatusID INT NOT NULL DEFAULT 0,
    UserAutoID VARCHAR(50) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- Liquor permits.
CREATE TABLE tblPermitInformation (
    PermitInformationAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    PermitNumber VARCHAR(100) NULL,
    PermitHolderName VARCHAR(255) NULL,
    ExpiryDate DATETIME NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- Guest occasions. OccasionTime is text: Occasion.vb inserts a full date and time but its UPDATE
-- writes only 'HH:mm:ss', which a DATETIME column refuses; the class reads it back into a Date.
CREATE TABLE tblOccasion (
    OccasionAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    ContactManagerAutoID VARCHAR(50) NULL,
    OccasionTypeID INT NOT NULL DEFAULT 0,
    OccasionTitle VARCHAR(255) NULL,
    OccasionDescription VARCHAR(1000) NULL,
    OccasionDateAndTime DATETIME NULL,
    OccasionTime VARCHAR(30) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Stock (excise reports). Item columns sit in the detail tables, because the given SQL joins
-- master and detail and names ItemMAutoID, SubItemID, ItemGroupID and ItemSubGroupID unqualified.
-- ---------------------------------------------------------------------------------------------

CREATE TABLE tblStockLevel (
    DepartmentAutoID VARCHAR(50) NOT NULL,                  -- tblLocation
    ItemMAutoID VARCHAR(50) NOT NULL,
    SubItemID INT NOT NULL DEFAULT 0,
    OpeningBalance DOUBLE NOT NULL DEFAULT 0,
    ClosingBalance DOUBLE NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    PRIMARY KEY (DepartmentAutoID, ItemMAutoID, SubItemID)
) ENGINE=InnoDB;

CREATE TABLE tblPurchaseM (
    PurchaseMAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    PurchaseDate DATETIME NULL,
    StoreAutoID VARCHAR(50) NULL,                           -- tblLocation
    ReferenceTypeID INT NOT NULL DEFAULT 0,                 -- 0 challan+invoice, 1 challan, 2 invoice
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE tblPurchaseD (
    PurchaseDAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    PurchaseMAutoID VARCHAR(50) NOT NULL,
    ItemMAutoID VARCHAR(50) NULL,
    SubItemID INT NOT NULL DEFAULT 0,
    ItemGroupID INT NOT NULL DEFAULT 0,
    ItemSubGroupID INT NOT NULL DEFAULT 0,
    ApplicableQuantity DOUBLE NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    KEY (PurchaseMAutoID)
) ENGINE=InnoDB;

CREATE TABLE tblStockTransactionM (
    StockTransactionMAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    TransactionDateTime DATETIME NULL,
    TransactionTypeID INT NOT NULL DEFAULT 0,               -- AppEnums.STN_TYPE
    SourceAutoID VARCHAR(50) NULL,                          -- tblLocation
    DestinationAutoID VARCHAR(50) NULL,                     -- tblLocation
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE tblStockTransactionD (
    StockTransactionDAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    StockTransactionMAutoID VARCHAR(50) NOT NULL,
    ItemMAutoID VARCHAR(50) NULL,
    SubItemID INT NOT NULL DEFAULT 0,
    ItemGroupID INT NOT NULL DEFAULT 0,
    ItemSubGroupID INT NOT NULL DEFAULT 0,
    TransactionQuantity DOUBLE NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    KEY (StockTransactionMAutoID)
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Club database (class Remote)
-- ---------------------------------------------------------------------------------------------
USE `DordeRoClub`;

CREATE TABLE tblClubMembers (
    ClubMemberAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    MemberName VARCHAR(255) NULL,
    MembershipNumber VARCHAR(50) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ClubPurchaseAutoID = the bill's GroupAutoID; a second insert of the same bill is a duplicate key.
CREATE TABLE tblClubPurchase (
    ClubPurchaseAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    ClubMemberAutoID VARCHAR(50) NULL,
    PurchaseDate DATETIME NULL,
    OutletAutoID VARCHAR(50) NULL,
    BillAmount DOUBLE NOT NULL DEFAULT 0,
    BillNumber VARCHAR(50) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Hotel database (named by tblSettingsG.DwellInnDatabase)
-- ---------------------------------------------------------------------------------------------
USE `DwellInn`;

-- Checked-in room bookings; the POS reads them as DordeRo.DwellBooking (the view below), the touch POS only
-- when a room-service section 'RS' exists.
CREATE TABLE DwellBooking (
    BookingAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    BookingMAutoID VARCHAR(50) NULL,
    RoomTitle VARCHAR(100) NULL,
    BookingName VARCHAR(255) NULL,
    BookingDetails VARCHAR(1000) NULL
) ENGINE=InnoDB;

CREATE VIEW `DordeRo`.DwellBooking AS SELECT * FROM DwellBooking;

CREATE TABLE SL_BillingDetails (
    BillingDetailsAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    TransactionNumber VARCHAR(50) NULL,
    TransactionDateTime DATETIME NULL,
    UpdateDateTime DATETIME NULL,
    TransactionReferenceAutoID VARCHAR(50) NULL,            -- the bill's GroupAutoID
    ReferenceMAutoID VARCHAR(50) NULL,
    ReferenceDAutoID VARCHAR(50) NULL,
    ServiceID INT NOT NULL DEFAULT 0,
    ServiceUnitPrice DOUBLE NOT NULL DEFAULT 0,
    ServiceApplicableCharges DOUBLE NOT NULL DEFAULT 0,
    VAT DOUBLE NOT NULL DEFAULT 0,
    ServiceTax DOUBLE NOT NULL DEFAULT 0,
    ServiceCharge DOUBLE NOT NULL DEFAULT 0,
    LuxaryTax DOUBLE NOT NULL DEFAULT 0,
    DiscountAmount DOUBLE NOT NULL DEFAULT 0,
    TransactionAmount DOUBLE NOT NULL DEFAULT 0,
    Narration VARCHAR(1000) NULL,
    CompanyAutoID VARCHAR(50) NULL,
    LocationAutoID VARCHAR(50) NULL,
    AuthenticationSignature VARCHAR(100) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- MIS database (frmPublish, DB30 connection)
-- ---------------------------------------------------------------------------------------------
USE `DordeRoMIS`;

CREATE TABLE tblOutlet (
    OutletAutoID VARCHAR(50) NOT NULL PRIMARY KEY,          -- tblSettingsG.OutletID, or a SectionAutoID
    OutletTitle VARCHAR(255) NULL,
    LastPublishDate DATETIME NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE tblPublish (
    PublishAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    PublishDateTime DATETIME NULL,
    OutletAutoID VARCHAR(50) NULL,
    MachineID VARCHAR(50) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE tblSale20 (
    SaleAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    PublishAutoID VARCHAR(50) NULL,
    OutletAutoID VARCHAR(50) NULL,
    GroupAutoID VARCHAR(50) NULL,
    InvoiceNumber VARCHAR(50) NULL,
    CheckInDateTime DATETIME NULL,
    ItemCategoryID INT NOT NULL DEFAULT 0,
    ItemGroupID INT NOT NULL DEFAULT 0,
    ItemSubGroupID INT NOT NULL DEFAULT 0,
    ItemAutoID VARCHAR(50) NULL,
    SubItemID INT NOT NULL DEFAULT 0,
    FullItemName VARCHAR(255) NULL,
    ItemName VARCHAR(255) NULL,
    InvoiceTypeID INT NOT NULL DEFAULT 0,
    VATPercentage DOUBLE NOT NULL DEFAULT 0,
    ServiceTaxPercentage DOUBLE NOT NULL DEFAULT 0,
    ServiceChargesPercentage DOUBLE NOT NULL DEFAULT 0,
    DiscountPercentage DOUBLE NOT NULL DEFAULT 0,
    InvoiceGroupID INT NOT NULL DEFAULT 0,
    ItemQuantity DOUBLE NOT NULL DEFAULT 0,
    ItemAmount DOUBLE NOT NULL DEFAULT 0,
    ServiceChargeAmount DOUBLE NOT NULL DEFAULT 0,
    ServiceTaxAmount DOUBLE NOT NULL DEFAULT 0,
    VATAmount DOUBLE NOT NULL DEFAULT 0,
    DiscountAmount DOUBLE NOT NULL DEFAULT 0,
    ItemNetAmount DOUBLE NOT NULL DEFAULT 0,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;

CREATE TABLE tblCollection20 (
    CollectionAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    PublishAutoID VARCHAR(50) NULL,
    OutletAutoID VARCHAR(50) NULL,
    GroupAutoID VARCHAR(50) NULL,
    AllianceAutoID VARCHAR(50) NULL,
    ReferenceAutoID VARCHAR(50) NULL,
    PermitHolderName VARCHAR(255) NULL,
    MembershipNumber VARCHAR(50) NULL,
    GuestName VARCHAR(255) NULL,
    ContactTitle VARCHAR(255) NULL,
    InvoiceNumber VARCHAR(50) NULL,
    InvoiceDate DATETIME NULL,
    PaymentDate DATETIME NULL,
    SettlementDateTime DATETIME NULL,
    NetPaidAmount DOUBLE NOT NULL DEFAULT 0,
    PaidCashAmount DOUBLE NOT NULL DEFAULT 0,
    PaidCreditCard DOUBLE NOT NULL DEFAULT 0,
    PaidRoomService DOUBLE NOT NULL DEFAULT 0,
    PaidMembershipCard DOUBLE NOT NULL DEFAULT 0,
    PaidCoupon DOUBLE NOT NULL DEFAULT 0,
    PaidCreditOnly DOUBLE NOT NULL DEFAULT 0,
    PaidComplementary DOUBLE NOT NULL DEFAULT 0,
    PaidOtherAmount DOUBLE NOT NULL DEFAULT 0,
    SettlementTypeID INT NOT NULL DEFAULT 0,
    GuestCount INT NOT NULL DEFAULT 0,
    Narration VARCHAR(1000) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0
) ENGINE=InnoDB;
