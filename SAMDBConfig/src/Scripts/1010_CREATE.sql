CREATE DATABASE [ServiceManager];
GO
