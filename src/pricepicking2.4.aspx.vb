' Screens stocks and saves the picks to watch lists. Each query handler opens a new SqlConnection,
' fills a DataSet table named 名稱 through a SqlDataAdapter, binds it to GridViewone and shows the
' grid. Two handlers filter by numeric thresholds typed into text boxes, two search by name or
' category text, and one runs a stored procedure. The save handler reads the name and code cells
' of every row GridViewone holds when it runs and inserts them into the incomechar table picked in
' DropDownList2. GridViewone is the only state the handlers share, so a save copies whatever
' result was bound last.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Partial Public Class pricepicking2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs the full indicator screen: twelve text-box thresholds become parameters of one SELECT,
    ''' and the matching stocks are bound to GridViewone, most 均價黃金交叉次數 first.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim ConnectionString As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim MyConnection As SqlConnection = New SqlConnection(ConnectionString)

        ' Every view joins on avggold.股票代號. The RIGHT OUTER JOIN keeps View_basicinfo rows that
        ' have no avggold match, but the WHERE tests on avggold, avggold三大法人, day1kd, day1macd and
        ' View_chips5table columns are false for NULLs. A stock therefore appears only if it has
        ' rows in those views, plus View_value through the INNER JOIN. Ties on crossing count are
        ' ordered by k9 ascending: with 3 crossings each, k9 40 lists before k9 70.
        Dim sqlstr As String = "SELECT DISTINCT 
                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, 
                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, 
                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, 
                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, 
                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, 
                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, 
                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, 
                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, 
                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, 
                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, 
                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, 
                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, 
                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, 
                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, 
                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, 
                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, 
                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, 
                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, 
                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, 
                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, 
                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, 
                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, 
                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, 
                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, 
                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, 
                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, 
                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期
FROM              dbo.avggold INNER JOIN
                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN
                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN
                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN
                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN
                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN
                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN
                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN
                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN
                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN
                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN
                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threeinv) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign) AND (dbo.View_chips5table.集中度1日 > @chips1) AND (dbo.View_chips5table.集中度5日  > @chips60) AND (dbo.View_chips5table.集中度10日  > @chips60) AND (dbo.View_chips5table.集中度20日  > @chips60) AND (dbo.View_chips5table.集中度60日  > @chips60)
ORDER BY   dbo.avggold.均價黃金交叉次數 desc, dbo.day1kd.k9 ASC"


        Dim DapterCustomer As SqlDataAdapter = New SqlDataAdapter(sqlstr, MyConnection)
        ' CDec raises InvalidCastException for empty or non-numeric text, so one blank box stops
        ' the handler before any query runs. The MACD and KD tests use strict >, while the volume
        ' and crossing tests use >=. With daykd = 20, a k9 of exactly 20 is excluded, but a
        ' crossing count equal to crossprice passes.
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@volume", CDec(總量.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@daymacd", CDec(daymacd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@daykd", CDec(daykd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@weekkd", CDec(weekkd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@monthkd", CDec(monthkd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@crossprice", CDec(crossprice.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@crossamount", CDec(crossamount.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@three", CDec(three.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@threeinv", CDec(three投.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@threeforeign", CDec(three外.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@chips1", CDec(chips1.Text))
        ' One @chips60 value is the threshold for four columns, 集中度5日, 10日, 20日 and 60日. With
        ' chips60 = 5, each of the four must exceed 5, while 集中度1日 is tested against chips1 alone.
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@chips60", CDec(chips60.Text))
        Dim DsCustomer As DataSet = New DataSet()
        ' Fill opens the closed connection itself and closes it again when it finishes, so no
        ' explicit Open is needed. The result lands in a single table named 名稱.
        DapterCustomer.Fill(DsCustomer, "名稱")
        ' With no DataMember set, the grid binds to the first table of the DataSet, which is the
        ' only one Fill created.
        Me.GridViewone.DataSource = DsCustomer
        Me.GridViewone.DataBind()
        ' The rows are already copied into the grid's controls by DataBind, so closing and
        ' disposing afterwards leaves the rendered result unchanged.
        MyConnection.Close()
        DapterCustomer.Dispose()
        DsCustomer.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Uses the same joins and threshold boxes as the full screen but drops the five 集中度 tests.
    ''' Stocks without View_chips5table rows can therefore appear. Results are sorted by price
    ''' crossings, then volume crossings, then 站均, all descending.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim ConnectionString As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim MyConnection As SqlConnection = New SqlConnection(ConnectionString)

        Dim sqlstr As String = "SELECT DISTINCT 
                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, 
                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, 
                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, 
                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, 
                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, 
                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, 
                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, 
                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, 
                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, 
                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, 
                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, 
                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, 
                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, 
                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, 
                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, 
                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, 
                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, 
                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, 
                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, 
                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, 
                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, 
                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, 
                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, 
                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, 
                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, 
                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, 
                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期
FROM              dbo.avggold INNER JOIN
                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN
                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN
                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN
                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN
                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN
                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN
                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN
                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN
                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN
                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN
                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threeinv) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign)
ORDER BY   dbo.avggold.均價黃金交叉次數 desc, dbo.avggold.均量黃金交叉次數 desc, dbo.linedaysort.站均 desc"


        ' Only the ten parameters the query names are added. chips1 and chips60 are not read, so
        ' blank chips boxes do not raise an error here.
        Dim DapterCustomer As SqlDataAdapter = New SqlDataAdapter(sqlstr, MyConnection)
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@volume", CDec(總量.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@daymacd", CDec(daymacd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@daykd", CDec(daykd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@weekkd", CDec(weekkd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@monthkd", CDec(monthkd.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@crossprice", CDec(crossprice.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@crossamount", CDec(crossamount.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@three", CDec(three.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@threeinv", CDec(three投.Text))
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@threeforeign", CDec(three外.Text))
        Dim DsCustomer As DataSet = New DataSet()
        ' The table name 名稱 is unrelated to the columns. The grid shows whatever columns the
        ' SELECT returns because the same GridViewone receives every result.
        DapterCustomer.Fill(DsCustomer, "名稱")
        Me.GridViewone.DataSource = DsCustomer
        Me.GridViewone.DataBind()
        MyConnection.Close()
        DapterCustomer.Dispose()
        DsCustomer.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Copies the grid's current rows into the chosen watch-list table, one INSERT per row. The
    ''' rows come from the last bind of GridViewone, so running a search first decides what is
    ''' saved.
    ''' </summary>
    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click

        Dim namez As String
        Dim codez As String
        ' The loop inserts every row on each click. Clicking twice writes each stock twice unless
        ' the target table rejects duplicates, and nothing here checks for existing entries.
        For Each row As GridViewRow In GridViewone.Rows


            ' Cells are read by position, so indexes 1 and 2 must match where the grid renders
            ' name and code. Changing the grid columns or the SELECT order shifts them. Cell text
            ' is the rendered, HTML-encoded value, so it is decoded before the insert, and an empty
            ' cell, which reads as "&nbsp;", is stored as an empty string.
            namez = CellValue(row.Cells(1))
            codez = CellValue(row.Cells(2))
            Dim sqlstr1 As String = ""
            ' Value "0" maps to the table incomechar without a suffix. Values "1" to "29" map to
            ' incomechar1 to incomechar29: for example, "7" writes to incomechar7. The table name
            ' is fixed text in each branch, and only the name and code travel as parameters.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    sqlstr1 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    sqlstr1 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    sqlstr1 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    sqlstr1 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    sqlstr1 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    sqlstr1 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    sqlstr1 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    sqlstr1 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    sqlstr1 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    sqlstr1 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    sqlstr1 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    sqlstr1 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    sqlstr1 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    sqlstr1 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    sqlstr1 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    sqlstr1 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    sqlstr1 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    sqlstr1 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    sqlstr1 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    sqlstr1 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    sqlstr1 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    sqlstr1 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    sqlstr1 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    sqlstr1 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    sqlstr1 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    sqlstr1 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    sqlstr1 = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    sqlstr1 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    sqlstr1 = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    sqlstr1 = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select
            ' No space separates the column list from VALUES, which SQL Server accepts after the
            ' closing parenthesis. The full text becomes, for example, INSERT INTO
            ' [incomechar3]([名稱],[代號])VALUES (@name, @code).
            sqlstr1 = sqlstr1 + "VALUES (@name, @code)"
            ' A fresh SqlDataSource is built for every row, so each insert opens and closes its
            ' own connection. Connect Timeout=180 only limits how long the connection attempt may
            ' wait, not the insert itself.
            Dim test1 As New System.Web.UI.WebControls.SqlDataSource With {
                .ConnectionString = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
                 .DataSourceMode = SqlDataSourceMode.DataSet,
                .InsertCommand = sqlstr1
            }
            ' SqlDataSource adds the @ prefix to these parameter names, so "name" and "code" fill
            ' @name and @code. Both values are passed as strings.
            test1.InsertParameters.Add("name", namez)
            test1.InsertParameters.Add("code", codez)
            ' Each insert commits on its own with no enclosing transaction. If row 5 fails, rows 1
            ' to 4 stay in the table and the exception ends the loop before the confirmation
            ' message is written.
            test1.Insert()
            test1.Dispose()

        Next

        ' For a DropDownList, Text returns the selected value, so the message ends with the number
        ' ("0" to "29") rather than the item's display text. Response.Write puts the message ahead
        ' of the page markup.
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Lists stocks whose 名稱 contains the text typed in TextBox1, with their crossing counts and
    ''' category fields.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim ConnectionString As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim MyConnection As SqlConnection = New SqlConnection(ConnectionString)
        ' The search text is wrapped in % on both sides, so it matches anywhere in the name. An
        ' empty box gives '%%', which matches every row with a non-NULL 名稱. A % or _ typed by the
        ' user acts as a LIKE wildcard. With no ORDER BY, row order is whatever the server
        ' returns.
        Dim sqlstr As String = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"


        Dim DapterCustomer As SqlDataAdapter = New SqlDataAdapter(sqlstr, MyConnection)
        ' The value is passed as a parameter and concatenated with the % signs inside SQL, so
        ' quotes in the typed name do not change the statement.
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim DsCustomer As DataSet = New DataSet()
        DapterCustomer.Fill(DsCustomer, "名稱")
        Me.GridViewone.DataSource = DsCustomer
        Me.GridViewone.DataBind()
        MyConnection.Close()
        DapterCustomer.Dispose()
        DsCustomer.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists stocks whose industry or exchange category contains the text in the kind box. The most
    ''' price crossings come first, then the most volume crossings.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim ConnectionString As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim MyConnection As SqlConnection = New SqlConnection(ConnectionString)
        ' The OR lets one search term match either 產業分類 or 交易所分類: a term found only in 交易所分類 still
        ' returns the stock. The N prefix keeps the % literals as Unicode so they concatenate with
        ' the Chinese category text. An empty term matches every row where either column is
        ' non-NULL.
        Dim sqlstr As String = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"


        Dim DapterCustomer As SqlDataAdapter = New SqlDataAdapter(sqlstr, MyConnection)
        ' AddWithValue passes the string as NVARCHAR, matching the Unicode literals it is
        ' concatenated with.
        DapterCustomer.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim DsCustomer As DataSet = New DataSet()
        DapterCustomer.Fill(DsCustomer, "名稱")
        Me.GridViewone.DataSource = DsCustomer
        Me.GridViewone.DataBind()
        MyConnection.Close()
        DapterCustomer.Dispose()
        DsCustomer.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the rows returned by the stored procedure sp_readwin_only_price, bound the same way as
    ''' the other searches.
    ''' </summary>
    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim ConnectionString As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim MyConnection As SqlConnection = New SqlConnection(ConnectionString)
        ' The command type stays Text. SQL Server runs a batch made only of a procedure name as a
        ' call to that procedure, so no parameters or CommandType change are needed.
        Dim sqlstr As String = "sp_readwin_only_price"



        ' The procedure receives no arguments, so its result is the same on each click until the
        ' underlying data changes.
        Dim DapterCustomer As SqlDataAdapter = New SqlDataAdapter(sqlstr, MyConnection)
        Dim DsCustomer As DataSet = New DataSet()
        DapterCustomer.Fill(DsCustomer, "名稱")
        Me.GridViewone.DataSource = DsCustomer
        Me.GridViewone.DataBind()
        MyConnection.Close()
        DapterCustomer.Dispose()
        DsCustomer.Dispose()
        Me.GridViewone.Visible = True
    End Sub

End Class
