CREATE TABLE BackupLog (BackupID INTEGER PRIMARY KEY, BackupDate DATETIME, BackupType TEXT, Version TEXT, SourcePath TEXT, DestinationPath TEXT, BackupFileName TEXT, Status TEXT);
