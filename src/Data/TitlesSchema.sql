-- The tables of the TitlesModel for MariaDB. Safe to run again.

CREATE TABLE IF NOT EXISTS `Titles` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `Number` varchar(100) NULL,
  `TypeCode` varchar(100) NULL,
  `IssueDate` datetime NULL,
  `Color1` varchar(100) NULL,
  `Color2` varchar(100) NULL,
  `Make1` varchar(100) NULL,
  `Make2` varchar(100) NULL,
  `Year` int NULL,
  `Body` varchar(100) NULL,
  `Model` varchar(100) NULL,
  `VIN` varchar(100) NULL,
  `IsNew` tinyint(1) NULL,
  `FactoryPrice` decimal(18,2) NULL,
  `PurchaseDate` datetime NULL,
  `State` varchar(100) NULL,
  `Country` varchar(100) NULL,
  `PriorTitleNumber` varchar(100) NULL,
  `OdometerRead` int NULL,
  `OdometerFlag` varchar(100) NULL,
  `DamageDisclose` tinyint(1) NULL,
  `SalesTaxNumber` varchar(100) NULL,
  `Fee` decimal(18,2) NULL,
  `Branded` varchar(100) NULL,
  `VinInspect` tinyint(1) NULL,
  `JTWROS` tinyint(1) NULL,
  `Notes1` varchar(255) NULL,
  `Notes2` varchar(255) NULL,
  `Notes3` varchar(255) NULL,
  `Released` tinyint(1) NULL,
  `ReleasedDateTime` datetime NULL,
  `Weight` int NULL,
  `Cancelled` tinyint(1) NULL,
  `CancelledDateTime` datetime NULL,
  `CancelledDescription` varchar(255) NULL,
  `EnteredDateTime` datetime NULL,
  `Paid` tinyint(1) NULL,
  `PaidDateTime` datetime NULL,
  `PaidBy` int NULL,
  `RefundFlag` varchar(100) NULL,
  `ReceiptID` int NULL,
  `DuplicateNumber` varchar(100) NULL,
  `InLieuOfNumber` varchar(100) NULL,
  `Trust1` varchar(100) NULL,
  `Trust2` varchar(100) NULL,
  `Trust3` varchar(100) NULL,
  `Trust4` varchar(100) NULL,
  `BrandAlpha` varchar(100) NULL,
  `BrandCode` int NULL,
  `Comments1` varchar(255) NULL,
  `Comments2` varchar(255) NULL,
  `Comments3` varchar(255) NULL,
  `GUIComments` varchar(255) NULL,
  `DocID` int NULL,
  `ReturnToName` varchar(100) NULL,
  `ReturnToAddress1` varchar(100) NULL,
  `ReturnToAddress2` varchar(100) NULL,
  `ReturnToAddress3` varchar(100) NULL,
  `ReturnToCity` varchar(100) NULL,
  `ReturnToState` varchar(100) NULL,
  `ReturnToZip` varchar(100) NULL,
  `ReturnToZipPlus` varchar(100) NULL,
  `ReturnToPhone` varchar(100) NULL,
  `ReturnedByMail` tinyint(1) NULL,
  `ReturnedInPerson` tinyint(1) NULL,
  `VesselType` varchar(100) NULL,
  `HullType` varchar(100) NULL,
  `PropType` varchar(100) NULL,
  `EngineType` varchar(100) NULL,
  `PhoneNumber` varchar(100) NULL,
  `OwnerName` varchar(100) NULL,
  `OwnerName2` varchar(100) NULL,
  `OwnerAddress1` varchar(100) NULL,
  `OwnerAddress2` varchar(100) NULL,
  `OwnerCity` varchar(100) NULL,
  `OwnerState` varchar(100) NULL,
  `OwnerZip` varchar(100) NULL,
  `SellerName` varchar(100) NULL,
  `SellerAddress1` varchar(100) NULL,
  `SellerAddress2` varchar(100) NULL,
  `SellerCity` varchar(100) NULL,
  `SellerState` varchar(100) NULL,
  `SellerZip` varchar(100) NULL,
  `SellerName2` varchar(100) NULL,
  `LastModDateTime` datetime NULL,
  `ReturnDate` datetime NULL,
  `NoCharge` tinyint(1) NULL,
  `InspectionType` varchar(100) NULL,
  `Surrendered` tinyint(1) NULL,
  `SurrenderDateTime` datetime NULL,
  `SurrenderReason` varchar(255) NULL,
  `IssuedBy` int NULL,
  `ApprovedBy` int NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitleLiens` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `TitleID` int NOT NULL,
  `Number` varchar(100) NULL,
  `Line1` varchar(100) NULL,
  `Line2` varchar(100) NULL,
  `Line3` varchar(100) NULL,
  `Line4` varchar(100) NULL,
  `Released` tinyint(1) NULL,
  `ReleaseDateTime` datetime NULL,
  `Notes` varchar(255) NULL,
  `DocID` int NULL,
  `Pages` int NULL,
  `CopiedLien` tinyint(1) NULL,
  `RecreateDocument` tinyint(1) NULL,
  `TermDocID` int NULL,
  `CreatedBy` int NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitleBrands` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `Alpha` varchar(100) NULL,
  `Code` varchar(100) NULL,
  `Name` varchar(100) NULL,
  `Active` tinyint(1) NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitleColors` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `Code` varchar(100) NULL,
  `Name` varchar(100) NULL,
  `Active` tinyint(1) NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitleMakes` (
  `ID` int NOT NULL AUTO_INCREMENT UNIQUE,
  `Code` varchar(20) NOT NULL,
  `Name` varchar(100) NULL,
  `Active` tinyint(1) NULL,
  PRIMARY KEY (`Code`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitleModels` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `Code` varchar(100) NULL,
  `Name` varchar(100) NULL,
  `Active` tinyint(1) NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitleOdometerFlags` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `Code` varchar(100) NULL,
  `Name` varchar(100) NULL,
  `Active` tinyint(1) NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitleBodyTypes` (
  `ID` int NOT NULL AUTO_INCREMENT UNIQUE,
  `Code` varchar(20) NOT NULL,
  `Name` varchar(100) NULL,
  `Active` tinyint(1) NULL,
  PRIMARY KEY (`Code`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `ProtectedVins` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `VIN` varchar(100) NULL,
  `Reason` varchar(255) NULL,
  `StartDate` datetime NULL,
  `ExpirationDate` datetime NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `Users` (
  `UserID` int NOT NULL AUTO_INCREMENT,
  `Name` varchar(100) NULL,
  PRIMARY KEY (`UserID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `TitlesEventLogs` (
  `ID` int NOT NULL AUTO_INCREMENT,
  `ActionType` varchar(100) NULL,
  `Details` varchar(255) NULL,
  `EntryDateTime` datetime NULL,
  `EventDateTime` datetime NULL,
  `Title` varchar(100) NULL,
  `TitleID` int NULL,
  `UserID` int NULL,
  `Workstation` varchar(100) NULL,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `Documents` (
  `ID` int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;

CREATE TABLE IF NOT EXISTS `FeeInputs` (
  `ID` int NOT NULL AUTO_INCREMENT,
  PRIMARY KEY (`ID`)
) CHARACTER SET utf8mb4;
