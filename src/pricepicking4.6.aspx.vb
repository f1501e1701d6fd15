' Serves a stock-screening page: the ranking buttons fill GridViewone from SQL Server, and the
' chart buttons point SqlDataSource1 and chart1 at one stock's history. At the same time a
' matching ADO.NET query fills GridView3, so the chart title can be read from its first row.
' Button160 joins the two sides by walking the top rows of whatever ranking GridViewone holds and
' passing each row's second cell through Session("charname") to both the chart query and 表格資料2.
' SqlDataSource1 parameters are replaced through SetSelectParameter rather than added, and
' myselfselect resolves its user-chosen table through QuotedTableName before the name enters SQL
' text.
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.DBNull

Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Ranks stocks by how much each of three counts grew across five day views, with the 三大法人
    ''' total first, then 外資, then 投信. Each 近N期 column is one view minus the next older one, and
    ''' each 合計 column adds four such differences, which collapse to day1 minus day5: counts 10, 8,
    ''' 7, 7, 5 give differences 2, 1, 0, 2 and a total of 4. The inner joins chain on 股票代號, so a
    ''' stock absent from any of the five views or from View_stockchange is not listed.
    ''' </summary>
    Protected Sub Button157_Click(sender As Object, e As EventArgs) Handles Button157.Click
        Dim connetionString As String
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim sqlString As String

        connetionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        connection = New SqlConnection(connetionString)
        sqlString = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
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
        ' Fill opens the closed connection for the query and returns it to closed afterwards; any
        ' SQL error surfaces here as an exception, before the grid is touched.
        adapter = New SqlDataAdapter(sqlString, connection)
        Dim ds As New DataSet()
        ' The DataTable is named 名稱 inside the DataSet; binding the whole DataSet makes
        ' GridViewone show its first table, which is this one.
        adapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()

        adapter.Dispose()
        ' DataBind has already copied the rows into the grid's controls, so disposing the DataSet
        ' here does not empty what renders.
        ds.Dispose()

        ' Reached only if the fill and bind succeeded, so an exception leaves the grid's
        ' visibility as it was.
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same select list and joins as Button157; only ORDER BY changes, putting the 外資 total first
    ''' and breaking ties by the 三大法人 and then the 投信 totals.
    ''' </summary>
    Protected Sub Button158_Click(sender As Object, e As EventArgs) Handles Button158.Click
        Dim connetionString As String
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim sqlString As String

        connetionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        connection = New SqlConnection(connetionString)
        sqlString = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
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
        adapter = New SqlDataAdapter(sqlString, connection)
        Dim ds As New DataSet()
        adapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()

        adapter.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same query as Button157 with the 投信 total leading the sort and ties broken by 三大法人 and then
    ''' 外資. Keep the column order of all the rankings aligned, since Button160 reads the second cell
    ''' of whichever one is bound.
    ''' </summary>
    Protected Sub Button159_Click(sender As Object, e As EventArgs) Handles Button159.Click
        Dim connetionString As String
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim sqlString As String

        connetionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        connection = New SqlConnection(connetionString)
        sqlString = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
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
        adapter = New SqlDataAdapter(sqlString, connection)
        Dim ds As New DataSet()
        adapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()

        adapter.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Charts price with its average and upper and lower bands for the first topno1 stocks of the
    ''' bound ranking. Each pass overwrites the same SelectCommand, parameters, series bindings and
    ''' title, so what renders after the loop belongs to the last row processed, and GridView3
    ''' likewise holds only that stock's rows.
    ''' </summary>
    Protected Sub Button160_Click(sender As Object, e As EventArgs) Handles Button160.Click
        ' Reset so that a click running no passes leaves the session holding no name from an
        ' earlier click.
        Session("charname") = ""
        ' topno1 is text that VB converts for the subtraction. Non-numeric input throws, "0" runs
        ' no passes, and a value above GridViewone's row count stops at its last row. The rows are
        ' those of the ranking bound by an earlier click.
        For j As Integer = 0 To Math.Min(CInt(topno1.Text), GridViewone.Rows.Count) - 1
            ' The second cell's display text becomes the value compared with 標準差資訊2.名稱 in both the
            ' chart query and 表格資料2.
            Session("charname") = GridViewone.Rows(j).Cells(1).Text
            ' The same SQL is in 表格資料2; keep the two identical so the chart and GridView3 show the
            ' same rows. X軸 numbers the selected rows 1, 2, 3 in date order, so the x axis is
            ' evenly spaced: two rows several calendar days apart with none between still get
            ' consecutive values such as 5 and 6.
            SqlDataSource1.SelectCommand = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startDate) AND (標準差資訊2.名稱 = @charname)
