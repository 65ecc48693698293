-- CyraNia14.sql: the base schema of a CyraNia database, run once in an empty database.
-- It holds the tables, seed rows and the six procedures that DataSource's upgrade ("Link to
-- Data Source" with Check Integrity) presumes. The upgrade then adds its own columns, tables and
-- views, and runs SP\sp*14_create.txt and SP\sp*14.txt for the other procedures.
-- On SQL Server: CREATE DATABASE CyraNia14, then sqlcmd -d CyraNia14 -i CyraNia14.sql

-- Cards: 1 = in letters, 2 = out letters, 4 = out letters nail (internal documents)
CREATE TABLE [dbo].[in letters] (
    [id] [int] IDENTITY(1,1) NOT NULL,
    [letter date] [datetime] NULL,
    [sending date] [datetime] NULL,
    [writer] [nvarchar](255) NULL,
    [subject] [nvarchar](500) NULL,
    [reference] [nvarchar](255) NULL,
    [file] [nvarchar](500) NULL,
    [FolderID] [int] NULL DEFAULT 0,
    [classification] [nvarchar](255) NULL,
    [comments] [nvarchar](max) NULL,
    [section] [int] NULL DEFAULT 1,
    [LibCode] [nvarchar](50) NULL DEFAULT 'Lib1',
    [CodeType] [int] NULL DEFAULT 1,
    [care of] [nvarchar](255) NULL,
    [care of date] [datetime] NULL,
    [copy number] [int] NULL,
    [page number] [int] NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [CreatedOnDate] [datetime] NULL,
    [CreatedOnComputer] [nvarchar](255) NULL,
    CONSTRAINT [PK_in letters] PRIMARY KEY CLUSTERED ([id] ASC)
)
GO

CREATE TABLE [dbo].[out letters] (
    [id] [int] IDENTITY(1,1) NOT NULL,
    [date] [datetime] NULL,
    [writer] [nvarchar](255) NULL,
    [reference] [nvarchar](500) NULL,
    [file] [nvarchar](500) NULL,
    [project] [nvarchar](500) NULL,
    [FolderID] [int] NULL DEFAULT 0,
    [classification] [nvarchar](255) NULL,
    [comments] [nvarchar](max) NULL,
    [section] [int] NULL DEFAULT 1,
    [LibCode] [nvarchar](50) NULL DEFAULT 'Lib1',
    [CodeType] [int] NULL DEFAULT 2,
    [CareOf] [nvarchar](255) NULL,
    [CareOfdate] [datetime] NULL,
    [header] [int] NULL DEFAULT 1,
    [template] [int] NULL DEFAULT 1,
    [copy number] [int] NULL,
    [page number] [int] NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [CreatedOnDate] [datetime] NULL,
    [CreatedOnComputer] [nvarchar](255) NULL,
    CONSTRAINT [PK_out letters] PRIMARY KEY CLUSTERED ([id] ASC)
)
GO

-- int* and varComissionDate hold the catalogue fields of frTALVENOR (tbHU IDs, sums, date)
CREATE TABLE [dbo].[out letters nail] (
    [id] [int] IDENTITY(1,1) NOT NULL,
    [date] [datetime] NULL,
    [writer] [nvarchar](255) NULL,
    [reference] [nvarchar](500) NULL,
    [file] [nvarchar](500) NULL,
    [project] [nvarchar](500) NULL,
    [FolderID] [int] NULL DEFAULT 0,
    [classification] [nvarchar](255) NULL,
    [comments] [nvarchar](max) NULL,
    [section] [int] NULL DEFAULT 1,
    [LibCode] [nvarchar](50) NULL DEFAULT 'Lib1',
    [CodeType] [int] NULL DEFAULT 4,
    [CareOf] [nvarchar](255) NULL,
    [CareOfdate] [datetime] NULL,
    [header] [int] NULL DEFAULT 1,
    [template] [int] NULL DEFAULT 1,
    [copy number] [int] NULL,
    [page number] [int] NULL,
    [CreatedBy] [nvarchar](255) NULL,
    [CreatedOnDate] [datetime] NULL,
    [CreatedOnComputer] [nvarchar](255) NULL,
    [intSupplier] [int] NULL,
    [intBudget] [int] NULL,
    [intMajor] [int] NULL,
    [intMinor] [int] NULL,
    [intInitiator] [int] NULL,
    [intInvoiceSum] [float] NULL,
    [intCost] [float] NULL,
    [intUSDRate] [float] NULL,
    [varComissionDate] [datetime] NULL,
    CONSTRAINT [PK_out letters nail] PRIMARY KEY CLUSTERED ([id] ASC)
)
GO

