CREATE LOGIN [ServiceManagerUser] WITH PASSWORD = 'YOUR_DB_PASSWORD';
GO
USE [ServiceManager];
CREATE USER [ServiceManagerUser] FOR LOGIN [ServiceManagerUser];
EXEC sp_addrolemember 'db_owner', 'ServiceManagerUser';
GO
