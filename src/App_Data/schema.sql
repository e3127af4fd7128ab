-- Schema of the tables and views that the admin pages use, with the rows a first start needs.
-- T-SQL, one statement a batch, batches separated by GO.

CREATE TABLE [dbo].[Users] (
    [UserID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [FullName] NVARCHAR(100) NULL,
    [JobTitle] NVARCHAR(100) NULL,
    [Email] NVARCHAR(100) NULL,
    [Mobile] NVARCHAR(50) NULL,
    [UserName] NVARCHAR(50) NOT NULL,
    [Password] NVARCHAR(50) NOT NULL,
    [UserLevel] INT NULL
)
GO

CREATE VIEW [dbo].[Cus_View_Users] AS
SELECT [UserID], [FullName], [JobTitle], [Email], [Mobile], [UserName] AS [Username], [Password]
FROM [dbo].[Users]
GO

CREATE TABLE [dbo].[UserLevels] (
    [UserLevelID] INT NOT NULL PRIMARY KEY,
    [UserLevelName] NVARCHAR(80) NOT NULL
)
GO

CREATE TABLE [dbo].[UserLevelPermissions] (
    [UserLevelID] INT NOT NULL,
    [TableName] NVARCHAR(255) NOT NULL,
    [Permission] INT NOT NULL,
    PRIMARY KEY ([UserLevelID], [TableName])
)
GO

CREATE TABLE [dbo].[Languages] (
    [LanguageID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [LanguageName] NVARCHAR(50) NOT NULL
)
GO

CREATE TABLE [dbo].[UserType] (
    [UserTypeID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [UserTypeName] NVARCHAR(100) NULL,
    [Sort] INT NULL,
    [Show] BIT NULL
)
GO

CREATE TABLE [dbo].[Application] (
    [ApplicationID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ApplicationName] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[ApplicationDetails] (
    [DetailsID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ApplicationID] INT NULL,
    [Tittle_AR] NVARCHAR(255) NULL,
    [Tittle_EN] NVARCHAR(255) NULL,
    [TabName_AR] NVARCHAR(100) NULL,
    [TabName_EN] NVARCHAR(100) NULL,
    [Photo] NVARCHAR(255) NULL,
    [PhotoCaption_AR] NVARCHAR(255) NULL,
    [PhotoCaption_EN] NVARCHAR(255) NULL,
    [Description_AR] NVARCHAR(MAX) NULL,
    [Description_EN] NVARCHAR(MAX) NULL,
    [Sort] INT NULL,
    [Show] BIT NULL,
    [UserID_Add] INT NULL,
    [Date_Add] DATETIME NULL,
    [UserID_Edit] INT NULL,
    [Date_Edit] DATETIME NULL
)
GO

CREATE TABLE [dbo].[BookingClients] (
    [BookingClientID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ClientMail] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[TransportCompany] (
    [TransportCompanyID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [TransportCompanyName] NVARCHAR(255) NULL,
    [Sort] INT NULL,
    [Show] BIT NULL,
    [UserID_Add] INT NULL,
    [Date_Add] DATETIME NULL,
    [UserID_Edit] INT NULL,
    [Date_Edit] DATETIME NULL
)
GO

CREATE TABLE [dbo].[SocialNetwork] (
    [SocialNetworkID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [SocialNetworkName] NVARCHAR(255) NULL,
    [SocialNetworkIcon] NVARCHAR(255) NULL,
    [UserID_Add] INT NULL,
    [Date_Add] DATETIME NULL,
    [UserID_Edit] INT NULL,
    [Date_Edit] DATETIME NULL
)
GO

CREATE TABLE [dbo].[Main_Slider] (
    [SliderID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [TitleAR] NVARCHAR(255) NULL,
    [TitleEN] NVARCHAR(255) NULL,
    [LinkAR] NVARCHAR(255) NULL,
    [LinkEN] NVARCHAR(255) NULL,
    [Photo] NVARCHAR(255) NULL,
    [CaptionAR] NVARCHAR(MAX) NULL,
    [CaptionEN] NVARCHAR(MAX) NULL,
    [EndDate] DATETIME NULL,
    [SortAR] INT NULL,
    [SortEN] INT NULL,
    [ShowEN] BIT NULL,
    [ShowAR] BIT NULL,
    [UserID_Add] INT NULL,
    [Date_Add] DATETIME NULL,
    [UserID_Edit] INT NULL,
    [Date_Edit] DATETIME NULL
)
GO

CREATE TABLE [dbo].[CompanyFAQ] (
    [FAQID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [FAQName_Unused] NVARCHAR(255) NULL,
    [Sort] INT NULL,
    [Show] BIT NULL,
    [ApplicationIDs] NVARCHAR(255) NULL,
    [UserID_Add] INT NULL,
    [Date_Add] DATETIME NULL,
    [UserID_Edit] INT NULL,
    [Date_Edit] DATETIME NULL
)
GO

CREATE TABLE [dbo].[CompanyFAQDictionary] (
    [DictionaryID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [FAQID] INT NULL,
    [LanguageID] INT NULL,
    [Question] NVARCHAR(MAX) NULL,
    [Answer] NVARCHAR(MAX) NULL
)
GO

CREATE TABLE [dbo].[Company] (
    [CompanyID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [CompanyName] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[CompanyDictionary] (
    [DictionaryID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [CompanyID] INT NULL,
    [LanguageID] INT NULL,
    [Name] NVARCHAR(255) NULL,
    [Address] NVARCHAR(255) NULL
)
GO

CREATE TABLE [dbo].[CompanyTermsDictionary] (
    [DictionaryID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [CompanyTermsID] INT NULL,
    [LanguageID] INT NULL,
    [Terms] NVARCHAR(MAX) NULL
)
GO

CREATE TABLE [dbo].[CompanyVideosType] (
    [TypeID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [TypeName] NVARCHAR(255) NULL,
    [Sort] INT NULL,
    [Show] BIT NULL
)
GO

CREATE TABLE [dbo].[FlightCompanyDictionary] (
    [DictionaryID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [FlightCompanyID] INT NULL,
    [LanguageID] INT NULL,
    [Name] NVARCHAR(255) NULL
)
GO

INSERT INTO [dbo].[Users] ([FullName], [UserName], [Password], [UserLevel]) VALUES (N'Administrator', N'admin', N'admin', -1)
GO
INSERT INTO [dbo].[UserLevels] ([UserLevelID], [UserLevelName]) VALUES (-1, N'Administrator')
GO
INSERT INTO [dbo].[UserLevels] ([UserLevelID], [UserLevelName]) VALUES (0, N'Anonymous')
GO
INSERT INTO [dbo].[Languages] ([LanguageName]) VALUES (N'English')
GO
INSERT INTO [dbo].[Languages] ([LanguageName]) VALUES (N'Arabic')
GO
