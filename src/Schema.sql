-- The recorder's tables that MelveRo reads and writes (the SQL Server stand-in makes a new database from this).
CREATE TABLE OfflineLocation (LocationID int NOT NULL PRIMARY KEY, DBFolderName nvarchar(255), ArchiveFolderName nvarchar(255), CardNum int, ChannelNum int);
CREATE TABLE OfflineRecordServers (ServerId int NOT NULL PRIMARY KEY, servername nvarchar(100));
CREATE TABLE OfflineChannel (ChannelID int NOT NULL PRIMARY KEY);
CREATE TABLE OfflineCallInfo_13880427124633 (CallId nvarchar(50) NOT NULL PRIMARY KEY, LocationID int, RecordServerID int, ChannelID int, FileName nvarchar(255), SaveType int, IsMark bit, PlayLock bit);
CREATE TABLE OfflineGeneralSetting (ServerName nvarchar(100), ServerIP nvarchar(50));
CREATE TABLE PlayedLog (UserId int, CallId nvarchar(50), ActionType int, ActionTime datetime);
