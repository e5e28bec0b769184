-- One order this month.
INSERT INTO Orders (DateOrdered) VALUES (strftime('%Y-%m-%d 00:00:00', 'now'));
