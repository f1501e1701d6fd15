' Runs stock-screening queries against SQL Server databases and shows their results, either as a
' table in GridViewone or as a chart fed by SqlDataSource1. Each grid button builds its own
' connection, adapter and DataSet, fills the DataSet, binds it to GridViewone and makes the grid
' visible, so every click replaces what the previous one showed. The chart routines set
' SqlDataSource1's query, then store its parameters through SetSelectParameter and map chart1's
' four series to result columns. Button160 depends on GridViewone already holding rows from an
' earlier query, and takes the names to chart from those rows. Session values link requests: 名稱 is
' read, while charname and mykind are written.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.TimeSpan
Imports System.Threading

Partial Public Class pricepicking2
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Calls a stored procedure on the stockchangedate catalog for the stock name held in
    ''' Session("名稱"), and shows its result set in GridViewone.
    ''' </summary>
    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        ' With a Text command, a procedure name that starts the batch runs without EXEC, and @name
        ' is bound from the parameter added below.
        Dim mystrname = "sp_readwin_one @name"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        ' If(…, "") falls back to an empty string when the session has no 名稱 entry, so the
        ' procedure always receives a value and never a null.
        myadapterName.SelectCommand.Parameters.AddWithValue("@name", If(Session("名稱"), ""))
        Dim mydsn As New DataSet
        ' Fill opens the closed connection itself and closes it again when done; the rows land in
        ' a DataTable named 名稱.
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        ' Disposing the adapter and DataSet here does not empty the grid, because DataBind has
        ' already built the grid rows from the data.
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub


    ''' <summary>
    ''' Runs sp_fourseason_oneday1 on the stockchange catalog, not stockchangedate, with the fixed
    ''' arguments 0, 0 and 1000, so nothing on the page changes what it returns.
    ''' </summary>
    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchange;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        Dim mystrname = "sp_fourseason_oneday1 0 ,0 ,1000"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists stocks from View_line10 that have fewer than ten rows, with the average of their
    ''' prices, fewest rows first.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        ' 十日均線 is SUM over COUNT for each 代號 and 名稱 group, rounded to 2 places; prices 10, 11 and
        ' 12 give 33 / 3 = 11.00 with 個數 3. A stock with ten or more rows is dropped by HAVING.
        Dim mystrname = "SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數
FROM              View_line10
GROUP BY   代號, 名稱
HAVING           (COUNT(代號) < 10)
ORDER BY   個數"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Counts how often each stock appears in View_計算均價站上個數1, keeping only stocks that appear more
    ''' than once, most frequent first.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        Dim mystrname = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數
