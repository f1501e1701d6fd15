-- Web01, SQL Server catalog fromaccessdatabase: the tables the code reads and writes
CREATE TABLE [dbo].[hero] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [English_name] nvarchar(100) NULL,
    [中文名稱] nvarchar(100) NULL,
    [中英文] nvarchar(100) NULL,
    [主要角色] nvarchar(50) NULL,
    [額外角色] nvarchar(50) NULL,
    [主屬性] nvarchar(50) NULL,
    [特別] nvarchar(100) NULL,
    [人工一] nvarchar(100) NULL,
    [備註] nvarchar(max) NULL
)
GO
