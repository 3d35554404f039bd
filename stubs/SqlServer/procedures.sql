-- Stand-in for SQL Server (stubs/SqlServer): the stored procedures that 013's SqlDBManager and its data sources
-- call, written as SQLite statements over the shared store (tables in schema.sql and stubs/AppServer).
-- Format: "-- PROCEDURE Name [OtherName...]" starts a procedure; its statements end with ";" at a line end.
--   RETURN SELECT ...        ends the procedure with that value as its return status (@result)
--   ERROR n SELECT ...       fails the call with error n and the selected text, when that text is not NULL
--   /*SORT @p*/              the sort column passed in @p ("Table.Column asc|desc"), checked and quoted
-- Parameters the caller leaves out are NULL. Dates are compared as 'yyyy-MM-dd HH:mm:ss' text.

-- ===== users =====

-- PROCEDURE User_Find
RETURN SELECT COALESCE((SELECT Id FROM Principals WHERE Name = @userName AND IsGroup = 0), -1);

-- PROCEDURE User_Add
INSERT INTO Principals (Name, FullName, Email, IsGroup, IsSystemAdministrator, CreationDate)
VALUES (@name, @fullName, @email, 0, COALESCE(@isAdmin, 0), datetime('now', 'localtime'));
RETURN SELECT last_insert_rowid();

-- PROCEDURE User_AddWithPassword
INSERT INTO Principals (Name, Email, PasswordHash, IsGroup, CreationDate)
VALUES (@name, @email, @passwordHash, 0, datetime('now', 'localtime'));
RETURN SELECT last_insert_rowid();

-- PROCEDURE User_Update
ERROR 50000 SELECT 'The user ' || @userId || ' does not exist.' WHERE NOT EXISTS (SELECT 1 FROM Principals WHERE Id = @userId AND IsGroup = 0);
UPDATE Principals SET Name = @name, FullName = @fullName, Email = COALESCE(@email, Email) WHERE Id = @userId AND IsGroup = 0;

-- PROCEDURE User_Delete
DELETE FROM Principals WHERE Id = @userId AND IsGroup = 0;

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
SELECT Id, Name, PasswordHash FROM Principals WHERE Name = @userName AND IsGroup = 0;

-- PROCEDURE User_ResetPassword
UPDATE Principals SET PasswordHash = @newPasswordHash WHERE Name = @userName AND IsGroup = 0;

-- PROCEDURE User_ChangePassword
ERROR 50000 SELECT 'The user ' || @userName || ' does not exist.' WHERE NOT EXISTS (SELECT 1 FROM Principals WHERE Name = @userName AND IsGroup = 0);
UPDATE Principals SET PasswordHash = @newPasswordHash
WHERE Name = @userName AND IsGroup = 0 AND (PasswordHash IS NULL OR PasswordHash = @oldPasswordHash);
RETURN SELECT CASE WHEN changes() > 0 THEN 0 ELSE 1 END;

-- users holding a role, directly or through their groups
-- PROCEDURE User_GetUsersInRole
WITH RECURSIVE Member(UserId, GroupId) AS (
  SELECT PrincipalId, GroupId FROM GroupMembers
  UNION SELECT m.UserId, gm.GroupId FROM Member m JOIN GroupMembers gm ON gm.PrincipalId = m.GroupId)
SELECT Id, Name, FullName, Email, IsSystemAdministrator AS "IsSystemAdministrator:bit" FROM Principals u
WHERE u.IsGroup = 0 AND EXISTS (SELECT 1 FROM Permissions p WHERE p.RoleType = @roleType AND p.IsAllowed = 1
  AND (p.PrincipalId = u.Id OR p.PrincipalId IN (SELECT GroupId FROM Member WHERE UserId = u.Id)))
ORDER BY Name;

-- users who may work at a stage type (the role that the stage type needs), in a project and batch type
-- PROCEDURE User_GetAvailable
WITH RECURSIVE Member(UserId, GroupId) AS (
  SELECT PrincipalId, GroupId FROM GroupMembers
  UNION SELECT m.UserId, gm.GroupId FROM Member m JOIN GroupMembers gm ON gm.PrincipalId = m.GroupId)
SELECT Id, Name, FullName, Email FROM Principals u
WHERE u.IsGroup = 0 AND EXISTS (SELECT 1 FROM Permissions p WHERE p.IsAllowed = 1
  AND p.RoleType = CASE @stageType WHEN 100 THEN 1 WHEN 300 THEN 4 WHEN 400 THEN 2 WHEN 500 THEN 3
                                   WHEN 600 THEN 5 WHEN 1000 THEN 6 ELSE -1 END
  AND (@projectId IS NULL OR p.ProjectId IS NULL OR p.ProjectId = @projectId)
  AND (@batchTypeId IS NULL OR p.BatchTypeId IS NULL OR p.BatchTypeId = @batchTypeId)
  AND (p.PrincipalId = u.Id OR p.PrincipalId IN (SELECT GroupId FROM Member WHERE UserId = u.Id)))
