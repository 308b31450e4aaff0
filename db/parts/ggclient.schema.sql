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
