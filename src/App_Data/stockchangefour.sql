-- Web01, SQL Server catalog stockchangefour: the tables the code reads and writes
CREATE TABLE [dbo].[chips4] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [股票名稱] nvarchar(50) NULL,
    [集中度5日] float NULL,
    [集中度1日] float NULL,
    [日期] int NULL,
    [總量] float NULL
)
GO
CREATE TABLE [dbo].[leftchips] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
