-- Stand-in for SQL Server (stubs/SqlServer): the stored procedures that 013's SqlDBManager and its data sources
-- call, written as SQLite statements over the store shared with the application-server stand-in
-- (its tables: stubs/AppServer/Store.sql; the console's own: schema.sql).
-- Format: "-- PROCEDURE Name [OtherName...]" starts a procedure; its statements end with ";" at a line end.
--   RETURN SELECT ...        ends the procedure with that value as its return status (@result)
--   ERROR n SELECT ...       fails the call with error n and the selected text, when that text is not NULL
--   /*SORT @p*/              the sort column passed in @p ("Table.Column asc|desc"), checked and quoted
--   AS "Name:type"           gives a computed column its type (int, bigint, bit, float, datetime, nvarchar)
-- Parameters the caller leaves out are NULL; dates arrive as 'yyyy-MM-dd HH:mm:ss' text. The application
-- server keeps times as FILETIME (ft2date/date2ft convert) and 0 for "none" in its id columns.

-- ===== users =====

-- PROCEDURE User_Find
RETURN SELECT COALESCE((SELECT Id FROM Users WHERE Name = @userName), -1);

-- PROCEDURE User_Add
INSERT INTO Users (Name, FullName, Email) VALUES (@name, COALESCE(@fullName, ''), COALESCE(@email, ''));
INSERT INTO SystemAdministrators (UserId) SELECT Id FROM Users WHERE Name = @name AND @isAdmin = 1;
RETURN SELECT Id FROM Users WHERE Name = @name;

-- PROCEDURE User_AddWithPassword
INSERT INTO Users (Name, Email, PasswordHash) VALUES (@name, COALESCE(@email, ''), COALESCE(@passwordHash, ''));
RETURN SELECT Id FROM Users WHERE Name = @name;

-- PROCEDURE User_Update
ERROR 50000 SELECT 'The user ' || @userId || ' does not exist.' WHERE NOT EXISTS (SELECT 1 FROM Users WHERE Id = @userId);
UPDATE Users SET Name = @name, FullName = COALESCE(@fullName, ''), Email = COALESCE(@email, Email) WHERE Id = @userId;

-- PROCEDURE User_Delete
DELETE FROM GroupMembers WHERE PrincipalId = @userId;
DELETE FROM Permissions WHERE PrincipalId = @userId;
DELETE FROM Users WHERE Id = @userId;

-- a user (or, with @onlyUsers = 0, any principal) or all users
-- PROCEDURE User_Get
SELECT Id, Name, FullName, Email, IsSystemAdministrator AS "IsSystemAdministrator:bit", IsGroup AS "IsGroup:bit"
FROM Principals
WHERE (@userId IS NULL OR Id = @userId) AND (IsGroup = 0 OR COALESCE(@onlyUsers, 1) = 0)
ORDER BY Name;

-- PROCEDURE User_GetUsers
SELECT Id, Name, FullName, Email, IsSystemAdministrator AS "IsSystemAdministrator:bit"
FROM Principals
WHERE IsGroup = 0 AND (@name IS NULL OR Name LIKE '%' || @name || '%' OR FullName LIKE '%' || @name || '%')
ORDER BY Name;

-- PROCEDURE User_GetUserPasswordHash
SELECT Id, Name, PasswordHash FROM Users WHERE Name = @userName;

-- PROCEDURE User_ResetPassword
UPDATE Users SET PasswordHash = @newPasswordHash, NeedResetPassword = 1 WHERE Name = @userName;

-- 0: changed, 1: the old password does not match
-- PROCEDURE User_ChangePassword
ERROR 50000 SELECT 'The user ' || @userName || ' does not exist.' WHERE NOT EXISTS (SELECT 1 FROM Users WHERE Name = @userName);
UPDATE Users SET PasswordHash = @newPasswordHash, NeedResetPassword = 0
WHERE Name = @userName AND (PasswordHash = '' OR PasswordHash = @oldPasswordHash);
RETURN SELECT CASE WHEN changes() > 0 THEN 0 ELSE 1 END;

-- users holding a role, directly or through their groups
-- PROCEDURE User_GetUsersInRole
WITH RECURSIVE Member(UserId, GroupId) AS (
  SELECT PrincipalId, GroupId FROM GroupMembers
  UNION SELECT m.UserId, gm.GroupId FROM Member m JOIN GroupMembers gm ON gm.PrincipalId = m.GroupId)
SELECT Id, Name, FullName, Email, IsSystemAdministrator AS "IsSystemAdministrator:bit" FROM Principals u
WHERE u.IsGroup = 0 AND EXISTS (SELECT 1 FROM AllPermissions p WHERE p.RoleType = @roleType AND p.IsAllowed = 1
  AND (p.PrincipalId = u.Id OR p.PrincipalId IN (SELECT GroupId FROM Member WHERE UserId = u.Id)))
ORDER BY Name;

-- users who may work at a stage type (the role that the stage type needs), in a project and batch type
-- PROCEDURE User_GetAvailable
WITH RECURSIVE Member(UserId, GroupId) AS (
  SELECT PrincipalId, GroupId FROM GroupMembers
  UNION SELECT m.UserId, gm.GroupId FROM Member m JOIN GroupMembers gm ON gm.PrincipalId = m.GroupId)
SELECT Id, Id AS UserId, Name, FullName, Email FROM Principals u
WHERE u.IsGroup = 0 AND EXISTS (SELECT 1 FROM AllPermissions p WHERE p.IsAllowed = 1
  AND p.RoleType = CASE @stageType WHEN 100 THEN 1 WHEN 300 THEN 4 WHEN 400 THEN 2 WHEN 500 THEN 3
                                   WHEN 600 THEN 5 WHEN 1000 THEN 6 ELSE -1 END
  AND (@projectId IS NULL OR p.ProjectId IS NULL OR p.ProjectId = @projectId)
  AND (@batchTypeId IS NULL OR p.BatchTypeId IS NULL OR p.BatchTypeId = @batchTypeId)
  AND (p.PrincipalId = u.Id OR p.PrincipalId IN (SELECT GroupId FROM Member WHERE UserId = u.Id)))
ORDER BY Name;

-- members of a group (users and groups)
-- PROCEDURE User_GetUsersInGroup
SELECT p.Id, p.Name, p.FullName, p.Email, p.IsGroup AS "IsGroup:bit"
FROM GroupMembers gm JOIN Principals p ON p.Id = gm.PrincipalId
WHERE gm.GroupId = @groupId ORDER BY p.Name;

-- PROCEDURE User_AddToGroup
ERROR 50000 SELECT 'The group ' || @groupId || ' does not exist.' WHERE NOT EXISTS (SELECT 1 FROM Groups WHERE Id = @groupId);
ERROR 50000 SELECT 'The principal ' || @userId || ' does not exist.' WHERE NOT EXISTS (SELECT 1 FROM Principals WHERE Id = @userId);
INSERT OR IGNORE INTO GroupMembers (GroupId, PrincipalId) VALUES (@groupId, @userId);

-- PROCEDURE User_DeleteFromGroup
DELETE FROM GroupMembers WHERE GroupId = @groupId AND PrincipalId = @userId;

-- a role held by the user or by one of its groups (any level), for all projects or the given one; a system
-- administrator, and a holder of the Administrator role (10) for all projects, holds every role
-- PROCEDURE User_HasPermission
RETURN WITH RECURSIVE G(Id) AS (
  SELECT @userId
  UNION SELECT gm.GroupId FROM GroupMembers gm JOIN G ON gm.PrincipalId = G.Id)
SELECT EXISTS (SELECT 1 FROM SystemAdministrators WHERE UserId = @userId) OR EXISTS (SELECT 1 FROM AllPermissions p WHERE p.PrincipalId IN (SELECT Id FROM G)
  AND (p.RoleType = @roleType OR (p.RoleType = 10 AND p.ProjectId IS NULL)) AND p.IsAllowed = 1
  AND (@projectId IS NULL OR p.ProjectId IS NULL OR p.ProjectId = @projectId)
  AND (@batchTypeId IS NULL OR p.BatchTypeId IS NULL OR p.BatchTypeId = @batchTypeId));

-- ===== groups =====

-- PROCEDURE Group_Add
INSERT INTO Groups (Name, FullName) VALUES (@name, COALESCE(@fullName, ''));
RETURN SELECT last_insert_rowid();

-- PROCEDURE Group_Update
UPDATE Groups SET Name = @name, FullName = COALESCE(@fullName, FullName) WHERE Id = @groupId;

-- PROCEDURE Group_Delete
DELETE FROM GroupMembers WHERE PrincipalId = @groupId;
DELETE FROM Permissions WHERE PrincipalId = @groupId;
DELETE FROM Groups WHERE Id = @groupId;

-- PROCEDURE Group_Find
RETURN SELECT COALESCE((SELECT Id FROM Groups WHERE Name = @groupName), -1);

-- PROCEDURE Group_Get
SELECT Id, Name, FullName FROM Groups WHERE Id = @groupId;

-- PROCEDURE Group_GetGroups
SELECT Id, Name, FullName, '' AS Email FROM Groups
WHERE @name IS NULL OR Name LIKE '%' || @name || '%' OR FullName LIKE '%' || @name || '%'
ORDER BY Name;

-- the groups a principal is a member of
-- PROCEDURE Group_GetGroupsForUser Principal_GetPrincipalGroups
SELECT g.Id, g.Name, g.FullName FROM GroupMembers gm JOIN Groups g ON g.Id = gm.GroupId
WHERE gm.PrincipalId = COALESCE(@userId, @principalId) ORDER BY g.Name;

-- groups inside a group (one level)
-- PROCEDURE Group_GetChildGroups
SELECT g.Id, g.Name, g.FullName FROM GroupMembers gm JOIN Groups g ON g.Id = gm.PrincipalId
WHERE gm.GroupId = @principalId ORDER BY g.Name;

-- the group and the groups inside it at any level
-- PROCEDURE Group_GetAllChildGroups
WITH RECURSIVE C(Id) AS (
  SELECT @principalId
  UNION SELECT gm.PrincipalId FROM GroupMembers gm JOIN C ON gm.GroupId = C.Id)
SELECT g.Id, g.Name, g.FullName FROM Groups g WHERE g.Id IN (SELECT Id FROM C);

-- ===== permissions =====

-- a user's role in one project goes to the application server's UserRoles (with the project's role of that
-- type, made when missing); a role for every project to Permissions
-- (the group page grants a group's roles through it too: a group's role is a row of Permissions)
-- PROCEDURE UserPermission_Add
INSERT INTO Permissions (PrincipalId, ProjectId, BatchTypeId, RoleType, IsAllowed)
SELECT @userId, @projectId, @batchTypeId, @roleType, 1
WHERE (@projectId IS NULL OR EXISTS (SELECT 1 FROM Groups WHERE Id = @userId))
  AND NOT EXISTS (SELECT 1 FROM Permissions WHERE PrincipalId = @userId AND RoleType = @roleType
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId);
INSERT INTO Roles (ProjectId, Type, Name)
SELECT @projectId, @roleType, COALESCE((SELECT Name FROM RoleTypes WHERE Type = @roleType), 'Role ' || @roleType)
WHERE @projectId IS NOT NULL AND NOT EXISTS (SELECT 1 FROM Groups WHERE Id = @userId)
  AND NOT EXISTS (SELECT 1 FROM Roles WHERE ProjectId = @projectId AND Type = @roleType);
INSERT OR IGNORE INTO UserRoles (UserId, RoleId, BatchTypeId)
SELECT @userId, Id, COALESCE(@batchTypeId, 0) FROM Roles WHERE ProjectId = @projectId AND Type = @roleType
  AND NOT EXISTS (SELECT 1 FROM Groups WHERE Id = @userId);

-- PROCEDURE GroupPermission_Add
INSERT INTO Permissions (PrincipalId, ProjectId, BatchTypeId, RoleType, IsAllowed)
SELECT @groupId, @projectId, @batchTypeId, @roleType, 1
WHERE NOT EXISTS (SELECT 1 FROM Permissions WHERE PrincipalId = @groupId AND RoleType = @roleType
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId);

-- PROCEDURE UserPermission_Delete GroupPermission_Delete
DELETE FROM Permissions WHERE PrincipalId = COALESCE(@userId, @groupId) AND RoleType = @roleType
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId;
DELETE FROM UserRoles WHERE UserId = @userId AND BatchTypeId = COALESCE(@batchTypeId, 0)
  AND RoleId IN (SELECT Id FROM Roles WHERE ProjectId = @projectId AND Type = @roleType);

-- a role given to the principal itself (not through a group)
-- PROCEDURE UserPermission_Has GroupPermission_Has
RETURN SELECT EXISTS (SELECT 1 FROM AllPermissions WHERE PrincipalId = COALESCE(@userId, @groupId)
  AND RoleType = @roleType AND IsAllowed = 1 AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId);

-- PROCEDURE UserPermission_DeleteRole GroupPermission_DeleteRole
DELETE FROM Permissions WHERE PrincipalId = COALESCE(@userId, @groupId) AND RoleType = @roleType AND ProjectId IS @projectId;
DELETE FROM UserRoles WHERE UserId = @userId AND RoleId IN (SELECT Id FROM Roles WHERE ProjectId = @projectId AND Type = @roleType);

-- PROCEDURE UserPermission_GetBatchTypes GroupPermission_GetBatchTypes
SELECT bt.Id, bt.Name, bt.Description FROM AllPermissions p JOIN BatchTypes bt ON bt.Id = p.BatchTypeId
WHERE p.PrincipalId = COALESCE(@userId, @groupId) AND p.RoleType = @roleType AND p.ProjectId = @projectId AND p.IsAllowed = 1
ORDER BY bt.Name;

-- ===== roles =====

-- the role types (for every project: no ProjectId)
-- PROCEDURE Role_Get Role_GetAll
SELECT Type AS Id, Name, Type, NULL AS "ProjectId:int" FROM RoleTypes ORDER BY Type;

-- roles of a principal: its own and those of its groups
-- PROCEDURE Principal_GetAllRoles
WITH RECURSIVE G(Id) AS (
  SELECT @principalId
  UNION SELECT gm.GroupId FROM GroupMembers gm JOIN G ON gm.PrincipalId = G.Id)
SELECT DISTINCT rt.Type AS Id, rt.Name, rt.Type, rt.Type AS "RoleType:int", p.ProjectId AS "ProjectId:int", pr.Name AS ProjectName,
  CASE WHEN p.PrincipalId = @principalId THEN 0 ELSE 1 END AS "IsFromGroup:bit",
  CASE WHEN EXISTS (SELECT 1 FROM Groups WHERE Id = @principalId) THEN 1 ELSE 0 END AS "PrincipalType:int"
FROM AllPermissions p JOIN RoleTypes rt ON rt.Type = p.RoleType LEFT JOIN Projects pr ON pr.Id = p.ProjectId
WHERE p.PrincipalId IN (SELECT Id FROM G) AND p.IsAllowed = 1
ORDER BY rt.Type;

-- for a role: the principal's own row (allowed or not) and the rows it inherits from its groups (or from the
-- groups listed in @groupIds); without a project one row for all projects, with a project one row for the
-- project (BatchTypeId 0) and one per batch type of the project
-- PROCEDURE Role_GetPrincipalAllPermission Role_GetPrincipalAllPermissionForGroups Role_GetPrincipalAllPermForGrp
WITH RECURSIVE G(Id) AS (
  SELECT GroupId FROM GroupMembers WHERE @groupIds IS NULL AND PrincipalId = @principalId
  UNION SELECT Id FROM Groups WHERE @groupIds IS NOT NULL AND ',' || @groupIds || ',' LIKE '%,' || Id || ',%'
  UNION SELECT gm.GroupId FROM GroupMembers gm JOIN G ON gm.PrincipalId = G.Id),
