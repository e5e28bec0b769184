-- Two quotes entered this month.
INSERT INTO QuoteHeader (DateEntry) VALUES (strftime('%Y-%m-01 09:30:00', 'now')), (strftime('%Y-%m-%d 00:00:00', 'now'));
-- Quote 42 of company ACME: labour, paint, an AudaNet and a non-AudaNet part, and a sublet.
INSERT INTO ItemTypes VALUES ('RR', 'Remove and refit', 'LAB', 1, 0, 0), ('S1', 'Paint', 'PNT', 1, 1, 0),
  ('PA', 'Parts', 'PRT', 0, 0, 1), ('SBMS', 'Sublet', 'SUB', 0, 0, 1);
INSERT INTO QuoteDetails (CompCode, QuoteNo, AudaLine, AudaType, ItemType, Description, HoursQuoted, DollarsQuoted, Rate, PartLine, PartNumber, Deleted) VALUES
  ('ACME', 42, 1, 'A', 'RR', 'Remove and refit front bumper', 2, 120, 60, 0, '', 0),
  ('ACME', 42, 2, 'A', 'S1', 'Paint front bumper', 3, 180, 60, 0, '', 0),
  ('ACME', 42, 3, 'A', 'PA', 'Front bumper bar', 1, 450, 10, 1, 'FB-100', 0),
  ('ACME', 42, 5, 'N', 'PA', 'Headlamp', 1, 300, 10, 1, 'HL-200', 0),
  ('ACME', 42, 4, 'A', 'SBMS', 'Alarm refit', 1, 80, 0, 1, '', 0);
