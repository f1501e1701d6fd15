' Runs a stock screen and solves for a straight line from two points. pricepicking4's
' Button163_Click reads five text boxes as SQL parameters, runs one large joined query on the
' stockchangedate database and shows the rows in GridViewone. The test class reads two points from
' text boxes and writes back the slope-intercept equation. The two classes share no state, and
' each handler works only from its own page's controls.
Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    Protected Sub Button163_Click(sender As Object, e As EventArgs) Handles Button163.Click
        Dim ConnectionString As String
        ' Integrated Security makes SQL Server authenticate with the Windows identity of the web
        ' process, so the string holds no user name or password.
        ConnectionString = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim ConnectionStock As SqlClient.SqlConnection
        ' The connection is never opened here; SqlDataAdapter.Fill opens a closed connection
        ' itself and closes it again when done.
        ConnectionStock = New SqlClient.SqlConnection(ConnectionString)
        Dim SelectString As String
        ' avggold is joined to many per-stock tables. The RIGHT OUTER JOIN to View_basicinfo keeps
        ' basic-info rows even without a matching avggold row. The WHERE clause still compares
        ' macdchartable.macd and rsvjasc.當日J值一, so rows with no match in those tables compare as
        ' unknown and drop out. macdchartable must match on both 日期 and 股票代號. DISTINCT collapses
        ' duplicates caused by one-to-many joins. There is no ORDER BY, so row order is not fixed.
        SelectString = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價,
                             View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, 
                            avggold三大法人.外資黃金交叉次數, avggold三大法人.投信黃金交叉次數, 
                            macdchartable.macd AS macd紅綠棒值, rsvjasc.當日J值一 AS 今日J值, rsvjasc.當日J值二 AS 前一日J值, 
                            rsvjasc.當日J值三 AS 前二日J值, rsvjasc.當日J值四 AS 前三日J值, rsvjasc.J值過高 AS J值過三日高差值, 
                            day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, day1macd.macd, 
                            View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, View_value.本益比預估, 
                            View_value.本益比近四季, View_value.股價淨值比, View_value.現金殖利率, trend.一日漲幅, trend.三日漲幅, 
                            trend.五日漲幅, trend.十日漲幅, trend.二十日漲幅, trend.四十日漲幅, trend.六十日漲幅, todaydi.正DI, 
                            todaydi.負DI, todaydi.趨向ADX, todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 
                            主力加法人佔股本比彙總.[三大法人佔股本比%一天], 主力加法人佔股本比彙總.[主力佔股本比%一天], 
                            主力加法人佔股本比彙總.合計一天, 主力加法人佔股本比彙總.法人三天, 
                            主力加法人佔股本比彙總.主力三天, 主力加法人佔股本比彙總.合計三天, 
                            主力加法人佔股本比彙總.法人五天, 主力加法人佔股本比彙總.主力五天, 
                            主力加法人佔股本比彙總.合計五天, 主力加法人佔股本比彙總.法人十天, 
                            主力加法人佔股本比彙總.主力十天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.法人二十天, 主力加法人佔股本比彙總.主力二十天, 
                            主力加法人佔股本比彙總.合計二十天, 主力加法人佔股本比彙總.法人預設, 
                            主力加法人佔股本比彙總.主力預設, 主力加法人佔股本比彙總.合計預設, View_weekequity.一週庫存比率, 
                            View_weekequity.二週庫存比率, View_weekequity.三週庫存比率, View_weekequity.四週庫存比率, 
                            View_weekequity.五週庫存比率, View_weekequity.六週庫存比率, View_weekequity.七週庫存比率, 
                            View_weekequity.近二期增幅, View_weekequity.近三期增幅, View_weekequity.近四期增幅, 
                            View_weekequity.近五期增幅, View_weekequity.近六期增幅, View_weekequity.近七期增幅, 
                            View_weekequity.最新週, avggold融資券.資使用率, avggold融資券.資使用率黃金交叉次數, 
                            avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, avggold融資券.券資比, 
                            avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, avggold.股本億, 
                            avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 LEFT OUTER JOIN
                            macdchartable ON avggold.日期 = macdchartable.日期 AND 
                            avggold.股票代號 = macdchartable.股票代號 LEFT OUTER JOIN
                            rsvjasc ON avggold.股票代號 = rsvjasc.代號 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
WHERE         (View_basicinfo.總量 >= @totalVolume) and ((macdchartable.macd >= @macdDown) AND (macdchartable.macd <=  @macdUp)) and ((rsvjasc.當日J值一 >= @jDown) AND (rsvjasc.當日J值一 <=  @jUp))"

        Dim DataAdapterStock As SqlClient.SqlDataAdapter
        DataAdapterStock = New SqlClient.SqlDataAdapter(SelectString, ConnectionStock) '將DS與DA帶入'
        ' AddWithValue with a .Text value sends each parameter as a string, and SQL Server
        ' converts it to the column's type. Text that is not numeric fails the conversion when
        ' Fill runs. Both bounds are inclusive: macdDown -1 and macdUp 1 keep macd values from -1
        ' to 1.
        DataAdapterStock.SelectCommand.Parameters.AddWithValue("@totalVolume", 總量.Text)
        DataAdapterStock.SelectCommand.Parameters.AddWithValue("@macdDown", macdlendown.Text)
        DataAdapterStock.SelectCommand.Parameters.AddWithValue("@macdUp", macdlenup.Text)
        DataAdapterStock.SelectCommand.Parameters.AddWithValue("@jDown", jdown.Text)
        DataAdapterStock.SelectCommand.Parameters.AddWithValue("@jUp", jup.Text)
        Dim DataSetStock As DataSet
        DataSetStock = New DataSet
        ' Fill puts the result into a DataTable named 名稱. The grid is bound to the whole DataSet
        ' and so displays its first table, which is this one.
        DataAdapterStock.Fill(DataSetStock, "名稱")
        GridViewone.DataSource = DataSetStock
        GridViewone.DataBind()
        ConnectionStock.Close()
        DataAdapterStock.Dispose()
        DataSetStock.Dispose()
        ' The grid is shown only after Fill and DataBind succeed; if either throws, this line is
        ' not reached.
        GridViewone.Visible = True
    End Sub
End Class

''' <summary>
''' A page that finds the line through (TextBox1, TextBox3) and (TextBox2, TextBox4).
''' </summary>
Public Class test
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox3 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox4 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox5 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' With points (1, 3) and (3, 7), the slope is (7 − 3) / (3 − 1) = 2 and the intercept is 3 −
    ''' 2·1 = 1, giving "y = 2x + 1". CDbl throws on text it cannot parse.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        '直線方程式求解
        Dim line1X, line2X, line1Y As Double '兩點的x, y變數
        Dim slope, stair As Double '方程式解
        line1X = CDbl(TextBox1.Text)
        line2X = CDbl(TextBox2.Text)
        line1Y = CDbl(TextBox3.Text)
        ' TextBox4 holds the second point's y. If both x values are equal, Double division gives
        ' Infinity or NaN instead of throwing.
        slope = (CDbl(TextBox4.Text) - line1Y) / (line2X - line1X)
        stair = line1Y - slope * line1X
        ' CStr formats by the current culture, and a negative intercept appears as "+ -2".
        TextBox5.Text = "y = " & CStr(slope) & "x + " & CStr(stair)
    End Sub

End Class
