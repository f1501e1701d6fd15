-- Web01, SQL Server catalog favor99: the tables the code reads and writes
CREATE TABLE [dbo].[adata] (
    [id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [姓名] nvarchar(50) NULL,
    [地址] nvarchar(200) NULL,
    [備註一] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[bdata] (
    [id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [姓名] nvarchar(50) NULL,
    [興趣] nvarchar(100) NULL,
    [備註二] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[cdata] (
    [id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [姓名] nvarchar(50) NULL,
    [電話] nvarchar(50) NULL,
    [備註一] nvarchar(max) NULL
)
GO
