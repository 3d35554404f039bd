-- Schema of the one SQLite store shared by the application-server stand-in (stubs/AppServer) and the
-- database stand-in (stubs/SqlServer). Path: environment variable WELLELIA_STORE (start.sh sets
-- .run/data/WelleLia.db), else appSetting "StorePath" of stubs/AppServer/web.config.
-- Ids are never used twice (AUTOINCREMENT): a deleted batch's, task's or session's id names nothing later.
-- Times are FILETIME values (100-ns ticks since 1601-01-01 UTC) as on the wire, unless named *Utc (ISO text).
PRAGMA foreign_keys = ON;

CREATE TABLE Users (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL UNIQUE COLLATE NOCASE,       -- login
  FullName TEXT NOT NULL DEFAULT '',
  Email TEXT NOT NULL DEFAULT '',
  PasswordHash TEXT NOT NULL DEFAULT '',          -- hex SHA-1 of the UTF-16LE password (as 013's Utility.GetPasswordHash)
  NeedResetPassword INTEGER NOT NULL DEFAULT 0,
  IsDisabled INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE Projects (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL UNIQUE COLLATE NOCASE,
  Guid TEXT NOT NULL,
  IsTestProject INTEGER NOT NULL DEFAULT 0
);
-- role types: 1 scanning operator, 2 data verifier, 3 verifier, 6 senior verifier, 10 administrator, 13 front office
CREATE TABLE Roles (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  ProjectId INTEGER NOT NULL REFERENCES Projects(Id) ON DELETE CASCADE,
  Type INTEGER NOT NULL,
  Name TEXT NOT NULL,
  Attributes INTEGER NOT NULL DEFAULT 0,           -- RolePermissions flags
  UNIQUE (ProjectId, Type)
);
CREATE TABLE UserRoles (
  UserId INTEGER NOT NULL REFERENCES Users(Id) ON DELETE CASCADE,
  RoleId INTEGER NOT NULL REFERENCES Roles(Id) ON DELETE CASCADE,
  BatchTypeId INTEGER NOT NULL DEFAULT 0,          -- 0: every batch type of the project
  PRIMARY KEY (UserId, RoleId, BatchTypeId)
);
CREATE TABLE BatchTypes (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  ProjectId INTEGER NOT NULL REFERENCES Projects(Id) ON DELETE CASCADE,
  Name TEXT NOT NULL,
  Description TEXT NOT NULL DEFAULT ''
);
CREATE TABLE PropertyDefs (                        -- registration properties of a batch type
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  BatchTypeId INTEGER NOT NULL REFERENCES BatchTypes(Id) ON DELETE CASCADE,
  Name TEXT NOT NULL,
  IsRequired INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE Stages (                              -- processing stages; ExternalId is what tasks and documents name
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  ExternalId INTEGER NOT NULL,
  ProjectId INTEGER NOT NULL REFERENCES Projects(Id) ON DELETE CASCADE,
  BatchTypeId INTEGER NOT NULL DEFAULT 0,          -- 0: every batch type
  Type INTEGER NOT NULL,                           -- ProcessingStageType: 100 Import ... 900 Processed, 1000 Exceptions
  Name TEXT NOT NULL,
  IsQueue INTEGER NOT NULL DEFAULT 0,              -- a user's queue (tasks wait there for an operator)
  QueueRoles TEXT NOT NULL DEFAULT '',             -- role types that work on the queue, e.g. '3;6;10'
  NextType INTEGER NOT NULL DEFAULT 0              -- the stage type a finished task goes to (0: Processed)
);
CREATE TABLE Templates (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  ProjectId INTEGER NOT NULL REFERENCES Projects(Id) ON DELETE CASCADE,
  BatchTypeId INTEGER NOT NULL DEFAULT 0,
  Name TEXT NOT NULL,
  Version INTEGER NOT NULL DEFAULT 1,
  IsDisabled INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE Sessions (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  UserId INTEGER NOT NULL REFERENCES Users(Id) ON DELETE CASCADE,
  RoleType INTEGER NOT NULL DEFAULT 0,
  StationType INTEGER NOT NULL DEFAULT 0,
  ProjectId INTEGER NOT NULL DEFAULT 0,
  CurrentTaskId INTEGER NOT NULL DEFAULT 0,
  ClientAddress TEXT NOT NULL DEFAULT '',
  OpenTime INTEGER NOT NULL
);
CREATE TABLE AuthTickets (                         -- log-on ticket cookie WelleLiaTmpPrn issued after a Basic log-on
  Ticket TEXT PRIMARY KEY,
  UserId INTEGER NOT NULL REFERENCES Users(Id) ON DELETE CASCADE,
  Expires INTEGER NOT NULL
);
CREATE TABLE Settings (
  UserId INTEGER NOT NULL, ProjectId INTEGER NOT NULL, BatchTypeId INTEGER NOT NULL,
  Name TEXT NOT NULL, Value TEXT,
  PRIMARY KEY (UserId, ProjectId, BatchTypeId, Name)
);
CREATE TABLE ServerSettings (Name TEXT PRIMARY KEY, Value TEXT);   -- database connection, file storage path ...
CREATE TABLE Batches (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  ProjectId INTEGER NOT NULL REFERENCES Projects(Id),
  BatchTypeId INTEGER NOT NULL REFERENCES BatchTypes(Id),
  Name TEXT NOT NULL,
  Priority INTEGER NOT NULL DEFAULT 0,
  Description TEXT NOT NULL DEFAULT '',
  CreationDate INTEGER NOT NULL,
  OwnerId INTEGER NOT NULL DEFAULT 0,
  StageExternalId INTEGER NOT NULL DEFAULT 0,
  OpenedBySession INTEGER NOT NULL DEFAULT 0,
  ErrorText TEXT NOT NULL DEFAULT '',
  DelayedRemove INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE BatchProperties (
  BatchId INTEGER NOT NULL REFERENCES Batches(Id) ON DELETE CASCADE,
  Name TEXT NOT NULL, Value TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (BatchId, Name)
);
CREATE TABLE Documents (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  BatchId INTEGER NOT NULL REFERENCES Batches(Id) ON DELETE CASCADE,
  DocIndex INTEGER NOT NULL,
  Priority INTEGER NOT NULL DEFAULT 0,
  ExternalId TEXT NOT NULL DEFAULT '',
  OwnerId INTEGER NOT NULL DEFAULT 0,
  StageExternalId INTEGER NOT NULL DEFAULT 0,
  TemplateName TEXT NOT NULL DEFAULT '',
  ErrorText TEXT NOT NULL DEFAULT '',
  Comment TEXT NOT NULL DEFAULT '',
  Flags INTEGER NOT NULL DEFAULT 0,
  FileVersion INTEGER NOT NULL DEFAULT 1
);
CREATE TABLE DocumentProperties (
  DocumentId INTEGER NOT NULL REFERENCES Documents(Id) ON DELETE CASCADE,
  Name TEXT NOT NULL, Value TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (DocumentId, Name)
);
CREATE TABLE DocumentResults (
  DocumentId INTEGER NOT NULL REFERENCES Documents(Id) ON DELETE CASCADE,
  FileName TEXT NOT NULL, Bytes BLOB,
  PRIMARY KEY (DocumentId, FileName)
);
CREATE TABLE Pages (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  DocumentId INTEGER NOT NULL REFERENCES Documents(Id) ON DELETE CASCADE,
  PageIndex INTEGER NOT NULL,
  SourceFileName TEXT NOT NULL DEFAULT '',
  SourcePageNumber INTEGER NOT NULL DEFAULT 0,
  SourceType INTEGER NOT NULL DEFAULT 0,
  SourceDetails TEXT NOT NULL DEFAULT '',
  ExternalId TEXT NOT NULL DEFAULT '',
  Comment TEXT NOT NULL DEFAULT '',
  Flags INTEGER NOT NULL DEFAULT 0,
  Version INTEGER NOT NULL DEFAULT 1,
  Image BLOB
);
CREATE TABLE Tasks (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  ProjectId INTEGER NOT NULL,
  BatchId INTEGER NOT NULL REFERENCES Batches(Id) ON DELETE CASCADE,
  StageExternalId INTEGER NOT NULL,
  Priority INTEGER NOT NULL DEFAULT 0,
  Status INTEGER NOT NULL DEFAULT 1,               -- TaskState: 1 Waiting, 2 InProcess, 3 Completed, 4 Delayed (postponed)
  CreationTime INTEGER NOT NULL,
  ModificationTime INTEGER NOT NULL,
  Comment TEXT NOT NULL DEFAULT '',
  UserId INTEGER NOT NULL DEFAULT 0,               -- assigned user (0: anyone with the stage's role)
  Flags INTEGER NOT NULL DEFAULT 0,
  CreatorId INTEGER NOT NULL DEFAULT 0,
  SessionId INTEGER NOT NULL DEFAULT 0             -- the session that holds it open
);
CREATE TABLE TaskDocuments (
  TaskId INTEGER NOT NULL REFERENCES Tasks(Id) ON DELETE CASCADE,
  DocumentId INTEGER NOT NULL REFERENCES Documents(Id) ON DELETE CASCADE,
  PRIMARY KEY (TaskId, DocumentId)
);
CREATE TABLE Requests (                            -- server requests (rule checks): 0 Pending, 1 InProcess, 2 Completed, 3 Failed
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  BatchId INTEGER NOT NULL, TaskId INTEGER NOT NULL, SessionId INTEGER NOT NULL,
  Status INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE Attachments (                         -- Type: 9 document, 10 page, 11 batch
  Type INTEGER NOT NULL, ObjectId INTEGER NOT NULL, BatchId INTEGER NOT NULL, ProjectId INTEGER NOT NULL,
  FileName TEXT NOT NULL, Bytes BLOB,
  PRIMARY KEY (Type, ObjectId, BatchId, ProjectId, FileName)
);
CREATE TABLE PermissionRequests (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  UserId INTEGER NOT NULL REFERENCES Users(Id) ON DELETE CASCADE,
  Text TEXT NOT NULL,
  CreationDate INTEGER NOT NULL,
  ProcessedDate INTEGER NOT NULL DEFAULT 0,
  IsProcessed INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE MessageQueue (                        -- outgoing mail (AddMessageToQueue)
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  PrincipalId INTEGER NOT NULL, Subject TEXT NOT NULL DEFAULT '', Body TEXT NOT NULL DEFAULT '',
  ProjectId INTEGER NOT NULL DEFAULT 0, BatchTypeId INTEGER NOT NULL DEFAULT 0, BatchId INTEGER NOT NULL DEFAULT 0,
  CreationDate INTEGER NOT NULL
);
CREATE TABLE DbCacheRows (                         -- DbCache look-up tables: one row = values by column
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  ProjectId INTEGER NOT NULL, CacheName TEXT NOT NULL COLLATE NOCASE
);
CREATE TABLE DbCacheValues (
  RowId INTEGER NOT NULL REFERENCES DbCacheRows(Id) ON DELETE CASCADE,
  Col TEXT NOT NULL COLLATE NOCASE, Value TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (RowId, Col)
);
CREATE TABLE FileObjects (                         -- file service streams: ObjectType 0 document, 2 template, 4 batch type, 8 task ...
  ObjectType INTEGER NOT NULL, ObjectId INTEGER NOT NULL, StreamName TEXT NOT NULL,
  Version INTEGER NOT NULL DEFAULT 1, Bytes BLOB,
  PRIMARY KEY (ObjectType, ObjectId, StreamName)
);
CREATE TABLE EventLog (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Time INTEGER NOT NULL, Type INTEGER NOT NULL, UserId INTEGER NOT NULL DEFAULT 0, SessionId INTEGER NOT NULL DEFAULT 0,
  ProjectId INTEGER NOT NULL DEFAULT 0, BatchId INTEGER NOT NULL DEFAULT 0, TaskId INTEGER NOT NULL DEFAULT 0,
  Message TEXT NOT NULL DEFAULT ''
);
