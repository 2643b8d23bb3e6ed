-- Tables of SOLLAZA.db that the program reads and writes but no form creates.
-- Schema.Apply runs this file at start: missing tables are made, existing ones are kept.
-- Dates are dd-MM-yyyy text unless noted; amounts are numbers.

-- Configuration
CREATE TABLE IF NOT EXISTS BOnamesck (
    [Facility ID] TEXT PRIMARY KEY,
    [Name of the BO] TEXT,
    [Office Type] TEXT,
    [IPPB Dep] REAL,
    [IPPB Wdl] REAL,
    [Report Date] TEXT
);

CREATE TABLE IF NOT EXISTS SystemConfig (
    [Key] TEXT PRIMARY KEY,
    [Value] TEXT
);

CREATE TABLE IF NOT EXISTS SystemConfig1 (
    [Key] TEXT PRIMARY KEY,
    [Value] TEXT
);

CREATE TABLE IF NOT EXISTS OfficeMaster (
    fid TEXT,
    facilitydesc TEXT,
    ftype TEXT,
    pincode TEXT
);

-- Placeholder offices, put in only while OfficeMaster is empty (a new SOLLAZA.db): one sample pincode
-- with one SO and three BOs, so that Office Configuration's Fetch works on a new install.
-- An office replaces them with its own rows (see README).
INSERT INTO OfficeMaster (fid, facilitydesc, ftype, pincode)
SELECT * FROM (VALUES
    ('PO12345600000', 'Sample SO', 'SO', '123456'),
    ('BO12345600001', 'Sample One BO', 'BO', '123456'),
    ('BO12345600002', 'Sample Two BO', 'BO', '123456'),
    ('BO12345600003', 'Sample Three BO', 'BO', '123456'))
WHERE NOT EXISTS (SELECT 1 FROM OfficeMaster);

-- Vouchers
CREATE TABLE IF NOT EXISTS BOTrans (
    [SNo] INTEGER,
    [Type] TEXT,
    [Account No] TEXT,
    [Scheme] TEXT,
    [Tran ID] TEXT,
    [Value Date] TEXT,
    [BO ID] TEXT,
    [Deposit] REAL,
    [Wdl] REAL,
    [Trans Type] TEXT,
    [DI] REAL,
    [Rebate] REAL
);

CREATE TABLE IF NOT EXISTS BOTranstemp (
    [SNo] INTEGER,
    [Type] TEXT,
    [Account No] TEXT,
    [Scheme] TEXT,
    [Tran ID] TEXT,
    [Value Date] TEXT,
    [BO ID] TEXT,
    [Deposit] REAL,
    [Wdl] REAL,
    [Trans Type] TEXT,
    [DI] REAL,
    [Rebate] REAL
);

CREATE TABLE IF NOT EXISTS SOTranstemp (
    SNo INTEGER,
    [Account No] TEXT,
    Scheme TEXT,
    [Tran ID] TEXT,
    [Value Date] TEXT,
    Tvaluedate TEXT,
    Remarks TEXT,
    C1 INTEGER,
    C2 INTEGER,
    C3 INTEGER,
    Deposit INTEGER,
    W1 INTEGER,
    W2 INTEGER,
    W3 INTEGER,
    Wdl INTEGER,
    [Trans Type] TEXT,
    DI INTEGER,
    Rebate INTEGER,
    RDI INTEGER,
    T1 INTEGER,
    T2 INTEGER
);

-- SOTrans1 is filled from SOTrans with SELECT *, so both keep these columns in this order.
CREATE TABLE IF NOT EXISTS SOTrans (
    SNo INTEGER,
    [Account No] TEXT,
    Scheme TEXT,
    [Tran ID] TEXT,
    [Value Date] TEXT,
    Remarks TEXT,
    Deposit INTEGER,
    Wdl INTEGER,
    [Trans Type] TEXT,
    DI INTEGER,
    Rebate INTEGER,
    RDI INTEGER,
    T1 INTEGER,
    T2 INTEGER,
    Tvaluedate TEXT
);

CREATE TABLE IF NOT EXISTS SOTrans1 (
    SNo INTEGER,
    [Account No] TEXT,
    Scheme TEXT,
    [Tran ID] TEXT,
    [Value Date] TEXT,
    Remarks TEXT,
    Deposit INTEGER,
    Wdl INTEGER,
    [Trans Type] TEXT,
    DI INTEGER,
    Rebate INTEGER,
    RDI INTEGER,
    T1 INTEGER,
    T2 INTEGER,
    Tvaluedate TEXT
);

CREATE TABLE IF NOT EXISTS OMM (
    OMNo TEXT,
    AcctNo TEXT,
    [Tran ID] TEXT,
    [Value Date] TEXT,
    [Office ID] TEXT,
    Designation TEXT,
    Deposit REAL,
    Wdl REAL,
    [Trans Type] TEXT,
    [Office Name] TEXT
);