Target(BatchTypeId, BatchTypeName, BatchTypeDescription) AS (
  SELECT 0, '', '' UNION ALL
  SELECT Id, Name, Description FROM BatchTypes WHERE @projectId IS NOT NULL AND ProjectId = @projectId)
SELECT t.BatchTypeId AS "BatchTypeId:int", t.BatchTypeName, t.BatchTypeDescription, @projectId AS "ProjectId:int",
  @roleType AS "RoleType:int",
  EXISTS (SELECT 1 FROM AllPermissions p WHERE p.PrincipalId = @principalId AND p.RoleType = @roleType AND p.IsAllowed = 1
    AND p.ProjectId IS @projectId AND COALESCE(p.BatchTypeId, 0) = t.BatchTypeId) AS "IsAllowed:bit",
  0 AS "IsFromGroup:bit", NULL AS "GroupName:nvarchar"
FROM Target t
UNION ALL
SELECT COALESCE(p.BatchTypeId, 0), COALESCE(bt.Name, ''), COALESCE(bt.Description, ''), p.ProjectId, p.RoleType, 1, 1, g.Name
FROM Permissions p JOIN Groups g ON g.Id = p.PrincipalId LEFT JOIN BatchTypes bt ON bt.Id = p.BatchTypeId
WHERE p.PrincipalId IN (SELECT Id FROM G) AND p.RoleType = @roleType AND p.IsAllowed = 1 AND p.ProjectId IS @projectId;

