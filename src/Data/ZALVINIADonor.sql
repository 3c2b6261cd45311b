-- MT_DBases\ZALVINIADonor.mdb: donors and donations (its presence turns the donor features on)
CREATE TABLE DONORs (CustomerID LONG NOT NULL DEFAULT 0, deleted YESNO NOT NULL DEFAULT 0, isInactive YESNO NOT NULL DEFAULT 0);
CREATE TABLE history (CampaignID LONG NOT NULL DEFAULT 0, customerID LONG NOT NULL DEFAULT 0, Amount CURRENCY NOT NULL DEFAULT 0,
  theDate DATETIME, isPledge YESNO NOT NULL DEFAULT 0, fromInternet YESNO NOT NULL DEFAULT 0, ccc TEXT COLLATE NOCASE,
  checkNum TEXT COLLATE NOCASE, ccnum TEXT COLLATE NOCASE);
INSERT INTO DONORs (CustomerID) VALUES (1);
INSERT INTO history (CampaignID, customerID, Amount, theDate, ccc) VALUES (1, 1, 50, datetime('now', 'localtime'), '50|0|0');