FROM              View_計算均價站上個數1
GROUP BY   股票代號, 股票名稱
HAVING           (COUNT(股票代號) > 1)
ORDER BY   COUNT(股票代號) DESC"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Shows, for stocks whose name contains TextBox1's text, the latest price against eight moving
    ''' averages, each flagged by its sign.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        ' Each 站上 column is SIGN of the price minus an average, rounded to 2 places, so it is 1
        ' above, -1 below and 0 when within rounding. With a price of 51 and an average of 50 it
        ' gives 1; with 50.004 and 50 the difference rounds to 0.00, giving 0.
        Dim mystrname = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) 
                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, 
                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, 
                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, 
                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, 
                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, 
                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期
FROM              linedaytotol
WHERE          (股票名稱 like N'%' + @name + N'%')"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        ' The text is wrapped in % on both sides by the query, so an empty box matches every
        ' non-null name, and any % or _ typed in still acts as a wildcard.
        myadapterName.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Both this handler and Button153 do the same thing: turn off scroll restore and move focus to
    ''' movetextbox, so the page lands at that box after the postback.
    ''' </summary>
    Protected Sub Button154_Click(sender As Object, e As EventArgs) Handles Button154.Click
        ' The string "false" is implicitly converted to the Boolean False by Visual Basic.
        MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub
    Protected Sub Button153_Click(sender As Object, e As EventArgs) Handles Button153.Click
        MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Draws the volume chart, then records 均量 as the current chart kind in the session, so that
    ''' value is only stored once 均量 has returned without an error.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        均量()
        Session("mykind") = "均量"
    End Sub
    ''' <summary>
    ''' Prepares the volume band chart for the stock named in TextBox1, from the date in 起日 onward.
    ''' </summary>
    Sub 均量()
        ' The join needs 標準差資訊2 and basicinfo to match on both 代號 and 日期, so a date missing from
        ' either table gives no point. X軸 numbers the rows by date, so the order by X軸 is also
        ' date order.
        SqlDataSource1.SelectCommand = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量 as 均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限 as 均量上限, 標準差資訊2.均量下限 均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @pickStartDate) AND (標準差資訊2.名稱 = @pickName)
order by X軸 asc"
        ' Both values stay text; SetSelectParameter either creates each parameter or updates it,
        ' so running this again in the same page does not add duplicates.
        SetSelectParameter("pickStartDate", 起日.Text)
        SetSelectParameter("pickName", TextBox1.Text)
        ' Because X軸 is a row number, points are evenly spaced whatever the calendar gap; a Friday
        ' and the following Monday become 1 and 2.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "總量"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "均量"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "均量上限"
        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "均量下限"

        ' The legend texts repeat the names of the columns each series plots: 總量 for the daily
        ' volume, and the three aliased 標準差資訊2 columns for the other series.
        chart1.Series("Series1").LegendText = "總量"
        chart1.Series("Series2").LegendText = "均量"
        chart1.Series("Series3").LegendText = "均量上限"
        chart1.Series("Series4").LegendText = "均量下限"
        ' A checked 不顯示 turns the point labels on for all four series, and an unchecked one turns
        ' them off.
        If 不顯示.Checked = True Then '要設定為顯示
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
            chart1.Series("Series4").IsValueShownAsLabel = True
        Else                       '不設定顯示
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
            chart1.Series("Series4").IsValueShownAsLabel = False
        End If
        表格資料1()
        ' The title comes from the first row of GridView3, if it has one at this point.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text + "(成交量 標準差1.5倍)"
        MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Lists rows of winnewdatechange whose 總量 is at least the value typed in the 總量 box, ranked by
    ''' 近4期均價合計 from highest to lowest.
    ''' </summary>
    Protected Sub Button155_Click(sender As Object, e As EventArgs) Handles Button155.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        ' ROW_NUMBER uses the same ordering as ORDER BY, so 流水號 1 is the top row of the grid, and
        ' ties on 近4期均價合計 get distinct numbers in no fixed order.
        Dim mystrname = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均價合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @minvolume)
ORDER BY   近4期均價合計 DESC"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        ' AddWithValue with a String sends the box text as a string parameter, so comparing it to
        ' 總量 relies on SQL Server converting between the two types.
        myadapterName.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Identical to Button155 except that both ROW_NUMBER and ORDER BY rank by 近4期均量合計 rather than
    ''' 近4期均價合計.
    ''' </summary>
    Protected Sub Button156_Click(sender As Object, e As EventArgs) Handles Button156.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        Dim mystrname = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均量合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @minvolume)
ORDER BY   近4期均量合計 DESC"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        myadapterName.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks stocks by the change in their 黃金交叉次數 counts across five snapshot views, with 三大法人
    ''' first, then 外資, then 投信 as tie-breakers.
    ''' </summary>
    Protected Sub Button157_Click(sender As Object, e As EventArgs) Handles Button157.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        ' Each 合計 sums four consecutive differences that cancel out to day1 minus day5; counts 9,
        ' 7, 6, 6 and 2 give periods 2, 1, 0 and 4, totalling 7 = 9 - 2. Inner joins on 股票代號 drop
        ' any stock missing from any of the five views or from View_stockchange.
        Dim mystrname = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期三大法人合計 DESC, 近4期外資合計 DESC, 近4期投信合計 DESC"
        ' No parameters are used here, so every click runs the same query and returns the same
        ' ranking for the data currently in the views.
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same columns and joins as Button157; only the ORDER BY changes, ranking by 近4期外資合計 first,
    ''' then 近4期三大法人合計, then 近4期投信合計.
    ''' </summary>
    Protected Sub Button158_Click(sender As Object, e As EventArgs) Handles Button158.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        Dim mystrname = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期外資合計 DESC, 近4期三大法人合計 DESC,  近4期投信合計 DESC"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same columns and joins as Button157; only the ORDER BY changes, ranking by 近4期投信合計 first,
    ''' then 近4期三大法人合計, then 近4期外資合計.
    ''' </summary>
    Protected Sub Button159_Click(sender As Object, e As EventArgs) Handles Button159.Click
        Dim connectionstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(connectionstr)
        Dim mystrname = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期投信合計 DESC, 近4期三大法人合計 DESC,  近4期外資合計 DESC"
        Dim myadapterName As New SqlDataAdapter(mystrname, myconnection)
        Dim mydsn As New DataSet
        myadapterName.Fill(mydsn, "名稱")
        GridViewone.DataSource = mydsn  '會自動不顯示 dataset的 table0 改用dataview
        GridViewone.DataBind()
        myconnection.Close()
        myadapterName.Dispose()
        mydsn.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Walks the first topno1 rows of GridViewone and sets up the price band chart for each stock
    ''' named there, in turn. Each pass overwrites the same SqlDataSource1 query, parameters and
    ''' chart1 series settings, so after the loop they hold the values of the last row processed.
    ''' </summary>
    Protected Sub Button160_Click(sender As Object, e As EventArgs) Handles Button160.Click
        ' Clearing charname first means a zero count leaves it empty instead of keeping a name
        ' from an earlier request.
        Session("charname") = ""
        ' topno1.Text is converted to a number implicitly, so non-numeric text throws before any
        ' chart is set. A value past GridViewone's rows stops at its last row.
        ' A value of 0 skips the loop, so charname stays empty.
        For i As Integer = 0 To Math.Min(CInt(topno1.Text), GridViewone.Rows.Count) - 1
            ' The second cell's text becomes the exact 名稱 matched by the query, so that column of
            ' GridViewone must hold the stock name as it is stored in 標準差資訊2.
            Session("charname") = GridViewone.Rows(i).Cells(1).Text

            ' Unlike the query in 均量, only the price columns are aliased here, and the series
            ' below plot 成交價 and the 均價 band.
            SqlDataSource1.SelectCommand = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @pickStartDate) AND (標準差資訊2.名稱 = @pickName)
