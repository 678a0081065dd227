-- Tables of the attendance database (MariaDB / MySQL), as the forms and table adapters use them.
-- Safe to run again: every table is created only when it is not there.

CREATE TABLE IF NOT EXISTS Customers (
  CustomerID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ImporterName VARCHAR(45) NULL
);

CREATE TABLE IF NOT EXISTS FireStation (
  Customers_CustomerID INT NOT NULL PRIMARY KEY,
  FDID VARCHAR(10) NULL,
  State VARCHAR(2) NULL,
  PopServerName VARCHAR(255) NULL,
  popPortNumber INT NULL,
  PopEmailAddress VARCHAR(255) NULL,
  PopPassword VARCHAR(255) NULL,
  popEmailFilter VARCHAR(255) NULL,
  popSubjectFilter VARCHAR(255) NULL,
  ApparatusList VARCHAR(255) NULL,
  ApparatusList_2 VARCHAR(255) NULL,
  EmsApparatus VARCHAR(255) NULL,
  CountyID VARCHAR(45) NULL,
  EmsID VARCHAR(45) NULL,
  `Fire Offset` INT NULL DEFAULT 0,
  `EMS Offset` INT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS RegisteredComputers (
  idRegisteredComputers INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Customers_CustomerID INT NOT NULL,
  RegisteredComputers VARCHAR(255) NULL,
  FDID VARCHAR(10) NULL,
  StationPhotoPath VARCHAR(255) NULL,
  AdiPath VARCHAR(255) NULL,
  LastConnection DATETIME(6) NULL,
  MachineName VARCHAR(255) NULL,
  MachineUser VARCHAR(255) NULL,
  AuthorizedBy VARCHAR(255) NULL,
  AuthorizationDate DATE NULL,
  Active BIT(1) NULL,
  RFIDinstalled BIT(1) NULL
);

CREATE TABLE IF NOT EXISTS MemberInformation (
  MemberID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Customers_CustomerID INT NOT NULL,
  IDNumber VARCHAR(45) NULL,
  FirstName VARCHAR(45) NULL,
  LastName VARCHAR(45) NULL,
  CardNumber VARCHAR(45) NULL
);

CREATE TABLE IF NOT EXISTS ApparatusList (
  Customers_CustomerID INT NOT NULL,
  Apparatus VARCHAR(45) NOT NULL
);

CREATE TABLE IF NOT EXISTS PossitionList (
  Customers_CustomerID INT NOT NULL,
  Possition VARCHAR(45) NOT NULL
);

CREATE TABLE IF NOT EXISTS City_ZipCodeList (
  Customers_CustomerID INT NOT NULL,
  City VARCHAR(45) NULL,
  State VARCHAR(2) NULL,
  ZipCode VARCHAR(10) NULL
);

CREATE TABLE IF NOT EXISTS IncidentTypeListNFIRS (
  IncidentTypeNumber VARCHAR(10) NOT NULL PRIMARY KEY,
  IncidentTypeDescription VARCHAR(255) NULL
);

CREATE TABLE IF NOT EXISTS Incidents (
  IncidentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Customers_CustomerID INT NOT NULL,
  IncidentNFIRS INT NULL,
  LocalIncidentNumber VARCHAR(45) NULL,
  IncidentDescription VARCHAR(255) NULL,
  IncidentTypeNFIRS VARCHAR(255) NULL,
  DispatchDateNFIRS DATE NULL,
  DispatchTimeNFIRS VARCHAR(20) NULL,
  EnrouteDateNFIRS DATE NULL,
  EnrouteTimeNFIRS VARCHAR(20) NULL,
  OnSceneDateNFIRS DATE NULL,
  OnsceneTimeNFIRS VARCHAR(20) NULL,
  CloseDateNFIRS DATE NULL,
  CloseTimeNFIRS VARCHAR(20) NULL,
  LocNumberPost VARCHAR(45) NULL,
  LocPrefix VARCHAR(45) NULL,
  LocStreetName VARCHAR(255) NULL,
  LocSuffix VARCHAR(45) NULL,
  LocStreetType VARCHAR(45) NULL,
  LocCrossStreet VARCHAR(255) NULL,
  Name VARCHAR(255) NULL,
  Phone VARCHAR(45) NULL,
  City VARCHAR(255) NULL,
  State VARCHAR(45) NULL,
  ZipCode VARCHAR(45) NULL,
  Appartment VARCHAR(45) NULL,
  RipAndRun LONGTEXT NULL,
  Direction VARCHAR(45) NULL,
  MyFDIDNumber VARCHAR(45) NULL,
  MyState VARCHAR(45) NULL
);

CREATE TABLE IF NOT EXISTS IncidentAttendance (
  IncidentAttendanceID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Customers_CustomerID INT NOT NULL,
  Incidents_IncidentID INT NOT NULL,
  MemberInformation_MemberID INT NOT NULL,
  IncidentNumber VARCHAR(255) NULL,
  IdNumber VARCHAR(255) NULL,
  ApparatusName VARCHAR(255) NULL,
  Position VARCHAR(255) NULL,
  `TimeStamp` DATETIME(6) NULL,
  UserName VARCHAR(255) NULL,
  OmitFromLosap BIT(1) NULL
);

CREATE TABLE IF NOT EXISTS AttendanceLink (
  Attendance_EventID INT NOT NULL,
  Customers_CustomerID INT NOT NULL,
  MemberInformation_MemberID INT NOT NULL,
  IDNumber VARCHAR(255) NULL,
  CreditHours DECIMAL(6,2) NULL,
  `TimeStamp` DATETIME NULL,
  UserName VARCHAR(255) NULL
);