-- ===== settings and filters =====

-- the application server's settings, 0 standing for "any" user, project and batch type
-- PROCEDURE Settings_GetValue
SELECT Value FROM Settings WHERE Name = @name AND UserId = COALESCE(@userId, 0)
  AND ProjectId = COALESCE(@projectId, 0) AND BatchTypeId = COALESCE(@batchTypeId, 0);

-- PROCEDURE Settings_SetValue
INSERT OR REPLACE INTO Settings (UserId, ProjectId, BatchTypeId, Name, Value)
VALUES (COALESCE(@userId, 0), COALESCE(@projectId, 0), COALESCE(@batchTypeId, 0), @name, @value);

-- PROCEDURE Filter_GetFilters
SELECT Id, Name FROM Filters WHERE ProjectId IS @projectId AND UserId = @userId AND Type = @type ORDER BY Name;

-- PROCEDURE Filter_Add
INSERT INTO Filters (ProjectId, UserId, Type, Name) VALUES (NULLIF(@projectId, -1), @userId, @type, @name);
RETURN SELECT last_insert_rowid();

-- PROCEDURE Filter_Find
RETURN SELECT COALESCE((SELECT Id FROM Filters WHERE ProjectId IS @projectId AND UserId = @userId AND Type = @type AND Name = @filterName), -1);

-- PROCEDURE Filter_Get
SELECT Id, Name, Type, ProjectId, UserId FROM Filters WHERE Id = @filterId;

-- PROCEDURE Filter_Delete
DELETE FROM Filters WHERE Id = @filterId;

-- PROCEDURE Filter_Update
UPDATE Filters SET Name = @name WHERE Id = @filterId;

-- PROCEDURE FilterSettings_GetValue
SELECT Value FROM FilterSettings WHERE FilterId = @filterId AND Type = @type;

-- PROCEDURE FilterSettings_SetValue
INSERT OR REPLACE INTO FilterSettings (FilterId, Type, Value) VALUES (@filterId, @type, @value);

-- PROCEDURE FilterSettings_Delete
DELETE FROM FilterSettings WHERE FilterId = @filterId AND Type = @type;

-- ===== catalog =====

-- Flags: bit 256 marks a test project
-- PROCEDURE Project_Get
SELECT Id, Name, IsTestProject * 256 AS "Flags:int" FROM Projects WHERE @projectId IS NULL OR Id = @projectId ORDER BY Name;

-- PROCEDURE BatchType_Get ReportGetAllBatchTypes
SELECT Id, Name, Description, Description AS BatchTypeDescription, ProjectId FROM BatchTypes
WHERE (@projectId IS NULL OR @projectId = -1 OR ProjectId = @projectId) AND (@batchTypeId IS NULL OR Id = @batchTypeId)
ORDER BY Name;

-- batch types whose batches front-office operators (role 13) take in
-- PROCEDURE BatchType_GetFOfficeBatchTypes
SELECT Id, Name, Description FROM BatchTypes bt
WHERE ProjectId = @projectId AND EXISTS (SELECT 1 FROM Stages s WHERE s.ProjectId = bt.ProjectId
  AND s.BatchTypeId IN (0, bt.Id) AND ';' || s.QueueRoles || ';' LIKE '%;13;%')
ORDER BY Name;

-- the stages of a project (by the id that batches, documents and tasks name), else the default names
-- PROCEDURE ProcessingStage_Get
SELECT Type AS Id, Name, Type FROM StageTypes WHERE @projectId IS NULL
UNION ALL
SELECT ExternalId, MIN(Name), Type FROM Stages
WHERE ProjectId = @projectId AND (@batchTypeId IS NULL OR BatchTypeId IN (0, @batchTypeId))
GROUP BY ExternalId, Type
ORDER BY 3, 1;

-- PROCEDURE ReportGetOperatorsProcessingStages ReportGetOperatorsStages
SELECT Type AS Id, Name, Type FROM StageTypes WHERE Type IN (100, 300, 400, 500, 600, 1000) ORDER BY Type;

-- PROCEDURE WorkstationType_Get
SELECT Id, Name, Id AS Type FROM WorkstationTypes ORDER BY Id;

-- ===== event log =====

-- PROCEDURE EventLog_WriteErrorEvent
INSERT INTO EventLog (Time, Type, UserId, SessionId, ProjectId, BatchId, TaskId, Message)
VALUES (date2ft(COALESCE(@date, datetime('now', 'localtime'))), @eventType, COALESCE(@userId, 0), COALESCE(@sessionId, 0),
        COALESCE(@projectId, 0), COALESCE(@batchId, 0), COALESCE(@taskId, 0), COALESCE(@description, ''));
INSERT INTO EventLogDetails (EventId, Details, Workstation, RoleId, DocumentId)
SELECT last_insert_rowid(), @details, @workstation, @roleId, @documentId
WHERE COALESCE(@details, @workstation, @roleId, @documentId) IS NOT NULL;

-- @projectAssociate: '0' events of the project, '1' events of no project, '2' both
-- PROCEDURE EventLog_GetEventsSorted
SELECT Id, Date AS "Date:datetime", EventType AS "EventType:int", Comment, Details,
  UserId AS "UserId:int", UserName, Workstation, COALESCE(RoleType, 0) AS "RoleType:int", RoleName,
  BatchId AS "BatchId:int", BatchName, DocumentId AS "DocumentId:int", COALESCE(DocumentId, 0) AS "DocId:int",
  COALESCE(TaskId, 0) AS "TaskId:int", COALESCE(SessionId, 0) AS "SessionId:int", ProjectId AS "ProjectId:int",
  0 AS "StageFrom:int", 0 AS "StageTo:int", '' AS StageFromName, '' AS StageToName
