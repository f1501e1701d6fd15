' Handles button clicks on a web page that reads a SQL Server stock database and shows the rows in
' the single grid GridViewone, or sends the user to a trend page. Each query handler creates its
' own connection and passes the SELECT to a SqlDataAdapter. It fills a DataSet table named 名稱,
' binds the DataSet to the grid, disposes the adapter and DataSet, and makes the grid visible.
' Each bind replaces what the grid showed before, so the grid holds the result of the last query
' button clicked. The redirect handler takes a stock name from session state and passes it in the
' query string.
Imports System.Data.SqlClient

Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shows a broad per-stock screen that merges price, indicator, chip, valuation and trend data,
    ''' ranked by golden-cross counts.
    ''' </summary>
    Protected Sub Button169_Click(sender As Object, e As EventArgs) Handles Button169.Click
        Dim conStr As String = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"


        Dim cn As New SqlConnection(conStr)


        ' The INNER JOINs first keep only avggold rows that also have a View_value row, an rsvjasc
        ' row and a macdchartable row for the same date. The RIGHT OUTER JOIN to View_basicinfo
        ' then keeps every basic-info stock. The later LEFT JOINs are keyed on avggold.股票代號, so a
        ' stock with no matching avggold row gets NULL in every column except those from
        ' View_basicinfo. DISTINCT drops identical rows that appear when a joined source has
        ' several rows for one code. In SQL Server, NULL cross counts sort last under DESC.
        Dim strSQL As String = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, macdchartable.macd AS macd紅綠棒值, rsvjasc.當日J值一 AS 今日J值, 
                            rsvjasc.當日J值二 AS 前一日J值, rsvjasc.當日J值三 AS 前二日J值, rsvjasc.當日J值四 AS 前三日J值, 
                            rsvjasc.J值過高 AS J值過三日高差值, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, View_value.本益比預估, View_value.本益比近四季, 
                            View_value.股價淨值比, View_value.現金殖利率, trend.一日漲幅, trend.三日漲幅, trend.五日漲幅, trend.十日漲幅, 
                            trend.二十日漲幅, trend.四十日漲幅, trend.六十日漲幅, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.法人三天, 主力加法人佔股本比彙總.主力三天, 主力加法人佔股本比彙總.合計三天, 
                            主力加法人佔股本比彙總.法人五天, 主力加法人佔股本比彙總.主力五天, 主力加法人佔股本比彙總.合計五天, 
                            主力加法人佔股本比彙總.法人十天, 主力加法人佔股本比彙總.主力十天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.法人二十天, 主力加法人佔股本比彙總.主力二十天, 主力加法人佔股本比彙總.合計二十天, 
                            主力加法人佔股本比彙總.法人預設, 主力加法人佔股本比彙總.主力預設, 主力加法人佔股本比彙總.合計預設, 
                            View_weekequity.一週庫存比率, View_weekequity.二週庫存比率, View_weekequity.三週庫存比率, 
                            View_weekequity.四週庫存比率, View_weekequity.五週庫存比率, View_weekequity.六週庫存比率, 
                            View_weekequity.七週庫存比率, View_weekequity.近二期增幅, View_weekequity.近三期增幅, 
                            View_weekequity.近四期增幅, View_weekequity.近五期增幅, View_weekequity.近六期增幅, 
                            View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 INNER JOIN
                            rsvjasc ON avggold.股票代號 = rsvjasc.代號 INNER JOIN
                            macdchartable ON avggold.股票代號 = macdchartable.股票代號 AND 
                            avggold.日期 = macdchartable.日期 LEFT OUTER JOIN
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
ORDER BY   avggold.均價黃金交叉次數 DESC, avggold.均量黃金交叉次數 DESC, J值過三日高差值 DESC"

        ' Fill opens the closed connection itself and closes it again afterwards, so the later
        ' cn.Close finds it already closed.
        Dim ad As New SqlDataAdapter(strSQL, cn)
        '建立 DataSet
        Dim dsTemp As New DataSet

        '填入資料給 DataSet
        ad.Fill(dsTemp, "名稱")

        '連結 DataSet 到 GridView
        Me.GridViewone.DataSource = dsTemp

        '進行連結
        Me.GridViewone.DataBind()

        '關閉資料庫
        cn.Close()

        '資源釋現
        ad.Dispose()
        dsTemp.Dispose()

        '顯示 GridView
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists stocks from obvdatechange whose total volume is at least the value typed in 總量, ranked
    ''' by the summed OBV of the last four periods.
    ''' </summary>
    Protected Sub 計算61_Click(sender As Object, e As EventArgs) Handles 計算61.Click
        Dim conStr As String = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"


        Dim cn As New SqlConnection(conStr)


        ' ROW_NUMBER uses the same order as ORDER BY and is applied after the WHERE filter, so 流水號
        ' numbers the rows that pass the filter without gaps. For example, qualifying sums of 900,
        ' 500 and 300 get 1, 2 and 3.
        Dim strSQL As String = "SELECT  名稱, 代號, 成交價, 漲幅, 總量, 近4期obv合計, 產業分類, 交易所分類, 股本億, 日期, 近1期obv, 近2期obv, 
                            近3期obv, 近4期obv, 近5期obv, 近6期obv, 近7期obv, 近8期obv, ROW_NUMBER() OVER (ORDER BY 近4期obv合計 desc) AS 流水號
FROM              obvdatechange

WHERE          (總量 >= @總量)
ORDER BY   近4期obv合計 DESC"

        Dim ad As New SqlDataAdapter(strSQL, cn)
        ' The text box string is sent as a parameter, so the database converts it to the column's
        ' type for the comparison and the typed text never becomes part of the SQL.
        ad.SelectCommand.Parameters.AddWithValue("@總量", Me.總量.Text)
        '建立 DataSet
        Dim dsTemp As New DataSet

        '填入資料給 DataSet
        ad.Fill(dsTemp, "名稱")

        '連結 DataSet 到 GridView
        Me.GridViewone.DataSource = dsTemp

        '進行連結
        Me.GridViewone.DataBind()

        '關閉資料庫
        cn.Close()

        '資源釋現
        ad.Dispose()
        dsTemp.Dispose()

        '顯示 GridView
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' If the session has no 名稱 entry, &amp; treats Nothing as an empty string, so the URL ends
    ''' with an empty stockname. Passing False to Redirect skips ending the response, so the rest of
    ''' the page lifecycle still runs.
    ''' </summary>
    Protected Sub Button137_Click(sender As Object, e As EventArgs) Handles Button137.Click
        Dim url As String = "http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=" & Session("名稱")
        Response.Redirect(url, False)
    End Sub
End Class