ORDER BY Name;

-- PROCEDURE User_GetUsersInGroup
SELECT p.Id, p.Name, p.FullName, p.Email, p.IsGroup AS "IsGroup:bit"
FROM GroupMembers gm JOIN Principals p ON p.Id = gm.PrincipalId
WHERE gm.GroupId = @groupId ORDER BY p.Name;

-- PROCEDURE User_AddToGroup
ERROR 50000 SELECT 'The group ' || @groupId || ' does not exist.' WHERE NOT EXISTS (SELECT 1 FROM Principals WHERE Id = @groupId AND IsGroup = 1);
INSERT OR IGNORE INTO GroupMembers (GroupId, PrincipalId) VALUES (@groupId, @userId);

-- PROCEDURE User_DeleteFromGroup
DELETE FROM GroupMembers WHERE GroupId = @groupId AND PrincipalId = @userId;

-- a role held by the user or by one of its groups (any level), for all projects or the given one
-- PROCEDURE User_HasPermission
RETURN WITH RECURSIVE G(Id) AS (
  SELECT @userId
  UNION SELECT gm.GroupId FROM GroupMembers gm JOIN G ON gm.PrincipalId = G.Id)
SELECT EXISTS (SELECT 1 FROM Permissions p WHERE p.PrincipalId IN (SELECT Id FROM G)
  AND p.RoleType = @roleType AND p.IsAllowed = 1
  AND (@projectId IS NULL OR p.ProjectId IS NULL OR p.ProjectId = @projectId)
  AND (@batchTypeId IS NULL OR p.BatchTypeId IS NULL OR p.BatchTypeId = @batchTypeId));

-- ===== groups =====

-- PROCEDURE Group_Add
INSERT INTO Principals (Name, FullName, IsGroup, CreationDate) VALUES (@name, @fullName, 1, datetime('now', 'localtime'));
RETURN SELECT last_insert_rowid();

-- PROCEDURE Group_Update
UPDATE Principals SET Name = @name, FullName = COALESCE(@fullName, FullName) WHERE Id = @groupId AND IsGroup = 1;

-- PROCEDURE Group_Delete
DELETE FROM Principals WHERE Id = @groupId AND IsGroup = 1;

-- PROCEDURE Group_Find
RETURN SELECT COALESCE((SELECT Id FROM Principals WHERE Name = @groupName AND IsGroup = 1), -1);

-- PROCEDURE Group_Get
SELECT Id, Name, FullName FROM Principals WHERE Id = @groupId AND IsGroup = 1;

-- PROCEDURE Group_GetGroups
SELECT Id, Name, FullName, Email FROM Principals
WHERE IsGroup = 1 AND (@name IS NULL OR Name LIKE '%' || @name || '%' OR FullName LIKE '%' || @name || '%')
ORDER BY Name;

-- PROCEDURE Group_GetGroupsForUser Principal_GetPrincipalGroups
SELECT g.Id, g.Name, g.FullName FROM GroupMembers gm JOIN Principals g ON g.Id = gm.GroupId
WHERE gm.PrincipalId = COALESCE(@userId, @principalId) ORDER BY g.Name;

-- groups inside a group (one level)
-- PROCEDURE Group_GetChildGroups
SELECT g.Id, g.Name, g.FullName FROM GroupMembers gm JOIN Principals g ON g.Id = gm.PrincipalId
WHERE gm.GroupId = @principalId AND g.IsGroup = 1 ORDER BY g.Name;

-- groups inside a group at any level, and the group itself
-- PROCEDURE Group_GetAllChildGroups
WITH RECURSIVE C(Id) AS (
  SELECT @principalId
  UNION SELECT gm.PrincipalId FROM GroupMembers gm JOIN C ON gm.GroupId = C.Id)
SELECT g.Id, g.Name, g.FullName FROM Principals g WHERE g.IsGroup = 1 AND g.Id IN (SELECT Id FROM C);

-- ===== permissions =====

-- PROCEDURE UserPermission_Add
INSERT INTO Permissions (PrincipalId, ProjectId, BatchTypeId, RoleType, IsAllowed)
SELECT @userId, @projectId, @batchTypeId, @roleType, COALESCE(@isAllowed, 1)
WHERE NOT EXISTS (SELECT 1 FROM Permissions WHERE PrincipalId = @userId AND RoleType = @roleType
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId);

