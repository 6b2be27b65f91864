-- First run of a new PCS database: login reads [Operator], [Access] and [OperatorAccess] and the upgrade check
-- reads [Config] before the database upgrade makes the other tables. Columns as in "PCS Database.xml".
CREATE TABLE [Operator] ([fldOperatorCode] smallint NOT NULL, [fldOperatorName] varchar(255) NULL, [fldOperatorPassword] varchar(255) NULL, [fldOperatorMaster] bit NULL, [fldOperatorActive] bit NULL, [fldOperatorDomainUser] varchar(255) NULL, [fldOperatorMSAGraderCode] varchar(255) NULL, [fldOperatorDomainIdentifier] varchar(255) NULL, [fldOperatorTimeoutMinutes] int NULL, [OperatorPreviledge] uniqueidentifier NULL);
CREATE TABLE [Access] ([fldAccessID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [fldAccessDescription] varchar(max) NULL, [fldAccessActive] bit NULL);
CREATE TABLE [OperatorAccess] ([fldOperatorCode] smallint NOT NULL, [fldAccessID] bigint NULL, [fldOperatorAccessGranted] bit NULL);
CREATE TABLE [Config] ([fldConfigKey] varchar(255) NOT NULL, [fldConfigValue] varchar(255) NULL, [ConfigDescription] nvarchar(max) NULL);
-- The first operator: code 1, password "admin". Change it once logged in.
INSERT INTO [Operator] ([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorTimeoutMinutes]) VALUES (1, 'Administrator', 'admin', 1, 1, 0);
