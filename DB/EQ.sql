-- EQ.mdb (eq.mdb): quotes, their lines and the item types.
CREATE TABLE QuoteHeader (DateEntry DATETIME);
CREATE TABLE QuoteDetails (
  CompCode TEXT COLLATE NOCASE, QuoteNo INT, SeqNo INT, AudaLine INT, AudaType TEXT COLLATE NOCASE,
  ItemNo TEXT COLLATE NOCASE, ItemType TEXT COLLATE NOCASE, Description TEXT COLLATE NOCASE,
  LongDescription TEXT COLLATE NOCASE, HoursQuoted REAL, DollarsQuoted REAL, PricePUnit REAL, Rate REAL,
  PartLine BIT, PartNumber TEXT COLLATE NOCASE, Deleted BIT);
CREATE TABLE ItemTypes (
  ItemType TEXT COLLATE NOCASE, Description TEXT COLLATE NOCASE, SummaryItemType TEXT COLLATE NOCASE,
  LabourItem BIT, PaintItem BIT, PartItem BIT);