-- PROCEDURE GroupPermission_Add
INSERT INTO Permissions (PrincipalId, ProjectId, BatchTypeId, RoleType, IsAllowed)
SELECT @groupId, @projectId, @batchTypeId, @roleType, COALESCE(@isAllowed, 1)
WHERE NOT EXISTS (SELECT 1 FROM Permissions WHERE PrincipalId = @groupId AND RoleType = @roleType
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId);

-- PROCEDURE UserPermission_Delete GroupPermission_Delete
DELETE FROM Permissions WHERE PrincipalId = COALESCE(@userId, @groupId) AND RoleType = @roleType
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId;

-- a permission given to the principal itself
-- PROCEDURE UserPermission_Has GroupPermission_Has
RETURN SELECT EXISTS (SELECT 1 FROM Permissions WHERE PrincipalId = COALESCE(@userId, @groupId)
  AND RoleType = @roleType AND IsAllowed = COALESCE(@isAllowed, 1)
  AND ProjectId IS @projectId AND BatchTypeId IS @batchTypeId);

-- PROCEDURE UserPermission_DeleteRole GroupPermission_DeleteRole
DELETE FROM Permissions WHERE PrincipalId = COALESCE(@userId, @groupId) AND RoleType = @roleType
  AND (ProjectId IS @projectId OR ProjectId = @projectId);

-- PROCEDURE UserPermission_GetBatchTypes GroupPermission_GetBatchTypes
SELECT bt.Id, bt.Name, bt.Description FROM Permissions p JOIN BatchTypes bt ON bt.Id = p.BatchTypeId
WHERE p.PrincipalId = COALESCE(@userId, @groupId) AND p.RoleType = @roleType AND p.ProjectId = @projectId
  AND p.IsAllowed = COALESCE(@isAllowed, 1)
ORDER BY bt.Name;

-- ===== roles =====

-- PROCEDURE Role_Get Role_GetAll
SELECT Id, Name, Type, NULL AS "ProjectId:int" FROM Roles ORDER BY Type;

-- roles of a principal: its own and those of its groups
-- PROCEDURE Principal_GetAllRoles
WITH RECURSIVE G(Id) AS (
  SELECT @principalId
  UNION SELECT gm.GroupId FROM GroupMembers gm JOIN G ON gm.PrincipalId = G.Id)
SELECT DISTINCT r.Id, r.Name, r.Type, pr.Name AS PrincipalName,
  CASE WHEN p.PrincipalId = @principalId THEN 0 ELSE 1 END AS "IsFromGroup:bit"
FROM Permissions p JOIN Roles r ON r.Type = p.RoleType JOIN Principals pr ON pr.Id = p.PrincipalId
WHERE p.PrincipalId IN (SELECT Id FROM G) AND p.IsAllowed = 1
ORDER BY r.Type;

-- the principal's own row (allowed or not) and the rows it inherits from its groups, for a role:
-- without a project one row for all projects; with a project one row for the project (BatchTypeId 0)
-- and one per batch type of the project
-- PROCEDURE Role_GetPrincipalAllPermission Role_GetPrincipalAllPermissionForGroups Role_GetPrincipalAllPermForGrp
WITH RECURSIVE G(Id) AS (
  SELECT Id FROM Principals WHERE @groupIds IS NULL AND Id IN (SELECT GroupId FROM GroupMembers WHERE PrincipalId = @principalId)
  UNION SELECT Id FROM Principals WHERE @groupIds IS NOT NULL AND ',' || @groupIds || ',' LIKE '%,' || Id || ',%'
  UNION SELECT gm.GroupId FROM GroupMembers gm JOIN G ON gm.PrincipalId = G.Id),
Target(BatchTypeId, BatchTypeName, BatchTypeDescription) AS (
  SELECT 0, '', '' UNION ALL
  SELECT Id, Name, Description FROM BatchTypes WHERE @projectId IS NOT NULL AND ProjectId = @projectId)
SELECT t.BatchTypeId AS "BatchTypeId:int", t.BatchTypeName, t.BatchTypeDescription, @projectId AS "ProjectId:int",
  @roleType AS "RoleType:int",
  EXISTS (SELECT 1 FROM Permissions p WHERE p.PrincipalId = @principalId AND p.RoleType = @roleType AND p.IsAllowed = 1
    AND p.ProjectId IS @projectId AND COALESCE(p.BatchTypeId, 0) = t.BatchTypeId) AS "IsAllowed:bit",
  0 AS "IsFromGroup:bit", NULL AS "GroupName:nvarchar"
