-- Web01, SQL Server catalog poem1_stock11: the tables (views held as tables) the code reads and writes
CREATE TABLE [dbo].[poema150_5] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_6] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_7] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_bills] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_Foreigner] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_Investment] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_onlyForeigner] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_onlyInvestment] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poema150_test] (
    [識別碼] int NULL,
    [股票名稱] nvarchar(50) NULL,
    [集中度五日] float NULL,
    [集中度一日] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[View_financingbills] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] nvarchar(10) NULL,
    [資使用率] float NULL,
    [券使用率] float NULL,
    [券資比] float NULL,
    [名稱] nvarchar(50) NULL,
    [資增減近10日] float NULL,
    [券增減近10日] float NULL,
    [日期] int NULL
)
GO
