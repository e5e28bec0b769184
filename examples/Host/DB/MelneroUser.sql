-- Example rows: the usage server is the Portals stand-in on this machine (README).
INSERT INTO CommsPartners (Partner, Enabled, CompanyCode, Address, Username, Password, ProxyPort, ProxyUsername, Debug)
  VALUES ('BMSettings', 1, 'ACME', 'http://127.0.0.1:8731/usage/', 'token', 'example-key', 0, 'panel', 0);
INSERT INTO CommsPartners (Partner, Enabled, ProxyPort, Debug) VALUES ('Audanet', 1, 0, 0);
INSERT INTO CommsPartners (Partner, Enabled, ProxyPort, Debug) VALUES ('PNET', 1, 0, 0);
INSERT INTO CommsProtocols (Partner, Protocol) VALUES ('PNET', 'PNET');
-- The MYOB company file that ALRINEX works with (desktop mode on this machine), and its job and category.
INSERT INTO CommsPartners (Partner, Enabled, Identifier, Address, Username, Password, ProxyPort, Debug, Miscellaneous1)
  VALUES ('MYOB', 1, 'Acme Smash Repairs', 'j/JOB1/c/CAT1', 'Administrator', '', 0, 0, 'Acme.myox');
