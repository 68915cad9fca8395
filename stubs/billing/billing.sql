-- Stand-in for the billing application's database (the "Billing DB" that Agent2015, AgentAlertDll2015
-- and AgentService2015 read through cnGlobal). The real database belongs to another program and is
-- not available here; this script builds an SQLite file with only the tables and columns this code
-- reads or writes, and a small set of sample rows whose dates are relative to today.
-- Run with Debian's sqlite3:  sqlite3 Sample.mdb < billing.sql   (or use make-billing-db.sh).
-- Storage conventions shared with the OleDb-on-SQLite replacement: dates as text
-- 'yyyy-MM-dd HH:mm:ss' in DATETIME columns (00:00:00 for date-only values), yes/no as -1/0 in BIT
-- columns, text columns COLLATE NOCASE, numbers INTEGER / DOUBLE / CURRENCY.

PRAGMA foreign_keys = OFF;
BEGIN TRANSACTION;

-- ---------------------------------------------------------------------------------------------
-- Version, company, settings, licences, users, security
-- ---------------------------------------------------------------------------------------------

CREATE TABLE Miscellaneous ( -- stand-in for the billing application's database: version check
    VersionNum VARCHAR(10) COLLATE NOCASE
);

CREATE TABLE Company (
    CoName VARCHAR(100) COLLATE NOCASE,
    CoAddress VARCHAR(100) COLLATE NOCASE,
    CoCity VARCHAR(50) COLLATE NOCASE,
    CoState VARCHAR(50) COLLATE NOCASE,
    CoZip VARCHAR(20) COLLATE NOCASE,
    CoPhone VARCHAR(30) COLLATE NOCASE,
    CoFax VARCHAR(30) COLLATE NOCASE,
    CoFYBeginDate DATETIME
);

-- Settings: ParamName is SECTION_KEY, e.g. MISC_DECIMAL_PLACES; gf_GetSettings(conn, "WEEK",
-- "WEEKBEGINDAY") reads ParamName 'WEEK_WEEKBEGINDAY'.
CREATE TABLE BQSTable (
    ParamName VARCHAR(100) COLLATE NOCASE PRIMARY KEY,
    ParamValue TEXT COLLATE NOCASE
);

CREATE TABLE BQLicense (
    ProductCode VARCHAR(20) COLLATE NOCASE PRIMARY KEY,
    LicKey VARCHAR(100) COLLATE NOCASE,
    NumofUsers INTEGER,
    LastUpdated DATETIME
);

