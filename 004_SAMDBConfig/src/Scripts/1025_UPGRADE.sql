USE [ServiceManager];
GO
