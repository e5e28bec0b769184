INSERT INTO CompanyOpts (CompId, CompName) VALUES ('ACME', 'Acme Smash Repairs');
