-- Example rows: the usage server is the Portals stand-in on this machine (README).
INSERT INTO CommsPartners (Partner, Enabled, CompanyCode, Address, Username, Password, ProxyPort, ProxyUsername, Debug)
  VALUES ('BMSettings', 1, 'ACME', 'http://127.0.0.1:8731/usage/', 'token', 'example-key', 0, 'panel', 0);
INSERT INTO CommsPartners (Partner, Enabled, ProxyPort, Debug) VALUES ('Audanet', 1, 0, 0);
INSERT INTO CommsPartners (Partner, Enabled, ProxyPort, Debug) VALUES ('PNET', 1, 0, 0);
INSERT INTO CommsProtocols (Partner, Protocol) VALUES ('PNET', 'PNET');
