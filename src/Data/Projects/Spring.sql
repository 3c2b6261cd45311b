-- Projects\Spring.mdb: the demo project (run after MT_Project.sql): show Tempest, two performances, package Season
CREATE TABLE Tempest (PerfID INTEGER PRIMARY KEY AUTOINCREMENT, Performances DATETIME, GeneralAdmission YESNO NOT NULL DEFAULT 0);
CREATE TABLE SC_Tempest_0 (Seats TEXT COLLATE NOCASE PRIMARY KEY, KnownAs TEXT COLLATE NOCASE, SectionID LONG NOT NULL DEFAULT 0,
  PriceModel INTEGER NOT NULL DEFAULT 0, PurchCategory INTEGER NOT NULL DEFAULT 0, PriceNumQuoted TEXT COLLATE NOCASE,
  Owner LONG NOT NULL DEFAULT 0, DateSold DATETIME, AmountPaid CURRENCY NOT NULL DEFAULT 0, PkgID LONG NOT NULL DEFAULT 0,
  AisleIndicator INTEGER NOT NULL DEFAULT 0);
CREATE TABLE SC_Tempest_1 (Seats TEXT COLLATE NOCASE PRIMARY KEY, KnownAs TEXT COLLATE NOCASE, SectionID LONG NOT NULL DEFAULT 0,
  PriceModel INTEGER NOT NULL DEFAULT 0, PurchCategory INTEGER NOT NULL DEFAULT 0, PriceNumQuoted TEXT COLLATE NOCASE,
  Owner LONG NOT NULL DEFAULT 0, DateSold DATETIME, AmountPaid CURRENCY NOT NULL DEFAULT 0, PkgID LONG NOT NULL DEFAULT 0,
  AisleIndicator INTEGER NOT NULL DEFAULT 0);
CREATE TABLE SC_Tempest_2 (Seats TEXT COLLATE NOCASE PRIMARY KEY, KnownAs TEXT COLLATE NOCASE, SectionID LONG NOT NULL DEFAULT 0,
  PriceModel INTEGER NOT NULL DEFAULT 0, PurchCategory INTEGER NOT NULL DEFAULT 0, PriceNumQuoted TEXT COLLATE NOCASE,
  Owner LONG NOT NULL DEFAULT 0, DateSold DATETIME, AmountPaid CURRENCY NOT NULL DEFAULT 0, PkgID LONG NOT NULL DEFAULT 0,
  AisleIndicator INTEGER NOT NULL DEFAULT 0);
CREATE TABLE PSC_Season (Seats TEXT COLLATE NOCASE PRIMARY KEY, KnownAs TEXT COLLATE NOCASE, SectionID LONG NOT NULL DEFAULT 0,
  PriceModel INTEGER NOT NULL DEFAULT 0, PurchCategory INTEGER NOT NULL DEFAULT 0, PriceNumQuoted TEXT COLLATE NOCASE,
  Owner LONG NOT NULL DEFAULT 0, DateSold DATETIME, AmountPaid CURRENCY NOT NULL DEFAULT 0, PkgID LONG NOT NULL DEFAULT 0,
  AisleIndicator INTEGER NOT NULL DEFAULT 0);
CREATE TABLE PriceModels_Tempest (ModelID INTEGER PRIMARY KEY, Description TEXT COLLATE NOCASE,
  Category1 CURRENCY NOT NULL DEFAULT 0, Category2 CURRENCY NOT NULL DEFAULT 0, Category3 CURRENCY NOT NULL DEFAULT 0,
  Category4 CURRENCY NOT NULL DEFAULT 0, Category5 CURRENCY NOT NULL DEFAULT 0, Category6 CURRENCY NOT NULL DEFAULT 0,
  Category7 CURRENCY NOT NULL DEFAULT 0, Category8 CURRENCY NOT NULL DEFAULT 0, Category9 CURRENCY NOT NULL DEFAULT 0,
  AllocAmount1 CURRENCY NOT NULL DEFAULT 0, AllocAmount2 CURRENCY NOT NULL DEFAULT 0, AllocAmount3 CURRENCY NOT NULL DEFAULT 0,
  AllocAmount4 CURRENCY NOT NULL DEFAULT 0, AllocAmount5 CURRENCY NOT NULL DEFAULT 0, AllocAmount6 CURRENCY NOT NULL DEFAULT 0,
  AllocAmount7 CURRENCY NOT NULL DEFAULT 0, AllocAmount8 CURRENCY NOT NULL DEFAULT 0, AllocAmount9 CURRENCY NOT NULL DEFAULT 0);