order by X軸 asc"
            ' SetSelectParameter replaces any parameter already under this name, so repeated
            ' passes don't stack duplicates; SqlDataSource adds the @ prefix to match @startDate
            ' in the command text.
            SetSelectParameter("startDate", 起日.Text)
            SetSelectParameter("charname", Convert.ToString(Session("charname")))


            ' Series1 to Series4 plot 成交價, 均價, 均價上限 and 均價下限 against X軸; these strings must match
            ' the query's AS aliases exactly for the chart to find the columns.
            chart1.Series("Series1").XValueMember = "X軸"
            chart1.Series("Series1").YValueMembers = "成交價"
            chart1.Series("Series2").XValueMember = "X軸"
            chart1.Series("Series2").YValueMembers = "均價"
            chart1.Series("Series3").XValueMember = "X軸"
            chart1.Series("Series3").YValueMembers = "均價上限"
            chart1.Series("Series4").XValueMember = "X軸"
            chart1.Series("Series4").YValueMembers = "均價下限"


            ' Blocks the request thread; together with the two-second pause below, a topno1 of 10
            ' spends at least 70 seconds sleeping before the response is sent.
            System.Threading.Thread.Sleep(5000)

            表格資料2()

            ' Checked turns value labels on for all four series and unchecked turns them off, so
            ' these series follow the box on every pass.
            If 不顯示.Checked = True Then
                chart1.Series("Series1").IsValueShownAsLabel = True
                chart1.Series("Series2").IsValueShownAsLabel = True
                chart1.Series("Series3").IsValueShownAsLabel = True
                chart1.Series("Series4").IsValueShownAsLabel = True
            Else
                chart1.Series("Series1").IsValueShownAsLabel = False
                chart1.Series("Series2").IsValueShownAsLabel = False
                chart1.Series("Series3").IsValueShownAsLabel = False
                chart1.Series("Series4").IsValueShownAsLabel = False
            End If

            ' Rows(0) is the first row, so the title needs at least one row from 表格資料2 for the
            ' chosen stock and start date; with none, the title is left as it was. Cells(1) is 名稱 in that
            ' query's column order.
            If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text & "(成交價 標準差1.5倍)"

            ' Second pause of each pass, added to the five seconds above.
            System.Threading.Thread.Sleep(2000)
            '必須要把MaintainScrollPositionOnPostBack設成"false" 不然會抓不到 _top"

            MaintainScrollPositionOnPostBack = "false"
            ' Called on every pass; the focus request applies to the page rendered once after the
            ' loop.
            movetextbox.Focus()
        Next
        ' Response.Write emits this text ahead of the page markup, once, after all passes finish;
        ' an exception in any pass skips it.
        Response.Write("巳完成")
    End Sub
    ''' <summary>
    ''' Fills GridView3 with the same standard-deviation rows the chart query selects, for the stock
    ''' in Session("charname") from 起日 onward. Button160 calls it after setting the session value
    ''' and then reads GridView3's first row for the chart title.
    ''' </summary>
    Sub 表格資料2()

        Dim connetionString As String
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim sqlString As String

        connetionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        connection = New SqlConnection(connetionString)
        sqlString = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startDate) AND (標準差資訊2.名稱 = @charname)
order by X軸 asc"

        adapter = New SqlDataAdapter(sqlString, connection)
        ' AddWithValue infers NVarChar from these String values, so the comparison with 日期 relies
        ' on SQL Server's own conversion of the start-date text.
        adapter.SelectCommand.Parameters.AddWithValue("@startDate", 起日.Text)
        adapter.SelectCommand.Parameters.AddWithValue("@charname", Convert.ToString(Session("charname")))
        Dim ds As New DataSet()
        ' GridView3 is rebound on each call, replacing the previous stock's rows.
        adapter.Fill(ds, "名稱")
        ' Both this query and the chart read the same 起日 text and session name, so the title taken
        ' from GridView3 describes the charted stock.
        GridView3.DataSource = ds
        GridView3.DataBind()

        connection.Close()

        adapter.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Joins winnew with a table picked in DropDownList3 and ranks by winnew's 均價 golden-cross
    ''' count, then 均量, then macd. Only stocks whose 股票代號 matches a2.代號 appear, and a code repeated
    ''' in the chosen table repeats the row. The select list is unqualified, so the chosen table
    ''' must not share any of those column names with winnew, or SQL Server rejects the query as
    ''' ambiguous.
    ''' </summary>
    Protected Sub myselfselect_Click(sender As Object, e As EventArgs) Handles myselfselect.Click


        Dim connetionString As String
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim sqlString As String

        connetionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        connection = New SqlConnection(connetionString)
        ' QuotedTableName runs while the string is built, opening and closing the connection
        ' itself; it throws ArgumentException for a name that resolves to no object, so no query
        ' text is built, and otherwise returns a bracketed schema-qualified name for FROM.
        sqlString = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 
                            集中度60日, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], 
                            [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, 
                            合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 一週庫存比率, 二週庫存比率, 
                            三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 
                            近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 
                            券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期
FROM              winnew as a1  INNER JOIN " + QuotedTableName(connection, DropDownList3.SelectedValue) + " as a2 ON a1.股票代號 = a2.代號
ORDER BY   a1.均價黃金交叉次數 DESC, a1.均量黃金交叉次數 DESC, a1.macd DESC"

        ' The connection is closed again by now, so Fill opens it on its own.
        adapter = New SqlDataAdapter(sqlString, connection)
        Dim ds As New DataSet()
        adapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()

        adapter.Dispose()
        ds.Dispose()

        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Session("mykind") is written only after obv returns, so a failure while building the chart
    ''' leaves the previous value.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        obv()

        Session("mykind") = "myobv"
    End Sub

    ''' <summary>
    ''' Points chart1 at one stock's OBV, price, volume and 34-day OBV average from 起日 onward,
    ''' choosing the stock by the exact name in TextBox1. Bindings, legends and labels for all four
    ''' series are set here because Button160 uses the same series for other columns.
    ''' </summary>
    Sub obv()

        ' basicinfo is an inner join on code and date, so a day needs a volume row to appear;
        ' obvday34avg is a left join, so days without a 34-day average still plot, with 三十四日均線
        ' null.
        SqlDataSource1.SelectCommand = "SELECT          obvdate.名稱, obvdate.代號, obvdate.今天成交價 AS 成交價, obvdate.obv成交量 AS OBV, obvday34avg.day34avg as 三十四日均線, 
                            obvdate.日期, basicinfo.總量 AS 成交量, ROW_NUMBER() OVER (ORDER BY obvdate.日期) AS X軸
FROM              obvdate INNER JOIN
                            basicinfo ON obvdate.代號 = basicinfo.代號 AND obvdate.日期 = basicinfo.日期 LEFT OUTER JOIN
                            obvday34avg ON obvdate.代號 = obvday34avg.代號 AND obvdate.日期 = obvday34avg.日期
WHERE          (obvdate.日期 >=  @startDate) AND (obvdate.名稱 = @name)
order by X軸 asc"
        ' The parameter names here are startDate and name, matching this command's @ tokens;
        ' Button160's command uses charname instead.
        SetSelectParameter("startDate", 起日.Text)
        SetSelectParameter("name", TextBox1.Text)
        ' Series1 now carries volume and Series3 price, whereas Button160 puts price on Series1.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "成交量"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "OBV"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "成交價"

        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "三十四日均線"

        ' Legend text is set for all four series here, while Button160 leaves legends untouched.
        chart1.Series("Series1").LegendText = "成交量"
        chart1.Series("Series2").LegendText = "OBV看轉折"
        chart1.Series("Series3").LegendText = "成交價"

        chart1.Series("Series4").LegendText = "三十四日均線"

        ' Must run before the title line, which reads GridView3.Rows(0) from the grid filled here,
        ' and it uses the same TextBox1 and 起日 values as SqlDataSource1.
        obv表格資料()
        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True

            chart1.Series("Series4").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False

            chart1.Series("Series4").IsValueShownAsLabel = False
        End If

        ' Reads the first row of GridView3, if any. Cells(0) is 名稱 here because obvdate.名稱 comes first
        ' in this query, unlike Cells(1) in Button160.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(0).Text & "(OBV量能潮與成交價 成交量 34日均線)"

        '必須要把MaintainScrollPositionOnPostBack設成"false" 不然會抓不到 _top"

        MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()


    End Sub
    ''' <summary>
    ''' Fills GridView3 with the same rows as obv's SelectCommand, reading TextBox1 and 起日 directly
    ''' instead of a session value; the two SQL texts must stay identical for the title to describe
    ''' the charted data.
    ''' </summary>
    Sub obv表格資料()

        Dim connetionString As String
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim sqlString As String

        connetionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        connection = New SqlConnection(connetionString)
        sqlString = "SELECT          obvdate.名稱, obvdate.代號, obvdate.今天成交價 AS 成交價, obvdate.obv成交量 AS OBV, obvday34avg.day34avg as 三十四日均線, 
                            obvdate.日期, basicinfo.總量 AS 成交量, ROW_NUMBER() OVER (ORDER BY obvdate.日期) AS X軸
FROM              obvdate INNER JOIN
                            basicinfo ON obvdate.代號 = basicinfo.代號 AND obvdate.日期 = basicinfo.日期 LEFT OUTER JOIN
                            obvday34avg ON obvdate.代號 = obvday34avg.代號 AND obvdate.日期 = obvday34avg.日期
WHERE          (obvdate.日期 >=  @startDate) AND (obvdate.名稱 = @name)
order by X軸 asc"
        adapter = New SqlDataAdapter(sqlString, connection)
        adapter.SelectCommand.Parameters.AddWithValue("@startDate", 起日.Text)
        adapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet()
        adapter.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()

        connection.Close()

        adapter.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Ranks stocks on the newest date in basicinfo by how far the latest OBV increment sits above
    ''' its 34-day average. With 近1期 to 近5期 of 500, 400, 300, 200, 100 and day34avg 250, 近五期增量平均 is
    ''' 1500 / 5 = 300, 5日增量平均-34日均 is 50, and the deviation is (500 - 250) / 250 * 100 = 100.00.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click


        Dim connetionString As String
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim sqlString As String

        connetionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        connection = New SqlConnection(connetionString)
        ' day34avg > 0 guards the division in the deviation column, and since a null average fails
        ' that test, stocks with no matching average drop out despite the left join. If
        ' obvdatechange has no row on basicinfo's newest date, the grid is empty.
        sqlString = "SELECT          obvdatechange.名稱, obvdatechange.代號, obvdatechange.成交價, obvdatechange.漲幅, obvdatechange.總量, 
                            obvday34avg.day34avg AS OBV34日均線, 
                            ROUND((obvdatechange.近1期obv + obvdatechange.近2期obv + obvdatechange.近3期obv + obvdatechange.近4期obv
                             + obvdatechange.近5期obv) / 5, 0) AS 近五期增量平均, 
                             (ROUND((obvdatechange.近1期obv + obvdatechange.近2期obv + obvdatechange.近3期obv + obvdatechange.近4期obv
                             + obvdatechange.近5期obv) / 5, 0) - obvday34avg.day34avg)  AS [5日增量平均-34日均], 
                            ROUND((obvdatechange.近1期obv - obvday34avg.day34avg) / obvday34avg.day34avg * 100, 2) 
                            AS [本期增量與34日均線乖離率%], obvdatechange.產業分類, obvdatechange.交易所分類, obvdatechange.股本億, 
                            obvdatechange.日期, obvdatechange.近1期obv as 近1期obv增量, obvdatechange.近2期obv, obvdatechange.近3期obv, 
                            obvdatechange.近4期obv, obvdatechange.近5期obv, obvdatechange.近6期obv, obvdatechange.近7期obv, 
                            obvdatechange.近8期obv
FROM              obvdatechange LEFT OUTER JOIN
                            obvday34avg ON obvdatechange.日期 = obvday34avg.日期 AND obvdatechange.代號 = obvday34avg.代號
WHERE          (obvdatechange.總量 >= @minVolume) AND (obvday34avg.day34avg > 0) and (obvdatechange.日期 = (SELECT TOP (1) 日期 FROM dbo.basicinfo order by 日期 desc)) 
ORDER BY   [本期增量與34日均線乖離率%] DESC"

        adapter = New SqlDataAdapter(sqlString, connection)
        ' The volume floor comes from the 總量 box as text; rows whose 總量 is below it are left out.
        adapter.SelectCommand.Parameters.AddWithValue("@minVolume", 總量.Text)
        Dim ds As New DataSet()
        adapter.Fill(ds, "名稱")
        ' Binds into GridViewone, the grid the other rankings use, so Button160 can then walk this
        ' ranking too.
        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()

        adapter.Dispose()
        ds.Dispose()

        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Session("mykind") is set only once obva returns without an exception.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        obva()

        Session("mykind") = "myobva"
    End Sub

    ''' <summary>
    ''' Turns a user-supplied table name into a bracketed schema-qualified name, or throws.
    ''' OBJECT_ID resolves the name in the connection's database and QUOTENAME brackets each part,
    ''' so a table t in schema dbo yields [dbo].[t]. An unknown name makes OBJECT_ID null, which
    ''' makes the concatenation null and the scalar DBNull.
    ''' </summary>
    Private Function QuotedTableName(connection As SqlConnection, tableName As String) As String
        Using command As New SqlCommand("SELECT QUOTENAME(OBJECT_SCHEMA_NAME(OBJECT_ID(@name))) + '.' + QUOTENAME(OBJECT_NAME(OBJECT_ID(@name)))", connection)
            command.Parameters.AddWithValue("@name", tableName)
            ' Open throws if the caller passes an already open connection, so the connection must
            ' arrive closed; Finally returns it closed whether the lookup succeeds or throws.
            connection.Open()
            Try
                Dim result As Object = command.ExecuteScalar()
                ' DBNull here means the name resolved to no object in this database.
                If result Is Nothing OrElse Convert.IsDBNull(result) Then
                    Throw New ArgumentException("Invalid object name.", "tableName")
                End If
                Return CStr(result)
            Finally
                connection.Close()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Replaces the SqlDataSource1 select parameter of the given name with a new one carrying the
    ''' given text. The indexer returns Nothing when no parameter has that name, so the first call
    ''' for a name just adds.
    ''' </summary>
    Private Sub SetSelectParameter(name As String, value As String)
        Dim oldParameter As Parameter = SqlDataSource1.SelectParameters(name)
        If oldParameter IsNot Nothing Then
            SqlDataSource1.SelectParameters.Remove(oldParameter)
        End If
        ' Add(name, value) stores the text as the parameter's DefaultValue with no declared type;
        ' SqlDataSource1 reads it the next time it selects.
        SqlDataSource1.SelectParameters.Add(name, value)
    End Sub
End Class
