USE [ServiceManager];
GO
INSERT INTO [dbo].[Roles] ([RoleName]) VALUES ('User');
GO
