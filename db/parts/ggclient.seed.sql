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
  FALSE, 0, 0, FALSE, FALSE, 0, 0, 0, 0, 1024, 'Delivery note', 'Quote', 1, 30, 1, '',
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
