-- JSecurity.mdb: the schema that the JSecurity classes query, and the data that they start from.
-- The build runs this with sqlite3 to make JSecurity.mdb beside JSecurity.dll, where none exists.

CREATE TABLE SecurityValueNames (
    ValueName      VARCHAR(50) PRIMARY KEY,
    FullName       VARCHAR(100),
    GridHeaderName VARCHAR(50),
    Category       VARCHAR(50),
    [Order]        INTEGER NOT NULL,
    ValueType      VARCHAR(10),
    DisplayFormat  VARCHAR(20),
    QualityRule    VARCHAR(255),
    QualityWeight  REAL
);

-- Symbols compare without regard to case, as Jet's text does.
CREATE TABLE SecurityValues (
    Symbol        VARCHAR(50) NOT NULL COLLATE NOCASE,
    Source        VARCHAR(50) NOT NULL,
    ValueName     VARCHAR(50) NOT NULL,
    SecurityValue VARCHAR(50),
    Quality       REAL,
    QualityWeight REAL,
    LastUpdate    DATETIME,
    PRIMARY KEY (Symbol, Source, ValueName)
);

CREATE TABLE Calculations (
    CalcOrder       INTEGER PRIMARY KEY,
    ResultValueName VARCHAR(50),
    Calculation     VARCHAR(255)
);

CREATE TABLE Providers (
    ProviderName VARCHAR(50) PRIMARY KEY,
    TypeName     VARCHAR(100),
    Active       BIT,
    NormalCount  INTEGER,
    URI          VARCHAR(255),
    XPath        VARCHAR(255)
);

CREATE TABLE ProviderValueNames (
    ProviderName   VARCHAR(50) NOT NULL,
    ValueName      VARCHAR(50) NOT NULL,
    Rules          VARCHAR(100),
    SearchName     VARCHAR(100),
    SearchPosition INTEGER,
    [Order]        INTEGER,
    PRIMARY KEY (ProviderName, ValueName)
);

CREATE TABLE SummaryDisplayValueNames (
    ValueName VARCHAR(50) PRIMARY KEY,
    [Order]   INTEGER
);

