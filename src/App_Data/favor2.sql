-- Web01, SQL Server catalog favor2: the tables the code reads and writes
CREATE TABLE [dbo].[stockinfo01] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo02] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo03] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo04] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo05] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo06] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo07] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo08] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo09] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo10] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo11] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo12] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo13] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo14] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[stockinfo15] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [統計起日] float NULL,
    [統計止日] float NULL,
    [漲幅] float NULL,
    [外資] float NULL,
    [投信] float NULL,
    [自營商] float NULL,
    [三大法人合計] float NULL,
    [融資] float NULL,
    [融券] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] nvarchar(50) NULL,
    [備用一] nvarchar(50) NULL,
    [備用二] nvarchar(50) NULL
)
GO