FROM (
  SELECT e.Id, ft2date(e.Time) AS Date, e.Type AS EventType, e.Message AS Comment, x.Details, e.UserId, u.Name AS UserName,
    x.Workstation, x.RoleId AS RoleType, rt.Name AS RoleName, NULLIF(e.BatchId, 0) AS BatchId, b.Name AS BatchName,
    x.DocumentId, NULLIF(e.TaskId, 0) AS TaskId, NULLIF(e.SessionId, 0) AS SessionId, NULLIF(e.ProjectId, 0) AS ProjectId
  FROM EventLog e LEFT JOIN EventLogDetails x ON x.EventId = e.Id LEFT JOIN Users u ON u.Id = e.UserId
    LEFT JOIN RoleTypes rt ON rt.Type = x.RoleId LEFT JOIN Batches b ON b.Id = e.BatchId
  WHERE ((CAST(COALESCE(@projectAssociate, '0') AS TEXT) = '0' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = CAST(@projectId AS INTEGER))
      OR (CAST(@projectAssociate AS TEXT) = '1' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = 0)
      OR (CAST(@projectAssociate AS TEXT) = '2' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) IN (0, CAST(@projectId AS INTEGER))))
    AND (@eventType IS NULL OR e.Type = @eventType) AND (@userId IS NULL OR e.UserId = @userId)
    AND (@roleType IS NULL OR x.RoleId = @roleType) AND (@dateFrom IS NULL OR e.Time >= date2ft(@dateFrom))
    AND (@dateTo IS NULL OR e.Time <= date2ft(@dateTo)) AND (@batchId IS NULL OR e.BatchId = @batchId)
    AND (@documentId IS NULL OR x.DocumentId = @documentId))
ORDER BY /*SORT @sortExpr*/, Id DESC
LIMIT COALESCE(@rowCount, -1) OFFSET COALESCE(@startRowIndex, 1) - 1;

-- PROCEDURE EventLog_GetEventsCount
RETURN SELECT COUNT(*) FROM EventLog e LEFT JOIN EventLogDetails x ON x.EventId = e.Id LEFT JOIN Batches b ON b.Id = e.BatchId
  WHERE ((CAST(COALESCE(@projectAssociate, '0') AS TEXT) = '0' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = CAST(@projectId AS INTEGER))
      OR (CAST(@projectAssociate AS TEXT) = '1' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = 0)
      OR (CAST(@projectAssociate AS TEXT) = '2' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) IN (0, CAST(@projectId AS INTEGER))))
    AND (@eventType IS NULL OR e.Type = @eventType) AND (@userId IS NULL OR e.UserId = @userId)
    AND (@roleType IS NULL OR x.RoleId = @roleType) AND (@dateFrom IS NULL OR e.Time >= date2ft(@dateFrom))
    AND (@dateTo IS NULL OR e.Time <= date2ft(@dateTo)) AND (@batchId IS NULL OR e.BatchId = @batchId)
    AND (@documentId IS NULL OR x.DocumentId = @documentId);

-- @eventType: one type or a comma-separated list
-- PROCEDURE EventLog_GetEvents
SELECT e.Id, ft2date(e.Time) AS "Date:datetime", e.Type AS "EventType:int", e.Message AS Comment, x.Details,
  u.Name AS UserName, x.Workstation, rt.Name AS RoleName, NULLIF(e.BatchId, 0) AS "BatchId:int", b.Name AS BatchName
FROM EventLog e LEFT JOIN EventLogDetails x ON x.EventId = e.Id LEFT JOIN Users u ON u.Id = e.UserId
  LEFT JOIN RoleTypes rt ON rt.Type = x.RoleId LEFT JOIN Batches b ON b.Id = e.BatchId
WHERE ((CAST(COALESCE(@projectAssociate, '0') AS TEXT) = '0' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = CAST(@projectId AS INTEGER))
    OR (CAST(@projectAssociate AS TEXT) = '1' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = 0)
    OR (CAST(@projectAssociate AS TEXT) = '2' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) IN (0, CAST(@projectId AS INTEGER))))
  AND (@eventType IS NULL OR ',' || REPLACE(@eventType, ' ', '') || ',' LIKE '%,' || e.Type || ',%')
  AND (@userId IS NULL OR e.UserId = @userId) AND (@roleType IS NULL OR x.RoleId = @roleType)
  AND (@dateFrom IS NULL OR e.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR e.Time <= date2ft(@dateTo))
  AND (@batchId IS NULL OR e.BatchId = @batchId)
ORDER BY e.Time DESC, e.Id DESC;

-- errors (event type 10)
-- PROCEDURE EventLog_GetErrors EventLog_GetAllErrors
SELECT e.Id, ft2date(e.Time) AS "Date:datetime", e.Type AS "EventType:int",
  e.Message AS Comment, e.Message AS Description, x.Details, u.Name AS UserName, COALESCE(x.RoleId, 0) AS "RoleType:int", x.Workstation, rt.Name AS RoleName, NULLIF(e.BatchId, 0) AS "BatchId:int", b.Name AS BatchName,
  x.DocumentId AS "DocumentId:int"
FROM EventLog e LEFT JOIN EventLogDetails x ON x.EventId = e.Id LEFT JOIN Users u ON u.Id = e.UserId
  LEFT JOIN RoleTypes rt ON rt.Type = x.RoleId LEFT JOIN Batches b ON b.Id = e.BatchId
WHERE e.Type = 10
  AND ((@projectAssociate = '0' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = CAST(@projectId AS INTEGER))
    OR (CAST(@projectAssociate AS TEXT) = '1' AND COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) = 0)
    OR (COALESCE(@projectAssociate, '2') = '2' AND (@projectId IS NULL OR COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) IN (0, CAST(@projectId AS INTEGER)))))
  AND (@roleType IS NULL OR x.RoleId = @roleType)
  AND (@dateFrom IS NULL OR e.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR e.Time <= date2ft(@dateTo))
  AND (@errorDescription IS NULL OR e.Message LIKE '%' || @errorDescription || '%')
ORDER BY e.Time DESC, e.Id DESC;

-- PROCEDURE EventLog_GetErrorsCount
RETURN SELECT COUNT(*) FROM EventLog e LEFT JOIN Batches b ON b.Id = e.BatchId WHERE e.Type = 10
  AND (@projectId IS NULL OR COALESCE(NULLIF(e.ProjectId, 0), b.ProjectId, 0) IN (0, @projectId))
  AND (@dateFrom IS NULL OR e.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR e.Time <= date2ft(@dateTo));

-- PROCEDURE EventLog_DeleteAll
DELETE FROM EventLog;

-- ===== batches, documents, tasks, sessions =====
-- priorities and task states go to the console under its names (PRIORITY_VALUE_n, TASK_STATE_n): the stations'
-- priority (2 Highest, 1 High, 0 Normal, -1 Low, -2 Lowest) as 1 Very High, 2 High, 3 Average, 4 Low
-- (MIN(3 - Priority, 4)); a task waiting or postponed (1, 4) as 0 Waiting, in process (2) as 1 Processing, completed (3) as 2
-- a batch, document or task names its stage by ExternalId; the stage row is that of its batch type, else
-- the project's (BatchTypeId 0)

-- PROCEDURE Batch_GetSortedBatches
SELECT Id, BatchId AS "BatchId:int", Name, BatchName, CreationDate AS "CreationDate:datetime", Priority AS "Priority:int",
  ProjectId AS "ProjectId:int", BatchTypeId AS "BatchTypeId:int", BatchTypeName, StageName, COALESCE(StageType, 0) AS "StageType:int",
  UserName, DocCount AS "DocCount:int", PageCount AS "PageCount:int",
  0 AS "AssemblingErrorDocs:int", 0 AS "AssemblingErrorPages:int",
  ProcErrorDocs AS "ProcErrorDocs:int", ProcErrorPages AS "ProcErrorPages:int",
  0 AS "RuleErrorDocs:int", 0 AS "RuleErrorPages:int", 0 AS "RuleWarningDocs:int", 0 AS "RuleWarningPages:int"
FROM (
  SELECT b.Id, b.Id AS BatchId, b.Name, b.Name AS BatchName, ft2date(b.CreationDate) AS CreationDate, MIN(3 - b.Priority, 4) AS Priority,
    b.ProjectId, b.BatchTypeId, bt.Name AS BatchTypeName, s.Name AS StageName, s.Type AS StageType, u.Name AS UserName,
    bt.Name AS "BatchType.Name", s.Type AS "ProcessingStage.Type",
    (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id) AS DocCount,
    (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id) AS PageCount,
    (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id AND d.ErrorText <> '') AS ProcErrorDocs,
    (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id AND d.ErrorText <> '') AS ProcErrorPages
  FROM Batches b LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
    LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = b.StageExternalId
                                  AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
    LEFT JOIN Users u ON u.Id = b.OwnerId
  WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
    AND (@priority IS NULL OR MIN(3 - b.Priority, 4) = CAST(@priority AS INTEGER)) AND (@stageType IS NULL OR s.Type = @stageType)
    AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
    AND (@batchName IS NULL OR b.Name LIKE '%' || @batchName || '%') AND (@operatorId IS NULL OR b.OwnerId = @operatorId))
