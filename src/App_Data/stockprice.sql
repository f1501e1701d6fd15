-- Web01, SQL Server catalog stockprice: the tables (views held as tables) the code reads and writes
CREATE TABLE [dbo].[View_chart1000] (
    [證券代號] nvarchar(10) NULL,
    [資料日期] int NULL,
    [占集保庫存數總比例] float NULL
)
GO
CREATE TABLE [dbo].[View_chart20] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [證券代號] nvarchar(10) NULL,
    [資料日期] int NULL,
    [名稱] nvarchar(50) NULL,
    [占集保庫存數總比例] float NULL
)
GO
CREATE TABLE [dbo].[View_chart400] (
    [證券代號] nvarchar(10) NULL,
    [資料日期] int NULL,
    [占集保庫存數總比例] float NULL
)
GO
CREATE TABLE [dbo].[View_equity20sum] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [證券代號] nvarchar(10) NULL,
    [占集保庫存數總比例] float NULL,
    [資料日期] int NULL
)
GO
CREATE TABLE [dbo].[View_equitybig1000] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [證券代號] nvarchar(10) NULL,
    [占集保庫存數總比例] float NULL,
    [成交價] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [市值億] float NULL,
    [資料日期] int NULL
)
GO
CREATE TABLE [dbo].[View_equitybig400] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [證券代號] nvarchar(10) NULL,
    [占集保庫存數總比例] float NULL,
    [成交價] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [市值億] float NULL,
    [資料日期] int NULL
)
GO
CREATE TABLE [dbo].[View_equitysmall10] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [證券代號] nvarchar(10) NULL,
    [占集保庫存數總比例] float NULL,
    [成交價] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [市值億] float NULL,
    [資料日期] int NULL
)
GO
CREATE TABLE [dbo].[View_selectdatemaster] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[View_stockchangedate] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
