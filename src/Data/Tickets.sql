-- MT_DBases\Tickets.mdb: ticket templates (sizes in inches) and their layout objects (positions in twips)
CREATE TABLE TTemplateIDs (anID INTEGER PRIMARY KEY AUTOINCREMENT, TicketTemplateName TEXT COLLATE NOCASE,
  Height DOUBLE NOT NULL DEFAULT 0, Width DOUBLE NOT NULL DEFAULT 0, TopMargin DOUBLE NOT NULL DEFAULT 0, LeftMargin DOUBLE NOT NULL DEFAULT 0);
CREATE TABLE Tickets (TicketTemplateID LONG NOT NULL DEFAULT 0, objTypeID INTEGER NOT NULL DEFAULT 0, objFontFace TEXT COLLATE NOCASE,
  objFontSize INTEGER NOT NULL DEFAULT 0, objFontBold YESNO NOT NULL DEFAULT 0, objFontItalic YESNO NOT NULL DEFAULT 0,
  objLocationX LONG NOT NULL DEFAULT 0, objLocationY LONG NOT NULL DEFAULT 0, objSizeWidth LONG NOT NULL DEFAULT 0,
  objSizeHeight LONG NOT NULL DEFAULT 0, objJustify INTEGER NOT NULL DEFAULT 0, objObjectText TEXT COLLATE NOCASE, objImage OLEOBJECT);
INSERT INTO TTemplateIDs (TicketTemplateName, Height, Width, TopMargin, LeftMargin) VALUES
  ('Envelope Ticket', 2.35, 5.5, 0.1, 0.25), ('Standard Ticket', 2.35, 5.5, 0.1, 0.25);
-- the barcode (26) ends a ticket's object walk, so it comes last
INSERT INTO Tickets (TicketTemplateID, objTypeID, objFontFace, objFontSize, objFontBold, objFontItalic,
  objLocationX, objLocationY, objSizeWidth, objJustify, objObjectText) VALUES
  (1, 15, 'Arial', 12, 1, 0, 300, 200, 7000, 1, NULL), (1, 7, 'Arial', 11, 0, 0, 300, 800, 4000, 0, NULL),
  (1, 8, 'Arial', 11, 0, 0, 300, 1100, 4000, 0, NULL), (1, 10, 'Arial', 11, 0, 0, 300, 1400, 4000, 0, NULL),
  (1, 6, 'Arial', 12, 1, 0, 5000, 1100, 2000, 0, NULL), (1, 12, 'Arial', 10, 0, 1, 300, 2000, 7000, 1, 'Thank you for your purchase!'),
  (2, 1, 'Arial', 16, 1, 0, 200, 150, 5200, 1, NULL), (2, 2, 'Arial', 10, 0, 0, 200, 650, 3000, 0, NULL),
  (2, 4, 'Arial', 10, 0, 0, 3600, 650, 1500, 0, NULL), (2, 5, 'Arial', 10, 0, 0, 200, 1050, 3000, 0, NULL),
  (2, 3, 'Arial', 14, 1, 0, 3600, 1000, 1500, 0, NULL), (2, 25, 'Arial', 10, 0, 0, 200, 1450, 3000, 0, NULL),
  (2, 6, 'Arial', 10, 1, 0, 3600, 1450, 1500, 0, NULL), (2, 7, 'Arial', 10, 0, 0, 200, 1850, 3000, 0, NULL),
  (2, 18, 'Arial', 8, 0, 1, 200, 2300, 5200, 0, NULL), (2, 26, 'Arial', 20, 0, 0, 6200, 3580, 1500, 0, NULL);
