-- Tables and columns that the program reads or writes, in PostgreSQL. Safe to load again.
-- The given SQL is SQL Server's dialect: + concatenates text.
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+' AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN
    CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
  END IF;
END $$;

-- Tables of the data, card-system and contact libraries (GData, GGCardSystem, GDta). Safe to load again.
CREATE TABLE IF NOT EXISTS Company (
  Code text PRIMARY KEY,
  Name text NOT NULL DEFAULT '',
  WithDongle boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS Cashier (
  CompanyCode text NOT NULL,
  Code text NOT NULL,
  Password text NOT NULL DEFAULT '',
  Name text NOT NULL DEFAULT '',
  Surname text NOT NULL DEFAULT '',
  IsAdmin boolean NOT NULL DEFAULT false,
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS CashierRight (
  CompanyCode text NOT NULL,
  Cashier_Code text NOT NULL,
  RightCode text NOT NULL,
  PRIMARY KEY (CompanyCode, Cashier_Code, RightCode)
);
CREATE TABLE IF NOT EXISTS PaymentType (
  CompanyCode text NOT NULL,
  Code text NOT NULL,
  Label text NOT NULL DEFAULT '',
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS Support (
  CompanyCode text NOT NULL,
  Code text NOT NULL,
  Label text NOT NULL DEFAULT '',
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS InfoList (
  CompanyCode text NOT NULL,
  Code text NOT NULL,
  Label text NOT NULL DEFAULT '',
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS InfoListItem (
  CompanyCode text NOT NULL,
  InfoList_Code text NOT NULL,
  Code text NOT NULL,
  Label text NOT NULL DEFAULT '',
  PRIMARY KEY (CompanyCode, InfoList_Code, Code)
);
CREATE TABLE IF NOT EXISTS MoreInfo (
  CompanyCode text NOT NULL,
  Code text NOT NULL,
  Label text NOT NULL DEFAULT '',
  InfoSys boolean NOT NULL DEFAULT false,
  PRIMARY KEY (CompanyCode, Code)
);
-- Type: calendar kind; 3 (GBasic.EPeriodType.EPTCalendar) is the one every journal lists.
CREATE TABLE IF NOT EXISTS Calendar (
  CompanyCode text NOT NULL,
  Code text NOT NULL,
  Label text NOT NULL DEFAULT '',
  Type smallint NOT NULL DEFAULT 3,
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS CardSystem (
  CompanyCode text NOT NULL,
  Code integer NOT NULL,
  Label text NOT NULL DEFAULT '',
  PRIMARY KEY (CompanyCode, Code)
);
-- Contacts of GDta (Gender: 0 female, 1 male).
CREATE TABLE IF NOT EXISTS Contact (
  ContactID text PRIMARY KEY,
  CompanyCode text NOT NULL,
  ClientCode text NOT NULL DEFAULT '',
  UpdateNeeded boolean NOT NULL DEFAULT false,
  LastName text NOT NULL DEFAULT '',
  FirstName text NOT NULL DEFAULT '',
  Gender smallint NOT NULL DEFAULT 1,
  MobilePhone text NOT NULL DEFAULT '',
  Phone text NOT NULL DEFAULT '',
  EMail text NOT NULL DEFAULT '',
  AcceptsMailing boolean NOT NULL DEFAULT false,
  BirthDate date,
  Photo bytea,
  DTAContactID text NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS ContactAttribute (
  ContactID text NOT NULL,
  Code text NOT NULL,
  StringValue text NOT NULL DEFAULT '',
  PRIMARY KEY (ContactID, Code)
);
-- The latest address of a contact is the one with the highest Id.
CREATE TABLE IF NOT EXISTS Address (
  Id serial PRIMARY KEY,
  ContactID text NOT NULL,
  FirstAddress text NOT NULL DEFAULT '',
  SecondAddress text NOT NULL DEFAULT '',
  ThirdAddress text NOT NULL DEFAULT '',
  FourthAddress text NOT NULL DEFAULT '',
  Region text NOT NULL DEFAULT '',
  City text NOT NULL DEFAULT '',
  PostalCode text NOT NULL DEFAULT '',
  Country text NOT NULL DEFAULT ''
);

-- Tables of the client libraries (GGCLient, GWGClient) and of the report models that the program
-- reads and writes through GGC. Safe to load again.

CREATE TABLE IF NOT EXISTS Report (
  CompanyCode varchar(20) NOT NULL,
  RType smallint NOT NULL,
  Code varchar(20) NOT NULL,
  Label varchar(64),
  Detail boolean,
  "Check" boolean,
  CumulType smallint,
  CumulType2 smallint,
  CumulType3 smallint,
  CalendarCode varchar(20),
  PRIMARY KEY (CompanyCode, RType, Code)
);

CREATE TABLE IF NOT EXISTS ReportCriteria (
  Report_CompanyCode varchar(20) NOT NULL,
  Report_Type smallint NOT NULL,
  Report_Code varchar(20) NOT NULL,
  InternalRef double precision PRIMARY KEY,
  Criteria integer,
  Egality boolean,
  CValue varchar(128),
  CriteriaType integer,
  StatCode varchar(64),
  Label varchar(255),
  FOREIGN KEY (Report_CompanyCode, Report_Type, Report_Code) REFERENCES Report (CompanyCode, RType, Code)
);

-- One row per company.
CREATE TABLE IF NOT EXISTS ClientConfig (
  CompanyCode varchar(20) PRIMARY KEY,
  CardSystemCode varchar(20),
  InfoListCountry varchar(20), ILCountry_CompanyCode varchar(20),
  InfoListNationality varchar(20), ILNationality_CompanyCode varchar(20),
  InfoListIdentity varchar(20), ILIdentity_CompanyCode varchar(20),
  InfoListCause varchar(20), ILCause_CompanyCode varchar(20),
  InfoListHeading varchar(20), ILHeading_CompanyCode varchar(20),
  SaleHisto boolean,
  IdClient smallint,
  CardQuantity smallint,
  NVCClientSelection boolean,
  WarnIfNotValid boolean,
  OrderEndPaymentType varchar(20), OEndPayment_CompanyCode varchar(20),
  OrderCreditPaymentType varchar(20), OCreditPayment_CompanyCode varchar(20),
  OrderCancelReasonList varchar(20), OCancelReason_CompanyCode varchar(20),
  OrderNbDaysBeforeSale smallint,
  OrderNbDaysBeforeSending smallint,
  OrderSourceList varchar(20), OSource_CompanyCode varchar(20),
  OSourceForQueue varchar(20),
  OrderStatusList varchar(20), OStatus_CompanyCode varchar(20),
  OrderPrintingSupport varchar(20), OPrintSupport_CompanyCode varchar(20),
  OrderInvoice smallint,
  SmallOrderInvoice integer,
  BigOrderInvoice integer,
  OrderInvoiceTitle varchar(255),
  QuoteInvoiceTitle varchar(255),
  OrderInvoiceCopyQuantity integer,
  FamilyTypeList varchar(20), FamilyType_CompanyCode varchar(20),
  FamilyLinkList varchar(20), FamilyLink_CompanyCode varchar(20),
  QuoteValidityNumberOfRU integer,
  QuoteValidityRefUnit smallint,
  QuoteBodyText text,
  MF_Surname boolean, MF_BirthDate boolean, MF_Nationality boolean, MF_TelephonNumber boolean,
  MF_MobilNumber boolean, MF_FaxNumber boolean, MF_Mail boolean, MF_ClientType boolean, MF_Sex boolean,
  MF_Heading boolean, MF_Address1 boolean, MF_Address2 boolean, MF_Address3 boolean, MF_Address4 boolean,
  MF_PostCode boolean, MF_Town boolean, MF_Country boolean, MF_Picture boolean
);

CREATE TABLE IF NOT EXISTS Family (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  Label varchar(64),
  PRIMARY KEY (CompanyCode, Code)
);

-- FamilyCode: the family the client belongs to. CreationDate: the order date given to AddNew.
CREATE TABLE IF NOT EXISTS Client (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  Name varchar(64),
  SurName varchar(64),
  CExternalRef varchar(64),
  CardQuantity smallint,
  Sex varchar(1),
  MobilNumber varchar(20),
  TelephonNumber varchar(20),
  Mail varchar(128),
  Mailing boolean,
  BirthDate date,
  NPAI boolean,
  Address1 varchar(128), Address2 varchar(128), Address3 varchar(128), Address4 varchar(128),
  Town varchar(64),
  PostCode varchar(20),
  Country_ListCode varchar(20),
  ClientType varchar(20),
  FamilyCode varchar(20),
  CreationDate date,
  PRIMARY KEY (CompanyCode, Code)
);

-- Orders follow a client whose code RenumClient changes.
CREATE TABLE IF NOT EXISTS Orders (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  ClientCode varchar(20),
  OrderDate date,
  Status varchar(20),
  Amount numeric(12,2),
  PRIMARY KEY (CompanyCode, Code),
  FOREIGN KEY (CompanyCode, ClientCode) REFERENCES Client (CompanyCode, Code) ON UPDATE CASCADE
);

CREATE TABLE IF NOT EXISTS PaymentOrder (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  OrderCode varchar(20),
  DueDate date,
  PaymentTypeCode varchar(20),
  Amount numeric(12,2),
  PRIMARY KEY (CompanyCode, Code),
  FOREIGN KEY (CompanyCode, OrderCode) REFERENCES Orders (CompanyCode, Code)
);

-- CriteriaType: GGCLient.GDeclaration.ERefCriteriaType.
CREATE TABLE IF NOT EXISTS LimitValue (
  CompanyCode varchar(20) NOT NULL,
  CriteriaType smallint NOT NULL,
  Code varchar(20) NOT NULL,
  Label varchar(64),
  PRIMARY KEY (CompanyCode, CriteriaType, Code)
);

CREATE TABLE IF NOT EXISTS WebLogin (
  CompanyCode varchar(20) NOT NULL,
  "User" varchar(32) NOT NULL,
  Password varchar(32),
  CashDeskCode varchar(20),
  PRIMARY KEY (CompanyCode, "User")
);

-- InfoClient: GGCLient.GDeclaration.EInfoClient. (Table MoreInfo is in the data library's part.)
CREATE TABLE IF NOT EXISTS MoreInfoAutorised (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  Label varchar(64),
  InfoClient smallint,
  PRIMARY KEY (CompanyCode, Code)
);

-- Configured-list code to DTA code (GDTATranslater).
CREATE TABLE IF NOT EXISTS Flex2DTATranslation (
  FCompanyCode varchar(20) NOT NULL,
  FListCode varchar(20) NOT NULL,
  FCode varchar(20) NOT NULL,
  DListType varchar(20),
  DCode varchar(20),
  PRIMARY KEY (FCompanyCode, FListCode, FCode)
);

-- DTA code to configured-list code (GFlexTranslater).
CREATE TABLE IF NOT EXISTS DTA2FlexTranslation (
  DListType varchar(20) NOT NULL,
  DCode varchar(20) NOT NULL,
  FCompanyCode varchar(20),
  FListCode varchar(20),
  FCode varchar(20),
  PRIMARY KEY (DListType, DCode)
);

-- Histories that the journal reports read (GReportClient): one row per sale, payment, order,
-- payment on an order, miles operation and cloned badge, with the date, one column per criterion
-- the report filters or groups by, and the value it totals. Code: the row's own code.
CREATE TABLE IF NOT EXISTS SaleHisto (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  SaleDate timestamp NOT NULL,
  ClientCode varchar(20), Name varchar(64), Surname varchar(64), SaleType varchar(20),
  Badge varchar(32), Card varchar(32), Ticket varchar(20), Unit varchar(20), ProductType varchar(20),
  CustomerType varchar(20), CardValidity varchar(20), GroupCode varchar(20), CostCentre varchar(20),
  FamilyCard varchar(20),
  Amount numeric(12,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS PaymentHisto (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  PaymentDate timestamp NOT NULL,
  Country varchar(20), ClientCode varchar(20), Name varchar(64), Surname varchar(64), CardType varchar(20),
  CostCentre varchar(20), CustomerType varchar(20), PaymentType varchar(20),
  Amount numeric(12,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (CompanyCode, Code)
);
-- PartiallyProduced, IsOrder: '1' yes, '0' no.
CREATE TABLE IF NOT EXISTS OrderHisto (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  OrderDate timestamp NOT NULL,
  OrderCode varchar(20), ClientCode varchar(20), Name varchar(64), Surname varchar(64), OrderType varchar(20),
  Status varchar(20), Product varchar(20), Unit varchar(20), ProductType varchar(20), CustomerType varchar(20),
  Validity varchar(20), GroupCode varchar(20), CostCentre varchar(20), PartiallyProduced varchar(1), IsOrder varchar(1),
  Amount numeric(12,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS PaymentOrderHisto (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  PaymentDate timestamp NOT NULL,
  PaymentType varchar(20), ClientCode varchar(20), Name varchar(64), Surname varchar(64), OrderType varchar(20),
  Status varchar(20), CostCentre varchar(20), CustomerType varchar(20),
  Amount numeric(12,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (CompanyCode, Code)
);
CREATE TABLE IF NOT EXISTS MilesHisto (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  OperationDate timestamp NOT NULL,
  ClientCode varchar(20), Name varchar(64), Surname varchar(64), CustomerType varchar(20), MilesCard varchar(32),
  Ticket varchar(20), GroupCode varchar(20), CostCentre varchar(20), OperationType varchar(20),
  Miles integer NOT NULL DEFAULT 0,
  PRIMARY KEY (CompanyCode, Code)
);
-- Badge: the badge that was found cloned.
CREATE TABLE IF NOT EXISTS ClonedBadge (
  CompanyCode varchar(20) NOT NULL,
  Code varchar(20) NOT NULL,
  CloneDate timestamp NOT NULL,
  Badge varchar(32), ClientCode varchar(20),
  PRIMARY KEY (CompanyCode, Code)
);
-- The periods (whole days) that a calendar of table Calendar stands for in the reports.
CREATE TABLE IF NOT EXISTS CalendarPeriod (
  CompanyCode text NOT NULL,
  Calendar_Code text NOT NULL,
  StartDate date NOT NULL,
  EndDate date NOT NULL,
  PRIMARY KEY (CompanyCode, Calendar_Code, StartDate)
);