FROM Target t
UNION ALL
SELECT COALESCE(p.BatchTypeId, 0), COALESCE(bt.Name, ''), COALESCE(bt.Description, ''), p.ProjectId, p.RoleType, 1, 1, g.Name
FROM Permissions p JOIN Principals g ON g.Id = p.PrincipalId LEFT JOIN BatchTypes bt ON bt.Id = p.BatchTypeId
WHERE p.PrincipalId IN (SELECT Id FROM G) AND p.RoleType = @roleType AND p.IsAllowed = 1 AND p.ProjectId IS @projectId;

-- ===== settings and filters =====

-- PROCEDURE Settings_GetValue
SELECT Value FROM Settings WHERE Name = @name AND UserId IS @userId AND ProjectId IS @projectId
  AND BatchTypeId IS @batchTypeId AND Workstation IS @workstation AND RoleId IS @roleId AND ProcessingStage IS @processingStage;

-- PROCEDURE Settings_SetValue
DELETE FROM Settings WHERE Name = @name AND UserId IS @userId AND ProjectId IS @projectId
  AND BatchTypeId IS @batchTypeId AND Workstation IS @workstation AND RoleId IS @roleId AND ProcessingStage IS @processingStage;
INSERT INTO Settings (UserId, ProjectId, BatchTypeId, Workstation, RoleId, ProcessingStage, Name, Value)
VALUES (@userId, @projectId, @batchTypeId, @workstation, @roleId, @processingStage, @name, @value);

-- PROCEDURE Filter_GetFilters
SELECT Id, Name FROM Filters WHERE ProjectId IS @projectId AND UserId = @userId AND Type = @type ORDER BY Name;

-- PROCEDURE Filter_Add
INSERT INTO Filters (ProjectId, UserId, Type, Name) VALUES (CASE WHEN @projectId = -1 THEN NULL ELSE @projectId END, @userId, @type, @name);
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

-- PROCEDURE Project_Get
SELECT Id, Name, Description FROM Projects WHERE @projectId IS NULL OR Id = @projectId ORDER BY Name;

-- PROCEDURE BatchType_Get ReportGetAllBatchTypes
SELECT Id, Name, Description, Description AS BatchTypeDescription, ProjectId FROM BatchTypes
WHERE (@projectId IS NULL OR @projectId = -1 OR ProjectId = @projectId) AND (@batchTypeId IS NULL OR Id = @batchTypeId)
ORDER BY Name;

-- PROCEDURE BatchType_GetFOfficeBatchTypes
SELECT Id, Name, Description FROM BatchTypes WHERE ProjectId = @projectId AND IsFrontOffice = 1 ORDER BY Name;

-- the stages of a project, else the default stage names
-- PROCEDURE ProcessingStage_Get
SELECT Id, Name, Type FROM ProcessingStages
WHERE (@projectId IS NULL AND ProjectId IS NULL) OR (ProjectId = @projectId AND (@batchTypeId IS NULL OR BatchTypeId IS NULL OR BatchTypeId = @batchTypeId))
ORDER BY Type, Id;

-- PROCEDURE ReportGetOperatorsProcessingStages ReportGetOperatorsStages
SELECT DISTINCT Type AS Id, Name, Type FROM ProcessingStages WHERE ProjectId IS NULL AND Type IN (100, 300, 400, 500, 600, 1000) ORDER BY Type;

-- PROCEDURE WorkstationType_Get
SELECT Id, Name FROM WorkstationTypes ORDER BY Id;

-- ===== event log =====

-- PROCEDURE EventLog_WriteErrorEvent
INSERT INTO EventLog (Date, EventType, UserId, Description, SessionId, Workstation, RoleId, TaskId, ProjectId, BatchId, DocumentId, Details)
VALUES (COALESCE(@date, datetime('now', 'localtime')), @eventType, @userId, @description, @sessionId, @workstation, @roleId, @taskId,
        @projectId, @batchId, @documentId, @details);

