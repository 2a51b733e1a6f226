USE [ServiceManager];
GO
INSERT INTO [dbo].[HostCompanySetup] ([CompanyName], [DBVersion]) VALUES (NULL, 1010);
INSERT INTO [dbo].[Roles] ([RoleName]) VALUES ('Administrator');
GO