ORDER BY /*SORT @sortExpr*/, Id
LIMIT COALESCE(@rowCount, -1) OFFSET COALESCE(@startRowIndex, 1) - 1;

-- PROCEDURE Batch_GetBatchesCount
RETURN SELECT COUNT(*) FROM Batches b
    LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = b.StageExternalId
                                  AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
  WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
    AND (@priority IS NULL OR MIN(3 - b.Priority, 4) = CAST(@priority AS INTEGER)) AND (@stageType IS NULL OR s.Type = @stageType)
    AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
    AND (@batchName IS NULL OR b.Name LIKE '%' || @batchName || '%') AND (@operatorId IS NULL OR b.OwnerId = @operatorId);

-- PROCEDURE Batch_GetProjectBatches
SELECT b.Id, b.Id AS "BatchId:int", b.Name, b.Name AS BatchName, ft2date(b.CreationDate) AS "CreationDate:datetime",
  MIN(3 - b.Priority, 4) AS "Priority:int", bt.Name AS BatchTypeName, s.Name AS StageName, s.Type AS "StageType:int",
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id) AS "DocCount:int",
  (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id) AS "PageCount:int"
FROM Batches b LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
  LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = b.StageExternalId
                                AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
WHERE b.ProjectId = @projectId AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
  AND (@stageType IS NULL OR s.Type = @stageType) AND (@priority IS NULL OR MIN(3 - b.Priority, 4) = CAST(@priority AS INTEGER))
  AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
  AND (@batchName IS NULL OR b.Name LIKE '%' || @batchName || '%')
ORDER BY b.Id;

-- PROCEDURE Batch_GetWOParameters Batch_Get
SELECT b.Id, b.Name, ft2date(b.CreationDate) AS "CreationDate:datetime", MIN(3 - b.Priority, 4) AS "Priority:int", b.ProjectId AS "ProjectId:int",
  b.BatchTypeId AS "BatchTypeId:int", bt.Name AS BatchTypeName, s.Name AS StageName, s.Type AS "StageType:int"
FROM Batches b LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
  LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = b.StageExternalId
                                AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchId IS NULL OR b.Id = @batchId)
ORDER BY b.Id;

-- PROCEDURE Batch_GetTopByName
SELECT b.Id, b.Name FROM Batches b WHERE b.ProjectId = @projectId AND b.Name LIKE '%' || COALESCE(@name, '') || '%'
ORDER BY b.Name LIMIT 20;