CREATE TABLE [dbo].[in letters nail] (
    [id] [int] IDENTITY(1,1) NOT NULL,
    [LibCode] [nvarchar](50) NULL,
    CONSTRAINT [PK_in letters nail] PRIMARY KEY CLUSTERED ([id] ASC)
)
GO

-- Addressees of out letters (LetterID = [out letters].id)
CREATE TABLE [dbo].[addressee] (
    [id] [int] IDENTITY(1,1) NOT NULL,
    [LetterID] [int] NULL,
    [addressee] [nvarchar](255) NULL,
    [FullAddress] [nvarchar](1000) NULL,
    [email] [nvarchar](255) NULL,
    CONSTRAINT [PK_addressee] PRIMARY KEY CLUSTERED ([id] ASC)
)
GO

-- Recipients of in letters ([id letter] = [in letters].id)
CREATE TABLE [dbo].[send to] (
    [id] [int] IDENTITY(1,1) NOT NULL,
    [send to] [nvarchar](50) NULL,
    [id letter] [int] NULL,
    [date] [datetime] NULL,
    CONSTRAINT [PK_send to] PRIMARY KEY CLUSTERED ([id] ASC)
)
GO

CREATE TABLE [dbo].[headers] (
    [id] [int] IDENTITY(1,1) NOT NULL,
    CONSTRAINT [PK_headers] PRIMARY KEY CLUSTERED ([id] ASC)
)
GO

-- Contacts; OutlookContact is '0' for those made here, else the Outlook folder they came from
CREATE TABLE [dbo].[AddressBook] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [name] [nvarchar](255) NULL,
    [organization] [nvarchar](255) NULL,
    [telephone] [nvarchar](50) NULL,
    [fax] [nvarchar](50) NULL,
    [email] [nvarchar](255) NULL,
    [FullAddress] [nvarchar](1000) NULL,
    [section] [int] NULL,
    [note] [nvarchar](1000) NULL,
    [OutlookContact] [nvarchar](255) NULL DEFAULT '0',
    [street] [nvarchar](255) NULL,
    [city] [nvarchar](100) NULL,
    [country] [nvarchar](100) NULL,
    [zip code] [nvarchar](50) NULL,
    CONSTRAINT [PK_AddressBook] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

CREATE TABLE [dbo].[Phones] (
    [ID] [int] NOT NULL,
    [description] [nvarchar](50) NULL,
    [PhoneNumber] [nvarchar](50) NULL
)
GO

CREATE TABLE [dbo].[DistributionGroup] (
    [GroupID] [int] IDENTITY(1,1) NOT NULL,
    [Distribution Group] [nvarchar](255) NULL,
    [section] [int] NULL,
    CONSTRAINT [PK_DistributionGroup] PRIMARY KEY CLUSTERED ([GroupID] ASC)
)
GO

CREATE TABLE [dbo].[GroupList] (
    [GroupID] [int] NOT NULL,
    [AddressBookID] [int] NOT NULL
)
GO

