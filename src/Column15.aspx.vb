' Charts one stock's indicator history and screens all stocks by indicator ranges, reading from
' SQL Server. obva and Macdjchart each point SqlDataSource1 at one stock's rows from the start day
' onward and map result columns onto chart1's series. They then load the same rows into GridView3
' through a second query and take the chart title from its first row. The 計算62 to 計算65 handlers
' and Button162 run screening queries whose bounds come from the page's text boxes, and bind the
' result to GridViewone; 計算66 only fills those boxes with a preset. Numeric bounds reach the
' server as text and are converted there with CONVERT(float, …), so text that cannot be read as a
' number makes Fill throw.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Receives focus at the end of obva and Macdjchart.
    ''' </summary>
    Protected WithEvents movetextbox As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' When checked, obva and Macdjchart turn value labels on for all four series; when unchecked,
    ''' they turn them off.
    ''' </summary>
    Protected WithEvents 不顯示 As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' Lower macd bound for Button162's screen; macdlenup below is the upper bound. Both are
    ''' inclusive.
    ''' </summary>
    Protected WithEvents macdlendown As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents macdlenup As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The code looks up series by the names Series1 to Series4 and the title by Title1, so the
    ''' chart must define those names.
    ''' </summary>
    Protected WithEvents chart1 As Global.System.Web.UI.DataVisualization.Charting.Chart
    ''' <summary>
    ''' Target of every screening handler, each of which also sets it visible after binding.
    ''' </summary>
    Protected WithEvents GridViewone As Global.System.Web.UI.WebControls.GridView
    ''' <summary>
    ''' Its SelectCommand is replaced by obva and Macdjchart, so it holds whichever chart query ran
    ''' last.
    ''' </summary>
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource
    ''' <summary>
    ''' Holds the same rows as the chart. Its first row supplies the stock name used in the chart
    ''' title.
    ''' </summary>
    Protected WithEvents GridView3 As Global.System.Web.UI.WebControls.GridView

    ''' <summary>
    ''' Switches the chart to price, volume and OBV for the stock named in TextBox1, starting at 起日.
    ''' The grid is bound before the title is read, so the title reflects the rows just loaded.
    ''' </summary>
    Public Sub obva()

        ' ROW_NUMBER over 日期 numbers the rows 1, 2, 3… in date order, so chart points sit at
        ' consecutive X positions however far apart the dates are. For example, three matching
        ' dates give X軸 values 1, 2 and 3.
        SqlDataSource1.SelectCommand = "SELECT          obvdatea.名稱, obvdatea.代號, obvdatea.今天成交價 as 成交價, obvdatea.obv成交量 as OBV, obvdatea.日期, 
                            basicinfo.總量 as 成交量, ROW_NUMBER() OVER (ORDER BY obvdatea.日期) AS X軸
FROM              obvdatea INNER JOIN
                            basicinfo ON obvdatea.代號 = basicinfo.代號 AND obvdatea.日期 = basicinfo.日期
