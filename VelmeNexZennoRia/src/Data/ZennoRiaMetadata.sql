-- The Database Deployment Toolkit's metadata in the ZennoRia database: the DBE* tables of the
-- deployment profiles and the stored procedures their business objects call (the saves of scripts
-- and triggers, the profile search). Run it after ZennoRia.sql:  sqlcmd -i ZennoRiaMetadata.sql

USE [ZennoRia]
GO

-- Deployment profiles; the three version numbers go up as the profile, its databases and its tables change.
CREATE TABLE [dbo].[DBEProfile] (
    [dbe_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [dbe_title] nvarchar(255) NULL,
    [dbe_desc] nvarchar(max) NULL,
    [dbe_Category] nvarchar(255) NULL,
    [dbe_packagelocation] nvarchar(max) NULL,
    [dbe_packagename] nvarchar(255) NULL,
    [dbe_packagepassword] nvarchar(255) NULL,
    [dbe_profileversion] int NULL,
    [dbe_databaseversion] int NULL,
    [dbe_tableversion] int NULL
)
GO

-- The databases of a profile.
CREATE TABLE [dbo].[DBEDatabases] (
    [db_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [db_dbe_pk] int NOT NULL REFERENCES [dbo].[DBEProfile] ([dbe_pk]) ON DELETE CASCADE,
    [db_name] nvarchar(100) NULL,
    [db_desc] nvarchar(max) NULL,
    [db_collation] nvarchar(100) NULL,
    [db_enablebroker] bit NULL
)
GO

-- The file groups of a database; one of them is the default (fg_default).
CREATE TABLE [dbo].[DBEFileGroups] (
    [fg_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [fg_db_pk] int NOT NULL REFERENCES [dbo].[DBEDatabases] ([db_pk]) ON DELETE CASCADE,
    [fg_name] nvarchar(128) NULL,
    [fg_default] bit NULL,
    [fg_readonly] bit NULL,
    [fg_IsFileStream] bit NULL,
    [fg_created] datetime NULL
)
GO

-- The data files of a file group; fil_growthtype 0 grows by MB, 1 by percent, 99 not at all.
CREATE TABLE [dbo].[DBEDataFiles] (
    [fil_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [fil_fg_pk] int NOT NULL REFERENCES [dbo].[DBEFileGroups] ([fg_pk]) ON DELETE CASCADE,
    [fil_name] nvarchar(255) NULL,
    [fil_initialfilesize] int NULL,
    [fil_growthtype] int NULL,
    [fil_growthamt] int NULL,
    [fil_maxfilesize] int NULL,
    [fil_created] datetime NULL
)
GO

-- The tables of a database; tbl_filegroup is a file group key, the concurrency columns ConcurrencyTypeOptions values.
CREATE TABLE [dbo].[DBETables] (
    [tbl_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [tbl_db_pk] int NOT NULL REFERENCES [dbo].[DBEDatabases] ([db_pk]) ON DELETE CASCADE,
    [tbl_name] nvarchar(128) NULL,
    [tbl_schema] nvarchar(128) NULL,
    [tbl_desc] nvarchar(max) NULL,
    [tbl_filegroup] int NULL,
    [tbl_timestamp] datetime NULL,
    [tbl_insertsproc] bit NULL,
    [tbl_insertsprocname] nvarchar(128) NULL,
    [tbl_updatesproc] bit NULL,
    [tbl_updatesprocname] nvarchar(128) NULL,
    [tbl_updateconcurrency] int NULL,
    [tbl_deletesproc] bit NULL,
    [tbl_deletesprocname] nvarchar(128) NULL,
    [tbl_deleteconcurrency] int NULL,
    [tbl_versioncolumn] nvarchar(128) NULL,
    [tbl_AutoPkIndexGeneration] bit NULL,
    [tbl_DefaultPrefix] nvarchar(50) NULL
)
GO

-- The fields of a table; fld_type is a SqlDbType value, fld_size -1 stands for (max).
CREATE TABLE [dbo].[DBEFields] (
    [fld_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [fld_tbl_pk] int NOT NULL REFERENCES [dbo].[DBETables] ([tbl_pk]) ON DELETE CASCADE,
    [fld_name] nvarchar(128) NULL,
    [fld_desc] nvarchar(max) NULL,
    [fld_comment] nvarchar(max) NULL,
    [fld_type] int NULL,
    [fld_size] int NULL,
    [fld_precision] int NULL,
    [fld_scale] int NULL,
    [fld_identity] bit NULL,
    [fld_identityseed] int NULL,
    [fld_identityincrement] int NULL,
    [fld_primarykey] bit NULL,
    [fld_PrimaryKeyUpdatable] bit NULL,
    [fld_allownull] bit NULL,
    [fld_rank] int NULL,
    [fld_defaultvalue] nvarchar(max) NULL,
    [fld_timestamp] datetime NULL
)
GO

-- The indexes of a table; idx_type 0 is the primary key, 1 a unique key, 2 any other index.
CREATE TABLE [dbo].[DBEIndexes] (
    [idx_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [idx_tbl_pk] int NOT NULL REFERENCES [dbo].[DBETables] ([tbl_pk]) ON DELETE CASCADE,
    [idx_name] nvarchar(128) NULL,
    [idx_desc] nvarchar(max) NULL,
    [idx_type] int NULL,
    [idx_clustered] bit NULL,
    [idx_unique] bit NULL,
    [idx_uniquetype] int NULL,
    [idx_ignoreduplicatekey] bit NULL,
    [idx_padindex] bit NULL,
    [idx_fillfactor] int NULL,
    [idx_timestamp] datetime NULL
)
GO

-- The fields of an index (idf_fieldpk a field key); idf_direction 0 ascending, 1 descending.
CREATE TABLE [dbo].[DBEIndexFields] (
    [idf_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [idf_idx_pk] int NOT NULL REFERENCES [dbo].[DBEIndexes] ([idx_pk]) ON DELETE CASCADE,
    [idf_fieldpk] int NULL,
    [idf_direction] int NULL,
    [idf_timestamp] datetime NULL
)
GO

-- The relationships of a table: the key fields of the primary and foreign key tables.
CREATE TABLE [dbo].[DBERelationships] (
    [rl_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [rl_tbl_pk] int NOT NULL REFERENCES [dbo].[DBETables] ([tbl_pk]) ON DELETE CASCADE,
    [rl_name] nvarchar(128) NULL,
    [rl_desc] nvarchar(max) NULL,
    [rl_PrimaryKeyTable] int NULL,
    [rl_PrimaryKeyField] int NULL,
    [rl_ForeignKeyTable] int NULL,
    [rl_ForeignKeyField] int NULL,
    [rl_CascadeUpdates] int NULL,
    [rl_CascadeDeletes] int NULL,
    [rl_checkexistingdata] bit NULL,
    [rl_EnforceInsertsUpdates] bit NULL,
    [rl_enforcereplication] bit NULL,
    [rl_timestamp] datetime NULL
)
GO

-- The triggers of a table; saved through DBETriggers_Insert/_Update/_Delete, tr_Version counts the saves.
CREATE TABLE [dbo].[DBETriggers] (
    [tr_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [tr_tbl_pk] int NOT NULL REFERENCES [dbo].[DBETables] ([tbl_pk]) ON DELETE CASCADE,
    [tr_Name] nvarchar(128) NULL,
    [tr_Description] nvarchar(max) NULL,
    [tr_ProcedureCode] nvarchar(max) NULL,
    [tr_PreCreate] nvarchar(max) NULL,
    [tr_Version] int NULL,
    [tr_CreatedAt] datetime NULL
)
GO

-- The views of a database.
CREATE TABLE [dbo].[DBEViews] (
    [vw_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [vw_db_pk] int NOT NULL REFERENCES [dbo].[DBEDatabases] ([db_pk]) ON DELETE CASCADE,
    [vw_name] nvarchar(128) NULL,
    [vw_schema] nvarchar(128) NULL,
    [vw_desc] nvarchar(max) NULL,
    [vw_sqltext] nvarchar(max) NULL,
    [vw_bindtoschema] bit NULL,
    [vw_priority] int NULL,
    [vw_created] datetime NULL
)
GO

-- The indexes of a view.
CREATE TABLE [dbo].[DBEViewIndexes] (
    [vidx_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [vidx_vw_pk] int NOT NULL REFERENCES [dbo].[DBEViews] ([vw_pk]) ON DELETE CASCADE,
    [vidx_name] nvarchar(128) NULL,
    [vidx_desc] nvarchar(max) NULL,
    [vidx_clustered] bit NULL,
    [vidx_unique] bit NULL,
    [vidx_padindex] bit NULL,
    [vidx_fillfactor] int NULL,
    [vidx_indextype] int NULL,
    [vidx_timestamp] datetime NULL
)
GO

-- The fields (by name) of a view index.
CREATE TABLE [dbo].[DBEViewIndexFields] (
    [idf_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [idf_vidx_pk] int NOT NULL REFERENCES [dbo].[DBEViewIndexes] ([vidx_pk]) ON DELETE CASCADE,
    [idf_fieldname] nvarchar(128) NULL,
    [idf_direction] int NULL,
    [idf_timestamp] datetime NULL
)
GO

-- The stored procedures of a database.
CREATE TABLE [dbo].[DBEProcedures] (
    [sp_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [sp_db_pk] int NOT NULL REFERENCES [dbo].[DBEDatabases] ([db_pk]) ON DELETE CASCADE,
    [sp_name] nvarchar(128) NULL,
    [sp_schema] nvarchar(128) NULL,
    [sp_desc] nvarchar(max) NULL,
    [sp_procedure] nvarchar(max) NULL,
    [sp_precreate] nvarchar(max) NULL,
    [sp_priority] int NULL,
    [sp_Category] nvarchar(255) NULL,
    [sp_RequireVersion] bit NULL,
    [sp_RequiredMajorVersion] int NULL,
    [sp_created] datetime NULL
)
GO

-- The user-defined functions of a database.
CREATE TABLE [dbo].[DBEFunctions] (
    [udf_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [udf_db_pk] int NOT NULL REFERENCES [dbo].[DBEDatabases] ([db_pk]) ON DELETE CASCADE,
    [udf_Name] nvarchar(128) NULL,
    [udf_Schema] nvarchar(128) NULL,
    [udf_Description] nvarchar(max) NULL,
    [udf_Procedure] nvarchar(max) NULL,
    [udf_PreCreate] nvarchar(max) NULL,
    [udf_Priority] int NULL,
    [udf_BindToSchema] bit NULL,
    [udf_CreatedAt] datetime NULL
)
GO

-- The CLR assemblies of a database, in their deployment order (as_Rank).
CREATE TABLE [dbo].[DBEAssemblies] (
    [as_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [as_db_pk] int NOT NULL REFERENCES [dbo].[DBEDatabases] ([db_pk]) ON DELETE CASCADE,
    [as_assemblypath] nvarchar(max) NULL,
    [as_securitylevel] int NULL,
    [as_createsps] bit NULL,
    [as_spnametype] int NULL,
    [as_autosprocschema] nvarchar(128) NULL,
    [as_PostDeployScript] nvarchar(max) NULL,
    [as_Rank] int NULL,
    [as_created] datetime NULL
)
GO

-- The scripts of a profile (sc_db_ToExecuteOn a database key, 0 for master); saved through DBEScripts_Insert/_Update/_Delete, sc_Version counts the saves.
CREATE TABLE [dbo].[DBEScripts] (
    [sc_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [sc_dbe_pk] int NOT NULL REFERENCES [dbo].[DBEProfile] ([dbe_pk]) ON DELETE CASCADE,
    [sc_db_ToExecuteOn] int NULL,
    [sc_Description] nvarchar(max) NULL,
    [sc_Priority] int NULL,
    [sc_Sql] nvarchar(max) NULL,
    [sc_Type] int NULL,
    [sc_Version] int NULL,
    [sc_CreatedAt] datetime NULL
)
GO

-- The deployment data sets of a profile: which rows of which table (dd_table) go with a deployment.
CREATE TABLE [dbo].[DBEDeploymentData] (
    [dd_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [dd_dbe_pk] int NOT NULL REFERENCES [dbo].[DBEProfile] ([dbe_pk]) ON DELETE CASCADE,
    [dd_database] int NULL,
    [dd_table] int NULL,
    [dd_name] nvarchar(255) NULL,
    [dd_desc] nvarchar(max) NULL,
    [dd_type] int NULL,
    [dd_serverorfilename] nvarchar(max) NULL,
    [dd_sourcedatabase] nvarchar(128) NULL,
    [dd_windowsauth] bit NULL,
    [dd_username] nvarchar(128) NULL,
    [dd_password] nvarchar(128) NULL,
    [dd_selectioncriteria] nvarchar(max) NULL,
    [dd_mergetype] int NULL,
    [dd_fld_IfExistsField] int NULL,
    [dd_childlevels] int NULL,
    [dd_created] datetime NULL
)
GO

-- Renamed and deleted objects of a profile: dbh_type is a DBEObjectType value (1 database, 3 table, 4 field), dbh_historytype 0 renamed, 1 deleted.
CREATE TABLE [dbo].[DBEHistory] (
    [dbh_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [dbh_dbe_pk] int NOT NULL REFERENCES [dbo].[DBEProfile] ([dbe_pk]) ON DELETE CASCADE,
    [dbh_type] int NULL,
    [dbh_typepk] int NULL,
    [dbh_typeparentpk] int NULL,
    [dbh_oldname] nvarchar(255) NULL,
    [dbh_historytype] int NULL,
    [dbh_timestamp] datetime NULL
)
GO

-- A script of a profile, saved as DBEScriptsBO saves it: sc_Version starts as given and goes up
-- with each update, which takes place only while it is still the version read (or none is given).
CREATE PROCEDURE [dbo].[DBEScripts_Insert]
    @sc_pk int OUTPUT,
    @sc_dbe_pk int,
    @sc_db_ToExecuteOn int,
    @sc_Description nvarchar(max),
    @sc_Priority int,
    @sc_Sql nvarchar(max),
    @sc_Type int,
    @sc_Version int OUTPUT,
    @sc_CreatedAt datetime
AS
SET NOCOUNT ON
INSERT INTO [dbo].[DBEScripts] (sc_dbe_pk, sc_db_ToExecuteOn, sc_Description, sc_Priority, sc_Sql, sc_Type, sc_Version, sc_CreatedAt)
VALUES (@sc_dbe_pk, @sc_db_ToExecuteOn, @sc_Description, @sc_Priority, @sc_Sql, @sc_Type, ISNULL(@sc_Version, 0), @sc_CreatedAt)
SET @sc_pk = SCOPE_IDENTITY()
SELECT @sc_Version = sc_Version FROM [dbo].[DBEScripts] WHERE sc_pk = @sc_pk
GO

CREATE PROCEDURE [dbo].[DBEScripts_Update]
    @sc_pk int,
    @sc_dbe_pk int,
    @sc_db_ToExecuteOn int,
    @sc_Description nvarchar(max),
    @sc_Priority int,
    @sc_Sql nvarchar(max),
    @sc_Type int,
    @sc_Version int OUTPUT,
    @sc_CreatedAt datetime
AS
UPDATE [dbo].[DBEScripts]
SET sc_dbe_pk = @sc_dbe_pk, sc_db_ToExecuteOn = @sc_db_ToExecuteOn, sc_Description = @sc_Description,
    sc_Priority = @sc_Priority, sc_Sql = @sc_Sql, sc_Type = @sc_Type, sc_Version = sc_Version + 1, sc_CreatedAt = @sc_CreatedAt
WHERE sc_pk = @sc_pk AND (sc_Version = @sc_Version OR @sc_Version IS NULL)
SELECT @sc_Version = sc_Version FROM [dbo].[DBEScripts] WHERE sc_pk = @sc_pk
GO

CREATE PROCEDURE [dbo].[DBEScripts_Delete]
    @sc_pk int,
    @sc_Version int = NULL
AS
DELETE FROM [dbo].[DBEScripts] WHERE sc_pk = @sc_pk AND (sc_Version = @sc_Version OR @sc_Version IS NULL)
GO

-- A trigger of a table, saved as DBETriggersBO saves it; tr_Version as sc_Version above.
CREATE PROCEDURE [dbo].[DBETriggers_Insert]
    @tr_pk int OUTPUT,
    @tr_tbl_pk int,
    @tr_Name nvarchar(128),
    @tr_Description nvarchar(max),
    @tr_ProcedureCode nvarchar(max),
    @tr_PreCreate nvarchar(max),
    @tr_Version int OUTPUT,
    @tr_CreatedAt datetime
AS
SET NOCOUNT ON
INSERT INTO [dbo].[DBETriggers] (tr_tbl_pk, tr_Name, tr_Description, tr_ProcedureCode, tr_PreCreate, tr_Version, tr_CreatedAt)
VALUES (@tr_tbl_pk, @tr_Name, @tr_Description, @tr_ProcedureCode, @tr_PreCreate, ISNULL(@tr_Version, 0), @tr_CreatedAt)
SET @tr_pk = SCOPE_IDENTITY()
SELECT @tr_Version = tr_Version FROM [dbo].[DBETriggers] WHERE tr_pk = @tr_pk
GO

CREATE PROCEDURE [dbo].[DBETriggers_Update]
    @tr_pk int,
    @tr_tbl_pk int,
    @tr_Name nvarchar(128),
    @tr_Description nvarchar(max),
    @tr_ProcedureCode nvarchar(max),
    @tr_PreCreate nvarchar(max),
    @tr_Version int OUTPUT,
    @tr_CreatedAt datetime
AS
UPDATE [dbo].[DBETriggers]
SET tr_tbl_pk = @tr_tbl_pk, tr_Name = @tr_Name, tr_Description = @tr_Description, tr_ProcedureCode = @tr_ProcedureCode,
    tr_PreCreate = @tr_PreCreate, tr_Version = tr_Version + 1, tr_CreatedAt = @tr_CreatedAt
WHERE tr_pk = @tr_pk AND (tr_Version = @tr_Version OR @tr_Version IS NULL)
SELECT @tr_Version = tr_Version FROM [dbo].[DBETriggers] WHERE tr_pk = @tr_pk
GO

CREATE PROCEDURE [dbo].[DBETriggers_Delete]
    @tr_pk int,
    @tr_Version int = NULL
AS
DELETE FROM [dbo].[DBETriggers] WHERE tr_pk = @tr_pk AND (tr_Version = @tr_Version OR @tr_Version IS NULL)
GO

-- The procedures (search_Type 1), functions (2), views (3) and scripts (4) of a profile, each kind
-- when asked for, whose name or description (@nameAndDescription) or code (@codeAreas) is like
-- @queryText. A script's database is the one it runs on, master for none.
CREATE PROCEDURE [dbo].[Search_Profile]
    @profilePk int,
    @queryText nvarchar(max),
    @nameAndDescription bit,
    @codeAreas bit,
    @procedures bit,
    @functions bit,
    @views bit,
    @scripts bit
AS
SET NOCOUNT ON
SELECT sp_pk AS search_PrimaryKey, 1 AS search_Type, db_name AS search_Database, sp_schema AS search_Schema, sp_name AS search_Name
FROM [dbo].[DBEProcedures] INNER JOIN [dbo].[DBEDatabases] ON db_pk = sp_db_pk
WHERE db_dbe_pk = @profilePk AND @procedures = 1
    AND ((@nameAndDescription = 1 AND (sp_name LIKE @queryText OR sp_desc LIKE @queryText)) OR (@codeAreas = 1 AND sp_procedure LIKE @queryText))
UNION ALL
SELECT udf_pk, 2, db_name, udf_Schema, udf_Name
FROM [dbo].[DBEFunctions] INNER JOIN [dbo].[DBEDatabases] ON db_pk = udf_db_pk
WHERE db_dbe_pk = @profilePk AND @functions = 1
    AND ((@nameAndDescription = 1 AND (udf_Name LIKE @queryText OR udf_Description LIKE @queryText)) OR (@codeAreas = 1 AND udf_Procedure LIKE @queryText))
UNION ALL
SELECT vw_pk, 3, db_name, vw_schema, vw_name
FROM [dbo].[DBEViews] INNER JOIN [dbo].[DBEDatabases] ON db_pk = vw_db_pk
WHERE db_dbe_pk = @profilePk AND @views = 1
    AND ((@nameAndDescription = 1 AND (vw_name LIKE @queryText OR vw_desc LIKE @queryText)) OR (@codeAreas = 1 AND vw_sqltext LIKE @queryText))
UNION ALL
SELECT sc_pk, 4, ISNULL(db_name, 'master'), '', sc_Description
FROM [dbo].[DBEScripts] LEFT JOIN [dbo].[DBEDatabases] ON db_pk = sc_db_ToExecuteOn
WHERE sc_dbe_pk = @profilePk AND @scripts = 1
    AND ((@nameAndDescription = 1 AND sc_Description LIKE @queryText) OR (@codeAreas = 1 AND sc_Sql LIKE @queryText))
ORDER BY search_Type, search_Name
GO
