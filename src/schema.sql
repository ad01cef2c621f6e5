-- The tables that CreateAllTranLog reads: DataSet2's EMLog (EM database), DataSet3's IPassLog (IPass).
CREATE TABLE EMLog (
    LogTime DATETIME NOT NULL PRIMARY KEY,
    UserID NVARCHAR(10),
    LoginDate DATETIME,
    InitBalance INTEGER,
    TranAmount INTEGER,
    TranBalance INTEGER,
    CradInfo NTEXT,
    RequestComm NVARCHAR(140),
    ResponeComm NVARCHAR(244),
    CheckDone BIT NOT NULL DEFAULT 0,
    DeviceID NVARCHAR(5)
);
CREATE TABLE IPassLog (
    LogTime DATETIME NOT NULL PRIMARY KEY,
    UserID NVARCHAR(10),
    LoginDate DATETIME,
    InitBalance INTEGER,
    TranAmount INTEGER,
    TranBalance INTEGER,
    CradInfo NVARCHAR(114),
    RequestComm NVARCHAR(84),
    ResponeComm NVARCHAR(160),
    CheckDone BIT NOT NULL DEFAULT 0
);
