-- The dialer's database, created by Sub Main when it is missing. One statement per semicolon.
CREATE TABLE U_Calls (
    Id INTEGER PRIMARY KEY,
    CallType NVARCHAR(3) NOT NULL,
    CalledNumber NVARCHAR(100) NOT NULL,
    CalledName NVARCHAR(100) NOT NULL,
    CallTime DATETIME NOT NULL,
    Duration NVARCHAR(20) NOT NULL DEFAULT '',
    IsMissed BIT NOT NULL DEFAULT 0,
    IsMissedViewed BIT NOT NULL DEFAULT 0
);
CREATE TABLE U_SMS (
    Id INTEGER PRIMARY KEY,
    ToList NVARCHAR(500) NOT NULL,
    Text_Body NVARCHAR(1000) NOT NULL,
    Text_Type NVARCHAR(3) NOT NULL,
    Text_Time DATETIME NOT NULL,
    Text_Length INT NOT NULL
);
CREATE TABLE U_Settings (
    UserName NVARCHAR(100) NOT NULL DEFAULT '',
    Password NVARCHAR(100) NOT NULL DEFAULT '',
    AutoLogin INT NOT NULL DEFAULT 0,
    AutoStart INT NOT NULL DEFAULT 0,
    AudioProtocol NVARCHAR(50) NOT NULL,
    CallbackType NVARCHAR(50) NOT NULL,
    CallIntercept NVARCHAR(50) NOT NULL,
    RouteSelection NVARCHAR(50) NOT NULL,
    CallHistorySize INT NOT NULL,
    HPNo NVARCHAR(50) NOT NULL DEFAULT '',
    CallForward NVARCHAR(50) NOT NULL DEFAULT '',
    SIPServer NVARCHAR(100) NOT NULL DEFAULT ''
);
CREATE TABLE U_MetaData (
    Id INTEGER PRIMARY KEY,
    Type NVARCHAR(10) NOT NULL,
    Text NVARCHAR(50) NOT NULL COLLATE NOCASE,
    Value NVARCHAR(50) NOT NULL
);
INSERT INTO U_Settings (AudioProtocol, CallbackType, CallIntercept, RouteSelection, CallHistorySize) VALUES ('Auto', 'Internet', 'Use GalnoRo', 'Best quality', 10);
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('AP', 'Auto', '0');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('AP', 'G.711', '1');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('AP', 'GSM', '2');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('AP', 'iLBC', '3');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('AP', 'Speex', '4');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('CBT', 'Internet', '1');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('CBT', 'SMS', '2');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('CIT', 'Always ask', '0');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('CIT', 'Use native phone', '1');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('CIT', 'Use callback', '2');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('CIT', 'Use GalnoRo', '3');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('RS', 'Best quality', '1');
INSERT INTO U_MetaData (Type, Text, Value) VALUES ('RS', 'Lowest cost', '2')