-- Users. ID '0000' is the administrator; its grade holds the schema version.
-- UserName and PW are here for the admin row, and so are the preferences that the upgrade adds without
-- filling the rows it finds (the admin row takes their defaults); the upgrade adds SecurityLevel and the rest.
CREATE TABLE [dbo].[employees] (
    [ID] [nvarchar](50) NOT NULL,
    [Fname] [nvarchar](50) NULL,
    [Lname] [nvarchar](50) NULL,
    [section] [int] NULL DEFAULT 1,
    [position] [int] NULL DEFAULT -1,
    [Email] [nvarchar](100) NULL,
    [title] [nvarchar](50) NULL,
    [role] [nvarchar](50) NULL,
    [grade] [nvarchar](50) NULL,
    [UserName] [nvarchar](50) NULL,
    [PW] [nvarchar](50) NULL DEFAULT '',
    [KeywordRequired] [int] NULL DEFAULT 0,
    [AddKeywordsToSubject] [int] NULL DEFAULT 0,
    [AutoRefInt] [int] NULL DEFAULT 0,
    [AutoRefOut] [int] NULL DEFAULT 0,
    [ExcelWarning] [int] NULL DEFAULT 0,
    [AutoCardshow] [int] NULL DEFAULT 0,
    [SuffixOut] [nvarchar](50) NULL DEFAULT '',
    [SuffixInt] [nvarchar](50) NULL DEFAULT '',
    [OutlookContacts] [nvarchar](300) NULL DEFAULT '',
    [RowAutoSize] [int] NULL DEFAULT 0,
    CONSTRAINT [PK_employees] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

-- Workgroups. 1 = general; 0 stands for no workgroup (all workgroups) and has no row
CREATE TABLE [dbo].[section] (
    [SectionID] [int] NOT NULL,
    [SectionDescription] [nvarchar](100) NULL,
    CONSTRAINT [PK_section] PRIMARY KEY CLUSTERED ([SectionID] ASC)
)
GO

CREATE TABLE [dbo].[classification] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [classification] [nvarchar](255) NULL,
    CONSTRAINT [PK_classification] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

-- Folders: FileName is the full path "Cabinet / Folder / Sub folder"; Active -1 open, 0 locked
CREATE TABLE [dbo].[files] (
    [FileID] [int] IDENTITY(1,1) NOT NULL,
    [FileName] [nvarchar](500) NULL,
    [FileDescription] [nvarchar](500) NULL DEFAULT '',
    [FileCategoryID] [nvarchar](255) NULL,
    [SectionID] [int] NULL DEFAULT 1,
    [Active] [int] NULL DEFAULT -1,
    CONSTRAINT [PK_files] PRIMARY KEY CLUSTERED ([FileID] ASC)
)
GO

-- Cabinets
CREATE TABLE [dbo].[FilesCategory] (
    [FileCategoryID] [nvarchar](255) NOT NULL,
    [FileCategory] [nvarchar](255) NULL,
    [xActive] [int] NULL DEFAULT -1,
    CONSTRAINT [PK_FilesCategory] PRIMARY KEY CLUSTERED ([FileCategoryID] ASC)
)
GO

-- Folders shared with other workgroups
CREATE TABLE [dbo].[tbSharedFolders] (
    [SectionID] [int] NOT NULL,
    [FileID] [int] NOT NULL,
    [PermissionType] [int] NULL DEFAULT -1
)
GO

-- Document libraries: DocumentPath is the folder that holds the documents
CREATE TABLE [dbo].[DocLib] (
    [LibCode] [nvarchar](50) NOT NULL,
    [LibDescription] [nvarchar](255) NULL,
    [DocumentPath] [nvarchar](500) NULL,
    CONSTRAINT [PK_DocLib] PRIMARY KEY CLUSTERED ([LibCode] ASC)
)
GO

CREATE TABLE [dbo].[tbDocLibPermissions] (
    [LibCode] [nvarchar](50) NOT NULL,
    [UserID] [nvarchar](50) NOT NULL,
    CONSTRAINT [PK_tbDocLibPermissions] PRIMARY KEY CLUSTERED ([LibCode] ASC, [UserID] ASC)
)
GO

-- Per card and user: -1 read-write, 0 read only
CREATE TABLE [dbo].[tbDocPermissions] (
    [DocID] [int] NOT NULL,
    [DocType] [tinyint] NOT NULL,
    [EmployeeID] [nvarchar](50) NOT NULL,
    [PermissionType] [smallint] NULL
)
GO

-- A user's rights on another workgroup's cards: -1 read-write, 0 read only
CREATE TABLE [dbo].[tbUsersPermissions] (
    [EmployeeID] [nvarchar](50) NOT NULL,
    [SectionID] [int] NOT NULL,
    [PermissionType] [int] NULL DEFAULT 0
)
GO

-- ChildID gets PermissionType on the cards that userID writes
CREATE TABLE [dbo].[tbPersonalPermissions] (
    [userID] [nvarchar](50) NOT NULL,
    [ChildID] [nvarchar](50) NOT NULL,
    [PermissionType] [int] NULL DEFAULT 0
)
GO

-- Document templates; ID 1 is the blank document
CREATE TABLE [dbo].[Templates] (
    [ID] [int] NOT NULL,
    [TemplateName] [nvarchar](255) NULL,
    [TemplateLib] [int] NULL,
    [Description] [nvarchar](255) NULL,
    [TemplateDot] [nvarchar](255) NULL,
    [dateStyle] [int] NULL,
    CONSTRAINT [PK_Templates] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

CREATE TABLE [dbo].[TemplateLib] (
    [LibID] [int] IDENTITY(1,1) NOT NULL,
    [LibDescription] [nvarchar](255) NULL,
    CONSTRAINT [PK_TemplateLib] PRIMARY KEY CLUSTERED ([LibID] ASC)
)
GO

-- Subject words and their similar words (search)
CREATE TABLE [dbo].[KeyWords] (
    [KeyID] [int] IDENTITY(1,1) NOT NULL,
    [Keyword] [nvarchar](255) NULL,
    CONSTRAINT [PK_KeyWords] PRIMARY KEY CLUSTERED ([KeyID] ASC)
)
GO

CREATE TABLE [dbo].[KeywordsSimilar] (
    [KeyID] [int] NOT NULL,
    [SimilarWord] [nvarchar](255) NULL
)
GO

-- Card keywords
CREATE TABLE [dbo].[tbDocKeywordsCategories] (
    [CategoryID] [int] IDENTITY(1,1) NOT NULL,
    [CategoryName] [nvarchar](255) NULL,
    CONSTRAINT [PK_tbDocKeywordsCategories] PRIMARY KEY CLUSTERED ([CategoryID] ASC)
)
GO

CREATE TABLE [dbo].[tbDocKeywordList] (
    [DocKeywordID] [int] IDENTITY(1,1) NOT NULL,
    [Keyword] [nvarchar](255) NULL,
    [KeywordCategory] [int] NULL DEFAULT 0,
    CONSTRAINT [PK_tbDocKeywordList] PRIMARY KEY CLUSTERED ([DocKeywordID] ASC)
)
GO

CREATE TABLE [dbo].[tbDocKeywords] (
    [DocID] [int] NOT NULL,
    [DocType] [int] NOT NULL,
    [DocKeywordID] [int] NOT NULL
)
GO

CREATE TABLE [dbo].[tbPersonalKeywords] (
    [UserName] [nvarchar](50) NOT NULL,
    [DocKeywordID] [int] NOT NULL
)
GO

-- Further folders of a card
CREATE TABLE [dbo].[tbDocFolders] (
    [DocID] [int] NOT NULL,
    [DocType] [int] NOT NULL,
    [FolderID] [int] NOT NULL
)
GO

-- Document files of the cards, by file name (125RR.pdf, 125RRT1.pdf ...)
CREATE TABLE [dbo].[tbDocVersions] (
    [DocName] [nvarchar](255) NOT NULL,
    [VerDescription] [nvarchar](255) NULL,
    CONSTRAINT [PK_tbDocVersions] PRIMARY KEY CLUSTERED ([DocName] ASC)
)
GO

CREATE TABLE [dbo].[tbFavoriteFolder] (
    [FolderID] [int] NOT NULL,
    [UserName] [nvarchar](50) NOT NULL,
    [Lock] [nvarchar](10) NULL,
    [DateStamp] [datetime] NULL,
    [Popularity] [int] NULL DEFAULT 0
)
GO

-- Search results per user (UserID holds the user name), filled by spFileContents*
CREATE TABLE [dbo].[tbFileContentTemp] (
    [id] [int] NULL,
    [letter date] [datetime] NULL,
    [writer] [nvarchar](255) NULL,
    [subject] [nvarchar](500) NULL,
    [reference] [nvarchar](500) NULL,
    [classification] [nvarchar](255) NULL,
    [libcode] [nvarchar](50) NULL,
    [codetype] [int] NULL,
    [UserID] [nvarchar](50) NULL
)
GO

-- Audit trail; action codes in tbTraceActions
CREATE TABLE [dbo].[tbTraceLog] (
    [intActionID] [int] NULL,
    [intCardID] [int] NULL,
    [intDocType] [int] NULL,
    [varDate] [datetime] NULL,
    [varTime] [nvarchar](50) NULL,
    [txtUserName] [nvarchar](50) NULL,
    [txtUserID] [nvarchar](50) NULL,
    [txtComputerID] [nvarchar](255) NULL,
    [txtDocSubject] [nvarchar](500) NULL,
    [txtFileName] [nvarchar](500) NULL,
    [txtOld] [nvarchar](1000) NULL,
    [txtNew] [nvarchar](1000) NULL,
    [txtMsg] [nvarchar](1000) NULL,
    [varDateCreated] [datetime] NULL,
    [varDateLastModified] [datetime] NULL,
    [varDateLastAccessed] [datetime] NULL
)
GO

-- The upgrade drops and rebuilds these four and fills them
CREATE TABLE [dbo].[tbTraceActions] (
    [intActionID] [int] NOT NULL,
    [txtActionDescription] [nvarchar](250) NULL,
    [code] [nvarchar](50) NULL,
    CONSTRAINT [PK_tbTraceActions] PRIMARY KEY CLUSTERED ([intActionID] ASC)
)
GO

CREATE TABLE [dbo].[tbCaptions] (
    [ID] [int] NOT NULL,
    [english] [nvarchar](250) NULL,
    [hebrew] [nvarchar](250) NULL,
    [arabic] [nvarchar](250) NULL,
    [french] [nvarchar](250) NULL,
    [spanish] [nvarchar](250) NULL,
    [dutch] [nvarchar](250) NULL,
    [german] [nvarchar](250) NULL,
    [italian] [nvarchar](250) NULL,
    [chinese] [nvarchar](250) NULL,
    [english_jalmerex] [nvarchar](250) NULL,
    [russian] [nvarchar](250) NULL,
    CONSTRAINT [PK_tbCaptions] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

CREATE TABLE [dbo].[tbMessages] (
    [ID] [int] NOT NULL,
    [english] [nvarchar](250) NULL,
    [hebrew] [nvarchar](250) NULL,
    [arabic] [nvarchar](250) NULL,
    [french] [nvarchar](250) NULL,
    [spanish] [nvarchar](250) NULL,
    [dutch] [nvarchar](250) NULL,
    [german] [nvarchar](250) NULL,
    [italian] [nvarchar](250) NULL,
    [chinese] [nvarchar](250) NULL,
    [english_jalmerex] [nvarchar](250) NULL,
    [russian] [nvarchar](250) NULL,
    CONSTRAINT [PK_tbMessages] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

CREATE TABLE [dbo].[tbCaptionConnectors] (
    [ID] [int] NOT NULL,
    [english] [nvarchar](250) NULL,
    [hebrew] [nvarchar](250) NULL,
    [arabic] [nvarchar](250) NULL,
    [french] [nvarchar](250) NULL,
    [spanish] [nvarchar](250) NULL,
    [dutch] [nvarchar](250) NULL,
    [german] [nvarchar](250) NULL,
    [italian] [nvarchar](250) NULL,
    [chinese] [nvarchar](250) NULL,
    [english_jalmerex] [nvarchar](250) NULL,
    [russian] [nvarchar](250) NULL,
    CONSTRAINT [PK_tbCaptionConnectors] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

-- Licences; the upgrade adds DPVersion
CREATE TABLE [dbo].[tbLic] (
    [ID] [nvarchar](50) NULL,
    [Description] [nvarchar](25) NOT NULL,
    [Type] [int] NULL,
    [ActivationKey] [int] NULL,
    [Domain] [nvarchar](50) NULL,
    [LogInName] [nvarchar](50) NULL,
    [LastLog] [datetime] NULL,
    CONSTRAINT [PK_tbLic] PRIMARY KEY CLUSTERED ([Description] ASC)
)
GO

-- Catalogue parameters of frHUCAparameters: Type 1 supplier, 2 budget, 3 major, 4 minor, 5 initiator
CREATE TABLE [dbo].[tbHU] (
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Type] [int] NULL,
    [Description] [nvarchar](255) NULL,
    [Active] [int] NULL DEFAULT -1,
    CONSTRAINT [PK_tbHU] PRIMARY KEY CLUSTERED ([ID] ASC)
)
GO

-- Book numbers looked up by frMore
CREATE TABLE [dbo].[tbPropertiesRishon] (
    [id0] [nvarchar](50) NOT NULL,
    CONSTRAINT [PK_tbPropertiesRishon] PRIMARY KEY CLUSTERED ([id0] ASC)
)
GO

-- Seed rows
INSERT INTO [employees] ([ID], [Fname], [Lname], [section], [position], [Email], [title], [role], [grade], [UserName], [PW])
VALUES ('0000', 'Administrator', ' ', 1, -1, '', '', '', '0', 'admin', '')
INSERT INTO [section] ([SectionID], [SectionDescription]) VALUES (1, 'General')
INSERT INTO [DocLib] ([LibCode], [LibDescription], [DocumentPath]) VALUES ('Lib1', 'Library 1', '')
INSERT INTO [tbDocLibPermissions] ([LibCode], [UserID]) VALUES ('Lib1', '0000')
INSERT INTO [classification] ([classification]) VALUES ('General')
INSERT INTO [FilesCategory] ([FileCategoryID], [FileCategory]) VALUES ('General', '')
INSERT INTO [files] ([FileName], [FileDescription], [FileCategoryID], [SectionID], [Active]) VALUES ('General / General', '', 'General', 1, -1)
INSERT INTO [tbSharedFolders] ([SectionID], [FileID], [PermissionType]) VALUES (1, 1, -1)
INSERT INTO [TemplateLib] ([LibDescription]) VALUES ('General')
INSERT INTO [Templates] ([ID], [TemplateName], [TemplateLib], [Description], [TemplateDot], [dateStyle])
VALUES (1, 'Blank', 1, 'Blank document', '', 0)
GO

-- Document permissions (VER 3). A row in tbDocPermissions gives one user -1 (read-write) or
-- 0 (read only) on one card; a user without a row has the rights of his security level.

CREATE PROCEDURE [dbo].[spDocPermissionsRemoveAll]
AS
BEGIN
    DELETE FROM tbDocPermissions
END
GO

-- Rows for the members of the workgroups that a card's folder is shared with
CREATE PROCEDURE [dbo].[spDocPermissionsSharedFolders]
AS
BEGIN
    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 1, e.ID, sf.PermissionType
    FROM [in letters] AS c
    INNER JOIN tbSharedFolders AS sf ON sf.FileID = c.FolderID
    INNER JOIN employees AS e ON e.section = sf.SectionID
    WHERE e.ID <> '0000' AND sf.SectionID <> c.section
    AND NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 1 AND dp.EmployeeID = e.ID)

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 2, e.ID, sf.PermissionType
    FROM [out letters] AS c
    INNER JOIN tbSharedFolders AS sf ON sf.FileID = c.FolderID
    INNER JOIN employees AS e ON e.section = sf.SectionID
    WHERE e.ID <> '0000' AND sf.SectionID <> c.section
    AND NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 2 AND dp.EmployeeID = e.ID)

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 4, e.ID, sf.PermissionType
    FROM [out letters nail] AS c
    INNER JOIN tbSharedFolders AS sf ON sf.FileID = c.FolderID
    INNER JOIN employees AS e ON e.section = sf.SectionID
    WHERE e.ID <> '0000' AND sf.SectionID <> c.section
    AND NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 4 AND dp.EmployeeID = e.ID)
END
GO

-- Rows from the workgroup permissions that the administrator gives users (tbUsersPermissions)
CREATE PROCEDURE [dbo].[spDocPermissionsAdmin]
AS
BEGIN
    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 1, up.EmployeeID, up.PermissionType
    FROM [in letters] AS c
    INNER JOIN tbUsersPermissions AS up ON up.SectionID = c.section
    WHERE NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 1 AND dp.EmployeeID = up.EmployeeID)

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 2, up.EmployeeID, up.PermissionType
    FROM [out letters] AS c
    INNER JOIN tbUsersPermissions AS up ON up.SectionID = c.section
    WHERE NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 2 AND dp.EmployeeID = up.EmployeeID)

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 4, up.EmployeeID, up.PermissionType
    FROM [out letters nail] AS c
    INNER JOIN tbUsersPermissions AS up ON up.SectionID = c.section
    WHERE NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 4 AND dp.EmployeeID = up.EmployeeID)