-- The catalogue of value names, by the Details tab's categories.
INSERT INTO SecurityValueNames (ValueName, FullName, GridHeaderName, Category, [Order], ValueType, DisplayFormat) VALUES
    ('SecurityRank', 'Security Rank', 'Rank', 'Rank', 1, 'Number', 'N1'),
    ('StockScouterRank', 'StockScouter Rank', 'Scouter', 'Rank', 2, 'Number', 'N0'),
    ('Price', 'Last Price', 'Price', 'Price', 1, 'Number', 'N2'),
    ('Change', 'Change Today', 'Change', 'Price', 2, 'Number', 'N2'),
    ('High52Week', '52 Week High', '52W High', 'Price', 3, 'Number', 'N2'),
    ('Low52Week', '52 Week Low', '52W Low', 'Price', 4, 'Number', 'N2'),
    ('CompanyName', 'Company Name', 'Company', 'Company', 1, 'String', ''),
    ('Sector', 'Sector', 'Sector', 'Company', 2, 'String', ''),
    ('Industry', 'Industry', 'Industry', 'Company', 3, 'String', ''),
    ('Employees', 'Full Time Employees', 'Employees', 'Company', 4, 'Number', 'N0'),
    ('FiscalYearEnd', 'Fiscal Year End Month', 'FY End', 'Company', 5, 'Number', 'N0'),
    ('SharesOutstanding', 'Shares Outstanding', 'Shares', 'Shares', 1, 'Number', 'N0'),
    ('MarketCap', 'Market Capitalization', 'Market Cap', 'Shares', 2, 'Number', 'N0'),
    ('UserSharesHeld', 'Shares Held', 'Held', 'Shares', 3, 'Number', 'N0'),
    ('UserSharesHeldValue', 'Value of Shares Held', 'Held Value', 'Shares', 4, 'Number', 'N2'),
    ('UserPortfolioPercent', 'Percent of Portfolio Held', 'Portfolio %', 'Shares', 5, 'Number', 'P1'),
    ('Revenue', 'Total Revenue', 'Revenue', 'Income', 1, 'Number', 'N0'),
    ('NetIncome', 'Net Income', 'Net Income', 'Income', 2, 'Number', 'N0'),
    ('TotalAssets', 'Total Assets', 'Assets', 'Income', 3, 'Number', 'N0'),
    ('TotalLiabilities', 'Total Liabilities', 'Liabilities', 'Income', 4, 'Number', 'N0'),
    ('EPS', 'Earnings per Share', 'EPS', 'Earnings', 1, 'Number', 'N2'),
    ('EPSEstimateCurrentYear', 'EPS Estimate, Current Year', 'EPS Est CY', 'Earnings', 2, 'Number', 'N2'),
    ('EPSEstimateNextYear', 'EPS Estimate, Next Year', 'EPS Est NY', 'Earnings', 3, 'Number', 'N2'),
    ('EPSGrowth5Year', 'EPS Growth, Next 5 Years', 'EPS Gr 5Y', 'Earnings', 4, 'Number', 'P1'),
    ('EPSGrowthNextYear', 'EPS Growth, Next Year', 'EPS Gr NY', 'Earnings', 5, 'Number', 'P1'),
    ('EPSGrowthNAIC', 'EPS Growth, NAIC', 'EPS Gr NAIC', 'Earnings', 6, 'Number', 'P1'),
    ('SalesGrowthNAIC', 'Sales Growth, NAIC', 'Sales Gr NAIC', 'Earnings', 7, 'Number', 'P1'),
    ('PE', 'Price / Earnings', 'P/E', 'Earnings Ratio', 1, 'Number', 'N1'),
    ('ForwardPE', 'Price / Next Year''s Estimate', 'Fwd P/E', 'Earnings Ratio', 2, 'Number', 'N1'),
    ('PEG', 'P/E / 5 Year Growth', 'PEG', 'Earnings Ratio', 3, 'Number', 'N2'),
    ('ProfitMargin', 'Profit Margin', 'Margin', 'Ratio', 1, 'Number', 'P1'),
    ('ReturnOnEquity', 'Return on Equity', 'ROE', 'Ratio', 2, 'Number', 'P1'),
    ('DebtToAssets', 'Liabilities / Assets', 'Debt/Assets', 'Ratio', 3, 'Number', 'N2'),
    ('DividendYield', 'Dividend Yield', 'Yield', 'Ratio', 4, 'Number', 'P2'),
    ('PriceToBook', 'Price / Book', 'P/B', 'Price Ratio', 1, 'Number', 'N2'),
    ('PriceToSales', 'Market Cap / Revenue', 'P/S', 'Price Ratio', 2, 'Number', 'N2'),
    ('PercentOf52WeekHigh', 'Price / 52 Week High', '% of High', 'Price Ratio', 3, 'Number', 'P0');

-- The Summary tab's columns, in Order.
INSERT INTO SummaryDisplayValueNames (ValueName, [Order]) VALUES
    ('SecurityRank', 1),
    ('CompanyName', 2),
    ('Price', 3),
    ('PE', 4),
    ('PEG', 5),
    ('DividendYield', 6),
    ('UserSharesHeld', 7),
    ('UserSharesHeldValue', 8);

