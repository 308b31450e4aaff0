-- Seed: what a first start needs. Safe to load again.

-- Seed of the data library's tables. Safe to load again.
-- Company codes are numeric (the program reads them with CShort).
INSERT INTO Company (Code, Name, WithDongle) VALUES
  ('1', 'Demo company', false),
  ('2', 'Other company', false)
ON CONFLICT DO NOTHING;

-- Cashiers (code, password): ADMIN/admin is admin; CRM/crm holds every right the program checks;
-- OTHER/other signs in to the second company.
INSERT INTO Cashier (CompanyCode, Code, Password, Name, Surname, IsAdmin) VALUES
  ('1', 'ADMIN', 'admin', 'Administrator', '', true),
  ('1', 'CRM', 'crm', 'Customer', 'Manager', false),
  ('2', 'OTHER', 'other', 'Other', 'Manager', false)
ON CONFLICT DO NOTHING;

INSERT INTO CashierRight (CompanyCode, Cashier_Code, RightCode)
SELECT c.CompanyCode, c.Code, r.RightCode
FROM (VALUES ('1', 'CRM'), ('2', 'OTHER')) AS c (CompanyCode, Code),
     (VALUES ('SCustomerRelationshipManagement'), ('SCRMConfig'), ('SCRMClientManagement'),
             ('SCRMOrderManagement'), ('SCRMOMArchive'), ('SCRMFamilyManagement'),
             ('SCRMManualMilesManagement'), ('SCRMMMUpdate'), ('SCRMMMReset'), ('SCRMCMCloneCard'),
             ('SCRMMWebServer'), ('SCRMCMUpdate'), ('SCRMCMUpdateLoyalty'), ('SCRMCMBlockCard'),
             ('SCRMCMDeleteCard'), ('SGDConfigurationUpd')) AS r (RightCode)
ON CONFLICT DO NOTHING;

INSERT INTO PaymentType (CompanyCode, Code, Label) VALUES
  ('1', 'CASH', 'Cash'),
  ('1', 'CARD', 'Credit card'),
  ('1', 'CHQ', 'Cheque'),
  ('2', 'CASH', 'Cash (other company)')
ON CONFLICT DO NOTHING;

INSERT INTO Support (CompanyCode, Code, Label) VALUES
  ('1', 'A4', 'A4 paper'),
  ('1', 'TICK', 'Ticket printer'),
  ('2', 'A4', 'A4 paper (other company)')
ON CONFLICT DO NOTHING;

INSERT INTO InfoList (CompanyCode, Code, Label) VALUES
  ('1', 'COUNTRY', 'Countries'),
  ('1', 'NATIONALITY', 'Nationalities'),
  ('1', 'IDENTITY', 'Identity documents'),
  ('1', 'CAUSE', 'Causes'),
  ('1', 'HEADING', 'Titles'),
  ('1', 'FTYPE', 'Family types'),
  ('1', 'FLINK', 'Family links'),
  ('1', 'CANCEL', 'Cancel reasons'),
  ('1', 'SOURCE', 'Order sources'),
  ('1', 'STATUS', 'Order statuses'),
  ('1', 'CTYPE', 'Client types'),
  ('2', 'COUNTRY', 'Countries (other company)')
ON CONFLICT DO NOTHING;

