-- Transactions for export: a debtor invoice of two lines, a supplier bill and a supplier credit (an order).
INSERT INTO Export (CompCode, TranId, CardType, CardId, Seq, InvoiceType, CardName, Trandescr, TranDate, Account, AccDescr, QuoteNo, InvNumber, Amount, GSTAmount, TranStamp) VALUES
  ('ACME', 1, 'C', 1, 1, 'I', 'Acme Insurance', 'Quote 42 repairs', strftime('%Y-%m-%d 00:00:00', 'now'), '4-1000', 'Panel repairs', 42, 'INV00042', 550.0, 50.0, 'T1'),
  ('ACME', 1, 'C', 1, 2, 'I', 'Acme Insurance', 'Quote 42 repairs', strftime('%Y-%m-%d 00:00:00', 'now'), '4-1000', 'Paint', 42, 'INV00042', 220.0, 20.0, 'T1'),
  ('ACME', 2, 'S', 2, 1, 'B', 'Parts Direct', 'Parts for quote 42', strftime('%Y-%m-%d 00:00:00', 'now'), '5-1000', 'Bumper bar', 42, 'PD-7781', 495.0, 45.0, 'T2'),
  ('ACME', 3, 'S', 2, 1, 'B', 'Parts Direct', 'Credit for quote 42', strftime('%Y-%m-%d 00:00:00', 'now'), '5-1000', 'Returned clip', 42, 'PD-7790', -33.0, -3.0, 'T3');