-- The data providers. URI names the page that each reads, with {Symbol} for the stock: here the
-- quote server stand-in on this machine (stubs/QuoteServer, port 8642 by its setting), and for NAIC
-- the database file NAIC.mdb that the build puts beside JSecurity.mdb, found from the folder that
-- the program starts in. XPath selects the nodes that a page's values are searched in; for MSN it
-- is the text that comes right before the rank.
INSERT INTO Providers (ProviderName, TypeName, Active, NormalCount, URI, XPath) VALUES
    ('YahooCSV', 'JSecurity.ProviderYahooCSV', 1, 4, 'http://127.0.0.1:8642/csv/{Symbol}', ''),
    ('YahooBalance', 'JSecurity.ProviderYahooBalance', 1, 4, 'http://127.0.0.1:8642/balance/{Symbol}', '//td'),
    ('YahooEstimates', 'JSecurity.ProviderYahooEstimates', 1, 2, 'http://127.0.0.1:8642/estimates/{Symbol}', '//td'),
    ('YahooKeyStats', 'JSecurity.ProviderYahooKeyStats', 1, 6, 'http://127.0.0.1:8642/keystats/{Symbol}', '//td'),
    ('YahooProfile', 'JSecurity.ProviderYahooProfile', 1, 4, 'http://127.0.0.1:8642/profile/{Symbol}', '//td'),
    ('ThomsonEarnings', 'JSecurity.ProviderThomsonEarnings', 1, 2, 'http://127.0.0.1:8642/earnings/{Symbol}', '//td'),
    ('MSN', 'JSecurity.ProviderMSN', 1, 1, 'http://127.0.0.1:8642/msn/{Symbol}', 'data-rank="'),
    ('NAIC', 'JSecurity.ProviderNAIC', 1, 1, 'NAIC.mdb', '');

-- What each provider fills: the CSV provider reads the SearchPosition-th comma-separated field,
-- the page providers the node SearchPosition places after the one containing SearchName, and NAIC
-- the Company column SearchName. Rules turn the text into the stored value.
INSERT INTO ProviderValueNames (ProviderName, ValueName, Rules, SearchName, SearchPosition, [Order]) VALUES
    ('YahooCSV', 'Price', '', '', 0, 1),
    ('YahooCSV', 'Change', '', '', 1, 2),
    ('YahooCSV', 'CompanyName', '', '', 2, 3),
    ('YahooCSV', 'EPS', '', '', 3, 4),
    ('YahooCSV', 'MarketCap', 'YahooNumber', '', 4, 5),
    ('YahooCSV', 'DividendYield', 'Blank=0,/100', '', 5, 6),
    ('YahooBalance', 'Revenue', '*1000', 'Total Revenue', 1, 1),
    ('YahooBalance', 'NetIncome', '*1000', 'Net Income', 1, 2),
    ('YahooBalance', 'TotalAssets', '*1000', 'Total Assets', 1, 3),
    ('YahooBalance', 'TotalLiabilities', '*1000', 'Total Liabilities', 1, 4),
    ('YahooEstimates', 'EPSEstimateCurrentYear', '', 'Avg. Estimate', 1, 1),
    ('YahooEstimates', 'EPSEstimateNextYear', '', 'Avg. Estimate', 2, 2),
    ('YahooKeyStats', 'PE', 'YahooNumber', 'Trailing P/E', 1, 1),
    ('YahooKeyStats', 'High52Week', 'YahooNumber', '52-Week High', 1, 2),
    ('YahooKeyStats', 'Low52Week', 'YahooNumber', '52-Week Low', 1, 3),
    ('YahooKeyStats', 'SharesOutstanding', 'YahooNumber', 'Shares Outstanding', 1, 4),
    ('YahooKeyStats', 'ProfitMargin', 'YahooNumber', 'Profit Margin', 1, 5),
    ('YahooKeyStats', 'ReturnOnEquity', 'YahooNumber', 'Return on Equity', 1, 6),
    ('YahooKeyStats', 'PriceToBook', 'YahooNumber', 'Price/Book', 1, 7),
    ('YahooProfile', 'Sector', '', 'Sector', 1, 1),
    ('YahooProfile', 'Industry', '', 'Industry', 1, 2),
    ('YahooProfile', 'Employees', '', 'Full Time Employees', 1, 3),
    ('YahooProfile', 'FiscalYearEnd', 'Month', 'Fiscal Year Ends', 1, 4),
    ('ThomsonEarnings', 'EPSGrowth5Year', '/100', 'Long Term Growth', 1, 1),
    ('ThomsonEarnings', 'EPSGrowthNextYear', '/100', 'Next Year Growth', 1, 2),
    ('MSN', 'StockScouterRank', '', '', 0, 1),
    ('NAIC', 'EPSGrowthNAIC', '/100', 'EPSGrowth', 0, 1),
    ('NAIC', 'SalesGrowthNAIC', '/100', 'SalesGrowth', 0, 2);