CREATE TABLE PriceModels_Season (ModelID INTEGER PRIMARY KEY, Description TEXT COLLATE NOCASE,
  Category1 CURRENCY NOT NULL DEFAULT 0, Category2 CURRENCY NOT NULL DEFAULT 0, Category3 CURRENCY NOT NULL DEFAULT 0,
  Category4 CURRENCY NOT NULL DEFAULT 0, Category5 CURRENCY NOT NULL DEFAULT 0, Category6 CURRENCY NOT NULL DEFAULT 0,
  Category7 CURRENCY NOT NULL DEFAULT 0, Category8 CURRENCY NOT NULL DEFAULT 0, Category9 CURRENCY NOT NULL DEFAULT 0,
  AllocAmount1 CURRENCY NOT NULL DEFAULT 0, AllocAmount2 CURRENCY NOT NULL DEFAULT 0, AllocAmount3 CURRENCY NOT NULL DEFAULT 0,
  AllocAmount4 CURRENCY NOT NULL DEFAULT 0, AllocAmount5 CURRENCY NOT NULL DEFAULT 0, AllocAmount6 CURRENCY NOT NULL DEFAULT 0,
  AllocAmount7 CURRENCY NOT NULL DEFAULT 0, AllocAmount8 CURRENCY NOT NULL DEFAULT 0, AllocAmount9 CURRENCY NOT NULL DEFAULT 0);
CREATE TABLE PrModelCategoryNames_Tempest (Category1Name TEXT COLLATE NOCASE, Category2Name TEXT COLLATE NOCASE,
  Category3Name TEXT COLLATE NOCASE, Category4Name TEXT COLLATE NOCASE, Category5Name TEXT COLLATE NOCASE,
  Category6Name TEXT COLLATE NOCASE, Category7Name TEXT COLLATE NOCASE, Category8Name TEXT COLLATE NOCASE, Category9Name TEXT COLLATE NOCASE);
CREATE TABLE PrModelCategoryNames_Season (Category1Name TEXT COLLATE NOCASE, Category2Name TEXT COLLATE NOCASE,
  Category3Name TEXT COLLATE NOCASE, Category4Name TEXT COLLATE NOCASE, Category5Name TEXT COLLATE NOCASE,
  Category6Name TEXT COLLATE NOCASE, Category7Name TEXT COLLATE NOCASE, Category8Name TEXT COLLATE NOCASE, Category9Name TEXT COLLATE NOCASE);

INSERT INTO theShows (theShows, GoesOnSale, ShowTicketTemplateID, ShowTicketName, ShowTicketField1, ShowTicketField2,
  ShowTicketField3, ShowTicketField4, SeatPlanName) VALUES ('Tempest_1', date('now', 'localtime', '-30 days') || ' 09:00:00', 2,
  'The Tempest', 'Spring Theatre, 1 Stage Road', 'No refunds or exchanges after the performance', '', '', 'MAIN');
INSERT INTO Tempest (Performances) VALUES (date('now', 'localtime', '+7 days') || ' 19:30:00'), (date('now', 'localtime', '+14 days') || ' 19:30:00');
INSERT INTO TheaterSections VALUES (1, 'Orchestra'), (2, 'Balcony');
WITH r(n) AS (VALUES (1), (2), (3)), c(n) AS (VALUES (1), (2), (3), (4), (5), (6))
INSERT INTO SC_Tempest_0 (Seats, KnownAs, SectionID, PriceModel, PriceNumQuoted, AisleIndicator)
  SELECT printf('R%03dA006', n), '$COUNTER$', 0, 0, '', 0 FROM r UNION ALL
  SELECT printf('R%03dC%03d', r.n, c.n), char(64 + r.n) || c.n, 1 + (r.n = 3), 1 + (r.n = 3), '', r.n FROM r, c;
INSERT INTO SC_Tempest_1 SELECT * FROM SC_Tempest_0;
INSERT INTO SC_Tempest_2 SELECT * FROM SC_Tempest_0;
INSERT INTO PSC_Season SELECT * FROM SC_Tempest_0;
INSERT INTO PriceModels_Tempest (ModelID, Description, Category1, Category2, AllocAmount1, AllocAmount2) VALUES
  (1, 'Orchestra Seating', 30, 25, 25, 20), (2, 'Balcony Seating', 20, 15, 17.5, 12.5);
