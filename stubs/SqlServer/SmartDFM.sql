-- SQL Server stand-in: catalog SmartDFM (sql.example), in SQLite. The columns are those the plug-in's statements
-- use (EZPCBQuote.UnlockJobAndStartQuote.vb, EZPCBQuote.ConfigFileAndJobNumbers.vb). The declared types give the types the stand-in sends back.
CREATE TABLE NewJobs (
    JobNumber INTEGER PRIMARY KEY,
    CreatedByUserID NVARCHAR,
    CreatedByDongleLockingCode NVARCHAR,
    DateAndTimeCreated DATETIME,
    JobHashCode NVARCHAR,
    QuoteParameters NVARCHAR
);
CREATE TABLE UnlockedJobs (
    JobNumber INT,
    UnlockedByUserID NVARCHAR,
    UnlockedByLockingCode NVARCHAR,
    DateAndTimeUnlocked DATETIME
);
-- The locking codes allowed to unlock jobs: none to begin with.
CREATE TABLE LogInRights (
    LockingCode NVARCHAR PRIMARY KEY
);