INSERT INTO InfoListItem (CompanyCode, InfoList_Code, Code, Label) VALUES
  ('1', 'COUNTRY', 'DE', 'Germany'),
  ('1', 'COUNTRY', 'ES', 'Spain'),
  ('1', 'COUNTRY', 'FR', 'France'),
  ('1', 'COUNTRY', 'GB', 'United Kingdom'),
  ('1', 'COUNTRY', 'IT', 'Italy'),
  ('1', 'NATIONALITY', 'DE', 'German'),
  ('1', 'NATIONALITY', 'ES', 'Spanish'),
  ('1', 'NATIONALITY', 'FR', 'French'),
  ('1', 'IDENTITY', 'ID', 'Identity card'),
  ('1', 'IDENTITY', 'PASS', 'Passport'),
  ('1', 'CAUSE', 'LOST', 'Lost card'),
  ('1', 'CAUSE', 'STOL', 'Stolen card'),
  ('1', 'HEADING', 'MR', 'Mr'),
  ('1', 'HEADING', 'MRS', 'Mrs'),
  ('1', 'FTYPE', 'FAM', 'Family'),
  ('1', 'FTYPE', 'GRP', 'Group'),
  ('1', 'FLINK', 'PAR', 'Parent'),
  ('1', 'FLINK', 'CHI', 'Child'),
  ('1', 'CANCEL', 'CUST', 'Customer request'),
  ('1', 'CANCEL', 'STOCK', 'Out of stock'),
  ('1', 'SOURCE', 'DESK', 'Cash desk'),
  ('1', 'SOURCE', 'PHONE', 'Telephone'),
  ('1', 'SOURCE', 'WEB', 'Web'),
  ('1', 'STATUS', 'NEW', 'New'),
  ('1', 'STATUS', 'DONE', 'Done'),
  ('1', 'CTYPE', 'STD', 'Standard'),
  ('1', 'CTYPE', 'VIP', 'VIP'),
  ('2', 'COUNTRY', 'PT', 'Portugal')
ON CONFLICT DO NOTHING;

INSERT INTO MoreInfo (CompanyCode, Code, Label, InfoSys) VALUES
  ('1', 'HOBBY', 'Hobby', false),
  ('1', 'SIZE', 'Clothing size', false),
  ('1', 'SYS', 'System information', true)
ON CONFLICT DO NOTHING;

-- Type 3 = GBasic.EPeriodType.EPTCalendar, the kind every journal lists.
INSERT INTO Calendar (CompanyCode, Code, Label, Type) VALUES
  ('1', 'STD', 'Standard calendar', 3),
  ('1', 'SEAS', 'Season calendar', 3),
  ('2', 'OTH', 'Other calendar', 3)
ON CONFLICT DO NOTHING;

INSERT INTO CardSystem (CompanyCode, Code, Label) VALUES
  ('1', 1, 'Loyalty card'),
  ('1', 2, 'Season pass'),
  ('2', 1, 'Other card')
ON CONFLICT DO NOTHING;

-- Seed rows of the client libraries: company '1' (the seed company) and one row of each for
-- company '2'. Safe to load again.

-- The lists are the data library's seed lists of company '1'.
INSERT INTO ClientConfig (CompanyCode, CardSystemCode,
  InfoListCountry, ILCountry_CompanyCode, InfoListNationality, ILNationality_CompanyCode, InfoListIdentity, ILIdentity_CompanyCode,
  InfoListCause, ILCause_CompanyCode, InfoListHeading, ILHeading_CompanyCode,
  OrderEndPaymentType, OEndPayment_CompanyCode, OrderCreditPaymentType, OCreditPayment_CompanyCode,
  OrderCancelReasonList, OCancelReason_CompanyCode, OrderSourceList, OSource_CompanyCode, OSourceForQueue,
  OrderStatusList, OStatus_CompanyCode, OrderPrintingSupport, OPrintSupport_CompanyCode,
  FamilyTypeList, FamilyType_CompanyCode, FamilyLinkList, FamilyLink_CompanyCode,
  SaleHisto, IdClient, CardQuantity, NVCClientSelection, WarnIfNotValid,
  OrderNbDaysBeforeSale, OrderNbDaysBeforeSending, OrderInvoice, SmallOrderInvoice, BigOrderInvoice,
  OrderInvoiceTitle, QuoteInvoiceTitle, OrderInvoiceCopyQuantity, QuoteValidityNumberOfRU, QuoteValidityRefUnit, QuoteBodyText,
  MF_Surname, MF_BirthDate, MF_Nationality, MF_TelephonNumber, MF_MobilNumber, MF_FaxNumber, MF_Mail, MF_ClientType, MF_Sex,
  MF_Heading, MF_Address1, MF_Address2, MF_Address3, MF_Address4, MF_PostCode, MF_Town, MF_Country, MF_Picture)