INSERT INTO PriceModels_Season (ModelID, Description, Category1, Category2) VALUES
  (1, 'Orchestra Subscription', 50, 40), (2, 'Balcony Subscription', 35, 25);
INSERT INTO PrModelCategoryNames_Tempest (Category1Name, Category2Name) VALUES ('Adult', 'Senior');
INSERT INTO PrModelCategoryNames_Season (Category1Name, Category2Name) VALUES ('Adult', 'Senior');
INSERT INTO PackageNames VALUES (1, 'Season');
INSERT INTO Packages VALUES (1, 'Tempest', 1), (1, 'Tempest', 2);
INSERT INTO ServiceCharges VALUES ('ALWAYS', 1, 0, 0), ('MAILINGFEE', 2, 0, 0), ('VISA', 0, 0, 0), ('Mastercard', 0, 0, 0),
  ('Discover', 0, 0, 0), ('AMEX', 3, 1, 0);
INSERT INTO CSA VALUES (1);
INSERT INTO CSCategories VALUES ('Press'), ('Sponsor');
INSERT INTO MediaSources (ID, MediaSource1, MediaSource2, MediaSource3) VALUES (0, 'Print', 'Radio', 'Web'),
  (1, 'Newspaper', 'WSPR FM', 'Website'), (2, 'Flyer', '', 'E-mail');
INSERT INTO MediaSources (ID) VALUES (3), (4), (5), (6), (7), (8), (9), (10);

-- sales already made on the second performance: A1 to Smith (cash), A2 a fast sale, A3 reserved and B1 comp for Jones
CREATE TEMP TABLE s AS SELECT
  strftime('%Y', 'now', 'localtime') || (strftime('%m', 'now', 'localtime') + 0) || (strftime('%d', 'now', 'localtime') + 0) ||
  (strftime('%H', 'now', 'localtime') + 0) || (strftime('%M', 'now', 'localtime') + 0) || (strftime('%S', 'now', 'localtime') + 0) AS reg,
  datetime('now', 'localtime') AS ts, strftime('%Y-%m-%d %H:%M:00', 'now', 'localtime') AS sold,
  substr('SunMonTueWedThuFriSat', 1 + 3 * strftime('%w', Performances), 3) || ' ' ||
  substr('JanFebMarAprMayJunJulAugSepOctNovDec', 3 * strftime('%m', Performances) - 2, 3) || strftime(' %d, %Y 07:30PM', Performances) AS perf
  FROM Tempest WHERE PerfID = 2;
CREATE TEMP TABLE v (seat, q, owner, amt, cat, code, csa, tender, sale);
INSERT INTO v VALUES ('A1', '1', 1, 30, 9, 1, '', '31|0|0', 1), ('A2', '2', -1, 25, 9, 2, '', '26|0|0', 2),
  ('A3', 'R', 2, 0, -97, 0, '', '0|0|0', 3), ('B1', 'C', 2, 0, -99, 0, 'Press', '0|0|0', 3);
UPDATE SC_Tempest_2 SET PriceNumQuoted = (SELECT q FROM v WHERE seat = KnownAs), Owner = (SELECT owner FROM v WHERE seat = KnownAs),
  PurchCategory = 9, DateSold = (SELECT sold FROM s), AmountPaid = (SELECT amt FROM v WHERE seat = KnownAs)
  WHERE KnownAs IN (SELECT seat FROM v);
INSERT INTO Financials (TransactionType, PurchCategory, PriceCode, PriceModel, timestamp, CheckNumber, FullShowName, Seat, CustomerID,
  CreditCardNumber, PNRef, AuthCode, TotalForSale, TotalAmtThisSale, AmountThisSeat, DiscountAmt, OriginalAmt, ServiceCharge,
  CSACategory, Show, Performance, Memo)
  SELECT 'SOLD', cat, code, 1, ts, '', 'SC_Tempest_2', seat, owner, '', '', '', tender, (SELECT sum(amt) FROM v w WHERE w.sale = v.sale), amt, '0|NONE', amt, '0', csa,
  'Tempest', perf, reg + sale FROM v, s UNION ALL
  SELECT 'SALEWIDE', 0, 0, 0, ts, '', 'SC_Tempest_2', count(*), owner, '', '', '', tender, sum(amt), max(amt), '0|NONE', max(amt), '0', NULL, 'Tempest', perf, reg + sale FROM v, s GROUP BY sale;
