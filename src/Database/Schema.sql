-- Tables of the SOLVOZO database that the rework station reads and writes.
CREATE TABLE dbo.SLS_OBJECTIFICATION (
    Id INTEGER IDENTITY(1,1) PRIMARY KEY,
    QR_Code NVARCHAR(20) NOT NULL,
    ID_Machine NVARCHAR(50) NOT NULL,
    Cod_Mod INT NOT NULL,
    Date_Time DATETIME NOT NULL,
    Pallet INT NOT NULL DEFAULT 0,
    Scrap_Code NVARCHAR(20) NOT NULL DEFAULT '',
    Value_1 NVARCHAR(100) NOT NULL DEFAULT '',
    Value_2 NVARCHAR(100) NOT NULL DEFAULT '',
    Value_3 NVARCHAR(100) NOT NULL DEFAULT '',
    Value_4 NVARCHAR(100) NOT NULL DEFAULT '',
    Value_5 NVARCHAR(100) NOT NULL DEFAULT '',
    Transferred INT NOT NULL DEFAULT 0
);

CREATE TABLE dbo.SLS_OBJECTIFICATION_SCRAP_CODE (
    Id NVARCHAR(20) NOT NULL,
    ID_Machine NVARCHAR(50) NOT NULL,
    Description NVARCHAR(100) NOT NULL
);

CREATE TABLE dbo.SLS_MODEL (
    ID INT NOT NULL PRIMARY KEY,
    Code NVARCHAR(20) NOT NULL,
    Description NVARCHAR(100) NOT NULL
);

-- A passed test has a blank Scrap_Code, which joins this row for any machine.
INSERT INTO dbo.SLS_OBJECTIFICATION_SCRAP_CODE (Id, ID_Machine, Description) VALUES ('', '', 'Conforme');

INSERT INTO dbo.SLS_MODEL (ID, Code, Description) VALUES (1, 'E450', 'Evaporatore 450');
INSERT INTO dbo.SLS_MODEL (ID, Code, Description) VALUES (2, 'E600', 'Evaporatore 600');
INSERT INTO dbo.SLS_MODEL (ID, Code, Description) VALUES (3, 'E750', 'Evaporatore 750');
