-- Seed data of the application-server stand-in: loaded into a new store after Store.sql.
-- Log-ons (password = login): Administrator / admin, scanner / scanner, verifier / verifier.
INSERT INTO Users (Id, Name, FullName, Email, PasswordHash) VALUES
  (1, 'Administrator', 'Administrator', 'admin@localhost', '7C87541FD3F3EF5016E12D411900C87A6046A8E8'),
  (2, 'scanner', 'Scanning Operator', 'scanner@localhost', 'CF8CF4BC64AB4FC2A35FE103C1098CC19E44A7F5'),
  (3, 'verifier', 'Verification Operator', 'verifier@localhost', '9C3DEEC0531EF0C653C66F20E39D7E107A8DFC4D');
INSERT INTO Projects (Id, Name, Guid, IsTestProject) VALUES (1, 'Invoices', '{6F1C2A4E-0B7D-4C1E-9A55-2D0E3B8F7A11}', 0);
-- Attributes: the stations' permission flags (256 batch list, 512 batch creation, 1024 batch and 2048 layout changes,
-- 4096 data changes, 65536 task creation, 131072 postponing, 262144 task list, 524288 owner change, 1048576 free
-- routing, 2097152 priority change).
INSERT INTO Roles (Id, ProjectId, Type, Name, Attributes) VALUES
  (1, 1, 1, 'Scanning Operator', 768), (2, 1, 2, 'Data Verifier', 69632), (3, 1, 3, 'Verifier', 466176),
  (4, 1, 6, 'Senior Verifier', 4136704), (5, 1, 10, 'Administrator', 4136704), (6, 1, 13, 'Front Office Operator', 1792);
INSERT INTO UserRoles (UserId, RoleId) VALUES (1, 5), (2, 1), (2, 6), (3, 2), (3, 3);
INSERT INTO BatchTypes (Id, ProjectId, Name, Description) VALUES
  (1, 1, 'Supplier invoices', 'Invoices received from suppliers'), (2, 1, 'Contracts', 'Signed contracts');
INSERT INTO PropertyDefs (Id, BatchTypeId, Name, IsRequired) VALUES
  (1, 1, 'Supplier', 1), (2, 1, 'Invoice date', 0), (3, 2, 'Contract number', 1), (4, 2, 'Customer', 0);
INSERT INTO Templates (Id, ProjectId, BatchTypeId, Name, Version) VALUES (1, 1, 1, 'Invoice', 1), (2, 1, 2, 'Contract', 1);
-- processing stages of each batch type: ExternalId = stage type; automatic stages pass on to NextType,
-- queue stages hold tasks for the roles in QueueRoles (the front office, 13, verifies its own batches).
INSERT INTO Stages (Id, ExternalId, ProjectId, BatchTypeId, Type, Name, IsQueue, QueueRoles, NextType) VALUES
  (1, 100, 1, 1, 100, 'Import', 1, '1;13;10', 200),
  (2, 200, 1, 1, 200, 'Recognition', 0, '', 300),
  (3, 300, 1, 1, 300, 'Document Assembly', 0, '', 400),
  (4, 400, 1, 1, 400, 'Data Verification', 1, '2;10;13', 410),
  (5, 410, 1, 1, 410, 'Data Verification (post-processing)', 0, '', 490),
  (6, 490, 1, 1, 490, 'Verification (pre-processing)', 0, '', 500),
  (7, 500, 1, 1, 500, 'Verification', 1, '3;6;10;13', 510),
  (8, 510, 1, 1, 510, 'Verification (post-processing)', 0, '', 800),
  (9, 800, 1, 1, 800, 'Export', 0, '', 900),
  (10, 900, 1, 1, 900, 'Processed', 0, '', 0),
  (11, 1000, 1, 1, 1000, 'Exceptions', 1, '6;10', 0),
  (12, 100, 1, 2, 100, 'Import', 1, '1;13;10', 200),
  (13, 200, 1, 2, 200, 'Recognition', 0, '', 300),
  (14, 300, 1, 2, 300, 'Document Assembly', 0, '', 400),
  (15, 400, 1, 2, 400, 'Data Verification', 1, '2;10;13', 410),
  (16, 410, 1, 2, 410, 'Data Verification (post-processing)', 0, '', 490),
  (17, 490, 1, 2, 490, 'Verification (pre-processing)', 0, '', 500),
  (18, 500, 1, 2, 500, 'Verification', 1, '3;6;10;13', 510),
  (19, 510, 1, 2, 510, 'Verification (post-processing)', 0, '', 800),
  (20, 800, 1, 2, 800, 'Export', 0, '', 900),
  (21, 900, 1, 2, 900, 'Processed', 0, '', 0),
  (22, 1000, 1, 2, 1000, 'Exceptions', 1, '6;10', 0);
INSERT INTO Settings (UserId, ProjectId, BatchTypeId, Name, Value) VALUES (0, 0, 0, 'DatabaseGUID', '{0C5E8D3B-7A2F-4F61-8E0A-5B9D1C2E4F70}');
INSERT INTO ServerSettings (Name, Value) VALUES ('DatabaseConnectionString', 'Data Source=127.0.0.1,1433;Initial Catalog=WelleLia;User ID=WelleLia;Password=WelleLia');