-- The derived values, in CalcOrder: a formula may use the results of those before it.
-- UserTotalSharesHeldValue is the total of UserSharesHeldValue over all stocks.
INSERT INTO Calculations (CalcOrder, ResultValueName, Calculation) VALUES
    (1, 'UserSharesHeldValue', 'UserSharesHeld * Price'),
    (2, 'UserPortfolioPercent', 'UserSharesHeldValue / UserTotalSharesHeldValue'),
    (3, 'ForwardPE', 'Price / EPSEstimateNextYear'),
    (4, 'PEG', 'PE / (EPSGrowth5Year * 100)'),
    (5, 'DebtToAssets', 'TotalLiabilities / TotalAssets'),
    (6, 'PriceToSales', 'MarketCap / Revenue'),
    (7, 'PercentOf52WeekHigh', 'Price / High52Week');

-- Quality rules give 1 (good), 0 or -1 (poor); the weights total 100 %, so that SecurityRank,
-- 50 times one more than the weighted sum, stays between 0 and 100. SecurityRank's own rule has
-- no weight.
UPDATE SecurityValueNames SET QualityRule = 'PE < 15 ? 1 : (PE < 25 ? 0 : -1)', QualityWeight = 0.15 WHERE ValueName = 'PE';
UPDATE SecurityValueNames SET QualityRule = 'PEG < 1 ? 1 : (PEG < 2 ? 0 : -1)', QualityWeight = 0.15 WHERE ValueName = 'PEG';
UPDATE SecurityValueNames SET QualityRule = 'EPSGrowth5Year > 0.1 ? 1 : (EPSGrowth5Year > 0.05 ? 0 : -1)', QualityWeight = 0.15 WHERE ValueName = 'EPSGrowth5Year';
UPDATE SecurityValueNames SET QualityRule = 'ReturnOnEquity > 0.2 ? 1 : (ReturnOnEquity > 0.1 ? 0 : -1)', QualityWeight = 0.15 WHERE ValueName = 'ReturnOnEquity';
UPDATE SecurityValueNames SET QualityRule = 'ProfitMargin > 0.15 ? 1 : (ProfitMargin > 0.05 ? 0 : -1)', QualityWeight = 0.1 WHERE ValueName = 'ProfitMargin';
UPDATE SecurityValueNames SET QualityRule = 'DebtToAssets < 0.5 ? 1 : (DebtToAssets < 0.8 ? 0 : -1)', QualityWeight = 0.1 WHERE ValueName = 'DebtToAssets';
UPDATE SecurityValueNames SET QualityRule = 'DividendYield > 0.03 ? 1 : (DividendYield > 0.01 ? 0 : -1)', QualityWeight = 0.1 WHERE ValueName = 'DividendYield';
UPDATE SecurityValueNames SET QualityRule = 'StockScouterRank >= 7 ? 1 : (StockScouterRank >= 4 ? 0 : -1)', QualityWeight = 0.1 WHERE ValueName = 'StockScouterRank';
UPDATE SecurityValueNames SET QualityRule = 'SecurityRank >= 60 ? 1 : (SecurityRank >= 40 ? 0 : -1)' WHERE ValueName = 'SecurityRank';
