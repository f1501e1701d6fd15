-- Web01, SQL Server catalog stockchangedate: the tables (views held as tables) the code reads and writes, and its stored procedures
CREATE TABLE [dbo].[avggold] (
    [股票代號] nvarchar(10) NULL,
    [日期] int NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [股票名稱] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[avggold三大法人] (
    [股票代號] nvarchar(10) NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [股票名稱] nvarchar(50) NULL,
    [漲跌] float NULL
)
GO
CREATE TABLE [dbo].[avggold融資券] (
    [代號] nvarchar(10) NULL,
    [資使用率] float NULL,
    [資使用率黃金交叉次數] float NULL,
    [券使用率] float NULL,
    [券使用率黃金交叉次數] float NULL,
    [券資比] float NULL,
    [券資比黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[basicinfo] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [總量] float NULL,
    [成交價] float NULL
)
GO
CREATE TABLE [dbo].[day1kd] (
    [股票代號] nvarchar(10) NULL,
    [k9] float NULL,
    [d9] float NULL,
    [週k9] float NULL,
    [週d9] float NULL,
    [月k9] float NULL,
    [月d9] float NULL,
    [日黃金交叉] float NULL,
    [週黃金交叉] float NULL,
    [月黃金交叉] float NULL
)
GO
CREATE TABLE [dbo].[day1macd] (
    [股票代號] nvarchar(10) NULL,
    [macd] float NULL
)
GO
CREATE TABLE [dbo].[day9max] (
    [代號] nvarchar(10) NULL,
    [名稱] nvarchar(50) NULL,
    [九日內最高價] float NULL
)
GO
CREATE TABLE [dbo].[day9min] (
    [代號] nvarchar(10) NULL,
    [九日內最低價] float NULL
)
GO
CREATE TABLE [dbo].[financesum] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [K線] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [名稱] nvarchar(50) NULL,
    [買進] float NULL,
    [賣出] float NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [K棒] nvarchar(50) NULL,
    [單量] float NULL,
    [總量] float NULL,
    [最高] float NULL,
    [最低] float NULL,
    [EPS累計] float NULL,
    [毛利率] float NULL,
    [營業利益率] float NULL,
    [稅後純益] float NULL,
    [負債比率] float NULL,
    [EPS] float NULL,
    [ROE] float NULL,
    [ROA] float NULL,
    [EPS累計上季] float NULL,
    [毛利率上季] float NULL,
    [營業利益率上季] float NULL,
    [稅後純益率上季] float NULL,
    [負債比率上季] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[incomechar] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar1] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar2] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar3] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar4] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar5] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar6] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar7] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar8] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar9] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar10] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar11] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar12] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar13] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar14] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar15] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar16] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar17] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar18] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar19] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar20] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar21] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar22] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar23] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar24] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar25] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar26] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar27] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar28] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomechar29] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [equityinfo] nvarchar(max) NULL
)
GO
CREATE TABLE [dbo].[incomesum] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] int NULL,
    [名稱] nvarchar(50) NULL,
    [年成長] float NULL,
    [累計營收年成長] float NULL,
    [月變動] float NULL,
    [近12月營收成長] float NULL,
    [單月營收億] float NULL,
    [累計營收億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[kdjdate100] (
    [名稱] nvarchar(50) NULL,
    [當日J值] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[kdjdate100反轉] (
    [名稱] nvarchar(50) NULL,
    [當日J值] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[kdjdate25] (
    [名稱] nvarchar(50) NULL,
    [當日J值] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[kdjdate50] (
    [名稱] nvarchar(50) NULL,
    [當日J值] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[kdjdate75] (
    [名稱] nvarchar(50) NULL,
    [當日J值] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[linedaysort] (
    [代號] nvarchar(10) NULL,
    [站均] float NULL
)
GO
CREATE TABLE [dbo].[linedaytotol] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [今日成交價] float NULL,
    [五日均線] float NULL,
    [十日均線] float NULL,
    [二十日均線] float NULL,
    [三十五日均線] float NULL,
    [六十日均線] float NULL,
    [一百二十日均線] float NULL,
    [二百日均線] float NULL,
    [二百四十日均線] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[linedaytotoldate] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [今日成交價] float NULL,
    [五日均線] float NULL,
    [十日均線] float NULL,
    [二十日均線] float NULL,
    [三十五日均線] float NULL,
    [六十日均線] float NULL,
    [一百二十日均線] float NULL,
    [二百日均線] float NULL,
    [二百四十日均線] float NULL,
    [站均] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[macdchartable] (
    [股票代號] nvarchar(10) NULL,
    [日期] int NULL,
    [macd] float NULL
)
GO
CREATE TABLE [dbo].[obvdate] (
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [名稱] nvarchar(50) NULL,
    [今天成交價] float NULL,
    [obv成交量] float NULL
)
GO
CREATE TABLE [dbo].[obvdatea] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [名稱] nvarchar(50) NULL,
    [今天成交價] float NULL,
    [obv成交量] float NULL
)
GO
CREATE TABLE [dbo].[obvdatechange] (
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [近4期obv合計] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL,
    [近1期obv] float NULL,
    [近2期obv] float NULL,
    [近3期obv] float NULL,
    [近4期obv] float NULL,
    [近5期obv] float NULL,
    [近6期obv] float NULL,
    [近7期obv] float NULL,
    [近8期obv] float NULL
)
GO
CREATE TABLE [dbo].[obvday34avg] (
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [day34avg] float NULL
)
GO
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
CREATE TABLE [dbo].[poema150_test] (
    [識別碼] int NULL,
    [股票名稱] nvarchar(50) NULL,
    [集中度五日] float NULL,
    [集中度一日] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[RSVdate] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [名稱] nvarchar(50) NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [當日K值] float NULL,
    [當日D值] float NULL,
    [當日J值] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL
)
GO
CREATE TABLE [dbo].[rsvjasc] (
    [代號] nvarchar(10) NULL,
    [J值day1] float NULL,
    [J值day2] float NULL,
    [J值day3] float NULL,
    [J值過高] float NULL,
    [當日J值一] float NULL,
    [當日J值二] float NULL,
    [當日J值三] float NULL,
    [當日J值四] float NULL
)
GO
CREATE TABLE [dbo].[threemasternumber] (
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [三大法人] float NULL,
    [投信] float NULL,
    [外資] float NULL
)
GO
CREATE TABLE [dbo].[threemastervalue] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [投信] float NULL,
    [外資] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[todaydi] (
    [股票代號] nvarchar(10) NULL,
    [正DI] float NULL,
    [負DI] float NULL,
    [趨向ADX] float NULL,
    [正趨百分比] float NULL,
    [負趨百分比] float NULL,
    [正負DI百分比] float NULL
)
GO
CREATE TABLE [dbo].[todaydmistep1] (
    [股票代號] nvarchar(10) NULL,
    [正DI] float NULL,
    [負DI] float NULL,
    [趨向ADX] float NULL,
    [正趨百分比] float NULL,
    [負趨百分比] float NULL,
    [正負DI百分比] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [今日macd] float NULL
)
GO
CREATE TABLE [dbo].[todaykd] (
    [股票代號] nvarchar(10) NULL,
    [k9] float NULL,
    [d9] float NULL
)
GO
CREATE TABLE [dbo].[today前一天kd] (
    [股票代號] nvarchar(10) NULL,
    [k9] float NULL,
    [d9] float NULL
)
GO
CREATE TABLE [dbo].[trend] (
    [代號] nvarchar(10) NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [四十日漲幅] float NULL,
    [六十日漲幅] float NULL,
    [名稱] nvarchar(50) NULL,
    [一日成交價] float NULL,
    [一日成交量] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL
)
GO
CREATE TABLE [dbo].[View_avglinethreecount1] (
    [股票代號] nvarchar(10) NULL,
    [股票名稱] nvarchar(50) NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL
)
GO
CREATE TABLE [dbo].[View_avglinethree外資count1] (
    [股票代號] nvarchar(10) NULL,
    [外資黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_avglinethree投信count1] (
    [股票代號] nvarchar(10) NULL,
    [投信黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_avg券使用率count] (
    [代號] nvarchar(10) NULL,
    [券使用率黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_avg券資比count] (
    [代號] nvarchar(10) NULL,
    [券資比黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_avg資使用率count] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] nvarchar(10) NULL,
    [名稱] nvarchar(50) NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [資使用率黃金交叉次數] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL
)
GO
CREATE TABLE [dbo].[View_basicinfo] (
    [代號] nvarchar(10) NULL,
    [名稱] nvarchar(50) NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL
)
GO
CREATE TABLE [dbo].[View_chips5table] (
    [代號] nvarchar(10) NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL
)
GO
CREATE TABLE [dbo].[View_day1winnew] (
    [股票代號] nvarchar(10) NULL,
    [股票名稱] nvarchar(50) NULL,
    [三大法人1黃金交叉次數] float NULL,
    [外資1黃金交叉次數] float NULL,
    [投信1黃金交叉次數] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[View_day2winnew] (
    [股票代號] nvarchar(10) NULL,
    [三大法人2黃金交叉次數] float NULL,
    [外資2黃金交叉次數] float NULL,
    [投信2黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_day3winnew] (
    [股票代號] nvarchar(10) NULL,
    [三大法人3黃金交叉次數] float NULL,
    [外資3黃金交叉次數] float NULL,
    [投信3黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_day4winnew] (
    [股票代號] nvarchar(10) NULL,
    [三大法人4黃金交叉次數] float NULL,
    [外資4黃金交叉次數] float NULL,
    [投信4黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_day5winnew] (
    [股票代號] nvarchar(10) NULL,
    [三大法人5黃金交叉次數] float NULL,
    [外資5黃金交叉次數] float NULL,
    [投信5黃金交叉次數] float NULL
)
GO
CREATE TABLE [dbo].[View_daymerge] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [總量] float NULL,
    [投信] float NULL,
    [外資] float NULL,
    [自營商] float NULL,
    [三大法人] float NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL,
    [資使用率] float NULL,
    [券使用率] float NULL,
    [券資比] float NULL,
    [日期] int NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[View_daymergerate] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [投信] float NULL,
    [外資] float NULL,
    [自營商] float NULL,
    [三大法人] float NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL,
    [資使用率] float NULL,
    [券使用率] float NULL,
    [券資比] float NULL,
    [三大法人買賣超佔股本比%] float NULL,
    [主力買賣超佔股本比%] float NULL,
    [主力加法人比率合計%] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[View_line10] (
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [成交價] float NULL
)
GO
CREATE TABLE [dbo].[View_merage1] (
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [macd] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [股權近二期增幅%] float NULL,
    [近三期增幅] float NULL,
    [近四期增幅] float NULL,
    [近五期增幅] float NULL,
    [近六期增幅] float NULL,
    [近七期增幅] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL,
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[View_merage2] (
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [macd] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [三大法人佔股本比%一天] float NULL,
    [主力佔股本比%一天] float NULL,
    [合計一天] float NULL,
    [法人三天] float NULL,
    [主力三天] float NULL,
    [合計三天] float NULL,
    [法人五天] float NULL,
    [主力五天] float NULL,
    [合計五天] float NULL,
    [法人十天] float NULL,
    [主力十天] float NULL,
    [合計十天] float NULL,
    [法人二十天] float NULL,
    [主力二十天] float NULL,
    [合計二十天] float NULL,
    [法人預設] float NULL,
    [主力預設] float NULL,
    [合計預設] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL,
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[View_merage3] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] int NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [macd] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL,
    [投信] float NULL,
    [外資] float NULL,
    [投信10日合計] float NULL,
    [外資10日合計] float NULL,
    [大戶持股週增減] float NULL,
    [券資比] float NULL,
    [年成長最新] float NULL,
    [累計營收年成長最新] float NULL,
    [本益比預估] float NULL,
    [產業分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL,
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[View_merage4] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] int NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [正DI] float NULL,
    [負DI] float NULL,
    [趨向ADX] float NULL,
    [正趨百分比] float NULL,
    [負趨百分比] float NULL,
    [正負DI百分比] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [今日macd] float NULL,
    [產業分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL,
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[View_poem1_stock] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[View_stockchange] (
    [代號] nvarchar(10) NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [名稱] nvarchar(50) NULL
)
GO
CREATE TABLE [dbo].[View_todaychips5] (
    [股票代號] nvarchar(10) NULL,
    [股票名稱] nvarchar(50) NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL,
    [投信] float NULL,
    [外資] float NULL,
    [投信10日合計] float NULL,
    [外資10日合計] float NULL,
    [大戶持股週增減] float NULL,
    [券資比] float NULL,
    [年成長最新] float NULL,
    [累計營收年成長最新] float NULL,
    [本益比預估] float NULL
)
GO
CREATE TABLE [dbo].[View_todaydmistep3] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [股票代號] int NULL,
    [正DI] float NULL,
    [負DI] float NULL,
    [趨向ADX] float NULL,
    [正趨百分比] float NULL,
    [負趨百分比] float NULL,
    [正負DI百分比] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [今日macd] float NULL
)
GO
CREATE TABLE [dbo].[View_value] (
    [代號] nvarchar(10) NULL,
    [本益比預估] float NULL,
    [本益比近四季] float NULL,
    [股價淨值比] float NULL,
    [現金殖利率] float NULL
)
GO
CREATE TABLE [dbo].[View_weekequity] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [一週庫存比率] float NULL,
    [二週庫存比率] float NULL,
    [三週庫存比率] float NULL,
    [四週庫存比率] float NULL,
    [五週庫存比率] float NULL,
    [六週庫存比率] float NULL,
    [七週庫存比率] float NULL,
    [近二期增幅] float NULL,
    [近三期增幅] float NULL,
    [近四期增幅] float NULL,
    [近五期增幅] float NULL,
    [近六期增幅] float NULL,
    [近七期增幅] float NULL,
    [最新週] int NULL,
    [最舊週] int NULL
)
GO
CREATE TABLE [dbo].[View_主力加法人佔股本比彙總] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [總量] float NULL,
    [三大法人佔股本比%一天] float NULL,
    [主力佔股本比%一天] float NULL,
    [合計一天] float NULL,
    [法人三天] float NULL,
    [主力三天] float NULL,
    [合計三天] float NULL,
    [法人五天] float NULL,
    [主力五天] float NULL,
    [合計五天] float NULL,
    [法人十天] float NULL,
    [主力十天] float NULL,
    [合計十天] float NULL,
    [法人二十天] float NULL,
    [主力二十天] float NULL,
    [合計二十天] float NULL,
    [法人預設] float NULL,
    [主力預設] float NULL,
    [合計預設] float NULL
)
GO
CREATE TABLE [dbo].[View_均線均量彙總] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [五日乖離] float NULL,
    [十日乖離] float NULL,
    [二十日乖離] float NULL,
    [三十五日乖離] float NULL,
    [六十日乖離] float NULL,
    [一百二十日乖離] float NULL,
    [二百日乖離] float NULL,
    [二百四十日乖離] float NULL,
    [五日均線] float NULL,
    [十日均線] float NULL,
    [二十日均線] float NULL,
    [六十日均線] float NULL,
    [站均價] float NULL,
    [站均量] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[View_外資排名一天_黃金交叉] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [macd] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [word1] nvarchar(50) NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[View_外資排名一天不含ky] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] nvarchar(50) NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[View_外資排名一天含ky] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [name1] nvarchar(50) NULL,
    [mail1] float NULL,
    [word1] nvarchar(50) NULL,
    [時間戳記] int NULL
)
GO
CREATE TABLE [dbo].[View_成交值前150名_黃金交叉等] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [macd] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [word1] nvarchar(50) NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[View_投信排名一天_黃金交叉] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] nvarchar(10) NULL,
    [漲幅] float NULL,
    [成交價] float NULL,
    [總量] float NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [macd] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [word1] nvarchar(50) NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[View_櫃買市場1] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [一日交叉成功] float NULL,
    [五日交叉成功] float NULL,
    [十日交叉成功] float NULL,
    [二十日交叉成功] float NULL,
    [三十五日交叉成功] float NULL,
    [六十日交叉成功] float NULL,
    [一百二十日交叉成功] float NULL,
    [二百日交叉成功] float NULL,
    [均價黃金交叉次數] float NULL,
    [日期] datetime NULL
)
GO
CREATE TABLE [dbo].[View_計算均價站上個數1] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL
)
GO
CREATE TABLE [dbo].[View_集中市場1] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [一日交叉成功] float NULL,
    [五日交叉成功] float NULL,
    [十日交叉成功] float NULL,
    [二十日交叉成功] float NULL,
    [三十五日交叉成功] float NULL,
    [六十日交叉成功] float NULL,
    [一百二十日交叉成功] float NULL,
    [二百日交叉成功] float NULL,
    [均價黃金交叉次數] float NULL,
    [日期] datetime NULL
)
GO
CREATE TABLE [dbo].[win] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [漲幅%] float NULL,
    [總量] float NULL,
    [週轉率%] float NULL,
    [站上均價數] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [macd] float NULL,
    [日kd黃金交叉] float NULL,
    [週kd黃金交叉] float NULL,
    [月kd黃金交叉] float NULL,
    [券資比] float NULL,
    [資使用率] float NULL,
    [券使用率] float NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL,
    [集中度120日] float NULL,
    [集中度240日] float NULL,
    [本益比預估] float NULL,
    [本益比近四季] float NULL,
    [股價淨值比] float NULL,
    [現金殖利率] float NULL,
    [日期] int NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL
)
GO
CREATE TABLE [dbo].[winnew] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [股票名稱] nvarchar(50) NULL,
    [股票代號] int NULL,
    [站均] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [週k9] float NULL,
    [週d9] float NULL,
    [月k9] float NULL,
    [月d9] float NULL,
    [macd] float NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL,
    [本益比預估] float NULL,
    [本益比近四季] float NULL,
    [股價淨值比] float NULL,
    [現金殖利率] float NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [四十日漲幅] float NULL,
    [六十日漲幅] float NULL,
    [正DI] float NULL,
    [負DI] float NULL,
    [趨向ADX] float NULL,
    [正趨百分比] float NULL,
    [負趨百分比] float NULL,
    [正負DI百分比] float NULL,
    [三大法人佔股本比%一天] float NULL,
    [主力佔股本比%一天] float NULL,
    [合計一天] float NULL,
    [法人三天] float NULL,
    [主力三天] float NULL,
    [合計三天] float NULL,
    [法人五天] float NULL,
    [主力五天] float NULL,
    [合計五天] float NULL,
    [法人十天] float NULL,
    [主力十天] float NULL,
    [合計十天] float NULL,
    [法人二十天] float NULL,
    [主力二十天] float NULL,
    [合計二十天] float NULL,
    [法人預設] float NULL,
    [主力預設] float NULL,
    [合計預設] float NULL,
    [一週庫存比率] float NULL,
    [二週庫存比率] float NULL,
    [三週庫存比率] float NULL,
    [四週庫存比率] float NULL,
    [五週庫存比率] float NULL,
    [六週庫存比率] float NULL,
    [七週庫存比率] float NULL,
    [近二期增幅] float NULL,
    [近三期增幅] float NULL,
    [近四期增幅] float NULL,
    [近五期增幅] float NULL,
    [近六期增幅] float NULL,
    [近七期增幅] float NULL,
    [最新週] int NULL,
    [資使用率] float NULL,
    [資使用率黃金交叉次數] float NULL,
    [券使用率] float NULL,
    [券使用率黃金交叉次數] float NULL,
    [券資比] float NULL,
    [券資比黃金交叉次數] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL,
    [集中度一日] float NULL,
    [集中度二日] float NULL,
    [集中度三日] float NULL,
    [集中度四日] float NULL,
    [集中度五日] float NULL
)
GO
CREATE TABLE [dbo].[winnewdate] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [股票名稱] nvarchar(50) NULL,
    [股票代號] int NULL,
    [站均] float NULL,
    [均價黃金交叉次數] float NULL,
    [均量黃金交叉次數] float NULL,
    [三大法人黃金交叉次數] float NULL,
    [外資黃金交叉次數] float NULL,
    [投信黃金交叉次數] float NULL,
    [k9] float NULL,
    [d9] float NULL,
    [週k9] float NULL,
    [週d9] float NULL,
    [月k9] float NULL,
    [月d9] float NULL,
    [macd] float NULL,
    [集中度1日] float NULL,
    [集中度5日] float NULL,
    [集中度10日] float NULL,
    [集中度20日] float NULL,
    [集中度60日] float NULL,
    [本益比預估] float NULL,
    [本益比近四季] float NULL,
    [股價淨值比] float NULL,
    [現金殖利率] float NULL,
    [一日漲幅] float NULL,
    [三日漲幅] float NULL,
    [五日漲幅] float NULL,
    [十日漲幅] float NULL,
    [二十日漲幅] float NULL,
    [四十日漲幅] float NULL,
    [六十日漲幅] float NULL,
    [正DI] float NULL,
    [負DI] float NULL,
    [趨向ADX] float NULL,
    [正趨百分比] float NULL,
    [負趨百分比] float NULL,
    [正負DI百分比] float NULL,
    [三大法人佔股本比%一天] float NULL,
    [主力佔股本比%一天] float NULL,
    [合計一天] float NULL,
    [法人三天] float NULL,
    [主力三天] float NULL,
    [合計三天] float NULL,
    [法人五天] float NULL,
    [主力五天] float NULL,
    [合計五天] float NULL,
    [法人十天] float NULL,
    [主力十天] float NULL,
    [合計十天] float NULL,
    [法人二十天] float NULL,
    [主力二十天] float NULL,
    [合計二十天] float NULL,
    [法人預設] float NULL,
    [主力預設] float NULL,
    [合計預設] float NULL,
    [一週庫存比率] float NULL,
    [二週庫存比率] float NULL,
    [三週庫存比率] float NULL,
    [四週庫存比率] float NULL,
    [五週庫存比率] float NULL,
    [六週庫存比率] float NULL,
    [七週庫存比率] float NULL,
    [近二期增幅] float NULL,
    [近三期增幅] float NULL,
    [近四期增幅] float NULL,
    [近五期增幅] float NULL,
    [近六期增幅] float NULL,
    [近七期增幅] float NULL,
    [最新週] int NULL,
    [資使用率] float NULL,
    [資使用率黃金交叉次數] float NULL,
    [券使用率] float NULL,
    [券使用率黃金交叉次數] float NULL,
    [券資比] float NULL,
    [券資比黃金交叉次數] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[winnewdatechange] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [近4期均價合計] float NULL,
    [近4期均量合計] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL,
    [近1期均價] float NULL,
    [近2期均價] float NULL,
    [近3期均價] float NULL,
    [近4期均價] float NULL,
    [近1期均量] float NULL,
    [近2期均量] float NULL,
    [近3期均量] float NULL,
    [近4期均量] float NULL
)
GO
CREATE TABLE [dbo].[winnewdatechange1] (
    [股票名稱] nvarchar(50) NULL,
    [股票代號] nvarchar(10) NULL,
    [成交價] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [近4期均價合計] float NULL,
    [近5期均價合計] float NULL,
    [近6期均價合計] float NULL,
    [近7期均價合計] float NULL,
    [近8期均價合計] float NULL,
    [近4期均量合計] float NULL,
    [近5期均量合計] float NULL,
    [近6期均量合計] float NULL,
    [近7期均量合計] float NULL,
    [近8期均量合計] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[主力加法人佔股本比彙總] (
    [代號] nvarchar(10) NULL,
    [三大法人佔股本比%一天] float NULL,
    [主力佔股本比%一天] float NULL,
    [合計一天] float NULL,
    [法人三天] float NULL,
    [主力三天] float NULL,
    [合計三天] float NULL,
    [法人五天] float NULL,
    [主力五天] float NULL,
    [合計五天] float NULL,
    [法人十天] float NULL,
    [主力十天] float NULL,
    [合計十天] float NULL,
    [法人二十天] float NULL,
    [主力二十天] float NULL,
    [合計二十天] float NULL,
    [法人預設] float NULL,
    [主力預設] float NULL,
    [合計預設] float NULL
)
GO
CREATE TABLE [dbo].[標準差資訊2] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [名稱] nvarchar(50) NULL,
    [五十日均價] float NULL,
    [均價STD] float NULL,
    [均價上限] float NULL,
    [均價下限] float NULL,
    [五十日均量] float NULL,
    [均量STD] float NULL,
    [均量上限] float NULL,
    [均量下限] float NULL
)
GO
CREATE TABLE [dbo].[標準差資訊2法人] (
    [自動編號] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [代號] nvarchar(10) NULL,
    [日期] int NULL,
    [名稱] nvarchar(50) NULL,
    [五十日三大法人] float NULL,
    [三大法人STD] float NULL,
    [三大法人上限] float NULL,
    [三大法人下限] float NULL,
    [五十日投信] float NULL,
    [投信STD] float NULL,
    [投信上限] float NULL,
    [投信下限] float NULL,
    [五十日外資] float NULL,
    [外資STD] float NULL,
    [外資上限] float NULL,
    [外資下限] float NULL
)
GO
CREATE TABLE [dbo].[綜合一天] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [三大法人買賣超佔股本比%] float NULL,
    [主力買賣超佔股本比%] float NULL,
    [主力加法人比率合計] float NULL,
    [三大法人] float NULL,
    [主力買賣超] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [排名] int NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[綜合三天] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [三大法人買賣超佔股本比%] float NULL,
    [主力買賣超佔股本比%] float NULL,
    [主力加法人比率合計] float NULL,
    [三大法人] float NULL,
    [主力買賣超] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [排名] int NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[綜合二十天] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [三大法人買賣超佔股本比%] float NULL,
    [主力買賣超佔股本比%] float NULL,
    [主力加法人比率合計] float NULL,
    [三大法人] float NULL,
    [主力買賣超] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [排名] int NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[綜合五天] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [三大法人買賣超佔股本比%] float NULL,
    [主力買賣超佔股本比%] float NULL,
    [主力加法人比率合計] float NULL,
    [三大法人] float NULL,
    [主力買賣超] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [排名] int NULL,
    [日期] int NULL
)
GO
CREATE TABLE [dbo].[綜合十天] (
    [識別碼] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [名稱] nvarchar(50) NULL,
    [代號] int NULL,
    [成交價] float NULL,
    [漲跌] float NULL,
    [漲幅] float NULL,
    [總量] float NULL,
    [三大法人買賣超佔股本比%] float NULL,
    [主力買賣超佔股本比%] float NULL,
    [主力加法人比率合計] float NULL,
    [三大法人] float NULL,
    [主力買賣超] float NULL,
    [產業分類] nvarchar(50) NULL,
    [交易所分類] nvarchar(50) NULL,
    [股本億] float NULL,
    [排名] int NULL,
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
CREATE PROCEDURE [dbo].[sp_readwin_only_price] AS
SELECT 股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期
FROM win
ORDER BY 均價黃金交叉次數 DESC, 站上均價數 DESC
GO
CREATE PROCEDURE [dbo].[sp_readwin_one] @name nvarchar(50) AS
SELECT 股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM win
WHERE 股票名稱 = @name
ORDER BY 日期 DESC
GO
