-- Schema of the SQL Server database, for its stand-in: MariaDB with sql_mode=MSSQL and
-- lower_case_table_names=1 (stubs/sqlserver/start loads it). SQL Server schemas are databases:
-- the tables live in `dbo`; AccountGroupBLB and TaxCodeBO hold the procedures called under
-- those schema names. Every load starts from empty databases.

DROP DATABASE IF EXISTS dbo;
DROP DATABASE IF EXISTS AccountGroupBLB;
DROP DATABASE IF EXISTS TaxCodeBO;
CREATE DATABASE dbo;
CREATE DATABASE AccountGroupBLB;
CREATE DATABASE TaxCodeBO;
USE dbo;

-- Tables, one per business object, columns from its field maps.

CREATE TABLE [Account] (
    [AccountGroup] VARCHAR(1) NOT NULL,
    [AccountCode] VARCHAR(15) NOT NULL,
    [Description] VARCHAR(40),
    [DefaultBusinessPercent] FLOAT,
    [InsUser] VARCHAR(20), [InsDate] DATETIME, [UpdUser] VARCHAR(20), [UpdDate] DATETIME,
    PRIMARY KEY ([AccountGroup], [AccountCode]));

CREATE TABLE [AccountGroup] (
    [AccountGroup] VARCHAR(1) NOT NULL PRIMARY KEY,
    [Description] VARCHAR(50),
    [Input] TINYINT(1),
    [Output] TINYINT(1),
    [InsUser] VARCHAR(20), [InsDate] DATETIME, [UpdUser] VARCHAR(20), [UpdDate] DATETIME);

CREATE TABLE [ActivityStatement] (
    [PeriodOption] SMALLINT NOT NULL,
    [PeriodStart] DATETIME NOT NULL,
    [PeriodEnd] DATETIME NOT NULL,
    [Lodged] TINYINT(1),
    [G1] DOUBLE, [G2] DOUBLE, [G3] DOUBLE, [G4] DOUBLE, [G5] DOUBLE,
    [G6] DOUBLE, [G7] DOUBLE, [G8] DOUBLE, [G9] DOUBLE, [G10] DOUBLE,
    [G11] DOUBLE, [G12] DOUBLE, [G13] DOUBLE, [G14] DOUBLE, [G15] DOUBLE,
    [G16] DOUBLE, [G17] DOUBLE, [G18] DOUBLE, [G19] DOUBLE, [G20] DOUBLE,
    PRIMARY KEY ([PeriodOption], [PeriodStart], [PeriodEnd]));

CREATE TABLE [Customer] (
    [CustomerID] INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    [CustomerName] VARCHAR(40),
    [ContactName] VARCHAR(30),
    [ContactTitle] VARCHAR(50),
    [Address] VARCHAR(60),
    [City] VARCHAR(20),
    [State] VARCHAR(15),
    [PostCode] VARCHAR(10),
    [Phone1] VARCHAR(24),
    [Phone2] VARCHAR(24),
    [Fax] VARCHAR(24),
    [Notes] VARCHAR(255),
    [Terms] SMALLINT,
    [TaxCode] VARCHAR(3),
    [InsUser] VARCHAR(10), [InsDate] DATETIME, [UpdUser] VARCHAR(10), [UpdDate] DATETIME);

CREATE TABLE [DatabaseControl] (
    [DatabaseVersion] FLOAT,
    [DatabaseVersionName] VARCHAR(50),
    [ReleaseDate] DATETIME);

CREATE TABLE [InvoiceBatchTransaction] (
    [TransactionID] INT,
    [Quantity] DOUBLE,
    [UnitPrice] DOUBLE,
    [Description] VARCHAR(100),
    [ExtendedAmount] DOUBLE);

-- PeriodType is not in PeriodBO's maps: 0 month, 1 quarter, 2 year (PeriodBO.FenlaBexPeriodTypes).
CREATE TABLE [Period] (
    [ID] SMALLINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    [PeriodNumber] SMALLINT,
    [PeriodName] VARCHAR(50),
    [Comment] VARCHAR(50),
    [PeriodType] SMALLINT,
    [InsUser] VARCHAR(20), [InsDate] DATETIME, [UpdUser] VARCHAR(20), [UpdDate] DATETIME);

-- The saved period selection (SelectionBO), one row with ID 1.
CREATE TABLE [Selection] (
    [ID] INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    [PeriodOption] SMALLINT,
    [PeriodMonthNumber] SMALLINT,
    [PeriodMonthStart] DATETIME,
    [PeriodMonthEnd] DATETIME,
    [PeriodQuarterNumber] SMALLINT,
    [PeriodQuarterStart] DATETIME,
    [PeriodQuarterEnd] DATETIME,
    [PeriodEndFinYear] DATETIME,
    [CurrentTaxYear] SMALLINT,
    [PeriodStart] DATETIME,
    [PeriodEnd] DATETIME,
    [DateFilterFrom] DATETIME,
    [DateFilterTo] DATETIME,
    [LastBackupDate] DATETIME,
    [LastBackupFilePath] VARCHAR(255));

