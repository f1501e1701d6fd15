-- Web01, SQL Server catalog poem1_stock10: the tables the code reads and writes
CREATE TABLE [dbo].[poem] (
    [name1] nvarchar(50) NULL,
    [word1] float NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[poem_wrtable] (
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] int NULL,
    [時間戳記] int NULL
)
GO