-- PROCEDURE EventLog_GetEventsSorted
SELECT * FROM (
  SELECT e.Id, e.Date AS Date, e.EventType AS EventType, e.EventType AS EventName,
    e.Description AS Comment, e.Details, e.UserId AS UserId, u.Name AS UserName, e.Workstation,
    e.RoleId AS RoleType, r.Name AS RoleName, e.BatchId AS BatchId, b.Name AS BatchName,
    e.DocumentId AS DocumentId, e.TaskId AS TaskId, e.SessionId AS SessionId, e.ProjectId AS ProjectId,
    sf.Name AS StageFromName, st.Name AS StageToName, sf.Type AS StageFrom, st.Type AS StageTo
  FROM EventLog e LEFT JOIN Principals u ON u.Id = e.UserId LEFT JOIN Roles r ON r.Id = e.RoleId
    LEFT JOIN Batches b ON b.Id = e.BatchId
    LEFT JOIN ProcessingStages sf ON sf.Id = e.StageFrom LEFT JOIN ProcessingStages st ON st.Id = e.StageTo
  WHERE ((COALESCE(@projectAssociate, '0') = '0' AND e.ProjectId = @projectId)
      OR (@projectAssociate = '1' AND e.ProjectId IS NULL)
      OR (@projectAssociate = '2' AND (e.ProjectId IS NULL OR e.ProjectId = @projectId)))
    AND (@eventType IS NULL OR e.EventType = @eventType) AND (@userId IS NULL OR e.UserId = @userId)
    AND (@roleType IS NULL OR e.RoleId = @roleType) AND (@dateFrom IS NULL OR e.Date >= @dateFrom)
    AND (@dateTo IS NULL OR e.Date <= @dateTo) AND (@batchId IS NULL OR e.BatchId = @batchId)
    AND (@documentId IS NULL OR e.DocumentId = @documentId))
ORDER BY /*SORT @sortExpr*/, Id DESC
LIMIT COALESCE(@rowCount, -1) OFFSET COALESCE(@startRowIndex, 1) - 1;

-- PROCEDURE EventLog_GetEventsCount
RETURN SELECT COUNT(*) FROM EventLog e
  WHERE ((COALESCE(@projectAssociate, '0') = '0' AND e.ProjectId = @projectId)
      OR (@projectAssociate = '1' AND e.ProjectId IS NULL)
      OR (@projectAssociate = '2' AND (e.ProjectId IS NULL OR e.ProjectId = @projectId)))
    AND (@eventType IS NULL OR e.EventType = @eventType) AND (@userId IS NULL OR e.UserId = @userId)
    AND (@roleType IS NULL OR e.RoleId = @roleType) AND (@dateFrom IS NULL OR e.Date >= @dateFrom)
    AND (@dateTo IS NULL OR e.Date <= @dateTo) AND (@batchId IS NULL OR e.BatchId = @batchId)
    AND (@documentId IS NULL OR e.DocumentId = @documentId);

-- PROCEDURE EventLog_GetEvents
SELECT e.Id, e.Date AS "Date:datetime", e.EventType AS "EventType:int", e.Description AS Comment, e.Details,
  u.Name AS UserName, e.Workstation, r.Name AS RoleName, e.BatchId AS "BatchId:int", b.Name AS BatchName
FROM EventLog e LEFT JOIN Principals u ON u.Id = e.UserId LEFT JOIN Roles r ON r.Id = e.RoleId LEFT JOIN Batches b ON b.Id = e.BatchId
WHERE ((COALESCE(@projectAssociate, '0') = '0' AND e.ProjectId = @projectId)
    OR (@projectAssociate = '1' AND e.ProjectId IS NULL)
    OR (@projectAssociate = '2' AND (e.ProjectId IS NULL OR e.ProjectId = @projectId)))
  AND (@eventType IS NULL OR ',' || @eventType || ',' LIKE '%,' || e.EventType || ',%')
  AND (@userId IS NULL OR e.UserId = @userId) AND (@roleType IS NULL OR e.RoleId = @roleType)
  AND (@dateFrom IS NULL OR e.Date >= @dateFrom) AND (@dateTo IS NULL OR e.Date <= @dateTo)
  AND (@batchId IS NULL OR e.BatchId = @batchId)
ORDER BY e.Date DESC, e.Id DESC;

-- errors (event type 10) of a project
-- PROCEDURE EventLog_GetErrors EventLog_GetAllErrors
SELECT e.Id, e.Date AS "Date:datetime", e.EventType AS "EventType:int", e.Description AS Comment, e.Description, e.Details,
  u.Name AS UserName, e.Workstation, r.Name AS RoleName, e.BatchId AS "BatchId:int", b.Name AS BatchName,
  e.DocumentId AS "DocumentId:int"
