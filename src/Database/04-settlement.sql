-- Payment settlement: the accounts library stand-in's own voucher table.
-- stubs/AccountsLib posts a credit settlement here (ControlReferenceID = tblSettlement30.SettlementAutoID)
-- and deletes it again when the bill is unsettled.
USE `DordeRo`;

CREATE TABLE AL_Voucher (
    VoucherAutoID VARCHAR(50) NOT NULL PRIMARY KEY,
    YearID INT NOT NULL DEFAULT 0,                          -- the year the accounting year starts in
    VoucherTypeID INT NOT NULL DEFAULT 0,                   -- AccountsLib.VoucherType
    VoucherNumber INT NOT NULL DEFAULT 0,
    VoucherDate DATETIME NULL,
    AccountAutoID VARCHAR(50) NULL,                         -- ST_ContactManager.ContactManagerAutoID
    Amount DOUBLE NOT NULL DEFAULT 0,
    Narration VARCHAR(1000) NULL,
    VoucherTagID INT NOT NULL DEFAULT 0,                    -- AccountsLib.VoucherTag
    PayModeID INT NOT NULL DEFAULT 0,                       -- AccountsLib.PayMode
    ControlReferenceID VARCHAR(50) NULL,
    UserAutoID VARCHAR(50) NULL,
    IsDeleted TINYINT NOT NULL DEFAULT 0,
    KEY (ControlReferenceID),
    KEY (AccountAutoID)
) ENGINE=InnoDB;