-- batches with documents that no task holds
-- documents in no task and not processed (as the application server's CreateTasksForFreeDocuments takes them)
-- PROCEDURE Batch_GetBatchesWithFreeDocuments Batch_GetBatchesWithFreeDocs
SELECT b.Id, b.Id AS BatchId, b.Name, b.ProjectId AS "ProjectId:int", COUNT(d.Id) AS "DocCount:int"
FROM Batches b JOIN Documents d ON d.BatchId = b.Id
WHERE NOT EXISTS (SELECT 1 FROM TaskDocuments td WHERE td.DocumentId = d.Id) AND d.StageExternalId <> 900
GROUP BY b.Id ORDER BY b.Id;

-- documents and pages at each stage of a project: waiting (no task in process) or in process
-- PROCEDURE GetBatchesByQueues
WITH Doc(StageExternalId, Pages, InProcess) AS (
  SELECT d.StageExternalId, (SELECT COUNT(*) FROM Pages p WHERE p.DocumentId = d.Id),
    EXISTS (SELECT 1 FROM TaskDocuments td JOIN Tasks t ON t.Id = td.TaskId WHERE td.DocumentId = d.Id AND t.Status = 2)
  FROM Documents d JOIN Batches b ON b.Id = d.BatchId WHERE b.ProjectId = @projectId)
SELECT s.ExternalId AS "StageId:int", MIN(s.Name) AS StageName, s.Type AS "StageType:int",
  (SELECT COUNT(*) FROM Doc WHERE Doc.StageExternalId = s.ExternalId AND InProcess = 0) AS "WaitDocs:int",
  (SELECT COALESCE(SUM(Pages), 0) FROM Doc WHERE Doc.StageExternalId = s.ExternalId AND InProcess = 0) AS "WaitPages:int",
  (SELECT COUNT(*) FROM Doc WHERE Doc.StageExternalId = s.ExternalId AND InProcess = 1) AS "ProcDocs:int",
  (SELECT COALESCE(SUM(Pages), 0) FROM Doc WHERE Doc.StageExternalId = s.ExternalId AND InProcess = 1) AS "ProcPages:int"
FROM Stages s WHERE s.ProjectId = @projectId GROUP BY s.ExternalId, s.Type ORDER BY s.Type, s.ExternalId;

-- PROCEDURE Document_GetBatchDocuments
SELECT d.Id, d.Id AS "DocId:int", (SELECT COUNT(*) FROM Pages p WHERE p.DocumentId = d.Id) AS "PagesCount:int",
  (SELECT COUNT(*) FROM Pages p WHERE p.DocumentId = d.Id) AS "PageCount:int", MIN(3 - d.Priority, 4) AS "Priority:int",
  s.Name AS StageName, COALESCE(s.Type, 0) AS "StageType:int",
  (SELECT MIN(td.TaskId) FROM TaskDocuments td WHERE td.DocumentId = d.Id) AS "TaskId:int",
  0 AS "SymbolCount:int", 0 AS "UncertainSymbolCount:int",
  0 AS "TotalSymbols:int", 0 AS "RecognizedSymbols:int", 0 AS "UncertainSymbols:int", 0 AS "VerificationSymbols:int",
  0 AS "HasAssemblingError:bit", d.ErrorText <> '' AS "HasProcessingError:bit", 0 AS "HasRuleError:bit", 0 AS "HasRuleWarning:bit",
  d.ErrorText
FROM Documents d JOIN Batches b ON b.Id = d.BatchId
  LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = d.StageExternalId
                                AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
WHERE d.BatchId = @batchId ORDER BY d.DocIndex, d.Id;

-- @stageIds: comma-separated stage ids (ExternalId)
-- PROCEDURE Task_GetProjectTasks
SELECT t.Id, t.BatchId AS "BatchId:int", b.Name AS BatchName,
  (SELECT COUNT(*) FROM TaskDocuments td WHERE td.TaskId = t.Id) AS "DocCount:int",
  (SELECT COUNT(*) FROM TaskDocuments td JOIN Pages p ON p.DocumentId = td.DocumentId WHERE td.TaskId = t.Id) AS "PageCount:int",
  MIN(3 - t.Priority, 4) AS "Priority:int", su.Name AS SessionUserName, s.Name AS StageName,
  COALESCE(s.Type, 0) AS "StageType:int", CASE t.Status WHEN 2 THEN 1 WHEN 3 THEN 2 ELSE 0 END AS "State:int", u.Name AS UserName,
  ft2date(t.CreationTime) AS "CreationDate:datetime"
FROM Tasks t JOIN Batches b ON b.Id = t.BatchId
  LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = t.StageExternalId
                                AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
  LEFT JOIN Users u ON u.Id = t.UserId LEFT JOIN Sessions se ON se.Id = t.SessionId LEFT JOIN Users su ON su.Id = se.UserId
WHERE t.ProjectId = @projectId AND (@userId IS NULL OR t.UserId = @userId)
  AND (@stageIds IS NULL OR ',' || REPLACE(@stageIds, ' ', '') || ',' LIKE '%,' || t.StageExternalId || ',%')
  AND (@priority IS NULL OR MIN(3 - t.Priority, 4) = CAST(@priority AS INTEGER))
  AND (@state IS NULL OR CASE t.Status WHEN 2 THEN 1 WHEN 3 THEN 2 ELSE 0 END = CAST(@state AS INTEGER))
  AND (@batchId IS NULL OR t.BatchId = @batchId)
ORDER BY t.Id;

-- PROCEDURE Session_GetSessions
SELECT se.Id, u.Name AS UserName, se.ClientAddress AS Workstation, se.ClientAddress AS WorkstationName,
  se.StationType AS "WorkstationType:int", rt.Name AS RoleName, se.RoleType AS "RoleType:int",
  s.Name AS StageName, COALESCE(s.Type, 0) AS "StageType:int", b.Name AS BatchName, bt.Name AS BatchTypeName,
  ft2date(se.OpenTime) AS "CreationDate:datetime", ft2date(COALESCE(t.ModificationTime, se.OpenTime)) AS "LastAccess:datetime",
  NULLIF(se.CurrentTaskId, 0) AS "CurrentTaskId:int",
  (SELECT COUNT(*) FROM TaskDocuments td WHERE td.TaskId = se.CurrentTaskId) AS "DocCount:int",
  (SELECT COUNT(*) FROM TaskDocuments td JOIN Pages p ON p.DocumentId = td.DocumentId WHERE td.TaskId = se.CurrentTaskId) AS "PageCount:int"
FROM Sessions se LEFT JOIN Users u ON u.Id = se.UserId LEFT JOIN RoleTypes rt ON rt.Type = se.RoleType
  LEFT JOIN Tasks t ON t.Id = se.CurrentTaskId LEFT JOIN Batches b ON b.Id = t.BatchId
  LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
  LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = t.StageExternalId
                                AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
WHERE (@userId IS NULL OR se.UserId = @userId) AND (@stationType IS NULL OR se.StationType = @stationType)
  AND (@roleType IS NULL OR se.RoleType = @roleType) AND (@stageType IS NULL OR s.Type = @stageType)
  AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
ORDER BY se.Id;

-- PROCEDURE Session_GetActiveStations
SELECT se.Id, u.Name AS UserName, se.ClientAddress AS Workstation, se.StationType AS "WorkstationType:int",
  w.Name AS WorkstationName, ft2date(se.OpenTime) AS "CreationDate:datetime"
FROM Sessions se LEFT JOIN Users u ON u.Id = se.UserId LEFT JOIN WorkstationTypes w ON w.Id = se.StationType
ORDER BY se.StationType, u.Name;

-- PROCEDURE Session_Delete
DELETE FROM Sessions WHERE Id = @sessionId;

-- PROCEDURE Session_Has
RETURN SELECT EXISTS (SELECT 1 FROM Sessions WHERE @userId IS NULL OR UserId = @userId);

-- ===== permission requests, messages =====

-- PROCEDURE PermissionsRequest_Get
SELECT r.Id, r.UserId AS "PrincipalId:int", u.Name, r.Text, ft2date(r.CreationDate) AS "CreationDate:datetime",
  r.IsProcessed AS "IsProcessed:bit", ft2date(r.ProcessedDate) AS "ProcessedDate:datetime"
FROM PermissionRequests r LEFT JOIN Users u ON u.Id = r.UserId
WHERE (@principalId IS NULL OR r.UserId = @principalId) AND (@isProcessed IS NULL OR r.IsProcessed = @isProcessed)
ORDER BY r.CreationDate DESC, r.Id DESC;

-- PROCEDURE PermissionsRequest_Process
UPDATE PermissionRequests SET IsProcessed = 1, ProcessedDate = date2ft(datetime('now', 'localtime')) WHERE Id = @permissionsRequestId;

-- PROCEDURE MessageSubscription_GetAll
SELECT m.Id, m.PrincipalId AS "PrincipalId:int", p.Name, p.FullName, p.Email, p.IsGroup AS "IsGroup:bit",
  m.TypeId AS "TypeId:int", m.ProjectId AS "ProjectId:int", m.BatchTypeId AS "BatchTypeId:int", m.BatchId AS "BatchId:int"
FROM MessageSubscriptions m JOIN Principals p ON p.Id = m.PrincipalId
WHERE m.TypeId = @messageTypeId ORDER BY p.Name;

-- PROCEDURE MessageSubscription_Add
INSERT INTO MessageSubscriptions (PrincipalId, TypeId, ProjectId, BatchTypeId, BatchId)
SELECT @principalId, @typeId, @projectId, @batchTypeId, @batchId
WHERE NOT EXISTS (SELECT 1 FROM MessageSubscriptions WHERE PrincipalId = @principalId AND TypeId = @typeId
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId AND BatchId IS @batchId);

-- PROCEDURE MessageSubscription_Delete
DELETE FROM MessageSubscriptions WHERE (@principalId IS NULL OR PrincipalId = @principalId) AND TypeId = @typeId
  AND (@projectId IS NULL OR ProjectId = @projectId) AND (@batchTypeId IS NULL OR BatchTypeId = @batchTypeId)
  AND (@batchId IS NULL OR BatchId = @batchId);

-- PROCEDURE MessageType_Get
SELECT Id, Name, SubjectTemplate, BodyTemplate, AdditionalBodyText FROM MessageTypes WHERE Id = @messageTypeId;

-- PROCEDURE MessageTypeTemplate_Update
INSERT OR IGNORE INTO MessageTypes (Id, Name) VALUES (@messageTypeId, '');
UPDATE MessageTypes SET SubjectTemplate = @subjectTemplate, BodyTemplate = @bodyTemplate, AdditionalBodyText = @additionalBodyText
WHERE Id = @messageTypeId;

-- ===== clean-up (history types: 1 event log, 2 report data, 3 batches) =====

-- what a clean-up of the records older than @olderDayCount days (or than @date) would remove
-- PROCEDURE CleanUp_GetPotencialInfo Archive_GetPotentialCleanUpInfo
WITH Cut(Ft) AS (SELECT date2ft(COALESCE(@date, datetime('now', 'localtime', '-' || COALESCE(@olderDayCount, 0) || ' days'))))
SELECT (SELECT COUNT(*) FROM EventLog, Cut WHERE Time < Cut.Ft) AS "EventRecordsCount:int",
  (SELECT ft2date(MIN(Time)) FROM EventLog, Cut WHERE Time < Cut.Ft) AS "EventRecordsStartDate:datetime",
  0 AS "StatisticRecordsCount:int", NULL AS "StatisticRecordsStartDate:datetime",
  (SELECT MAX(EndDate) FROM CleanUpHistory WHERE TypeId = 1 AND EndDate IS NOT NULL) AS "EventRecordsCleanUpDate:datetime",
  (SELECT MAX(EndDate) FROM CleanUpHistory WHERE TypeId = 2 AND EndDate IS NOT NULL) AS "StatisticRecordsCleanUpDate:datetime",
  (SELECT MAX(EndDate) FROM CleanUpHistory WHERE TypeId = 3 AND EndDate IS NOT NULL) AS "BatchsCleanUpDate:datetime";

-- the events of the day of @date and before
-- PROCEDURE CleanUp_ELDayCleanUp
DELETE FROM EventLog WHERE Time < date2ft(date(@date, '+1 day'));

-- the store keeps no report statistics: nothing to remove
-- PROCEDURE CleanUp_ReportDataDayCleanUp DocumentsStatistic_DeleteStatisticByDate DS_DeleteStatisticByDate
DELETE FROM CleanUpHistory WHERE 0;

-- PROCEDURE CleanUpHistory_Add
INSERT INTO CleanUpHistory (TypeId, StartDate) VALUES (@cleanUpTypeId, datetime('now', 'localtime'));
RETURN SELECT last_insert_rowid();

-- PROCEDURE CleanUpHistory_Complete
UPDATE CleanUpHistory SET EndDate = datetime('now', 'localtime'), Description = @description WHERE Id = @cleanUpHistoryId;

-- ===== SLA: the store keeps no processing deadlines, so no batch is under an SLA =====

-- PROCEDURE SLA_GetSLABatchsCount
SELECT 0 AS "SLABatchesCount:int";

-- PROCEDURE SLA_GetExpireBatchsInfo
SELECT 0 AS "ExpireBatchCount:int", 0 AS "ElapsedExpireBatchCount:int";

-- PROCEDURE SLA_GetExpireBatchsList
SELECT b.Id, b.Name AS BatchName, MIN(3 - b.Priority, 4) AS "Priority:int", NULL AS StageName, 0 AS "StageType:int",
  NULL AS "StageTime:datetime", NULL AS "SLAEndOfProcessing:datetime", NULL AS "ElapsedEndOfProcessing:datetime",
  NULL AS "ExpireTime:datetime"
FROM Batches b WHERE 0;

-- per closed task
-- PROCEDURE EventLog_GetVerificatorsFullReport ELog_GetVerificatorsFullReport EventLog_GetCorrectorsFullReport ELog_GetCorrectorsFullReport
WITH Work AS (
  SELECT c.TaskId, c.UserId, c.BatchId, c.Time,
    (c.Time - COALESCE((SELECT MAX(o.Time) FROM EventLog o WHERE o.Type = 15 AND o.TaskId = c.TaskId AND o.Time <= c.Time), c.Time)) / 10000000 AS Seconds
  FROM EventLog c WHERE c.Type = 9 AND c.TaskId <> 0 AND (@userId IS NULL OR c.UserId = @userId)
    AND (@dateFrom IS NULL OR c.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR c.Time <= date2ft(@dateTo)))
SELECT w.TaskId AS "TaskId:int", w.UserId AS "UserId:int", u.Name AS UserName, b.Name AS BatchName, bt.Name AS BatchTypeName,
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = w.BatchId) AS "DocumentCount:int",
  (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = w.BatchId) AS "PageCount:int",
  0 AS "UncertainSymbolCount:int", w.Seconds AS "TotalTime:int",
  ft2date(w.Time) AS "Date:datetime", s.Name AS StageName, COALESCE(s.Type, 0) AS "StageType:int",
  0 AS "RuleErrorDocCount:int", 0 AS "RuleWarningDocCount:int", 0 AS "AssemblingErrorDocCount:int"
