-- MT_DBases\Customer.mdb: customers, users, licence key, gateway settings, group texts, gift cards
CREATE TABLE theCustomers (CustomerID INTEGER PRIMARY KEY AUTOINCREMENT,
  LastName TEXT COLLATE NOCASE, FirstName TEXT COLLATE NOCASE, Salutation TEXT COLLATE NOCASE,
  AddLine1 TEXT COLLATE NOCASE, AddLine2 TEXT COLLATE NOCASE, City TEXT COLLATE NOCASE, State TEXT COLLATE NOCASE, Zip TEXT COLLATE NOCASE,
  MAddLine1 TEXT COLLATE NOCASE, MAddLine2 TEXT COLLATE NOCASE, MCity TEXT COLLATE NOCASE, MState TEXT COLLATE NOCASE, MZip TEXT COLLATE NOCASE,
  Telephone TEXT COLLATE NOCASE, WorkPhone TEXT COLLATE NOCASE, Email TEXT COLLATE NOCASE, MemoData MEMO COLLATE NOCASE,
  Group1Chk YESNO NOT NULL DEFAULT 0, Group2Chk YESNO NOT NULL DEFAULT 0, Group3Chk YESNO NOT NULL DEFAULT 0,
  Group4Chk YESNO NOT NULL DEFAULT 0, Group5Chk YESNO NOT NULL DEFAULT 0, Group6Chk YESNO NOT NULL DEFAULT 0,
  Subscriber YESNO NOT NULL DEFAULT 0, DoNotMail YESNO NOT NULL DEFAULT 0, GoldCard YESNO NOT NULL DEFAULT 0,
  Deleted YESNO NOT NULL DEFAULT 0, isDeleted YESNO NOT NULL DEFAULT 0, DateAdded DATETIME, LastSaleDate DATETIME,
  CreditCardNumber TEXT COLLATE NOCASE, CardExpires TEXT COLLATE NOCASE, CardType TEXT COLLATE NOCASE);
CREATE TABLE ZALVINIA_Users (userName TEXT COLLATE NOCASE PRIMARY KEY, password TEXT COLLATE NOCASE,
  userLevel INTEGER NOT NULL DEFAULT 0, screenLeft LONG NOT NULL DEFAULT 0, screenTop LONG NOT NULL DEFAULT 0,
  printReceipt TEXT COLLATE NOCASE, printMail TEXT COLLATE NOCASE, useMatrix TEXT COLLATE NOCASE, lastProject TEXT COLLATE NOCASE);
CREATE TABLE TheKey (AccessCode TEXT COLLATE NOCASE, RenewalKey TEXT COLLATE NOCASE);
CREATE TABLE Verisign (hostName TEXT COLLATE NOCASE, hostPortNum TEXT COLLATE NOCASE,
  PWD TEXT COLLATE NOCASE, [USER] TEXT COLLATE NOCASE, PARTNER TEXT COLLATE NOCASE);
CREATE TABLE GroupText (Group1Text TEXT COLLATE NOCASE, Group2Text TEXT COLLATE NOCASE, Group3Text TEXT COLLATE NOCASE,
  Group4Text TEXT COLLATE NOCASE, Group5Text TEXT COLLATE NOCASE, Group6Text TEXT COLLATE NOCASE);
CREATE TABLE GiftCardsTbl (CustomerID TEXT COLLATE NOCASE, GiftCardID TEXT COLLATE NOCASE,
  GiftCardAmount CURRENCY NOT NULL DEFAULT 0, LastTransactionDate DATETIME, LastTransactionType INTEGER NOT NULL DEFAULT 0,
  SoldInProject TEXT COLLATE NOCASE, MemoField TEXT COLLATE NOCASE);
CREATE TABLE GCFinancials (TransactionType TEXT COLLATE NOCASE, PurchCategory INTEGER NOT NULL DEFAULT 0, timestamp DATETIME,
  CustomerID LONG NOT NULL DEFAULT 0, GiftCardID TEXT COLLATE NOCASE, AmountThisSeat CURRENCY NOT NULL DEFAULT 0,
  TotalAmtThisSale CURRENCY NOT NULL DEFAULT 0, TotalForSale TEXT COLLATE NOCASE, Memo TEXT COLLATE NOCASE,
  CreditCardNumber TEXT COLLATE NOCASE, PNRef TEXT COLLATE NOCASE, AuthCode TEXT COLLATE NOCASE, OriginalAmt TEXT COLLATE NOCASE,
  FullShowName TEXT COLLATE NOCASE, Seat TEXT COLLATE NOCASE, Show TEXT COLLATE NOCASE, Performance TEXT COLLATE NOCASE);

INSERT INTO ZALVINIA_Users (userName, password, userLevel, printReceipt, printMail, useMatrix, lastProject) VALUES
  ('admin', 'admin', 1, 'YES', 'NO', 'NO', ''), ('user', 'user', 0, 'YES', 'NO', 'NO', ''),
  ('report', 'report', 2, 'YES', 'NO', 'NO', '');
INSERT INTO Verisign VALUES ('', '', '', '', '');
INSERT INTO GroupText VALUES ('Volunteers', 'Donors', 'Teachers', '', '', '');
INSERT INTO theCustomers (CustomerID, LastName, FirstName, Salutation, AddLine1, AddLine2, City, State, Zip,
  MAddLine1, MAddLine2, MCity, MState, MZip, Telephone, WorkPhone, Email, MemoData, Group1Chk, DateAdded, LastSaleDate,
  CreditCardNumber, CardExpires, CardType) VALUES
  (1, 'Smith', 'John', 'Mr.', '12 Main St', '', 'Springfield', 'IL', '62701', '12 Main St', '', 'Springfield', 'IL', '62701',
   '217-555-0101', '', 'john.smith@example.com', '', 1, datetime('now', 'localtime', '-60 days'), date('now', 'localtime') || ' 00:00:00', NULL, NULL, NULL),
  (2, 'Jones', 'Mary', 'Ms.', '45 Oak Ave', 'Apt 2', 'Springfield', 'IL', '62702', '45 Oak Ave', 'Apt 2', 'Springfield', 'IL', '62702',
   '217-555-0102', '217-555-0199', 'mary.jones@example.com', '', 0, datetime('now', 'localtime', '-30 days'), date('now', 'localtime') || ' 00:00:00', NULL, NULL, NULL);
INSERT INTO GiftCardsTbl SELECT c, g, a, datetime('now', 'localtime'), 0, 'Spring.mdb', m FROM (SELECT
  strftime('%Y', 'now', 'localtime') || (strftime('%m', 'now', 'localtime') + 0) || (strftime('%d', 'now', 'localtime') + 0) ||
  (strftime('%H', 'now', 'localtime') + 0) || (strftime('%M', 'now', 'localtime') + 0) || (strftime('%S', 'now', 'localtime') + 0) AS m),
  (SELECT '1_1' AS c, '1001' AS g, 25 AS a UNION ALL SELECT '2_1', '1002', 10);
INSERT INTO GCFinancials (TransactionType, PurchCategory, timestamp, CustomerID, GiftCardID, AmountThisSeat, TotalAmtThisSale,
  TotalForSale, Memo, CreditCardNumber, PNRef, AuthCode) SELECT 'SOLD_GC', 50, LastTransactionDate, CAST(CustomerID AS INTEGER),
  GiftCardID, GiftCardAmount, GiftCardAmount, GiftCardAmount || '|0|0', MemoField, '', '', '' FROM GiftCardsTbl;
