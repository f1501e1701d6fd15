-- Web01, SQL Server catalog stockchange: the stored procedure the code calls here and the table it reads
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
CREATE PROCEDURE [dbo].[sp_fourseason_oneday1] @eps float, @lasteps float, @volume float AS
SELECT 名稱, 代號, 成交價, 漲跌, 漲幅, 總量, EPS累計, EPS累計上季, EPS, 毛利率, 毛利率上季, 營業利益率, 營業利益率上季, 稅後純益, 負債比率, ROE, ROA, 日期
FROM financesum
WHERE EPS累計 > @eps AND EPS累計上季 > @lasteps AND 總量 >= @volume AND 日期 = (SELECT TOP (1) 日期 FROM financesum ORDER BY 日期 DESC)
ORDER BY EPS累計 DESC
GO