CREATE TABLE [Settings] (
    [ID] INT NOT NULL PRIMARY KEY,
    [CompanyName] VARCHAR(100),
    [ABN] VARCHAR(100),
    [ACN] VARCHAR(100),
    [DefaultAccTypeExpense] VARCHAR(100),
    [DefaultAccTypeIncome] VARCHAR(100),
    [DefaultTaxCode] VARCHAR(100),
    [DefaultAccInvoice] VARCHAR(100),
    [CompanyStreet] VARCHAR(100),
    [CompanyCity] VARCHAR(100),
    [CompanyState] VARCHAR(100),
    [CompanyPostCode] VARCHAR(100),
    [CompanyCountry] VARCHAR(100));

CREATE TABLE [TaxCode] (
    [TaxCode] VARCHAR(3) NOT NULL PRIMARY KEY,
    [TaxDescription] VARCHAR(50),
    [TaxPercent] FLOAT,
    [InsUser] VARCHAR(20), [InsDate] DATETIME, [UpdUser] VARCHAR(20), [UpdDate] DATETIME);

CREATE TABLE [TaxYear] (
    [TaxYear] SMALLINT NOT NULL PRIMARY KEY,
    [TaxYearDesc] VARCHAR(50),
    [StartDate] DATETIME,
    [EndDate] DATETIME,
    [InsUser] VARCHAR(20), [InsDate] DATETIME, [UpdUser] VARCHAR(20), [UpdDate] DATETIME);

-- The one transactions table (TransactionBO, TransactionSplitBO). A split transaction's lines
-- carry its TransactionID in ParentId. The key is generated when an insert leaves it out.
CREATE TABLE [Transaction] (
    [TransactionID] INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    [ParentId] INT,
    [RecordType] VARCHAR(1),
    [TransactionDate] DATETIME,
    [AccountGroup] VARCHAR(1),
    [AccountCode] VARCHAR(15),
    [TransactionDesc] VARCHAR(50),
    [Ref] VARCHAR(50),
    [InvoiceNumber] VARCHAR(6),
    [InvoiceDate] DATETIME,
    [CustomerID] INT,
    [CustomerName] VARCHAR(40),
    [ContactName] VARCHAR(30),
    [ContactTitle] VARCHAR(50),
    [Address] VARCHAR(60),
    [City] VARCHAR(20),
    [State] VARCHAR(15),
    [PostCode] VARCHAR(10),
    [Capital] TINYINT(1),
    [Export] TINYINT(1),
    [SplitTotalAmt] DOUBLE,
    [GrossAmt] DOUBLE,
    [GrossAmtBusiness] DOUBLE,
    [GrossAmtPrivate] DOUBLE,
    [BusinessPercent] DOUBLE,
    [TaxCode] VARCHAR(3),
    [TaxPercent] DOUBLE,
    [TaxAmt] DOUBLE,
    [TaxAmtPrivate] DOUBLE,
    [TaxAmtBusiness] DOUBLE,
    [NetAmtPrivate] DOUBLE,
    [NetAmtBusiness] DOUBLE,
    [NetAmt] DOUBLE,
    [Notes] VARCHAR(255),
    [ItemCode] VARCHAR(15),
    [Qty] DOUBLE,
    [UnitPrice] DOUBLE,
    [InsUser] VARCHAR(20), [InsDate] DATETIME, [UpdUser] VARCHAR(20), [UpdDate] DATETIME);

-- The user's preferences; its one row gives the defaults of a first run.
CREATE TABLE [UserSettings] (
    [ID] INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    [BackupOnExit] TINYINT(1),
    [InvoiceMsgDisable] TINYINT(1),
    [UseAccountNames] TINYINT(1));

-- Tables that the activity statement's SQL reads and no business object writes.
CREATE TABLE [RecordCodes] (
    [Code] VARCHAR(1) NOT NULL PRIMARY KEY,
    [RecordType] VARCHAR(1),
    [Description] VARCHAR(50),
    [Deleted] DATETIME);

-- Calendar of the program's setup data: the period (PeriodEnd) and BAS payment window
-- (PaymentFrom..PaymentTo) of each day PeriodKey. Shipped empty.
CREATE TABLE [Periods] (
    [PeriodKey] DATETIME,
    [PeriodEnd] DATETIME,
    [PaymentFrom] DATETIME,
    [PaymentTo] DATETIME);

-- Views: the names under which the given SQL reads the same rows.

CREATE VIEW [TransactionBO] AS SELECT * FROM [Transaction];

