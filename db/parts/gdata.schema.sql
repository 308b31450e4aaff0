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
CREATE TABLE IF NOT EXISTS CashDesk (
  CompanyCode text NOT NULL,
  Code text NOT NULL,
  Label text NOT NULL DEFAULT '',
  PRIMARY KEY (CompanyCode, Code)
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
