-- The settings table of the BuzzeBees link: one row, ConfigID 1.
CREATE TABLE BuzzeBeeConfig (
    ConfigID INT NOT NULL PRIMARY KEY,
    WebService_URL VARCHAR(255),
    WebService_Token VARCHAR(255),
    BrandID VARCHAR(50),
    MessageForVoidManualPayment VARCHAR(255),
    UseSSLTLS12 INT NOT NULL DEFAULT 0
);
