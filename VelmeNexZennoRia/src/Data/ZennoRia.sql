-- The ZennoRia database: the messaging tables and stored procedures the business objects use
-- (MessageProjectsBO, MessageLanguagesBO, MessageItemsBO, MessageTranslationProjectsBO,
-- MessageTranslationItemsBO, MessagingSearchBO). Run it on an empty server:  sqlcmd -i ZennoRia.sql

CREATE DATABASE [ZennoRia]
GO
USE [ZennoRia]
GO

-- Message projects; prj_type 1 is the Common Repository, 2 an ordinary project.
CREATE TABLE [dbo].[MessageProjects] (
    [prj_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [prj_title] nvarchar(255) NOT NULL,
    [prj_type] int NOT NULL,
    [prj_outputpath] nvarchar(max) NULL,
    [prj_includecommon] bit NULL,
    [prj_created] datetime NULL
)
GO

-- The languages (code pages) of a project, with the button texts of its message boxes.
CREATE TABLE [dbo].[MessageLanguages] (
    [lng_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [lng_prj_pk] int NOT NULL REFERENCES [dbo].[MessageProjects] ([prj_pk]),
    [lng_codepage] int NOT NULL,
    [lng_isolanguage] varchar(3) NULL,
    [lng_yes] nvarchar(255) NULL,
    [lng_no] nvarchar(255) NULL,
    [lng_retry] nvarchar(255) NULL,
    [lng_cancel] nvarchar(255) NULL,
    [lng_EventId] nvarchar(255) NULL,
    [lng_baselanguage] bit NULL,
    [lng_SpellerLanguage] int NULL,
    [lng_created] datetime NULL
)
GO

-- Message items: msg_type 1 is a rich text message, 2 a text value; msg_language is a locale ID.
CREATE TABLE [dbo].[MessageItems] (
    [msg_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [msg_prj_pk] int NOT NULL,
    [msg_Category] nvarchar(max) NULL,
    [msg_type] int NOT NULL,
    [msg_key] nvarchar(255) NOT NULL,
    [msg_language] int NOT NULL,
    [msg_text] nvarchar(max) NULL,
    [msg_event] int NULL,
    [msg_title] nvarchar(255) NULL,
    [msg_function] int NULL,
    [msg_icon] int NULL,
    [msg_timeout] int NULL,
    [msg_sound] int NULL,
    [msg_custombuttons] nvarchar(max) NULL,
    [msg_width] int NULL,
    [msg_height] int NULL,
    [msg_IsTranslated] bit NULL,
    [msg_created] datetime NULL,
    [msg_modified] datetime NULL,
    [msg_Version] int NULL
)
GO

-- A translation of a project from one language to another.
CREATE TABLE [dbo].[MessageTranslationProjects] (
    [mtp_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [mtp_prj_pk] int NOT NULL,
    [mtp_title] nvarchar(512) NOT NULL,
    [mtp_fromcodepage] int NOT NULL,
    [mtp_tocodepage] int NOT NULL,
    [mtp_created] datetime NULL
)
GO

-- The message items a translation project holds.
CREATE TABLE [dbo].[MessageTranslationItems] (
    [mti_pk] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [mti_mtp_pk] int NOT NULL REFERENCES [dbo].[MessageTranslationProjects] ([mtp_pk]),
    [mti_msg_pk] int NOT NULL,
    [mti_created] datetime NULL
)
GO

-- The items of a translation project's target language whose text is still the same as the
-- text of the item with the same key and type in its source language.
CREATE PROCEDURE [dbo].[GetAll_UntranslatedTextByMatchingSameText]
    @translationProjectPk int
AS
SET NOCOUNT ON
SELECT target.*
FROM [dbo].[MessageTranslationProjects] project
    INNER JOIN [dbo].[MessageItems] target
        ON target.msg_prj_pk = project.mtp_prj_pk AND target.msg_language = project.mtp_tocodepage
    INNER JOIN [dbo].[MessageItems] source
        ON source.msg_prj_pk = project.mtp_prj_pk AND source.msg_language = project.mtp_fromcodepage
        AND source.msg_key = target.msg_key AND source.msg_type = target.msg_type
WHERE project.mtp_pk = @translationProjectPk AND target.msg_text = source.msg_text
ORDER BY target.msg_type, target.msg_key
GO

-- The items of a project in one language whose key (and type) the other language lacks.
CREATE PROCEDURE [dbo].[GetAll_MissingKeysForLanguage]
    @projectPk int,
    @fromLanguage int,
    @toLanguage int
AS
SET NOCOUNT ON
SELECT source.*
FROM [dbo].[MessageItems] source
WHERE source.msg_prj_pk = @projectPk AND source.msg_language = @fromLanguage
    AND NOT EXISTS (SELECT 1 FROM [dbo].[MessageItems] target
        WHERE target.msg_prj_pk = @projectPk AND target.msg_language = @toLanguage
        AND target.msg_key = source.msg_key AND target.msg_type = source.msg_type)
ORDER BY source.msg_type, source.msg_key
GO

-- The number of items of a project by language and item type.
CREATE PROCEDURE [dbo].[Editor_ProjectItemTotals]
    @projectPk int
AS
SET NOCOUNT ON
SELECT msg_language, msg_type, COUNT(*) AS ItemTotal
FROM [dbo].[MessageItems]
WHERE msg_prj_pk = @projectPk
GROUP BY msg_language, msg_type
ORDER BY msg_language, msg_type
GO

-- The items of a project and language whose key, title or text (each when asked for) is like
-- @queryText, limited to messages and/or text values.
CREATE PROCEDURE [dbo].[Search_Messaging]
    @projectPk int,
    @queryText nvarchar(max),
    @includeKeys bit,
    @includeTitles bit,
    @includeTextAreas bit,
    @includeMessages bit,
    @includeTextValues bit,
    @language int
AS
SET NOCOUNT ON
SELECT msg_pk AS search_PrimaryKey, msg_type AS search_Type, msg_language AS search_Language,
    msg_key AS search_Key, msg_title AS search_Title, msg_text AS search_Text
FROM [dbo].[MessageItems]
WHERE msg_prj_pk = @projectPk AND msg_language = @language
    AND ((@includeMessages = 1 AND msg_type = 1) OR (@includeTextValues = 1 AND msg_type = 2))
    AND ((@includeKeys = 1 AND msg_key LIKE @queryText)
        OR (@includeTitles = 1 AND msg_title LIKE @queryText)
        OR (@includeTextAreas = 1 AND msg_text LIKE @queryText))
ORDER BY msg_type, msg_key
GO
