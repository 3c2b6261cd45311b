-- Reports\EmptyLabels.Mdb beside the program: the empty mailing-label table (copied to Reports\Labels.mdb)
CREATE TABLE theLabel (nameLine TEXT COLLATE NOCASE, [Last Name] TEXT COLLATE NOCASE, AddLine1 TEXT COLLATE NOCASE,
  AddLine2 TEXT COLLATE NOCASE, CityState TEXT COLLATE NOCASE, zipCode TEXT COLLATE NOCASE, Country TEXT COLLATE NOCASE,
  email TEXT COLLATE NOCASE);