FROM EventLog e LEFT JOIN Principals u ON u.Id = e.UserId LEFT JOIN Roles r ON r.Id = e.RoleId LEFT JOIN Batches b ON b.Id = e.BatchId
WHERE e.EventType = 10
  AND ((COALESCE(@projectAssociate, '2') = '0' AND e.ProjectId = @projectId)
    OR (@projectAssociate = '1' AND e.ProjectId IS NULL)
    OR (COALESCE(@projectAssociate, '2') = '2' AND (@projectId IS NULL OR e.ProjectId IS NULL OR e.ProjectId = @projectId)))
  AND (@roleType IS NULL OR e.RoleId = @roleType)
  AND (@dateFrom IS NULL OR e.Date >= @dateFrom) AND (@dateTo IS NULL OR e.Date <= @dateTo)
  AND (@errorDescription IS NULL OR e.Description LIKE '%' || @errorDescription || '%')
ORDER BY e.Date DESC, e.Id DESC;

-- PROCEDURE EventLog_GetErrorsCount
RETURN SELECT COUNT(*) FROM EventLog e WHERE e.EventType = 10
  AND (@projectId IS NULL OR e.ProjectId IS NULL OR e.ProjectId = @projectId)
  AND (@dateFrom IS NULL OR e.Date >= @dateFrom) AND (@dateTo IS NULL OR e.Date <= @dateTo);

-- PROCEDURE EventLog_DeleteAll
DELETE FROM EventLog;

-- PROCEDURE EventLog_Delete
DELETE FROM EventLog WHERE (@date IS NULL OR Date < @date) AND (@dateTo IS NULL OR Date <= @dateTo);

-- ===== batches, documents, tasks, sessions =====

-- PROCEDURE Batch_GetSortedBatches
SELECT * FROM (
  SELECT b.Id, b.Id AS BatchId, b.Name, b.Name AS BatchName, b.CreationDate AS CreationDate,
    b.Priority AS Priority, b.ProjectId AS ProjectId, b.BatchTypeId AS BatchTypeId, bt.Name AS BatchTypeName,
    s.Name AS StageName, s.Type AS StageType, u.Name AS UserName,
    (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id) AS DocCount,
    (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.BatchId = b.Id) AS PageCount,
    (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id AND d.HasAssemblingError = 1) AS AssemblingErrorDocs,
    (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.BatchId = b.Id AND d.HasAssemblingError = 1) AS AssemblingErrorPages,
    (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id AND d.HasProcessingError = 1) AS ProcErrorDocs,
    (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.BatchId = b.Id AND d.HasProcessingError = 1) AS ProcErrorPages,
    (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id AND d.HasRuleError = 1) AS RuleErrorDocs,
    (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.BatchId = b.Id AND d.HasRuleError = 1) AS RuleErrorPages,
    (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id AND d.HasRuleWarning = 1) AS RuleWarningDocs,
    (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.BatchId = b.Id AND d.HasRuleWarning = 1) AS RuleWarningPages
  FROM Batches b LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId LEFT JOIN ProcessingStages s ON s.Id = b.StageId
    LEFT JOIN Principals u ON u.Id = b.UserId
  WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
    AND (@priority IS NULL OR b.Priority = @priority) AND (@stageType IS NULL OR s.Type = @stageType)
    AND (@dateFrom IS NULL OR b.CreationDate >= @dateFrom) AND (@dateTo IS NULL OR b.CreationDate <= @dateTo)
    AND (@batchName IS NULL OR b.Name LIKE '%' || @batchName || '%') AND (@operatorId IS NULL OR b.UserId = @operatorId))
ORDER BY /*SORT @sortExpr*/, Id
LIMIT COALESCE(@rowCount, -1) OFFSET COALESCE(@startRowIndex, 1) - 1;

-- PROCEDURE Batch_GetBatchesCount
RETURN SELECT COUNT(*) FROM Batches b LEFT JOIN ProcessingStages s ON s.Id = b.StageId
  WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
    AND (@priority IS NULL OR b.Priority = @priority) AND (@stageType IS NULL OR s.Type = @stageType)
    AND (@dateFrom IS NULL OR b.CreationDate >= @dateFrom) AND (@dateTo IS NULL OR b.CreationDate <= @dateTo)
    AND (@batchName IS NULL OR b.Name LIKE '%' || @batchName || '%') AND (@operatorId IS NULL OR b.UserId = @operatorId);

-- PROCEDURE Batch_GetProjectBatches
SELECT b.Id, b.Id AS BatchId, b.Name, b.Name AS BatchName, b.CreationDate AS "CreationDate:datetime", b.Priority AS "Priority:int",
  bt.Name AS BatchTypeName, s.Name AS StageName, s.Type AS "StageType:int",
  (SELECT COUNT(*) FROM Documents d WHERE d.BatchId = b.Id) AS "DocCount:int",
  (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.BatchId = b.Id) AS "PageCount:int"