FROM Work w JOIN Users u ON u.Id = w.UserId LEFT JOIN Batches b ON b.Id = w.BatchId LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
  LEFT JOIN Tasks t ON t.Id = w.TaskId
  LEFT JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = t.StageExternalId
                                AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
ORDER BY u.Name, w.Time;

-- per user
-- PROCEDURE EventLog_GetVerificatorsGeneralReport ELog_GetVerificatorsGenReport EventLog_GetCorrectorsGeneralReport EL_GetCorrectorsGeneralReport
WITH Work AS (
  SELECT c.UserId, c.BatchId,
    (c.Time - COALESCE((SELECT MAX(o.Time) FROM EventLog o WHERE o.Type = 15 AND o.TaskId = c.TaskId AND o.Time <= c.Time), c.Time)) / 10000000 AS Seconds
  FROM EventLog c WHERE c.Type = 9 AND c.TaskId <> 0
    AND (@dateFrom IS NULL OR c.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR c.Time <= date2ft(@dateTo)))
SELECT w.UserId AS "UserId:int", u.Name AS UserName, COUNT(*) AS "TaskCount:int", COUNT(DISTINCT w.BatchId) AS "BatchCount:int",
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId IN (SELECT w2.BatchId FROM Work w2 WHERE w2.UserId = w.UserId)) AS "DocumentCount:int",
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId IN (SELECT w2.BatchId FROM Work w2 WHERE w2.UserId = w.UserId)) AS "DocCount:int",
  (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId
     WHERE d.BatchId IN (SELECT w2.BatchId FROM Work w2 WHERE w2.UserId = w.UserId)) AS "PageCount:int",
  SUM(w.Seconds) AS "TotalTime:int",
  0 AS "RuleErrorDocCount:int", 0 AS "RuleWarningDocCount:int", 0 AS "AssemblingErrorDocCount:int",
  0 AS "RuleErrors:int", 0 AS "RuleWarnings:int", 0 AS "AssemblingErrors:int", 0 AS "UncertainSymbolCount:int"
FROM Work w JOIN Users u ON u.Id = w.UserId
GROUP BY w.UserId ORDER BY u.Name;

-- per user and batch
-- PROCEDURE EventLog_GetCorrectorsBatchReport EL_GetCorrectorsBatchReport
WITH Work AS (
  SELECT c.UserId, c.BatchId,
    (c.Time - COALESCE((SELECT MAX(o.Time) FROM EventLog o WHERE o.Type = 15 AND o.TaskId = c.TaskId AND o.Time <= c.Time), c.Time)) / 10000000 AS Seconds
  FROM EventLog c WHERE c.Type = 9 AND c.TaskId <> 0 AND (@userId IS NULL OR c.UserId = @userId)
    AND (@dateFrom IS NULL OR c.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR c.Time <= date2ft(@dateTo)))
SELECT w.UserId AS "UserId:int", u.Name AS UserName, b.Name AS BatchName, bt.Name AS BatchType, bt.Name AS BatchTypeName,
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = w.BatchId) AS "DocumentCount:int",
  (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = w.BatchId) AS "PageCount:int",
  COUNT(*) AS "TaskCount:int", SUM(w.Seconds) AS "TotalTime:int"
FROM Work w JOIN Users u ON u.Id = w.UserId JOIN Batches b ON b.Id = w.BatchId LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
WHERE @batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId
GROUP BY w.UserId, w.BatchId ORDER BY u.Name, b.Name;

-- batches made by each scanning operator
-- PROCEDURE EventLog_GetScanningReport
SELECT b.OwnerId AS "UserId:int", u.Name AS UserName, u.Name, b.Id AS "BatchId:int", b.Name AS BatchName, b.Name AS Batch,
  bt.Name AS BatchTypeName, bt.Name AS BatchType,
  ft2date(b.CreationDate) AS "CreationDate:datetime",
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id) AS "DocumentCount:int",
  (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id) AS "PageCount:int"
FROM Batches b JOIN Users u ON u.Id = b.OwnerId LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
WHERE (@userId IS NULL OR b.OwnerId = @userId) AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
  AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
ORDER BY u.Name, b.Id;

-- batches of a project made in the period, by the stage they stand at
-- PROCEDURE EventLog_GetBatchesReport
SELECT s.Name AS StageName, s.Type AS "StageType:int", COUNT(*) AS "BatchsCount:int",
  SUM((SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id)) AS "DocCount:int",
  SUM((SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id)) AS "PageCount:int",
  SUM((SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id)) AS "Docs:int",
  SUM((SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id)) AS "Pages:int"
FROM Batches b
  JOIN Stages s ON s.Id = (SELECT s2.Id FROM Stages s2 WHERE s2.ProjectId = b.ProjectId AND s2.ExternalId = b.StageExternalId
                           AND s2.BatchTypeId IN (0, b.BatchTypeId) ORDER BY s2.BatchTypeId DESC LIMIT 1)
WHERE b.ProjectId = @projectId AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom))
  AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
GROUP BY s.Type, s.Name ORDER BY s.Type;

-- ===== report pages (ReportShow.aspx) =====

-- tasks closed per operator
-- PROCEDURE ReportOperatorReport
WITH Work AS (
  SELECT c.UserId, c.BatchId,
    (c.Time - COALESCE((SELECT MAX(o.Time) FROM EventLog o WHERE o.Type = 15 AND o.TaskId = c.TaskId AND o.Time <= c.Time), c.Time)) / 10000000 AS Seconds
  FROM EventLog c LEFT JOIN Batches b ON b.Id = c.BatchId
  WHERE c.Type = 9 AND c.TaskId <> 0 AND (@userId IS NULL OR c.UserId = @userId)
    AND (@projectId IS NULL OR COALESCE(NULLIF(c.ProjectId, 0), b.ProjectId) = @projectId)
    AND (@dateFrom IS NULL OR c.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR c.Time <= date2ft(@dateTo)))