END
GO

-- Rows from the personal permissions: ChildID gets rights on the cards written by userID
-- (out letters and internal documents keep the writer's employee ID)
CREATE PROCEDURE [dbo].[spDocPermissionsPersonal]
AS
BEGIN
    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 2, pp.ChildID, pp.PermissionType
    FROM [out letters] AS c
    INNER JOIN tbPersonalPermissions AS pp ON pp.userID = c.writer
    WHERE NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 2 AND dp.EmployeeID = pp.ChildID)

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT c.id, 4, pp.ChildID, pp.PermissionType
    FROM [out letters nail] AS c
    INNER JOIN tbPersonalPermissions AS pp ON pp.userID = c.writer
    WHERE NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = c.id AND dp.DocType = 4 AND dp.EmployeeID = pp.ChildID)
END
GO

-- Rebuilds the rows of one card: shared folder first, then workgroup, then personal permissions
CREATE PROCEDURE [dbo].[spDocPermissionsSharedFoldersCard]
    @DocID int,
    @DocType tinyint
AS
BEGIN
    DECLARE @Section int
    DECLARE @FolderID int
    DECLARE @Writer nvarchar(255)

    IF @DocType = 1
        SELECT @Section = section, @FolderID = FolderID, @Writer = '' FROM [in letters] WHERE id = @DocID
    IF @DocType = 2
        SELECT @Section = section, @FolderID = FolderID, @Writer = writer FROM [out letters] WHERE id = @DocID
    IF @DocType = 4
        SELECT @Section = section, @FolderID = FolderID, @Writer = writer FROM [out letters nail] WHERE id = @DocID

    DELETE FROM tbDocPermissions WHERE DocID = @DocID AND DocType = @DocType

    IF @Section IS NULL
        RETURN

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT @DocID, @DocType, e.ID, sf.PermissionType
    FROM tbSharedFolders AS sf
    INNER JOIN employees AS e ON e.section = sf.SectionID
    WHERE sf.FileID = @FolderID AND sf.SectionID <> @Section AND e.ID <> '0000'

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT @DocID, @DocType, up.EmployeeID, up.PermissionType
    FROM tbUsersPermissions AS up
    WHERE up.SectionID = @Section
    AND NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = @DocID AND dp.DocType = @DocType AND dp.EmployeeID = up.EmployeeID)

    INSERT INTO tbDocPermissions (DocID, DocType, EmployeeID, PermissionType)
    SELECT DISTINCT @DocID, @DocType, pp.ChildID, pp.PermissionType
    FROM tbPersonalPermissions AS pp
    WHERE pp.userID = @Writer
    AND NOT EXISTS (SELECT * FROM tbDocPermissions AS dp WHERE dp.DocID = @DocID AND dp.DocType = @DocType AND dp.EmployeeID = pp.ChildID)
END
GO

-- Empties one user's search results
CREATE PROCEDURE [dbo].[spFileContentsClear]
    @UserID nvarchar(50)
AS
BEGIN
    DELETE FROM tbFileContentTemp WHERE UserID = @UserID
END
GO