-- Types as in the code's own CREATE TABLE WebUsers (mdlMain.vb); ProductID is read by frmLogin.
CREATE TABLE WebUsers (
    EmployeeID VARCHAR(15) COLLATE NOCASE NOT NULL,
    Misc1 VARCHAR(50) COLLATE NOCASE,
    ProductID VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE BQUsers (
    EmployeeID VARCHAR(15) COLLATE NOCASE NOT NULL,
    Misc1 VARCHAR(50) COLLATE NOCASE
);

-- Settings = "<encrypted password>|<flag>|<flag>|..."; no row for SUPERVISOR means security is off.
CREATE TABLE SecurityTable (
    ModuleID INTEGER NOT NULL,
    EmployeeID VARCHAR(15) COLLATE NOCASE NOT NULL,
    Settings TEXT COLLATE NOCASE,
    PRIMARY KEY (ModuleID, EmployeeID)
);

CREATE TABLE CustomLabel (
    cTableName VARCHAR(50) COLLATE NOCASE,
    cFieldName VARCHAR(50) COLLATE NOCASE,
    cFieldCaption VARCHAR(100) COLLATE NOCASE,
    cFieldMask VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE ReportList (
    ReportID INTEGER PRIMARY KEY,
    ReportName VARCHAR(100) COLLATE NOCASE,
    ReportFileName VARCHAR(255) COLLATE NOCASE
);

-- An employee listed for a report may not run it (repDeclarations_2015.vb).
CREATE TABLE ReportControl (
    ReportID INTEGER,
    EmployeeID VARCHAR(15) COLLATE NOCASE
);

-- ---------------------------------------------------------------------------------------------
-- Employees, groups, clients, projects, codes
-- ---------------------------------------------------------------------------------------------

CREATE TABLE Employee (
    EmployeeID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    EmpLName VARCHAR(50) COLLATE NOCASE,
    EmpFName VARCHAR(50) COLLATE NOCASE,
    EmpMI VARCHAR(5) COLLATE NOCASE,
    EmpTitle VARCHAR(50) COLLATE NOCASE,
    EmpEmail VARCHAR(100) COLLATE NOCASE,
    EmpManager VARCHAR(15) COLLATE NOCASE,
    EmpDepartment VARCHAR(50) COLLATE NOCASE,
    LoginID VARCHAR(50) COLLATE NOCASE,
    Status VARCHAR(20) COLLATE NOCASE,
    IsSub SMALLINT DEFAULT 0,
    EmpSick DOUBLE,
    EmpVac DOUBLE,
    EmpHol DOUBLE,
    EmpDateHired DATETIME,
    EmpOther1 VARCHAR(50) COLLATE NOCASE,
    EmpOther2 VARCHAR(50) COLLATE NOCASE,
    EmpOther3 VARCHAR(50) COLLATE NOCASE,
    EmpOther4 VARCHAR(50) COLLATE NOCASE,
    EmpOther5 VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE EmployeeGroup (
    EGID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    EGName VARCHAR(50) COLLATE NOCASE,
    IsVendorGroup BIT DEFAULT 0
);

CREATE TABLE EmployeeGroupDetail (
    EGID VARCHAR(15) COLLATE NOCASE,
    EmployeeID VARCHAR(15) COLLATE NOCASE
);

-- ControlType 1 = project, 2 = activity, 3 = expense code.
CREATE TABLE EmployeeControl (
    EmployeeID VARCHAR(15) COLLATE NOCASE,
    ControlID VARCHAR(50) COLLATE NOCASE,
    ControlType INTEGER
);

CREATE TABLE Client (
    ClientID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    ClientCompany VARCHAR(100) COLLATE NOCASE,
    ClientZip VARCHAR(20) COLLATE NOCASE,
    ClientEmail VARCHAR(100) COLLATE NOCASE,
    Status VARCHAR(20) COLLATE NOCASE,
    ClientOther1 VARCHAR(50) COLLATE NOCASE,
    ClientOther2 VARCHAR(50) COLLATE NOCASE,
    ClientOther3 VARCHAR(50) COLLATE NOCASE,
    ClientOther4 VARCHAR(50) COLLATE NOCASE,
    ClientOther5 VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE ClientGroup (
    CGID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    CGName VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE ClientGroupDetail (
    CGID VARCHAR(15) COLLATE NOCASE,
    ClientID VARCHAR(15) COLLATE NOCASE
);

CREATE TABLE Project (
    ProjectID VARCHAR(30) COLLATE NOCASE PRIMARY KEY,
    ClientID VARCHAR(15) COLLATE NOCASE,
    ProjectName VARCHAR(100) COLLATE NOCASE,
    ProjectStatus VARCHAR(20) COLLATE NOCASE,
    ProjectConType VARCHAR(30) COLLATE NOCASE,
    ParentProjectID VARCHAR(30) COLLATE NOCASE,
    EmployeeID VARCHAR(15) COLLATE NOCASE,
    ProjectIsPhase BIT DEFAULT 0,
    ProjectOther1 VARCHAR(50) COLLATE NOCASE,
    ProjectOther2 VARCHAR(50) COLLATE NOCASE,
    ProjectOther3 VARCHAR(50) COLLATE NOCASE,
    ProjectOther4 VARCHAR(50) COLLATE NOCASE,
    ProjectOther5 VARCHAR(50) COLLATE NOCASE,
    ProjectOther6 VARCHAR(50) COLLATE NOCASE,
    ProjectOther7 VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE ProjectGroup (
    PGID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    PGName VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE ProjectGroupDetail (
    PGID VARCHAR(15) COLLATE NOCASE,
    ProjectID VARCHAR(30) COLLATE NOCASE
);

CREATE TABLE EmployeeProjectData (
    Priority INTEGER
);

CREATE TABLE Activity (
    ActivityID VARCHAR(30) COLLATE NOCASE PRIMARY KEY,
    ActivityDescription VARCHAR(100) COLLATE NOCASE,
    ActivityBillable BIT DEFAULT 0,
    IsInActive BIT DEFAULT 0
);

CREATE TABLE ActivityGroup (
    AGID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    AGDesc VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE ActivityGroupDetail (
    AGID VARCHAR(15) COLLATE NOCASE,
    ActivityID VARCHAR(30) COLLATE NOCASE
);

-- ExpType 0 = other charge, 1 = inventory, 2 = non-inventory.
CREATE TABLE Expense (
    ExpID VARCHAR(30) COLLATE NOCASE PRIMARY KEY,
    ExpDescription VARCHAR(100) COLLATE NOCASE,
    ExpBillable BIT DEFAULT 0,
    IsInActive BIT DEFAULT 0,
    ExpType INTEGER
);

CREATE TABLE ExpenseGroup (
    XGID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    XGName VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE ExpenseGroupDetail (
    XGID VARCHAR(15) COLLATE NOCASE,
    ExpID VARCHAR(30) COLLATE NOCASE
);

CREATE TABLE Budget (
    BudgetID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    BudgetGroupDesc VARCHAR(100) COLLATE NOCASE
);

CREATE TABLE ClassList (
    ClassName VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE FeeSchedule (
    FSID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    FSName VARCHAR(50) COLLATE NOCASE,
    Status VARCHAR(20) COLLATE NOCASE
);

CREATE TABLE FeeScheduleExp (
    FSExpID VARCHAR(15) COLLATE NOCASE PRIMARY KEY,
    FSName VARCHAR(50) COLLATE NOCASE,
    Status VARCHAR(20) COLLATE NOCASE
);

-- ---------------------------------------------------------------------------------------------
-- Time and expense
-- ---------------------------------------------------------------------------------------------

-- ApprovalStatus 0 = no status, 1 = submitted, 2 = approved, 3 = forwarded, 4 = rejected.
-- TEBillRate and TECostRate are read through the TimeExpense view.
CREATE TABLE TimeEntry (
    EmployeeID VARCHAR(15) COLLATE NOCASE,
    ProjectID VARCHAR(30) COLLATE NOCASE,
    ActivityID VARCHAR(30) COLLATE NOCASE,
    TEDate DATETIME,
    AHours DOUBLE,
    TEHours DOUBLE,
    ApprovalStatus INTEGER DEFAULT 0,
    TEPosted BIT DEFAULT 0,
    TEBill BIT DEFAULT 0,
    TEBillStatus VARCHAR(1) COLLATE NOCASE,
    TECompTime BIT DEFAULT 0,
    TEOT BIT DEFAULT 0,
    TEXtraWork BIT DEFAULT 0,
    TEMemoExists BIT DEFAULT 0,
    TEFlag1 BIT DEFAULT 0,
    TEFlag2 BIT DEFAULT 0,
    TEFlag3 BIT DEFAULT 0,
    TEBillRate CURRENCY,
    TECostRate CURRENCY,
    Other1 VARCHAR(50) COLLATE NOCASE,
    Other2 VARCHAR(50) COLLATE NOCASE,
    Other3 VARCHAR(50) COLLATE NOCASE,
    Other4 VARCHAR(50) COLLATE NOCASE,
    Other5 VARCHAR(50) COLLATE NOCASE,
    Other6 VARCHAR(50) COLLATE NOCASE
);

-- ELPaid is -1 or 1 when paid. ELBilled 'P' = billed. ApprovalStatus is read through TimeExpense.
CREATE TABLE ExpenseLog (
    EmployeeID VARCHAR(15) COLLATE NOCASE,
    ProjectID VARCHAR(30) COLLATE NOCASE,
    ELDate DATETIME,
    ELCost CURRENCY,
    ELUnits DOUBLE,
    Reimbursable BIT DEFAULT 0,
    ELBillable BIT DEFAULT 0,
    ELPosted BIT DEFAULT 0,
    ELPaid BIT DEFAULT 0,
    ELBilled VARCHAR(1) COLLATE NOCASE,
    ExpType INTEGER,
    IsProduct BIT DEFAULT 0,
    ELFlag1 BIT DEFAULT 0,
    ELFlag2 BIT DEFAULT 0,
    ELFlag3 BIT DEFAULT 0,
    ApprovalStatus INTEGER DEFAULT 0,
    Other1 VARCHAR(50) COLLATE NOCASE,
    Other2 VARCHAR(50) COLLATE NOCASE,
    Other3 VARCHAR(50) COLLATE NOCASE,
    Other4 VARCHAR(50) COLLATE NOCASE,
    Other5 VARCHAR(50) COLLATE NOCASE,
    Other6 VARCHAR(50) COLLATE NOCASE
);

-- Time and expense together, as the code reads it (DataTbl 'TE' for time, 'EL' for expense).
CREATE VIEW TimeExpense AS
    SELECT 'TE' AS DataTbl, TimeEntry.TEBill AS TEBill, TimeEntry.TEPosted AS TEPosted,
           TimeEntry.TEOT AS TEOT, TimeEntry.TEXtraWork AS TEXtraWork,
           TimeEntry.TEFlag1 AS TEFlag1, TimeEntry.TEFlag2 AS TEFlag2, TimeEntry.TEFlag3 AS TEFlag3,
           Employee.IsSub AS IsSub, TimeEntry.TEBillRate AS TEBillRate, TimeEntry.TECostRate AS TECostRate,
           TimeEntry.TEBillStatus AS TEBillStatus, TimeEntry.ApprovalStatus AS ApprovalStatus,
           TimeEntry.Other1 AS Other1, TimeEntry.Other2 AS Other2, TimeEntry.Other3 AS Other3,
           TimeEntry.Other4 AS Other4, TimeEntry.Other5 AS Other5, TimeEntry.Other6 AS Other6
    FROM TimeEntry LEFT JOIN Employee ON TimeEntry.EmployeeID = Employee.EmployeeID
    UNION ALL
    SELECT 'EL', ExpenseLog.ELBillable, ExpenseLog.ELPosted, 0, 0,
           ExpenseLog.ELFlag1, ExpenseLog.ELFlag2, ExpenseLog.ELFlag3,
           Employee.IsSub, ExpenseLog.ELCost, ExpenseLog.ELCost,
           ExpenseLog.ELBilled, ExpenseLog.ApprovalStatus,
           ExpenseLog.Other1, ExpenseLog.Other2, ExpenseLog.Other3,
           ExpenseLog.Other4, ExpenseLog.Other5, ExpenseLog.Other6
    FROM ExpenseLog LEFT JOIN Employee ON ExpenseLog.EmployeeID = Employee.EmployeeID;

CREATE TABLE PTORequests (
    ApprovalStatus INTEGER
);

-- ---------------------------------------------------------------------------------------------
-- Accounting tables named by the report pick lists (left empty)
-- ---------------------------------------------------------------------------------------------

CREATE TABLE TransactionTable (
    TransactionInvNum VARCHAR(30) COLLATE NOCASE,
    PayID VARCHAR(30) COLLATE NOCASE,
    ReferenceNum VARCHAR(30) COLLATE NOCASE,
    RFNumber VARCHAR(30) COLLATE NOCASE,
    ApprovalStatus INTEGER,
    IsLateFeeInvoice BIT DEFAULT 0,
    Other1 VARCHAR(50) COLLATE NOCASE,
    Other2 VARCHAR(50) COLLATE NOCASE,
    Other3 VARCHAR(50) COLLATE NOCASE,
    Other4 VARCHAR(50) COLLATE NOCASE,
    Other5 VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE RetainerHistory (
    TransactionInvNum VARCHAR(30) COLLATE NOCASE
);

-- PayMethod is a text code '1'..'14' or 'A'.
CREATE TABLE Payment (
    PayID VARCHAR(30) COLLATE NOCASE PRIMARY KEY,
    ClientID VARCHAR(15) COLLATE NOCASE,
    PayRef VARCHAR(50) COLLATE NOCASE,
    PayMethod VARCHAR(2) COLLATE NOCASE,
    PayRetainer BIT DEFAULT 0
);

CREATE TABLE APTransactionTable (
    Ref VARCHAR(30) COLLATE NOCASE,
    PayeeID VARCHAR(15) COLLATE NOCASE,
    PayeeType INTEGER,
    TransactionType INTEGER
);

CREATE TABLE CheckDetails (
    CheckNumber VARCHAR(30) COLLATE NOCASE,
    PrintStatus BIT DEFAULT 0
);

CREATE TABLE DepositDetails (
    DepositorID VARCHAR(15) COLLATE NOCASE,
    DepositorType INTEGER
);

CREATE TABLE AccountTypeList (
    AccountTypeID INTEGER PRIMARY KEY,
    AccountTypeName VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE AccountList (
    AccountID VARCHAR(30) COLLATE NOCASE PRIMARY KEY,
    AccountName VARCHAR(100) COLLATE NOCASE,
    AccountTypeID INTEGER,
    IsInActive BIT DEFAULT 0
);

CREATE TABLE ProjectJournaltype (
    JType INTEGER PRIMARY KEY,
    Description VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE PurchaseOrder (
    PONumber VARCHAR(30) COLLATE NOCASE
);

CREATE TABLE VendorBill (
    BillNumber VARCHAR(30) COLLATE NOCASE
);

CREATE TABLE ToDoTable (
    EntryType INTEGER,
    Priority INTEGER,
    Status VARCHAR(20) COLLATE NOCASE
);

CREATE TABLE WorkFlow (
    EntryType INTEGER,
    WorkFlowAction INTEGER,
    ActionBy VARCHAR(15) COLLATE NOCASE,
    WorkFlowType VARCHAR(30) COLLATE NOCASE
);

-- =============================================================================================
-- Sample rows
-- =============================================================================================

INSERT INTO Miscellaneous (VersionNum) VALUES ('16.00');

INSERT INTO Company (CoName, CoAddress, CoCity, CoState, CoZip, CoPhone, CoFax, CoFYBeginDate)
VALUES ('Sample Engineering Co', '1 Main Street', 'Springfield', 'IL', '62701', '555-0100', '555-0101',
        strftime('%Y', 'now', 'localtime') || '-01-01 00:00:00');

INSERT INTO BQSTable (ParamName, ParamValue) VALUES
    ('WEEK_WEEKBEGINDAY', 'MONDAY'),
    ('ACTIVITY_VAC', 'GEN:VAC'),
    ('ACTIVITY_SICK', 'GEN:SICK'),
    ('ACTIVITY_HOL', 'GEN:HOL'),
    ('ACTIVITY_COMP', 'GEN:COMP'),
    ('MISC_DECIMAL_PLACES', '2'),
    ('MISC_DECIMAL_PLACES_UNITS', '2'),
    ('MISC_DECIMAL_PLACES_RATE', '2');

-- No BQLicense row: no licence key is stored, so the licence check finds nothing to accept.

INSERT INTO Employee (EmployeeID, EmpLName, EmpFName, EmpMI, EmpTitle, EmpEmail, EmpManager, EmpDepartment,
                      LoginID, Status, IsSub, EmpSick, EmpVac, EmpHol, EmpDateHired, EmpOther1) VALUES
    ('EMP01', 'Adams',  'Alice', 'A', 'Project Manager', 'alice.adams@example.com', 'EMP02', 'Engineering',
     'alice', 'Active', 0, 40, 80, 64, '2015-03-02 00:00:00', 'Head office'),
    ('EMP02', 'Baker',  'Brian', 'B', 'Principal',       'brian.baker@example.com', 'EMP01', 'Management',
     'brian', 'Active', 0, 40, 120, 64, '2012-06-01 00:00:00', 'Head office'),
    ('EMP03', 'Clark',  'Carol', 'C', 'Engineer',        'carol.clark@example.com', 'EMP01', 'Engineering',
     'carol', 'Active', 0, 40, 80, 64, '2018-09-17 00:00:00', 'Branch'),
    ('EMP04', 'Fisher', 'Frank', 'F', 'Engineer',        'frank.fisher@example.com', 'EMP01', 'Engineering',
     'frank', 'Active', 0, 40, 80, 64, '2020-01-06 00:00:00', 'Branch'),
    ('EMP05', 'Evans',  'Erin',  'E', 'Drafter',         'erin.evans@example.com', 'EMP01', 'Engineering',
     'erin', 'Inactive', 0, 0, 0, 0, '2016-04-11 00:00:00', NULL),
    ('VEN01', 'Davis',  'Dave',  'D', 'Consultant',      'dave.davis@example.com', 'EMP01', 'Vendors',
     'dave', 'Active', -1, 0, 0, 0, '2021-02-01 00:00:00', NULL);

-- Agent users: Misc1 and ProductID carry the agent's product code (ProductCode "AG2015" + edition
-- "E"). The first row is the one gp_SaveData picks. EMP05's row carries an older code, so the
-- ProductID check at login refuses it.
INSERT INTO WebUsers (EmployeeID, Misc1, ProductID) VALUES
    ('EMP01', 'AG2015E', 'AG2015E'),
    ('EMP02', 'AG2015E', 'AG2015E'),
    ('EMP03', 'AG2015E', 'AG2015E'),
    ('EMP04', 'AG2015E', 'AG2015E'),
    ('VEN01', 'AG2015E', 'AG2015E'),
    ('EMP05', 'AG2014E', 'AG2014E');

-- Users of the billing application itself: Misc1 is its product code ("BQ2015") + edition suffix.
INSERT INTO BQUsers (EmployeeID, Misc1) VALUES
    ('EMP01', 'BQ2015E'),
    ('EMP02', 'BQ2015E'),
    ('EMP03', 'BQ2015P');

INSERT INTO CustomLabel (cTableName, cFieldName, cFieldCaption, cFieldMask) VALUES
    ('Employee', 'OTHER1', 'Office', NULL);

INSERT INTO ReportList (ReportID, ReportName, ReportFileName) VALUES
    (1, 'Hours Summary', 'Hours.rpt'),
    (2, 'Invoice', 'Invoice.rpt');

INSERT INTO ReportControl (ReportID, EmployeeID) VALUES
    (2, 'EMP03');

INSERT INTO EmployeeGroup (EGID, EGName, IsVendorGroup) VALUES
    ('ENG', 'Engineering', 0),
    ('MGMT', 'Management', 0),
    ('VEND', 'Vendors', -1);

INSERT INTO EmployeeGroupDetail (EGID, EmployeeID) VALUES
    ('ENG', 'EMP01'), ('ENG', 'EMP03'), ('ENG', 'EMP04'), ('ENG', 'EMP05'),
    ('MGMT', 'EMP01'), ('MGMT', 'EMP02'),
    ('VEND', 'VEN01');

INSERT INTO Client (ClientID, ClientCompany, ClientZip, ClientEmail, Status, ClientOther1) VALUES
    ('ACME', 'Acme Widgets', '62701', 'accounts@acme.example.com', 'Active', 'Manufacturing'),
    ('BIRCH', 'Birch Holdings', '62702', 'office@birch.example.com', 'Active', 'Finance'),
    ('CEDAR', 'Cedar Partners', '60601', 'info@cedar.example.com', 'Inactive', NULL);

INSERT INTO ClientGroup (CGID, CGName) VALUES
    ('KEY', 'Key Clients'),
    ('LOCAL', 'Local Clients');

INSERT INTO ClientGroupDetail (CGID, ClientID) VALUES
    ('KEY', 'ACME'), ('KEY', 'BIRCH'),
    ('LOCAL', 'ACME'), ('LOCAL', 'CEDAR');

INSERT INTO Project (ProjectID, ProjectName, ProjectStatus, ProjectConType, ParentProjectID, EmployeeID,
                     ProjectIsPhase, ProjectOther1) VALUES
    ('ACME-01', 'Acme Website', 'Active', 'Hourly', NULL, 'EMP01', 0, 'North'),
    ('ACME-01:DES', 'Acme Website Design', 'Active', 'Hourly', 'ACME-01', 'EMP01', -1, 'North'),
    ('BIRCH-01', 'Birch Audit', 'Main', 'Fixed', NULL, 'EMP02', 0, 'South'),
    ('CEDAR-01', 'Cedar Survey', 'Completed', 'Hourly Not to Exceed', NULL, 'EMP03', 0, NULL);

INSERT INTO ProjectGroup (PGID, PGName) VALUES ('WEB', 'Web Projects');
INSERT INTO ProjectGroupDetail (PGID, ProjectID) VALUES ('WEB', 'ACME-01'), ('WEB', 'ACME-01:DES');

INSERT INTO Activity (ActivityID, ActivityDescription, ActivityBillable, IsInActive) VALUES
    ('DESIGN', 'Design', -1, 0),
    ('MEET', 'Meetings', 0, 0),
    ('GEN:VAC', 'Vacation', 0, 0),
    ('GEN:SICK', 'Sick Leave', 0, 0),
    ('GEN:HOL', 'Holiday', 0, 0),
    ('GEN:COMP', 'Comp Time Used', 0, 0),
    ('DRAFT', 'Drafting (retired)', -1, -1);

INSERT INTO ActivityGroup (AGID, AGDesc) VALUES ('LEAVE', 'Leave');
INSERT INTO ActivityGroupDetail (AGID, ActivityID) VALUES
    ('LEAVE', 'GEN:VAC'), ('LEAVE', 'GEN:SICK'), ('LEAVE', 'GEN:HOL'), ('LEAVE', 'GEN:COMP');

INSERT INTO Expense (ExpID, ExpDescription, ExpBillable, IsInActive, ExpType) VALUES
    ('MILEAGE', 'Mileage', -1, 0, 0),
    ('TRAVEL', 'Travel', -1, 0, 0),
    ('MEALS', 'Meals', 0, 0, 0),
    ('PRINT', 'Printing', -1, 0, 2),
    ('FAX', 'Fax charges (retired)', 0, -1, 0);

INSERT INTO ExpenseGroup (XGID, XGName) VALUES ('TRIP', 'Trip costs');
INSERT INTO ExpenseGroupDetail (XGID, ExpID) VALUES ('TRIP', 'MILEAGE'), ('TRIP', 'TRAVEL'), ('TRIP', 'MEALS');

-- EMP03 may use one project and one activity only.
INSERT INTO EmployeeControl (EmployeeID, ControlID, ControlType) VALUES
    ('EMP03', 'ACME-01', 1),
    ('EMP03', 'DESIGN', 2),
    ('EMP03', 'PRINT', 3);

-- ---------------------------------------------------------------------------------------------
-- Time entries over the last 14 days (n = days before today), working days Monday to Friday.
-- lwd = the last working day before today (yesterday, or Friday when today is Sunday or Monday);
-- pwd = the working day before lwd.
--   EMP01  8 h every working day, approved; older Thursdays are vacation.      -> never short
--   EMP02  8 h (6 Design + 2 Meetings), lwd only 5 h, pwd 11 h; approved.      -> last day short
--   EMP03  8 h, but no entry on Wednesdays and 4 h on Fridays (lwd always 8 h);
--          submitted in the last 7 days, approved before.                       -> week short
--   EMP04  6 h every working day; Mon/Wed/Fri posted but not approved,
--          Tue/Thu approved; older Tuesdays sick leave.                         -> day and week short
--   VEN01  8 h every working day (10 h with 2 h overtime on lwd), never
--          submitted or posted.                                     -> short only if submission required
--   EMP05  inactive, no entries.
-- ---------------------------------------------------------------------------------------------

CREATE TEMP TABLE SampleDay AS
WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n + 1 FROM d WHERE n < 14),
k(tw) AS (SELECT CAST(strftime('%w', 'now', 'localtime') AS INTEGER))
SELECT d.n AS n,
       date('now', 'localtime', '-' || d.n || ' day') || ' 00:00:00' AS dt,
       CAST(strftime('%w', 'now', 'localtime', '-' || d.n || ' day') AS INTEGER) AS w,
       CASE WHEN d.n = (CASE k.tw WHEN 0 THEN 2 WHEN 1 THEN 3 ELSE 1 END) THEN 1 ELSE 0 END AS islwd,
       CASE WHEN d.n = (CASE k.tw WHEN 0 THEN 2 WHEN 1 THEN 3 ELSE 1 END)
                     + (CASE k.tw WHEN 2 THEN 3 ELSE 1 END) THEN 1 ELSE 0 END AS ispwd
FROM d, k;

-- EMP01
INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, AHours, TEHours, ApprovalStatus, TEPosted, TEBill,
                       TEBillStatus, TEBillRate, TECostRate)
SELECT 'EMP01', CASE WHEN n > 7 AND w = 4 THEN 'GEN:VAC' ELSE 'DESIGN' END, dt, 8, 8, 2,
       CASE WHEN n > 7 THEN -1 ELSE 0 END,
       CASE WHEN n > 7 AND w = 4 THEN 0 ELSE -1 END,
       CASE WHEN n > 7 AND w <> 4 THEN 'P' ELSE 'N' END,
       CASE WHEN n > 7 AND w = 4 THEN 0 ELSE 120 END, 60
FROM SampleDay WHERE w BETWEEN 1 AND 5;

-- EMP02: billable part
INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, AHours, TEHours, ApprovalStatus, TEPosted, TEBill,
                       TEBillStatus, TECompTime, TEBillRate, TECostRate)
SELECT 'EMP02', 'DESIGN', dt,
       CASE WHEN islwd = 1 THEN 3 WHEN ispwd = 1 THEN 9 ELSE 6 END,
       CASE WHEN islwd = 1 THEN 3 WHEN ispwd = 1 THEN 9 ELSE 6 END,
       2, 0, -1, 'N', CASE WHEN ispwd = 1 THEN -1 ELSE 0 END, 150, 80
FROM SampleDay WHERE w BETWEEN 1 AND 5;

-- EMP02: meetings
INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, AHours, TEHours, ApprovalStatus, TEPosted, TEBill,
                       TEBillRate, TECostRate)
SELECT 'EMP02', 'MEET', dt, 2, 2, 2, 0, 0, 0, 80
FROM SampleDay WHERE w BETWEEN 1 AND 5;

-- EMP03
INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, AHours, TEHours, ApprovalStatus, TEPosted, TEBill,
                       TEBillStatus, TEMemoExists, TEFlag1, TEBillRate, TECostRate)
SELECT 'EMP03', 'DESIGN', dt,
       CASE WHEN islwd = 0 AND w = 5 THEN 4 ELSE 8 END,
       CASE WHEN islwd = 0 AND w = 5 THEN 4 ELSE 8 END,
       CASE WHEN n <= 7 THEN 1 ELSE 2 END, 0, -1, 'N',
       CASE WHEN w = 5 THEN -1 ELSE 0 END, CASE WHEN w = 1 THEN -1 ELSE 0 END, 110, 55
FROM SampleDay WHERE w BETWEEN 1 AND 5 AND NOT (islwd = 0 AND w = 3);

-- EMP04
INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, AHours, TEHours, ApprovalStatus, TEPosted, TEBill,
                       TEBillStatus, TEBillRate, TECostRate, Other1)
SELECT 'EMP04', CASE WHEN n > 7 AND w = 2 THEN 'GEN:SICK' ELSE 'DESIGN' END, dt, 6, 6,
       CASE WHEN w IN (2, 4) THEN 2 ELSE 0 END,
       CASE WHEN w IN (1, 3, 5) THEN -1 ELSE 0 END,
       CASE WHEN n > 7 AND w = 2 THEN 0 ELSE -1 END, 'N',
       CASE WHEN n > 7 AND w = 2 THEN 0 ELSE 110 END, 55, 'Remote'
FROM SampleDay WHERE w BETWEEN 1 AND 5;

-- VEN01: regular time
INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, AHours, TEHours, ApprovalStatus, TEPosted, TEBill,
                       TEBillStatus, TEBillRate, TECostRate)
SELECT 'VEN01', 'DESIGN', dt, 8, 8, 0, 0, -1, 'N', 90, 70
FROM SampleDay WHERE w BETWEEN 1 AND 5;

-- VEN01: overtime on the last working day
INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, AHours, TEHours, ApprovalStatus, TEPosted, TEBill,
                       TEBillStatus, TEOT, TEXtraWork, TEBillRate, TECostRate)
SELECT 'VEN01', 'DESIGN', dt, 2, 2, 0, 0, -1, 'N', -1, -1, 135, 105
FROM SampleDay WHERE islwd = 1;

-- ---------------------------------------------------------------------------------------------
-- Expense logs (minimum amount used in the notes below: 50.00): one day = lwd, one = the
-- Wednesday of the last full Monday-to-Sunday week, two in the previous calendar month.
--   EMP01  Mileage 0.55 x 120 = 66.00 reimbursable, Meals 20.00 not reimbursable
--                -> above the minimum with reimbursables, below without
--   EMP02  Travel 250.00 not reimbursable, billable, posted      -> above either way
--   EMP03  Printing 12.50 not reimbursable                        -> below either way
--   EMP04  none                                                   -> missing
--   VEN01  Travel 75.00 reimbursable, paid                        -> above with reimbursables, else missing
-- ---------------------------------------------------------------------------------------------

CREATE TEMP TABLE SampleExpDay AS
WITH k(tw) AS (SELECT CAST(strftime('%w', 'now', 'localtime') AS INTEGER))
SELECT 'D' AS kind, (SELECT dt FROM SampleDay WHERE islwd = 1) AS dt, 0 AS old FROM k
UNION ALL
SELECT 'W', date('now', 'localtime', '-' || ((CASE tw WHEN 0 THEN 7 ELSE tw END) + 4) || ' day') || ' 00:00:00', 0 FROM k
UNION ALL
SELECT 'M', date('now', 'localtime', 'start of month', '-1 month', '+9 day') || ' 00:00:00', 1 FROM k
UNION ALL
SELECT 'M', date('now', 'localtime', 'start of month', '-1 month', '+19 day') || ' 00:00:00', 1 FROM k;

INSERT INTO ExpenseLog (EmployeeID, ELDate, ELCost, ELUnits, Reimbursable, ELBillable, ELPosted, ELPaid,
                        ELBilled, ExpType, ApprovalStatus, ELFlag1)
SELECT 'EMP01', dt, 0.55, 120, -1, -1, old * -1, old * -1, CASE WHEN old = 1 THEN 'P' ELSE 'N' END, 0,
       CASE WHEN old = 1 THEN 2 ELSE 1 END, 0
FROM SampleExpDay;

INSERT INTO ExpenseLog (EmployeeID, ELDate, ELCost, ELUnits, Reimbursable, ELBillable, ELPosted, ELPaid,
                        ELBilled, ExpType, ApprovalStatus, ELFlag1)
SELECT 'EMP01', dt, 20, 1, 0, 0, old * -1, 0, NULL, 0, CASE WHEN old = 1 THEN 2 ELSE 1 END, -1
FROM SampleExpDay;

INSERT INTO ExpenseLog (EmployeeID, ELDate, ELCost, ELUnits, Reimbursable, ELBillable, ELPosted, ELPaid,
                        ELBilled, ExpType, ApprovalStatus, Other1)
SELECT 'EMP02', dt, 250, 1, 0, -1, -1, 0, CASE WHEN old = 1 THEN 'P' ELSE 'N' END, 0, 2, 'Client visit'
FROM SampleExpDay;

INSERT INTO ExpenseLog (EmployeeID, ELDate, ELCost, ELUnits, Reimbursable, ELBillable, ELPosted, ELPaid,
                        ELBilled, ExpType, IsProduct, ApprovalStatus)
SELECT 'EMP03', dt, 2.5, 5, 0, -1, 0, 0, 'N', 2, -1, 0
FROM SampleExpDay;

INSERT INTO ExpenseLog (EmployeeID, ELDate, ELCost, ELUnits, Reimbursable, ELBillable, ELPosted, ELPaid,
                        ELBilled, ExpType, ApprovalStatus)
SELECT 'VEN01', dt, 75, 1, -1, -1, -1, 1, 'N', 0, 2
FROM SampleExpDay;

DROP TABLE SampleExpDay;
DROP TABLE SampleDay;


-- Projects of the time entries and expense logs, and the clients of the projects (the alert types read them).
UPDATE Project SET ClientID = substr(ProjectID, 1, instr(ProjectID, '-') - 1);
UPDATE TimeEntry SET ProjectID = CASE EmployeeID WHEN 'EMP03' THEN 'BIRCH-01' ELSE 'ACME-01' END;
UPDATE ExpenseLog SET ProjectID = CASE EmployeeID WHEN 'EMP02' THEN 'BIRCH-01' ELSE 'ACME-01' END;

COMMIT;
