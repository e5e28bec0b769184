-- EQ.mdb: quotes.
CREATE TABLE QuoteHeader (DateEntry DATETIME);