CREATE TABLE IF NOT EXISTS OMMN (
    OMNo TEXT,
    AcctNo TEXT,
    [Tran ID] TEXT,
    [Value Date] TEXT,
    [Office ID] TEXT,
    Designation TEXT,
    Deposit REAL,
    Wdl REAL,
    [Trans Type] TEXT,
    [Office Name] TEXT,
    BAT REAL
);

-- Interest posting
-- Empty until the working year is saved: SplEB then rebuilds it with its FY_yyyy_yyyy columns.
CREATE TABLE IF NOT EXISTS MasterTable (
    [AccountNo] TEXT,
    [BOName] TEXT,
    [Scheme] TEXT,
    [Status] TEXT DEFAULT 'ACTIVE',
    [Name] TEXT,
    [Address] TEXT,
    [BAT] TEXT,
    [MDLT] TEXT,
    PRIMARY KEY([AccountNo])
);

CREATE TABLE IF NOT EXISTS TempAccounts (
    AccountNo TEXT,
    Scheme TEXT,
    BOName TEXT,
    Name TEXT,
    Address TEXT,
    BAT TEXT,
    MDLT TEXT
);

CREATE TABLE IF NOT EXISTS TempTrans (
    AccountNo TEXT PRIMARY KEY,
    [No of Trans in this FY] INTEGER,
    DLT TEXT,
    Amount REAL,
    BOName TEXT,
    Name TEXT,
    Address TEXT,
    BAT TEXT,
    MDLT TEXT
);

-- Its first row only carries LRStatus, the date letters were last generated.
CREATE TABLE IF NOT EXISTS SplErrorBook (
    BOName TEXT,
    AccountNo TEXT,
    DLT TEXT,
    [Date of Call] TEXT,
    [RL NO sent to Depositor] TEXT,
    [SOLLAZA Sign] TEXT,
    [Date Receipt of PB] TEXT,
    [SOLLAZA_Sign] TEXT,
    LRStatus TEXT
);

CREATE TABLE IF NOT EXISTS TempInt (
    [AccountNo] TEXT,
    [Date of Receipt] TEXT,
    [Status] TEXT
);

-- High value withdrawals
CREATE TABLE IF NOT EXISTS [Last Balance] (
    [S.NO] INTEGER,
    [Acc no] TEXT,
    [Name] TEXT,
    [CIF Id] TEXT,
    [Address] TEXT,
    [BAT] REAL,
    [DLT] TEXT,
    [Status] TEXT,
    [BO Name] TEXT
);

CREATE TABLE IF NOT EXISTS BOHVWTemp (
    [SlNo] INTEGER,
    [Account Number] TEXT,
    [Date of Transaction] TEXT,
    [Amount of Transaction] INTEGER,
    [BO ID] TEXT,
    [Name of the BO] TEXT,
    [Transaction ID] TEXT,
    [Name of the Depositor] TEXT,
    [Address] TEXT,
    [T2] TEXT,
    [T3] TEXT
);

-- A transaction already memoed is skipped (INSERT OR IGNORE) when its report is imported again.
CREATE TABLE IF NOT EXISTS BOHVW (
    [SlNo] INTEGER,
    [Memo No] TEXT,
    [Memo Year] TEXT,
    [Account Number] TEXT,
    [Date of Transaction] TEXT,
    [Amount of Transaction] TEXT,
    [Transaction ID] TEXT,
    [Name of the Depositor] TEXT,
    [Address] TEXT,
    [Name of the BO] TEXT,
    [Date of Memo] TEXT,
    [From] TEXT,
    [To] TEXT,
    [Received back on] TEXT,
    [Result of Verification] TEXT,
    [Reminder1] TEXT,
    [Reminder2] TEXT,
    [Sign of SOLLAZA] TEXT,
    UNIQUE([Account Number], [Date of Transaction], [Transaction ID])
);

CREATE TABLE IF NOT EXISTS TempAddress (
    AccountNo TEXT PRIMARY KEY,
    Name TEXT,
    Address TEXT
);

-- Registers and stock; Date1 is yyyy-MM-dd
CREATE TABLE IF NOT EXISTS BOPR (
    PRType TEXT,
    BOName TEXT,
    Date TEXT,
    Date1 TEXT,
    PRNo INTEGER,
    BookNo INTEGER,
    Remarks TEXT
);

CREATE TABLE IF NOT EXISTS BOPRC (
    PRType TEXT,
    BOName TEXT,
    BookNo INTEGER,
    PRNo INTEGER,
    Remarks TEXT
);

CREATE TABLE IF NOT EXISTS Pbstock (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    SNo INTEGER,
    Date TEXT,
    Date1 TEXT,
    NewAccount TEXT,
    FreshPB TEXT,
    Scheme TEXT,
    AccType TEXT,
    OfficeName TEXT,
    Receipt INTEGER,
    Balance INTEGER
);

CREATE TABLE IF NOT EXISTS Pbstock1 (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    SNo INTEGER,
    Date TEXT,
    Date1 TEXT,
    NewAccount TEXT,
    FreshPB TEXT,
    Scheme TEXT,
    AccType TEXT,
    OfficeName TEXT,
    Receipt INTEGER,
    Balance INTEGER
);