SELECT w.UserId AS "UserId:int", u.Name AS UserName, u.FullName, @processingStageType AS "StageType:int",
  COUNT(*) AS "TaskCount:int", COUNT(DISTINCT w.BatchId) AS "BatchCount:int", SUM(w.Seconds) AS "TotalTime:int"
FROM Work w JOIN Users u ON u.Id = w.UserId
GROUP BY w.UserId ORDER BY u.Name;

-- the same per operator and day
-- PROCEDURE ReportOperatorsReportDetails ReportOperatorReportDetails
WITH Work AS (
  SELECT c.UserId, c.BatchId, date(ft2date(c.Time)) AS Day,
    (c.Time - COALESCE((SELECT MAX(o.Time) FROM EventLog o WHERE o.Type = 15 AND o.TaskId = c.TaskId AND o.Time <= c.Time), c.Time)) / 10000000 AS Seconds
  FROM EventLog c LEFT JOIN Batches b ON b.Id = c.BatchId
  WHERE c.Type = 9 AND c.TaskId <> 0 AND (@userId IS NULL OR c.UserId = @userId)
    AND (@projectId IS NULL OR COALESCE(NULLIF(c.ProjectId, 0), b.ProjectId) = @projectId)
    AND (@dateFrom IS NULL OR c.Time >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR c.Time <= date2ft(@dateTo)))
SELECT w.UserId AS "UserId:int", u.Name AS UserName, w.Day || ' 00:00:00' AS "Date:datetime",
  COUNT(*) AS "TaskCount:int", COUNT(DISTINCT w.BatchId) AS "BatchCount:int", SUM(w.Seconds) AS "TotalTime:int"
FROM Work w JOIN Users u ON u.Id = w.UserId
GROUP BY w.UserId, w.Day ORDER BY u.Name, w.Day;

-- batches made in the period, per batch type; a batch parameter (registration property) and value narrow it
-- PROCEDURE ReportDocumentsReport
SELECT bt.Id AS "BatchTypeId:int", bt.Name AS BatchTypeName, COUNT(*) AS "BatchCount:int",
  SUM((SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id)) AS "DocumentCount:int",
  SUM((SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id)) AS "PageCount:int"
FROM Batches b JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
  AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
  AND (@batchParameterName IS NULL OR EXISTS (SELECT 1 FROM BatchProperties bp WHERE bp.BatchId = b.Id
       AND bp.Name = @batchParameterName AND (@batchParameterValue IS NULL OR bp.Value = @batchParameterValue)))
  AND (@sourceImagePath IS NULL OR EXISTS (SELECT 1 FROM Pages p JOIN Documents d ON d.Id = p.DocumentId
       WHERE d.BatchId = b.Id AND p.SourceFileName LIKE @sourceImagePath || '%'))
GROUP BY bt.Id ORDER BY bt.Name;

-- the batches of the documents report, with the value of the batch parameter
-- PROCEDURE ReportDocumentsDetailsReport ReportClientDocumentsDetailsReport ReportClientDocumentsDetails
SELECT b.Id AS "BatchId:int", b.Name AS BatchName, bt.Name AS BatchTypeName, ft2date(b.CreationDate) AS "CreationDate:datetime",
  (SELECT bp.Value FROM BatchProperties bp WHERE bp.BatchId = b.Id AND bp.Name = @batchParameterName) AS ClientIdentifier,
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id) AS "DocumentCount:int",
  (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId WHERE d.BatchId = b.Id) AS "PageCount:int"
FROM Batches b JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
  AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
  AND (@batchParameterName IS NULL OR EXISTS (SELECT 1 FROM BatchProperties bp WHERE bp.BatchId = b.Id
       AND bp.Name = @batchParameterName AND (@batchParameterValue IS NULL OR bp.Value = @batchParameterValue)))
  AND (@sourceImagePath IS NULL OR EXISTS (SELECT 1 FROM Pages p JOIN Documents d ON d.Id = p.DocumentId
       WHERE d.BatchId = b.Id AND p.SourceFileName LIKE @sourceImagePath || '%'))
ORDER BY b.Id;

-- sessions opened in the period, per station type
-- PROCEDURE ReportWorkstationReport
SELECT se.StationType AS "WorkstationType:int", w.Name AS WorkstationName, COUNT(*) AS "SessionCount:int",
  COUNT(DISTINCT se.UserId) AS "UserCount:int"
FROM Sessions se LEFT JOIN WorkstationTypes w ON w.Id = se.StationType
WHERE (@projectId IS NULL OR se.ProjectId IN (0, @projectId))
  AND (@dateFrom IS NULL OR se.OpenTime >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR se.OpenTime <= date2ft(@dateTo))
GROUP BY se.StationType ORDER BY se.StationType;

-- documents at the exceptions stage (1000)
-- PROCEDURE ReportExceptionsReport
SELECT b.Id AS "BatchId:int", b.Name AS BatchName, bt.Name AS BatchTypeName, d.Id AS "DocumentId:int", d.ErrorText,
  u.Name AS UserName, ft2date(b.CreationDate) AS "CreationDate:datetime"
FROM Documents d JOIN Batches b ON b.Id = d.BatchId LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
  LEFT JOIN Users u ON u.Id = d.OwnerId
WHERE d.StageExternalId = 1000 AND (@projectId IS NULL OR b.ProjectId = @projectId)
  AND (@userId IS NULL OR d.OwnerId = @userId)
  AND (@dateFrom IS NULL OR b.CreationDate >= date2ft(@dateFrom)) AND (@dateTo IS NULL OR b.CreationDate <= date2ft(@dateTo))
ORDER BY b.Id, d.DocIndex;

-- PROCEDURE ReportGetAllSourceImagePaths
SELECT DISTINCT SourceFileName AS Name, SourceFileName AS SourceImagePath FROM Pages WHERE SourceFileName <> '' ORDER BY 1;

-- registration properties used by the batches of a project (-1: of every project)
-- PROCEDURE ReportGetAllBatchParameters
SELECT DISTINCT bp.Name FROM BatchProperties bp JOIN Batches b ON b.Id = bp.BatchId
WHERE (@projectId = -1 OR b.ProjectId = @projectId) AND (@prefix IS NULL OR bp.Name LIKE @prefix || '%')
ORDER BY bp.Name;

-- PROCEDURE ReportGetAllBatchParameterValues ReportGetAllBatchParamValues
SELECT DISTINCT bp.Value AS Name FROM BatchProperties bp JOIN Batches b ON b.Id = bp.BatchId
WHERE (@projectId = -1 OR b.ProjectId = @projectId) AND bp.Name = @batchParameterName AND (@prefix IS NULL OR bp.Value LIKE @prefix || '%')
ORDER BY bp.Value;

-- the productivity box of the console's summary: what was made in the current and the previous day
-- PROCEDURE Productivity_Get
WITH P(Period, S, F) AS (SELECT 1, date2ft(@currentDateStart), date2ft(@currentDateFinish)
                        UNION ALL SELECT 2, date2ft(@prevDateStart), date2ft(@prevDateFinish))
SELECT P.Period AS "Period:int",
  (SELECT COUNT(*) FROM Batches b WHERE b.CreationDate BETWEEN P.S AND P.F) AS "BatchCount:int",
  (SELECT COUNT(*) FROM Documents d JOIN Batches b ON b.Id = d.BatchId WHERE b.CreationDate BETWEEN P.S AND P.F) AS "DocCount:int",
  (SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id = p.DocumentId JOIN Batches b ON b.Id = d.BatchId
     WHERE b.CreationDate BETWEEN P.S AND P.F) AS "PageCount:int"
FROM P ORDER BY P.Period;
