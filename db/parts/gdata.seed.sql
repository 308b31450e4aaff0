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

INSERT INTO CashDesk (CompanyCode, Code, Label) VALUES
  ('1', '01', 'Main cash desk'),
  ('2', '01', 'Cash desk')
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
