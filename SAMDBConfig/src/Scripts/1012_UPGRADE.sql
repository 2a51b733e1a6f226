USE [ServiceManager];
GO
CREATE TABLE [dbo].[License] (
    [License_ID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ProductCode] int NOT NULL,
    [StartLicense] datetime NOT NULL,
    [EndLicense] datetime NOT NULL,
    [MaxConnections] int NOT NULL,
    [ServerMAC] nvarchar(12) NOT NULL,
    [LastDate] datetime NULL
);
GO
