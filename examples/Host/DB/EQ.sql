-- Two quotes entered this month.
INSERT INTO QuoteHeader (DateEntry) VALUES (strftime('%Y-%m-01 09:30:00', 'now')), (strftime('%Y-%m-%d 00:00:00', 'now'));
