USE [ServiceManager];
GO
CREATE TABLE [dbo].[HostCompanySetup] (
    [HostCompanySetupID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [CompanyName] nvarchar(255) NULL,
    [DBVersion] int NOT NULL
);
GO
CREATE TABLE [dbo].[Roles] (
    [RolesID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [RoleName] nvarchar(50) NOT NULL
);
GO
CREATE TABLE [dbo].[Users] (
    [UserID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [UserName] nvarchar(255) NOT NULL,
    [RolesID] int NOT NULL,
    [Email] nvarchar(255) NOT NULL,
    [DisplayName] nvarchar(50) NOT NULL,
    [Active] bit NOT NULL
);
GO
