USE [ServiceManager];
GO
ALTER TABLE [dbo].[Users] ADD [UserPassword] nvarchar(20) NULL;
GO