-- A split transaction's amount is that of its lines: the transaction that has lines is left out.
CREATE VIEW [Transactions] AS
SELECT t.*, t.[GrossAmt] AS [Amount], t.[RecordType] AS [RecordCode] FROM [Transaction] t
WHERE NOT EXISTS (SELECT 1 FROM [Transaction] c WHERE c.[ParentId] = t.[TransactionID]);

-- A code with no rate is tax free.
CREATE VIEW [TaxCodes] AS
SELECT [TaxCode] AS [Code], [TaxDescription] AS [Description], [TaxPercent],
       CASE WHEN COALESCE([TaxPercent], 0) = 0 THEN 1 ELSE 0 END AS [TaxFree],
       NULL AS [Deleted]
FROM [TaxCode];

CREATE VIEW [TransactionSearch] AS
SELECT t.*, a.[Description] AS [AccountDesc], g.[Description] AS [AccountGroupDesc],
       COALESCE((SELECT SUM(c.[GrossAmt]) FROM [Transaction] c WHERE c.[ParentId] = t.[TransactionID]),
                t.[GrossAmt]) AS [GrossAndSplitAmt]
FROM [Transaction] t
LEFT JOIN [Account] a ON a.[AccountGroup] = t.[AccountGroup] AND a.[AccountCode] = t.[AccountCode]
LEFT JOIN [AccountGroup] g ON g.[AccountGroup] = t.[AccountGroup];

CREATE VIEW [xx_SHD_TransactionDetails] AS
SELECT t.*, COALESCE(g.[Description], '') AS [AccountGoupDesc],
       COALESCE(a.[Description], '') AS [AccountDesc], COALESCE(x.[TaxDescription], '') AS [TaxDescription]
FROM [Transaction] t
LEFT JOIN [Account] a ON a.[AccountGroup] = t.[AccountGroup] AND a.[AccountCode] = t.[AccountCode]
LEFT JOIN [AccountGroup] g ON g.[AccountGroup] = t.[AccountGroup]
LEFT JOIN [TaxCode] x ON x.[TaxCode] = t.[TaxCode];

-- The statements whose period lies in the saved selection, with the company's header.
CREATE VIEW [tmp_ActivityStatementReport] AS
SELECT a.*, s.[CompanyName], s.[ABN], s.[ACN], sel.[CurrentTaxYear]
FROM [ActivityStatement] a
JOIN [Selection] sel ON a.[PeriodStart] >= sel.[PeriodStart] AND a.[PeriodEnd] <= sel.[PeriodEnd]
LEFT JOIN [Settings] s ON s.[ID] = (SELECT MIN([ID]) FROM [Settings]);

-- Stored procedures.

CREATE PROCEDURE dbo.GATEKEEPER_f_TaxYear_Sel_DDL()
    SELECT * FROM dbo.[TaxYear] ORDER BY [TaxYear] DESC;

CREATE PROCEDURE dbo.Selection_SelectAll()
    SELECT * FROM dbo.[Selection] ORDER BY [ID];

CREATE PROCEDURE AccountGroupBLB.GetAllSprocFieldsList()
    SELECT * FROM dbo.[AccountGroup] ORDER BY [AccountGroup];

CREATE PROCEDURE TaxCodeBO.FillAll()
    SELECT * FROM dbo.[TaxCode] ORDER BY [TaxCode];

-- Data.

INSERT INTO [DatabaseControl] VALUES (1, 'Version 1.0', '2024-07-01');

INSERT INTO [UserSettings] VALUES (1, 0, 0, 0);

INSERT INTO [RecordCodes] VALUES
    ('I', 'I', 'Income', NULL), ('O', 'O', 'Expenses', NULL), ('P', 'P', 'Unpaid Invoices', NULL);

-- The periods that SelectionBO offers: calendar months 1-12, quarters 1-4 of the tax year
-- (1 = Jul-Sep ... 4 = Apr-Jun), and the tax year.
INSERT INTO [Period] ([ID], [PeriodNumber], [PeriodName], [PeriodType]) VALUES
    (1, 1, 'January', 0), (2, 2, 'February', 0), (3, 3, 'March', 0), (4, 4, 'April', 0),
    (5, 5, 'May', 0), (6, 6, 'June', 0), (7, 7, 'July', 0), (8, 8, 'August', 0),
    (9, 9, 'September', 0), (10, 10, 'October', 0), (11, 11, 'November', 0), (12, 12, 'December', 0),
    (13, 1, 'Quarter 1 (Jul - Sep)', 1), (14, 2, 'Quarter 2 (Oct - Dec)', 1),
    (15, 3, 'Quarter 3 (Jan - Mar)', 1), (16, 4, 'Quarter 4 (Apr - Jun)', 1),
    (17, 1, 'Tax year (Jul - Jun)', 2);
