-- WelnoTec database schema (Microsoft SQL Server). The programs copy rows by position, so the
-- column order is part of the schema.
CREATE TABLE [Kunde] (
    [Kunde_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] NVARCHAR(255) NULL
)
GO
CREATE TABLE [KundenInfo] (
    [KundenInfo_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Kunde_Id] INT NOT NULL,
    [KundenInfoTitel] NVARCHAR(100) NULL,
    [KundenInfoWert] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [Objekt] (
    [Objekt_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ObjektName] NVARCHAR(100) NULL,
    [Kunde_Id] INT NOT NULL
)
GO
CREATE TABLE [ObjektInfo] (
    [ObjektInfo_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Objekt_Id] INT NOT NULL,
    [ObjektInfoTitel] NVARCHAR(100) NULL,
    [ObjektInfoWert] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [ObjektHistorie] (
    [ObjektHistorie_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Objekt_Id] INT NOT NULL,
    [ObjektHistorieDatum] NVARCHAR(20) NULL,
    [ObjektHistorieBeschreibung] NVARCHAR(MAX) NULL,
    [ObjektHistorieTitel] NVARCHAR(255) NULL
)
GO
CREATE TABLE [USER] (
    [USER_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [USERNAME] NVARCHAR(50) NULL,
    [PERSONALNR] NVARCHAR(50) NULL,
    [VORNAME] NVARCHAR(100) NULL,
    [NACHNAME] NVARCHAR(100) NULL,
    [ABTEILUNG] NVARCHAR(100) NULL,
    [KURZINFO] NVARCHAR(255) NULL,
    [PASSWD] NVARCHAR(100) NULL
)
GO
CREATE TABLE [LOG] (
    [LOG_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [TABELLE] NVARCHAR(50) NULL,
    [DATENSATZ] NVARCHAR(255) NULL,
    [USER] NVARCHAR(255) NULL
)
GO
-- The first user, so that a new database can be logged into: admin, password admin. PASSWD holds
-- the password's salted hash (PBKDF2, as Kryptographie.PasswortHash makes it), never the password.
INSERT INTO [USER] ([USERNAME], [VORNAME], [NACHNAME], [PASSWD]) VALUES ('admin', 'Admin', 'Administrator', 'jxu1YwTt2LqabfrIoG9TOQ==:xGIbge8bT4SSPeB3dGJN7VwZbGhX4eFC3JjVD+33Uh8=')
GO