WHERE          (obvdatea.日期 >=  CONVERT(float, @startday)) AND (obvdatea.名稱 = @stockname)
order by X軸 asc"
        ' 起日 is compared with 日期 after CONVERT(float, …), so it must hold numeric text.
        SetSelectParameter("startday", 起日.Text)
        SetSelectParameter("stockname", TextBox1.Text)

        ' Series1 through Series3 share X軸, so volume, OBV and price for the same date line up
        ' vertically.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "成交量"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "OBV"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "成交價"

        ' Clearing both members leaves Series4 bound to no column, so only three series carry data
        ' in this view.
        chart1.Series("Series4").XValueMember = ""
        chart1.Series("Series4").YValueMembers = ""

        '這兩行 只能更改現有定義好的圖例本文 卻無法新增
        chart1.Series("Series1").LegendText = "成交量"
        chart1.Series("Series2").LegendText = "OBV多空淨額法"
        chart1.Series("Series3").LegendText = "成交價"


        ' Runs the chart query a second time through an adapter. Its SQL must stay in step with
        ' the SelectCommand above, or the grid and the chart will show different rows.
        obva表格資料()

        ' Checked turns labels on, so every point's value is printed on the chart.
        If (不顯示.Checked = True) Then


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


        ' Reads the first row of GridView3; with no row the title is left as it was. Cells(1) is the
        ' second column, which is 名稱 in the table query because 自動編號
        ' comes first.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text & "(OBV量能潮多空淨額法_收盤價 與成交價 成交量)"
        ' The string "false" is converted to the Boolean False on assignment.
        MaintainScrollPositionOnPostBack = "false"


        ' Moving focus here is the last step, after the chart and grid are set up.
        movetextbox.Focus()
    End Sub
    ''' <summary>
    ''' Fills GridView3 with the obva query plus 自動編號 as the first column. That column order is why
    ''' the title reads Cells(1) for the name.
    ''' </summary>
    Public Sub obva表格資料()
        Dim dbstring1 As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim con As New SqlConnection(dbstring1)
        ' Only the extra 自動編號 column distinguishes this SQL from obva's SelectCommand. The filter,
        ' the join and the X軸 numbering must match it.
        Dim strSQL As String = "SELECT    obvdatea.自動編號, obvdatea.名稱, obvdatea.代號, obvdatea.今天成交價 as 成交價, obvdatea.obv成交量 as OBV, obvdatea.日期, 
                            basicinfo.總量 as 成交量, ROW_NUMBER() OVER (ORDER BY obvdatea.日期) AS X軸
FROM              obvdatea INNER JOIN
                            basicinfo ON obvdatea.代號 = basicinfo.代號 AND obvdatea.日期 = basicinfo.日期