VALUES ('1', '',
  'COUNTRY', '1', 'NATIONALITY', '1', 'IDENTITY', '1', 'CAUSE', '1', 'HEADING', '1',
  'CASH', '1', 'CARD', '1', 'CANCEL', '1', 'SOURCE', '1', 'DESK', 'STATUS', '1', 'A4', '1',
  'FTYPE', '1', 'FLINK', '1',
  FALSE, 0, 0, FALSE, FALSE, 0, 0, 1, 0, 1024, 'Delivery note', 'Quote', 1, 30, 1, '',
  TRUE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE, FALSE)
ON CONFLICT DO NOTHING;

INSERT INTO Family (CompanyCode, Code, Label) VALUES
  ('1', 'F01', 'Martin family'),
  ('1', 'F02', 'Durand family'),
  ('2', 'F01', 'Garcia family')
ON CONFLICT DO NOTHING;

INSERT INTO Client (CompanyCode, Code, Name, SurName, Sex, TelephonNumber, MobilNumber, Mail, Mailing, NPAI, Town, PostCode, CardQuantity, FamilyCode) VALUES
  ('1', 'CL0000001', 'Martin', 'Paul', 'M', '0102030405', '0601020304', 'paul.martin@example.com', TRUE, FALSE, 'Lyon', '69001', 0, 'F01'),
  ('1', 'CL0000002', 'Martin', 'Anne', 'F', '0102030405', '0605060708', 'anne.martin@example.com', FALSE, FALSE, 'Lyon', '69001', 0, 'F01'),
  ('1', 'CL0000003', 'Durand', 'Marc', 'M', '0203040506', '0611121314', 'marc.durand@example.com', TRUE, FALSE, 'Paris', '75002', 0, 'F02'),
  ('1', 'CL0000004', 'Bernard', 'Julie', 'F', '0304050607', '', '', FALSE, FALSE, 'Nantes', '44000', 0, NULL),
  ('2', 'CL0000001', 'Garcia', 'Luis', 'M', '0405060708', '0622232425', '', FALSE, FALSE, 'Lille', '59000', 0, 'F01')
ON CONFLICT DO NOTHING;

INSERT INTO Orders (CompanyCode, Code, ClientCode, OrderDate, Status, Amount) VALUES
  ('1', 'O0001', 'CL0000001', '2024-03-01', 'NEW', 120.00),
  ('1', 'O0002', 'CL0000003', '2024-03-05', 'DONE', 45.50),
  ('1', 'O0003', 'CL0000004', '2024-03-09', 'NEW', 300.00),
  ('2', 'O0001', 'CL0000001', '2024-03-02', 'NEW', 80.00)
ON CONFLICT DO NOTHING;

INSERT INTO PaymentOrder (CompanyCode, Code, OrderCode, DueDate, PaymentTypeCode, Amount) VALUES
  ('1', 'P0001', 'O0001', '2024-03-15', 'CASH', 60.00),
  ('1', 'P0002', 'O0002', '2024-03-20', 'CARD', 45.50),
  ('2', 'P0001', 'O0001', '2024-03-16', 'CASH', 80.00)
ON CONFLICT DO NOTHING;

-- CriteriaType 0 client states, 1 order states, 2 payment-order due dates.
INSERT INTO LimitValue (CompanyCode, CriteriaType, Code, Label) VALUES
  ('1', 0, 'ACT', 'Active'),
  ('1', 0, 'INA', 'Inactive'),
  ('1', 1, 'NEW', 'New'),
  ('1', 1, 'DONE', 'Done'),
  ('1', 2, 'D30', '30 days'),
  ('1', 2, 'D60', '60 days'),
  ('2', 0, 'ACT', 'Active')
ON CONFLICT DO NOTHING;

INSERT INTO WebLogin (CompanyCode, "User", Password, CashDeskCode) VALUES
  ('1', 'shop', 'shop1', '01'),
  ('1', 'web', 'web1', '01'),
  ('2', 'shop', 'shop2', '01')
ON CONFLICT DO NOTHING;

