-- First run of a new RALBETO database: the upgrade check reads [Config] before the database upgrade makes the
-- other tables. Columns as in "RALBETO Database.xml".
CREATE TABLE [Config] ([fldConfigKey] varchar(255) NOT NULL, [fldConfigValue] varchar(255) NULL);