WHERE          (obvdatea.日期 >=  CONVERT(float, @startday)) AND (obvdatea.名稱 = @stockname)
order by X軸 asc"
        Dim da As New SqlDataAdapter(strSQL, con)
        ' AddWithValue sends the text as a string. The date bound is converted on the server,
        ' while the stock name is matched to 名稱 exactly.
        da.SelectCommand.Parameters.AddWithValue("@startday", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()

        ' Loads the rows into a table named 名稱. When the grid is bound to the DataSet with no
        ' DataMember, it shows the first table, which is this one.
        da.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind() '資料連結到DataGrid 标头吗？

        con.Close()

        da.Dispose()
        ' DataBind has already built the grid rows, so disposing the DataSet afterwards does not
        ' empty the grid.
        ds.Dispose()

    End Sub
    ''' <summary>
    ''' Draws the J value and macd chart and records the view in Session("mykind") as
    ''' "mymacdjchart".
    ''' </summary>
    Protected Sub 計算61_Click(sender As Object, e As EventArgs) Handles 計算61.Click
        Macdjchart()
        Session("mykind") = "mymacdjchart"
    End Sub
    ''' <summary>
    ''' Works like obva but reads RSVdate joined with macdchartable. Rows exist only for dates
    ''' present in both tables, because the join is on stock code and date.
    ''' </summary>
    Public Sub Macdjchart()

        ' macdchartable keys the stock as 股票代號, while RSVdate uses 代號. The join pairs them on both
        ' code and date.
        SqlDataSource1.SelectCommand = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量 as 成交量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as 當日J值, dbo.macdchartable.macd as macd, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN  dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND dbo.macdchartable.日期 = dbo.RSVdate.日期
WHERE          (dbo.RSVdate.日期 >=  CONVERT(float, @startday)) AND (dbo.RSVdate.名稱 = @stockname)
order by X軸 asc"
        SetSelectParameter("startday", 起日.Text)
        SetSelectParameter("stockname", TextBox1.Text)
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "當日J值"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "macd"

        ' Series3 and Series4 get empty members, so only J and macd are drawn. Their legend text
        ' is not changed here.
        chart1.Series("Series3").XValueMember = ""
        chart1.Series("Series3").YValueMembers = ""

        chart1.Series("Series4").XValueMember = ""
        chart1.Series("Series4").YValueMembers = ""

        '這兩行 只能更改現有定義好的圖例本文 卻無法新增
        chart1.Series("Series1").LegendText = "kdj中的 j值"
        chart1.Series("Series2").LegendText = "macd紅綠棒的值"


        ' Like obva表格資料, this must return the same rows as the SelectCommand above, with 自動編號
        ' placed first.
        Macdj表格資料()

        If (不顯示.Checked = True) Then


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


        ' This reads the first row, so one matching row is enough. With an empty result the
        ' title is left as it was.
        If GridView3.Rows.Count > 0 Then
            chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text & "(kdj中的j值 + macd紅綠棒的值)"
        End If
        ' The string "false" is converted to the Boolean False, as in obva.
        MaintainScrollPositionOnPostBack = "false"


        movetextbox.Focus()
    End Sub
    ''' <summary>
    ''' Fills GridView3 for the J and macd view. 自動編號 is the first column and 名稱 the second,
    ''' matching the Cells(1) title lookup.
    ''' </summary>
    Public Sub Macdj表格資料()
        Dim dbstring1 As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim con As New SqlConnection(dbstring1)
        Dim strSQL As String = "SELECT   dbo.RSVdate.自動編號,dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值, dbo.macdchartable.macd, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN
                            dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND 
                            dbo.macdchartable.日期 = dbo.RSVdate.日期
WHERE          (dbo.RSVdate.日期 >=  CONVERT(float, @startday)) AND (dbo.RSVdate.名稱 = @stockname)
order by X軸 asc"
        Dim da As New SqlDataAdapter(strSQL, con)
        da.SelectCommand.Parameters.AddWithValue("@startday", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()

        ' The table name 名稱 carries no meaning for binding, because the grid uses the DataSet's
        ' first table.
        da.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind() '資料連結到DataGrid 标头吗？

        con.Close()

        da.Dispose()
        ds.Dispose()

    End Sub
    ''' <summary>
    ''' Screens all stocks at once. Total volume must be at least the 總量 box, macd must lie within
    ''' one range and the J value within another, and only recent dates are included. Results are
    ''' bound to GridViewone, newest date first and lowest macd first within a date.
    ''' </summary>
    Protected Sub 計算62_Click(sender As Object, e As EventArgs) Handles 計算62.Click
        Dim dbstring1 As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim con As New SqlConnection(dbstring1)
        ' The date cutoff is the smallest 日期 among the 4560 most recent basicinfo rows. Rows are
        ' counted, not distinct dates, so several rows that share a date each use one of the 4560.
        ' If basicinfo is empty, the cutoff is NULL and no row passes.
        Dim st1 As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN
                            dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND 
                            dbo.macdchartable.日期 = dbo.RSVdate.日期

WHERE          (dbo.RSVdate.總量 >= CONVERT(float, @minvolume)) and ((dbo.macdchartable.macd >= CONVERT(float, @macdmin)) AND (dbo.macdchartable.macd <= CONVERT(float, @macdmax)) AND (dbo.RSVdate.當日J值 >= CONVERT(float, @jmin)) AND 
                            (dbo.RSVdate.當日J值 <= CONVERT(float, @jmax)) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"
        Dim da As New SqlDataAdapter(st1, con)
        ' On the server, CONVERT(float, '') gives 0, so an empty box acts as a zero bound rather
        ' than failing.
        da.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmin", daymacd.Text)
        ' The upper macd bound is read from daykd, and the J range from weekkd (low) and monthkd
        ' (high). All bounds are inclusive.
        da.SelectCommand.Parameters.AddWithValue("@macdmax", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmin", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmax", monthkd.Text)
        Dim ds As New DataSet()

        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind() '資料連結到DataGrid 标头吗？

        con.Close()

        da.Dispose()
        ds.Dispose()
        ' Visibility is set after the bind, so the grid appears even when no row matched, with
        ' whatever the grid shows for an empty source.
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same screen as 計算62, except that the recent-date window takes its row count from topno1
    ''' instead of 4560.
    ''' </summary>
    Protected Sub 計算63_Click(sender As Object, e As EventArgs) Handles 計算63.Click
        Dim dbstring1 As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim con As New SqlConnection(dbstring1)
        ' TOP takes CONVERT(bigint, @topno), so topno1 must hold whole-number text. With 20 there,
        ' the cutoff is the smallest 日期 among the 20 newest basicinfo rows.
        Dim st1 As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN
                            dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND 
                            dbo.macdchartable.日期 = dbo.RSVdate.日期

WHERE          (dbo.RSVdate.總量 >= CONVERT(float, @minvolume)) and ((dbo.macdchartable.macd >= CONVERT(float, @macdmin)) AND (dbo.macdchartable.macd <= CONVERT(float, @macdmax)) AND (dbo.RSVdate.當日J值 >= CONVERT(float, @jmin)) AND 
                            (dbo.RSVdate.當日J值 <= CONVERT(float, @jmax)) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (CONVERT(bigint, @topno)) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"
        Dim da As New SqlDataAdapter(st1, con)
        da.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmin", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmax", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmin", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmax", monthkd.Text)
        ' This is the only extra parameter compared with 計算62. The other five map to the same
        ' boxes in the same order.
        da.SelectCommand.Parameters.AddWithValue("@topno", topno1.Text)
        Dim ds As New DataSet()

        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind() '資料連結到DataGrid 标头吗？

        con.Close()

        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same screen as 計算62, restricted to stocks whose rsvjasc row has J值day1, J值day2 and J值day3
    ''' all greater than 0.
    ''' </summary>
    Protected Sub 計算64_Click(sender As Object, e As EventArgs) Handles 計算64.Click
        Dim dbstring1 As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim con As New SqlConnection(dbstring1)
        ' rsvjasc joins on stock code alone, so every date of a stock is tested against the same
        ' rsvjasc values, and a stock with several rsvjasc rows is repeated once per row.
        Dim st1 As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              macdchartable INNER JOIN
                            RSVdate ON macdchartable.股票代號 = RSVdate.代號 AND macdchartable.日期 = RSVdate.日期 INNER JOIN
                            rsvjasc ON macdchartable.股票代號 = rsvjasc.代號

WHERE          (dbo.RSVdate.總量 >= CONVERT(float, @minvolume)) and ((dbo.macdchartable.macd >= CONVERT(float, @macdmin)) AND (dbo.macdchartable.macd <= CONVERT(float, @macdmax)) AND (dbo.RSVdate.當日J值 >= CONVERT(float, @jmin)) AND 
                            (dbo.RSVdate.當日J值 <= CONVERT(float, @jmax)) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)  AND (rsvjasc.J值day1 > 0) AND 
                            (rsvjasc.J值day2 > 0) AND (rsvjasc.J值day3 > 0)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"
        Dim da As New SqlDataAdapter(st1, con)
        da.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmin", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmax", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmin", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmax", monthkd.Text)
        Dim ds As New DataSet()

        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind() '資料連結到DataGrid 标头吗？

        con.Close()

        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same screen as 計算62, restricted to stocks whose rsvjasc J值過高 is greater than 0.
    ''' </summary>
    Protected Sub 計算65_Click(sender As Object, e As EventArgs) Handles 計算65.Click
        Dim dbstring1 As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim con As New SqlConnection(dbstring1)
        ' As in 計算64, rsvjasc joins on code only, so its test applies to all of the stock's dates
        ' within the window.
        Dim st1 As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              macdchartable INNER JOIN
                            RSVdate ON macdchartable.股票代號 = RSVdate.代號 AND macdchartable.日期 = RSVdate.日期 INNER JOIN
                            rsvjasc ON macdchartable.股票代號 = rsvjasc.代號

WHERE          (dbo.RSVdate.總量 >= CONVERT(float, @minvolume)) and ((dbo.macdchartable.macd >= CONVERT(float, @macdmin)) AND (dbo.macdchartable.macd <= CONVERT(float, @macdmax)) AND (dbo.RSVdate.當日J值 >= CONVERT(float, @jmin)) AND 
                            (dbo.RSVdate.當日J值 <= CONVERT(float, @jmax)) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC)))  AND (rsvjasc.J值過高 > 0)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"
        Dim da As New SqlDataAdapter(st1, con)
        da.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmin", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmax", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmin", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@jmax", monthkd.Text)
        Dim ds As New DataSet()

        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind() '資料連結到DataGrid 标头吗？

        con.Close()

        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the screening boxes with a preset and runs no query. With it, the next screen keeps
    ''' rows with volume of at least 100, macd from 0 to 50 and J from 0 to 50.
    ''' </summary>
    Protected Sub 計算66_Click(sender As Object, e As EventArgs) Handles 計算66.Click
        總量.Text = 100
        daymacd.Text = 0
        daykd.Text = 50
        weekkd.Text = 0
        monthkd.Text = 50
    End Sub

    ''' <summary>
    ''' Sends the browser to the trend page, passing Session("名稱") as the stockname query value. A
    ''' missing session value adds nothing after "stockname=".
    ''' </summary>
    Protected Sub Button137_Click(sender As Object, e As EventArgs) Handles Button137.Click
        Dim path5 As String = "http://203.0.113.10:8888/fishnew5/trend.aspx?stockname="
        Dim path13 As String = path5 & Session("名稱")
        ' False lets the rest of this request's page processing finish instead of ending the
        ' response at this call.
        Response.Redirect(path13, False)

    End Sub

    ''' <summary>
    ''' Builds a wide one-row-per-stock report from many views and keeps stocks whose volume reaches
    ''' the 總量 box and whose macd lies within macdlendown to macdlenup, both bounds inclusive.
    ''' </summary>
    Protected Sub Button162_Click(sender As Object, e As EventArgs) Handles Button162.Click
        Dim dbstring1 As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim con As New SqlConnection(dbstring1)
        ' The RIGHT OUTER JOIN keeps every View_basicinfo stock, but the WHERE test on
        ' macdchartable.macd rejects NULL. Stocks with no matching macd row therefore drop out.
        ' DISTINCT removes repeated rows, and TOP (100) PERCENT keeps them all. With no ORDER BY,
        ' the row order is not fixed.
        Dim st1 As String = "SELECT DISTINCT 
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
WHERE          (View_basicinfo.總量 >= CONVERT(float, @minvolume)) and ((macdchartable.macd >= CONVERT(float, @macdmin)) AND (macdchartable.macd <=  CONVERT(float, @macdmax)))"
        Dim da As New SqlDataAdapter(st1, con)
        da.SelectCommand.Parameters.AddWithValue("@minvolume", 總量.Text)
        ' The macd bounds come from macdlendown and macdlenup, not the daymacd and daykd boxes
        ' used by the other screens.
        da.SelectCommand.Parameters.AddWithValue("@macdmin", macdlendown.Text)
        da.SelectCommand.Parameters.AddWithValue("@macdmax", macdlenup.Text)
        Dim ds As New DataSet()

        da.Fill(ds, "名稱")
        ' Binds the DataSet's first table, 名稱, replacing whatever an earlier screen left in the
        ' grid.
        GridViewone.DataSource = ds
        GridViewone.DataBind() '資料連結到DataGrid 标头吗？

        con.Close()

        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