FROM Batches b LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId LEFT JOIN ProcessingStages s ON s.Id = b.StageId
WHERE b.ProjectId = @projectId AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
  AND (@stageType IS NULL OR s.Type = @stageType) AND (@priority IS NULL OR b.Priority = @priority)
  AND (@dateFrom IS NULL OR b.CreationDate >= @dateFrom) AND (@dateTo IS NULL OR b.CreationDate <= @dateTo)
  AND (@batchName IS NULL OR b.Name LIKE '%' || @batchName || '%')
ORDER BY b.Id;

-- PROCEDURE Batch_GetWOParameters Batch_Get
SELECT b.Id, b.Name, b.CreationDate AS "CreationDate:datetime", b.Priority AS "Priority:int", b.ProjectId AS "ProjectId:int",
  b.BatchTypeId AS "BatchTypeId:int", bt.Name AS BatchTypeName, s.Name AS StageName, s.Type AS "StageType:int"
FROM Batches b LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId LEFT JOIN ProcessingStages s ON s.Id = b.StageId
WHERE (@projectId IS NULL OR b.ProjectId = @projectId) AND (@batchId IS NULL OR b.Id = @batchId)
ORDER BY b.Id;

-- PROCEDURE Batch_GetTopByName
SELECT b.Id, b.Name FROM Batches b WHERE b.ProjectId = @projectId AND b.Name LIKE '%' || COALESCE(@name, '') || '%'
ORDER BY b.Name LIMIT 20;

-- batches that have documents with no task (not yet handed to a stage)
-- PROCEDURE Batch_GetBatchesWithFreeDocuments Batch_GetBatchesWithFreeDocs
SELECT b.Id, b.Name, b.ProjectId AS "ProjectId:int", COUNT(d.Id) AS "DocCount:int"
FROM Batches b JOIN Documents d ON d.BatchId = b.Id
WHERE d.TaskId IS NULL OR NOT EXISTS (SELECT 1 FROM Tasks t WHERE t.Id = d.TaskId)
GROUP BY b.Id ORDER BY b.Id;

-- documents and pages waiting at (no task in process) or being processed at each stage of a project
-- PROCEDURE GetBatchesByQueues
SELECT s.Id AS "StageId:int", s.Name AS StageName, s.Type AS "StageType:int",
  (SELECT COUNT(*) FROM Documents d JOIN Batches b ON b.Id = d.BatchId LEFT JOIN Tasks t ON t.Id = d.TaskId
     WHERE b.ProjectId = @projectId AND COALESCE(d.StageId, b.StageId) = s.Id AND COALESCE(t.State, 1) <> 2) AS "WaitDocs:int",
  (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d JOIN Batches b ON b.Id = d.BatchId LEFT JOIN Tasks t ON t.Id = d.TaskId
     WHERE b.ProjectId = @projectId AND COALESCE(d.StageId, b.StageId) = s.Id AND COALESCE(t.State, 1) <> 2) AS "WaitPages:int",
  (SELECT COUNT(*) FROM Documents d JOIN Batches b ON b.Id = d.BatchId JOIN Tasks t ON t.Id = d.TaskId
     WHERE b.ProjectId = @projectId AND COALESCE(d.StageId, b.StageId) = s.Id AND t.State = 2) AS "ProcDocs:int",
  (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d JOIN Batches b ON b.Id = d.BatchId JOIN Tasks t ON t.Id = d.TaskId
     WHERE b.ProjectId = @projectId AND COALESCE(d.StageId, b.StageId) = s.Id AND t.State = 2) AS "ProcPages:int"
FROM ProcessingStages s WHERE s.ProjectId = @projectId ORDER BY s.Type, s.Id;

-- PROCEDURE Document_GetBatchDocuments
SELECT d.Id, d.Id AS DocId, d.PageCount AS "PagesCount:int", d.PageCount AS "PageCount:int", d.Priority AS "Priority:int",
  s.Name AS StageName, s.Type AS "StageType:int", d.TaskId AS "TaskId:int",
  d.SymbolCount AS "SymbolCount:int", d.UncertainSymbolCount AS "UncertainSymbolCount:int",
  d.HasAssemblingError AS "HasAssemblingError:bit", d.HasProcessingError AS "HasProcessingError:bit",
  d.HasRuleError AS "HasRuleError:bit", d.HasRuleWarning AS "HasRuleWarning:bit", d.ErrorText
FROM Documents d JOIN Batches b ON b.Id = d.BatchId LEFT JOIN ProcessingStages s ON s.Id = COALESCE(d.StageId, b.StageId)
WHERE d.BatchId = @batchId ORDER BY d.Id;

