-- Stand-in for the NAIC stock-study database, another program's file that ProviderNAIC reads:
-- its Company table with the columns that the NAIC rows of ProviderValueNames name. The build
-- makes NAIC.mdb from it beside JSecurity.mdb, where none exists.
CREATE TABLE Company (
    Ticker      VARCHAR(10) PRIMARY KEY COLLATE NOCASE,
    CompanyName VARCHAR(100),
    EPSGrowth   REAL,
    SalesGrowth REAL
);

INSERT INTO Company (Ticker, CompanyName, EPSGrowth, SalesGrowth) VALUES
    ('IBM', 'International Business Machines', 6.0, 2.5),
    ('MSFT', 'Microsoft Corporation', 13.0, 12.0),
    ('KO', 'Coca-Cola Company', 5.5, NULL),
    ('F', 'Ford Motor Company', 2.0, 1.0);
