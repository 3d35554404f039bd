-- Stand-in for SQL Server (stubs/SqlServer): what the console's procedures (procedures.sql) need beyond the
-- application server's own tables (stubs/AppServer/Store.sql: Users, Projects, Roles, UserRoles, BatchTypes,
-- Stages, Sessions, Settings, Batches, Documents, Pages, Tasks, TaskDocuments, PermissionRequests, EventLog).
-- Applied at every start of the stand-in, after the application server has created the store.
-- The application server keeps times as FILETIME integers; the tables here keep 'yyyy-MM-dd HH:mm:ss' text.

-- groups of users and of other groups; their ids start above the users' ids, so that a principal id names
-- one user or one group
CREATE TABLE IF NOT EXISTS Groups (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL UNIQUE COLLATE NOCASE,
  FullName TEXT NOT NULL DEFAULT ''
);
INSERT INTO sqlite_sequence (name, seq) SELECT 'Groups', 1000000
WHERE NOT EXISTS (SELECT 1 FROM sqlite_sequence WHERE name = 'Groups');
CREATE TABLE IF NOT EXISTS GroupMembers (
  GroupId INTEGER NOT NULL REFERENCES Groups(Id) ON DELETE CASCADE,
  PrincipalId INTEGER NOT NULL,
  PRIMARY KEY (GroupId, PrincipalId)
);
CREATE VIEW IF NOT EXISTS Principals AS
  SELECT u.Id, u.Name, u.FullName, u.Email, 0 AS IsGroup,
         EXISTS (SELECT 1 FROM SystemAdministrators a WHERE a.UserId = u.Id) AS IsSystemAdministrator
  FROM Users u
  UNION ALL
  SELECT g.Id, g.Name, g.FullName, '', 1, 0 FROM Groups g;
-- users added by the console as system administrators (their administrator role can't be taken away)
CREATE TABLE IF NOT EXISTS SystemAdministrators (UserId INTEGER PRIMARY KEY REFERENCES Users(Id) ON DELETE CASCADE);
INSERT OR IGNORE INTO SystemAdministrators (UserId) SELECT Id FROM Users WHERE Name = 'Administrator';

-- roles the console grants: to a group, or for every project (ProjectId NULL); a user's role in one project
-- is a row of the application server's UserRoles
CREATE TABLE IF NOT EXISTS Permissions (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  PrincipalId INTEGER NOT NULL,
  ProjectId INTEGER,
  BatchTypeId INTEGER,
  RoleType INTEGER NOT NULL,
  IsAllowed INTEGER NOT NULL DEFAULT 1
);
-- every grant, whichever table holds it
CREATE VIEW IF NOT EXISTS AllPermissions AS
  SELECT PrincipalId, ProjectId, BatchTypeId, RoleType, IsAllowed FROM Permissions
  UNION ALL
  SELECT ur.UserId, r.ProjectId, NULLIF(ur.BatchTypeId, 0), r.Type, 1 FROM UserRoles ur JOIN Roles r ON r.Id = ur.RoleId;

-- the role types the console knows, with names for roles that a project has not named
CREATE TABLE IF NOT EXISTS RoleTypes (Type INTEGER PRIMARY KEY, Name TEXT NOT NULL);
INSERT OR IGNORE INTO RoleTypes (Type, Name) VALUES
  (1, 'Scanning Operator'), (2, 'Verifier'), (3, 'Corrector'), (4, 'Assembly Corrector'), (5, 'Batch Corrector'),
  (6, 'Senior Corrector'), (7, 'Server Processor'), (8, 'Settings Editor'), (9, 'Monitoring Operator'),
  (10, 'Administrator');
-- 11: a role the console never offers (its role lists drop the role with Id 11); 13: the application
-- server's front-office operator
INSERT OR IGNORE INTO RoleTypes (Type, Name) VALUES (11, 'Internal'), (13, 'Front Office Operator');
-- default names of the stage types
CREATE TABLE IF NOT EXISTS StageTypes (Type INTEGER PRIMARY KEY, Name TEXT NOT NULL);
INSERT OR IGNORE INTO StageTypes (Type, Name) VALUES
  (100, 'Scanning'), (200, 'Recognition'), (300, 'Assembly Check'), (400, 'Verification'), (500, 'Validation'),
  (600, 'Batch Validation'), (700, 'Export Confirmation'), (800, 'Export'), (900, 'Processed'), (1000, 'Exceptions');
CREATE TABLE IF NOT EXISTS WorkstationTypes (Id INTEGER PRIMARY KEY, Name TEXT NOT NULL);
-- the stations' types as the console numbers them (the application-server stand-in writes these in Sessions)
INSERT OR IGNORE INTO WorkstationTypes (Id, Name) VALUES
  (2, 'Batch Creation'), (7, 'Data Verification'), (8, 'Data Corrections');

-- saved filters of the console's lists
CREATE TABLE IF NOT EXISTS Filters (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, ProjectId INTEGER, UserId INTEGER NOT NULL, Type INTEGER NOT NULL,
  Name TEXT NOT NULL
);
CREATE TABLE IF NOT EXISTS FilterSettings (
  FilterId INTEGER NOT NULL REFERENCES Filters(Id) ON DELETE CASCADE, Type INTEGER NOT NULL, Value TEXT,
  PRIMARY KEY (FilterId, Type)
);

-- what an event of the console carries beyond the application server's EventLog row
CREATE TABLE IF NOT EXISTS EventLogDetails (
  EventId INTEGER PRIMARY KEY REFERENCES EventLog(Id) ON DELETE CASCADE,
  Details TEXT, Workstation TEXT, RoleId INTEGER, DocumentId INTEGER
);

-- e-mail notifications (sent by the server through its message queue)
CREATE TABLE IF NOT EXISTS MessageTypes (
  Id INTEGER PRIMARY KEY, Name TEXT NOT NULL, SubjectTemplate TEXT, BodyTemplate TEXT, AdditionalBodyText TEXT
);
INSERT OR IGNORE INTO MessageTypes (Id, Name) VALUES
  (1, 'General notification'), (2, 'Licence pages count'), (3, 'Licence expiration date'), (4, 'Free disk space'),
  (5, 'New permission request');
CREATE TABLE IF NOT EXISTS MessageSubscriptions (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, PrincipalId INTEGER NOT NULL, TypeId INTEGER NOT NULL, ProjectId INTEGER,
  BatchTypeId INTEGER, BatchId INTEGER
);

-- runs of the clean-up
CREATE TABLE IF NOT EXISTS CleanUpHistory (
  Id INTEGER PRIMARY KEY AUTOINCREMENT, TypeId INTEGER NOT NULL, StartDate TEXT, EndDate TEXT, Description TEXT
);

-- the schema version the console checks (Configuration.DatabaseVersion): the procedures here serve version 76
INSERT OR IGNORE INTO Settings (UserId, ProjectId, BatchTypeId, Name, Value) VALUES (0, 0, 0, 'DatabaseVersion', '76');