-- Histories of the journal reports (March 2024) and the periods of the seeded calendars.
INSERT INTO SaleHisto (CompanyCode, Code, SaleDate, ClientCode, Name, Surname, SaleType, Badge, Card, Ticket, Unit, ProductType, CustomerType, CardValidity, GroupCode, CostCentre, FamilyCard, Amount) VALUES
  ('1', 'S0001', '2024-03-02 10:15', 'CL0000001', 'Martin', 'Paul', 'SALE', 'B0001', 'C0001', 'DAY', 'U1', 'SKI', 'STD', 'V1', 'G1', 'CC1', 'F01', 45.00),
  ('1', 'S0002', '2024-03-02 11:00', 'CL0000002', 'Martin', 'Anne', 'SALE', 'B0002', 'C0002', 'DAY', 'U1', 'SKI', 'STD', 'V1', 'G1', 'CC1', 'F01', 45.00),
  ('1', 'S0003', '2024-03-09 09:30', 'CL0000003', 'Durand', 'Marc', 'SALE', 'B0003', 'C0003', 'WEEK', 'U2', 'SKI', 'VIP', 'V2', 'G2', 'CC2', 'F02', 210.00),
  ('1', 'S0004', '2024-03-21 16:45', 'CL0000004', 'Bernard', 'Julie', 'REFUND', 'B0004', 'C0004', 'DAY', 'U1', 'SKI', 'STD', 'V1', 'G1', 'CC1', '', -45.00),
  ('2', 'S0001', '2024-03-03 10:00', 'CL0000001', 'Garcia', 'Luis', 'SALE', 'B0001', 'C0001', 'DAY', 'U1', 'SKI', 'STD', 'V1', 'G1', 'CC1', 'F01', 40.00)
ON CONFLICT DO NOTHING;

INSERT INTO PaymentHisto (CompanyCode, Code, PaymentDate, Country, ClientCode, Name, Surname, CardType, CostCentre, CustomerType, PaymentType, Amount) VALUES
  ('1', 'P0001', '2024-03-02 10:16', 'FR', 'CL0000001', 'Martin', 'Paul', 'LOY', 'CC1', 'STD', 'CASH', 45.00),
  ('1', 'P0002', '2024-03-02 11:01', 'FR', 'CL0000002', 'Martin', 'Anne', 'LOY', 'CC1', 'STD', 'CARD', 45.00),
  ('1', 'P0003', '2024-03-09 09:31', 'CH', 'CL0000003', 'Durand', 'Marc', 'SEAS', 'CC2', 'VIP', 'CARD', 210.00),
  ('2', 'P0001', '2024-03-03 10:01', 'PT', 'CL0000001', 'Garcia', 'Luis', 'LOY', 'CC1', 'STD', 'CASH', 40.00)
ON CONFLICT DO NOTHING;

INSERT INTO OrderHisto (CompanyCode, Code, OrderDate, OrderCode, ClientCode, Name, Surname, OrderType, Status, Product, Unit, ProductType, CustomerType, Validity, GroupCode, CostCentre, PartiallyProduced, IsOrder, Amount) VALUES
  ('1', 'O0001', '2024-03-01 09:00', 'O0001', 'CL0000001', 'Martin', 'Paul', 'WEB', 'NEW', 'DAY', 'U1', 'SKI', 'STD', 'V1', 'G1', 'CC1', '0', '1', 120.00),
  ('1', 'O0002', '2024-03-05 14:20', 'O0002', 'CL0000003', 'Durand', 'Marc', 'DESK', 'DONE', 'WEEK', 'U2', 'SKI', 'VIP', 'V2', 'G2', 'CC2', '0', '1', 45.50),
  ('1', 'O0003', '2024-03-09 17:05', 'O0003', 'CL0000004', 'Bernard', 'Julie', 'WEB', 'NEW', 'DAY', 'U1', 'SKI', 'STD', 'V1', 'G1', 'CC1', '1', '0', 300.00),
  ('2', 'O0001', '2024-03-02 10:00', 'O0001', 'CL0000001', 'Garcia', 'Luis', 'WEB', 'NEW', 'DAY', 'U1', 'SKI', 'STD', 'V1', 'G1', 'CC1', '0', '1', 80.00)