order by X軸 asc"
            SetSelectParameter("pickStartDate", 起日.Text)
            ' Reads back the name just stored, so the session entry and the query parameter always
            ' agree for this pass.
            SetSelectParameter("pickName", CStr(Session("charname")))
            chart1.Series("Series1").XValueMember = "X軸"
            chart1.Series("Series1").YValueMembers = "成交價"
            chart1.Series("Series2").XValueMember = "X軸"
            chart1.Series("Series2").YValueMembers = "均價"
            chart1.Series("Series3").XValueMember = "X軸"
            chart1.Series("Series3").YValueMembers = "均價上限"
            chart1.Series("Series4").XValueMember = "X軸"
            chart1.Series("Series4").YValueMembers = "均價下限"
            ' This blocks the request thread; with the second pause below, each pass sleeps 7
            ' seconds, so topno1 = 3 adds 21 seconds to the response.
            Thread.Sleep(5000)
            表格資料2()
            If 不顯示.Checked = True Then '要設定為顯示
                chart1.Series("Series1").IsValueShownAsLabel = True
                chart1.Series("Series2").IsValueShownAsLabel = True
                chart1.Series("Series3").IsValueShownAsLabel = True
                chart1.Series("Series4").IsValueShownAsLabel = True
            Else                       '不設定顯示
                chart1.Series("Series1").IsValueShownAsLabel = False
                chart1.Series("Series2").IsValueShownAsLabel = False
                chart1.Series("Series3").IsValueShownAsLabel = False
                chart1.Series("Series4").IsValueShownAsLabel = False
            End If
            ' The same first-row title is read on every pass.
            If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text + "(成交價 標準差1.5倍)"
            ' Pauses for 2000 ms on every pass, after the labels and the title have been set.
            Thread.Sleep(2000)
                MaintainScrollPositionOnPostBack = "false"
                movetextbox.Focus()
        Next

        ' Response.Write emits this text straight into the output during the handler, before the
        ' page markup is rendered.
        Response.Write("巳完成")
    End Sub

    ''' <summary>
    ''' Sets a SqlDataSource1 select parameter by name, adding it on first use and afterwards only
    ''' updating its DefaultValue.
    ''' </summary>
    Private Sub SetSelectParameter(name As String, value As String)
        Dim p = SqlDataSource1.SelectParameters(name)
        ' The ParameterCollection indexer returns Nothing for an unknown name, which is what
        ' decides between adding a parameter and reusing one.
        If p Is Nothing Then
            SqlDataSource1.SelectParameters.Add(name, value)
        Else
            p.DefaultValue = value
        End If
    End Sub

End Class
