-- Stand-in for SQL Server (stubs/SqlServer): the tables that the procedures of procedures.sql read and write,
-- created in the SQLite store shared with stubs/AppServer when they are not there yet, and the fixed rows
-- (roles, default stage names, workstation and message types) that the console expects.
-- Dates are kept as 'yyyy-MM-dd HH:mm:ss' text, flags as 0/1.

-- users and groups are principals; a group holds users and other groups
CREATE TABLE IF NOT EXISTS Principals (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL COLLATE NOCASE,
  FullName TEXT,
  Email TEXT,
  IsGroup BIT NOT NULL DEFAULT 0,
  IsSystemAdministrator BIT NOT NULL DEFAULT 0,
  PasswordHash TEXT,
  CreationDate DATETIME,
  UNIQUE (Name, IsGroup)
);
CREATE TABLE IF NOT EXISTS GroupMembers (
  GroupId INTEGER NOT NULL REFERENCES Principals(Id) ON DELETE CASCADE,
  PrincipalId INTEGER NOT NULL REFERENCES Principals(Id) ON DELETE CASCADE,
  PRIMARY KEY (GroupId, PrincipalId)
);
CREATE TABLE IF NOT EXISTS Roles (Id INTEGER PRIMARY KEY, Name TEXT NOT NULL, Type INT NOT NULL);
-- a role granted (IsAllowed) to a principal, for all projects (ProjectId NULL) or one, all batch types or one
CREATE TABLE IF NOT EXISTS Permissions (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  PrincipalId INTEGER NOT NULL REFERENCES Principals(Id) ON DELETE CASCADE,
  ProjectId INT,
  BatchTypeId INT,
  RoleType INT NOT NULL,
  IsAllowed BIT NOT NULL DEFAULT 1
);

CREATE TABLE IF NOT EXISTS Projects (Id INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT NOT NULL, Description TEXT);
CREATE TABLE IF NOT EXISTS BatchTypes (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, ProjectId INT NOT NULL, Name TEXT NOT NULL, Description TEXT,
  IsFrontOffice BIT NOT NULL DEFAULT 0
);
-- stages of a project (ProjectId NULL: the default names of the stage types)
CREATE TABLE IF NOT EXISTS ProcessingStages (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, ProjectId INT, BatchTypeId INT, Name TEXT NOT NULL, Type INT NOT NULL
);
CREATE TABLE IF NOT EXISTS WorkstationTypes (Id INTEGER PRIMARY KEY, Name TEXT NOT NULL);

CREATE TABLE IF NOT EXISTS Batches (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, ProjectId INT NOT NULL, BatchTypeId INT, Name TEXT,
  CreationDate DATETIME, Priority INT NOT NULL DEFAULT 0, StageId INT, UserId INT, SLADate DATETIME
);
CREATE TABLE IF NOT EXISTS Documents (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, BatchId INT NOT NULL REFERENCES Batches(Id) ON DELETE CASCADE,
  StageId INT, Priority INT NOT NULL DEFAULT 0, PageCount INT NOT NULL DEFAULT 0, TaskId INT,
  SymbolCount INT NOT NULL DEFAULT 0, UncertainSymbolCount INT NOT NULL DEFAULT 0,
  HasAssemblingError BIT NOT NULL DEFAULT 0, HasProcessingError BIT NOT NULL DEFAULT 0,
  HasRuleError BIT NOT NULL DEFAULT 0, HasRuleWarning BIT NOT NULL DEFAULT 0, ErrorText TEXT
);
CREATE TABLE IF NOT EXISTS Tasks (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, BatchId INT NOT NULL REFERENCES Batches(Id) ON DELETE CASCADE,
  StageId INT, State INT NOT NULL DEFAULT 1, Priority INT NOT NULL DEFAULT 0, UserId INT, SessionId INT,
  CreationDate DATETIME
);
CREATE TABLE IF NOT EXISTS Sessions (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, UserId INT, Workstation TEXT, WorkstationType INT, RoleType INT,
  StageId INT, CreationDate DATETIME, LastAccess DATETIME, CurrentTaskId INT
);

CREATE TABLE IF NOT EXISTS Settings (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, UserId INT, ProjectId INT, BatchTypeId INT, Workstation TEXT,
  RoleId INT, ProcessingStage INT, Name TEXT NOT NULL, Value TEXT
);
CREATE TABLE IF NOT EXISTS Filters (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, ProjectId INT, UserId INT NOT NULL, Type INT NOT NULL, Name TEXT NOT NULL
);
CREATE TABLE IF NOT EXISTS FilterSettings (
  FilterId INT NOT NULL REFERENCES Filters(Id) ON DELETE CASCADE, Type INT NOT NULL, Value TEXT,
  PRIMARY KEY (FilterId, Type)
);

CREATE TABLE IF NOT EXISTS EventLog (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, Date DATETIME NOT NULL, EventType INT NOT NULL, UserId INT,
  Description TEXT, SessionId INT, Workstation TEXT, RoleId INT, TaskId INT, ProjectId INT, BatchId INT,
  DocumentId INT, Details TEXT, StageFrom INT, StageTo INT
);

CREATE TABLE IF NOT EXISTS PermissionsRequests (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, PrincipalId INT NOT NULL, Text TEXT, CreationDate DATETIME,
  IsProcessed BIT NOT NULL DEFAULT 0, ProcessedDate DATETIME
);
CREATE TABLE IF NOT EXISTS MessageTypes (
  Id INTEGER PRIMARY KEY, Name TEXT NOT NULL, SubjectTemplate TEXT, BodyTemplate TEXT, AdditionalBodyText TEXT
);
CREATE TABLE IF NOT EXISTS MessageSubscriptions (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, PrincipalId INT NOT NULL, TypeId INT NOT NULL, ProjectId INT,
  BatchTypeId INT, BatchId INT
);
CREATE TABLE IF NOT EXISTS CleanUpHistory (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, TypeId INT NOT NULL, StartDate DATETIME, EndDate DATETIME, Description TEXT
);

INSERT OR IGNORE INTO Roles (Id, Name, Type) VALUES
  (1, 'Scanning operator', 1), (2, 'Verifier', 2), (3, 'Corrector', 3), (4, 'Assembly corrector', 4),
  (5, 'Batch corrector', 5), (6, 'Senior corrector', 6), (7, 'Server processor', 7), (8, 'Settings editor', 8),
  (9, 'Monitoring operator', 9), (10, 'Administrator', 10);
INSERT OR IGNORE INTO ProcessingStages (Id, ProjectId, Name, Type) VALUES
  (100, NULL, 'Scanning', 100), (200, NULL, 'Recognition', 200), (300, NULL, 'Assembly check', 300),
  (400, NULL, 'Verification', 400), (500, NULL, 'Validation', 500), (600, NULL, 'Batch validation', 600),
  (700, NULL, 'Export confirmation', 700), (800, NULL, 'Export', 800), (900, NULL, 'Processed', 900),
  (1000, NULL, 'Exceptions', 1000);
INSERT OR IGNORE INTO WorkstationTypes (Id, Name) VALUES
  (1, 'Scanning station'), (2, 'Verification station'), (3, 'Data verification station'), (4, 'Processing server'),
  (5, 'Monitoring console');
INSERT OR IGNORE INTO MessageTypes (Id, Name) VALUES
  (1, 'Errors'), (2, 'Licence pages left'), (3, 'Licence days left'), (4, 'New permission requests');