ON CONFLICT DO NOTHING;

INSERT INTO PaymentOrderHisto (CompanyCode, Code, PaymentDate, PaymentType, ClientCode, Name, Surname, OrderType, Status, CostCentre, CustomerType, Amount) VALUES
  ('1', 'P0001', '2024-03-15 10:00', 'CASH', 'CL0000001', 'Martin', 'Paul', 'WEB', 'NEW', 'CC1', 'STD', 60.00),
  ('1', 'P0002', '2024-03-20 12:30', 'CARD', 'CL0000003', 'Durand', 'Marc', 'DESK', 'DONE', 'CC2', 'VIP', 45.50),
  ('1', 'P0003', '2024-03-22 08:45', 'CARD', 'CL0000001', 'Martin', 'Paul', 'WEB', 'NEW', 'CC1', 'STD', 60.00),
  ('2', 'P0001', '2024-03-16 11:00', 'CASH', 'CL0000001', 'Garcia', 'Luis', 'WEB', 'NEW', 'CC1', 'STD', 80.00)
ON CONFLICT DO NOTHING;

INSERT INTO MilesHisto (CompanyCode, Code, OperationDate, ClientCode, Name, Surname, CustomerType, MilesCard, Ticket, GroupCode, CostCentre, OperationType, Miles) VALUES
  ('1', 'M0001', '2024-03-02 10:15', 'CL0000001', 'Martin', 'Paul', 'STD', 'MC0001', 'DAY', 'G1', 'CC1', 'EARN', 45),
  ('1', 'M0002', '2024-03-09 09:30', 'CL0000003', 'Durand', 'Marc', 'VIP', 'MC0003', 'WEEK', 'G2', 'CC2', 'EARN', 210),
  ('1', 'M0003', '2024-03-21 15:00', 'CL0000001', 'Martin', 'Paul', 'STD', 'MC0001', 'DAY', 'G1', 'CC1', 'SPEND', -30),
  ('2', 'M0001', '2024-03-03 10:00', 'CL0000001', 'Garcia', 'Luis', 'STD', 'MC0001', 'DAY', 'G1', 'CC1', 'EARN', 40)
ON CONFLICT DO NOTHING;

INSERT INTO ClonedBadge (CompanyCode, Code, CloneDate, Badge, ClientCode) VALUES
  ('1', 'D0001', '2024-03-04 08:10', 'B0001', 'CL0000001'),
  ('1', 'D0002', '2024-03-18 13:40', 'B0003', 'CL0000003'),
  ('2', 'D0001', '2024-03-05 09:00', 'B0001', 'CL0000001')
ON CONFLICT DO NOTHING;

INSERT INTO CalendarPeriod (CompanyCode, Calendar_Code, StartDate, EndDate) VALUES
  ('1', 'STD', '2024-03-01', '2024-03-07'),
  ('1', 'STD', '2024-03-15', '2024-03-31'),
  ('1', 'SEAS', '2024-01-01', '2024-06-30'),
  ('2', 'OTH', '2024-03-01', '2024-03-31')
ON CONFLICT DO NOTHING;

-- The contact of the README's example (examples/PersonToClient), with its address; its DTA
-- country is linked to company 1's country list.
INSERT INTO Contact (ContactID, CompanyCode, LastName, FirstName, Gender, EMail) VALUES
  ('CT-0001', '1', 'Lefebvre', 'Claire', 0, 'claire.lefebvre@example.com')
ON CONFLICT DO NOTHING;

INSERT INTO Address (ContactID, FirstAddress, City, PostalCode, Country)
  SELECT 'CT-0001', '12 rue des Lilas', 'Grenoble', '38000', 'FR'
  WHERE NOT EXISTS (SELECT 1 FROM Address WHERE ContactID = 'CT-0001');

INSERT INTO DTA2FlexTranslation (DListType, DCode, FCompanyCode, FListCode, FCode) VALUES
  ('COUNT', 'FR', '1', 'COUNTRY', 'FR')
ON CONFLICT DO NOTHING;