-- PROCEDURE Task_GetProjectTasks
SELECT t.Id, t.BatchId AS "BatchId:int", b.Name AS BatchName,
  (SELECT COUNT(*) FROM Documents d WHERE d.TaskId = t.Id) AS "DocCount:int",
  (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.TaskId = t.Id) AS "PageCount:int",
  t.Priority AS "Priority:int", su.Name AS SessionUserName, s.Name AS StageName, s.Type AS "StageType:int",
  t.State AS "State:int", u.Name AS UserName, t.CreationDate AS "CreationDate:datetime"
FROM Tasks t JOIN Batches b ON b.Id = t.BatchId LEFT JOIN ProcessingStages s ON s.Id = t.StageId
  LEFT JOIN Principals u ON u.Id = t.UserId LEFT JOIN Sessions se ON se.Id = t.SessionId LEFT JOIN Principals su ON su.Id = se.UserId
WHERE b.ProjectId = @projectId AND (@userId IS NULL OR t.UserId = @userId)
  AND (@stageIds IS NULL OR ',' || @stageIds || ',' LIKE '%,' || t.StageId || ',%')
  AND (@priority IS NULL OR t.Priority = @priority) AND (@state IS NULL OR t.State = @state)
  AND (@batchId IS NULL OR t.BatchId = @batchId)
ORDER BY t.Id;

-- PROCEDURE Session_GetSessions
SELECT se.Id, u.Name AS UserName, se.Workstation, se.Workstation AS WorkstationName, se.WorkstationType AS "WorkstationType:int",
  r.Name AS RoleName, se.RoleType AS "RoleType:int", s.Name AS StageName, s.Type AS "StageType:int",
  b.Name AS BatchName, bt.Name AS BatchTypeName, se.CreationDate AS "CreationDate:datetime", se.LastAccess AS "LastAccess:datetime",
  se.CurrentTaskId AS "CurrentTaskId:int",
  (SELECT COUNT(*) FROM Documents d WHERE d.TaskId = se.CurrentTaskId) AS "DocCount:int",
  (SELECT COALESCE(SUM(d.PageCount), 0) FROM Documents d WHERE d.TaskId = se.CurrentTaskId) AS "PageCount:int"
FROM Sessions se LEFT JOIN Principals u ON u.Id = se.UserId LEFT JOIN Roles r ON r.Type = se.RoleType
  LEFT JOIN ProcessingStages s ON s.Id = se.StageId LEFT JOIN Tasks t ON t.Id = se.CurrentTaskId
  LEFT JOIN Batches b ON b.Id = t.BatchId LEFT JOIN BatchTypes bt ON bt.Id = b.BatchTypeId
WHERE (@userId IS NULL OR se.UserId = @userId) AND (@stationType IS NULL OR se.WorkstationType = @stationType)
  AND (@roleType IS NULL OR se.RoleType = @roleType) AND (@stageType IS NULL OR s.Type = @stageType)
  AND (@batchTypeId IS NULL OR b.BatchTypeId = @batchTypeId)
ORDER BY se.Id;

-- PROCEDURE Session_GetActiveStations
SELECT se.WorkstationType AS "WorkstationType:int", w.Name AS WorkstationName, COUNT(*) AS "Count:int"
FROM Sessions se LEFT JOIN WorkstationTypes w ON w.Id = se.WorkstationType
GROUP BY se.WorkstationType ORDER BY se.WorkstationType;

-- PROCEDURE Session_Delete
DELETE FROM Sessions WHERE Id = @sessionId;

-- PROCEDURE Session_Has
RETURN SELECT EXISTS (SELECT 1 FROM Sessions WHERE @userId IS NULL OR UserId = @userId);

-- ===== permission requests, messages =====

-- PROCEDURE PermissionsRequest_Get
SELECT r.Id, r.PrincipalId AS "PrincipalId:int", p.Name, r.Text, r.CreationDate AS "CreationDate:datetime",
  r.IsProcessed AS "IsProcessed:bit", r.ProcessedDate AS "ProcessedDate:datetime"
FROM PermissionsRequests r LEFT JOIN Principals p ON p.Id = r.PrincipalId
WHERE (@principalId IS NULL OR r.PrincipalId = @principalId) AND (@isProcessed IS NULL OR r.IsProcessed = @isProcessed)
ORDER BY r.CreationDate DESC, r.Id DESC;

-- PROCEDURE PermissionsRequest_Process
UPDATE PermissionsRequests SET IsProcessed = 1, ProcessedDate = datetime('now', 'localtime') WHERE Id = @permissionsRequestId;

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
