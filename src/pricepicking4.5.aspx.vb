Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.DataVisualization.Charting
Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click
        '整批寫入自選股
        Dim conStr As String
        ' Connect Timeout only limits how long opening the connection may take; each insert
        ' command still has its own default command timeout.
        conStr = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
        For Each dr As GridViewRow In GridViewone.Rows
            ' Relies on the name being in the second cell and the code in the third; the queries
            ' written out in this class list the name column directly before the code column.
            Dim 名稱 As String = CellValue(dr.Cells(1))
            Dim 代號 As String = CellValue(dr.Cells(2))
            Dim sqlstr As String = ""
            ' "0" maps to incomechar and "n" to incomechar plus n, for 1 through 29.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    sqlstr = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    sqlstr = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    sqlstr = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    sqlstr = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    sqlstr = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    sqlstr = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    sqlstr = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    sqlstr = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    sqlstr = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    sqlstr = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    sqlstr = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    sqlstr = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    sqlstr = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    sqlstr = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    sqlstr = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    sqlstr = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    sqlstr = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    sqlstr = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    sqlstr = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    sqlstr = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    sqlstr = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    sqlstr = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    sqlstr = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    sqlstr = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    sqlstr = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    sqlstr = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    sqlstr = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    sqlstr = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    sqlstr = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    sqlstr = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select
            ' A new data source is built and disposed for each row; DataSourceMode only affects
            ' selects and has no bearing on the insert.
            Dim SqlDataInsert As New SqlDataSource With {
                .ConnectionString = conStr,
                .DataSourceMode = SqlDataSourceMode.DataSet,
                .InsertCommand = sqlstr & "VALUES (@name, @code)"
            }
            SqlDataInsert.InsertParameters.Add("name", TypeCode.String, 名稱)
            SqlDataInsert.InsertParameters.Add("code", TypeCode.String, 代號)
            ' Rows are inserted one at a time with no surrounding transaction, so an exception
            ' partway leaves the earlier rows written.
            SqlDataInsert.Insert()
            SqlDataInsert.Dispose()
        Next
        ' DropDownList.Text returns the selected value, so the message shows the number, not the
        ' item's label.
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String
        sqlS1 = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        ' An empty TextBox1 makes the pattern '%%', which matches every row whose name is not
        ' NULL.
        dcmd.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds = New DataSet()
        ' Fill opens and closes the connection itself when it starts closed; Close here has no
        ' further effect.
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String
        sqlS1 = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        dcmd.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub
    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        ' The adapter's command is plain text; a lone procedure name as the first statement of a
        ' batch still executes that procedure.
        Dim sqlS1 As String = "sp_readwin_only_price"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        ' Runs as a text batch that calls the procedure, with @name supplied positionally as its
        ' first argument.
        Dim sqlS1 As String = "sp_readwin_one @name"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        ' AddWithValue with Nothing sends no value and the call fails, so a missing Session entry
        ' is passed as SQL NULL instead.
        dcmd.SelectCommand.Parameters.AddWithValue("@name", If(Session("名稱"), DBNull.Value))
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        ' Uses the stockchange catalog, not stockchangedate, so the procedure is looked up in that
        ' database.
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchange;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String = "sp_fourseason_oneday1 0 ,0 ,1000"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String =
"SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數
FROM              View_line10
GROUP BY   代號, 名稱
HAVING           (COUNT(代號) < 10)
ORDER BY   個數"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數
FROM              View_計算均價站上個數1
GROUP BY   股票代號, 股票名稱
HAVING           (COUNT(股票代號) > 1)
ORDER BY   COUNT(股票代號) DESC"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) 
                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, 
                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, 
                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, 
                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, 
                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, 
                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期
FROM              linedaytotol
WHERE          (股票名稱 like N'%' + @name + N'%')"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        dcmd.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button154_Click(sender As Object, e As EventArgs) Handles Button154.Click
        ' Turning off scroll restoration and focusing movetextbox makes the browser move to that
        ' box after the postback.
        MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    Protected Sub Button153_Click(sender As Object, e As EventArgs) Handles Button153.Click
        MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        均量()
        ' Set only after 均量() returns, so an exception there leaves the previous Session value.
        Session("mykind") = "均量"
    End Sub
    Sub 均量()
        ' ROW_NUMBER over the date gives consecutive x positions, so days without rows leave no
        ' gaps on the axis.
        SqlDataSource1.SelectCommand = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量 as 均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限 as 均量上限, 標準差資訊2.均量下限 均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startDate) AND (標準差資訊2.名稱 = @name)
order by X軸 asc"
        ' Clearing first keeps repeated calls from adding a second parameter with the same name.
        SqlDataSource1.SelectParameters.Clear()
        SqlDataSource1.SelectParameters.Add("startDate", TypeCode.String, 起日.Text)
        SqlDataSource1.SelectParameters.Add("name", TypeCode.String, TextBox1.Text)


        ' Series1 to Series4 and Title1 are looked up by name and must already exist on the chart.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "總量"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "均量"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "均量上限"
        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "均量下限"
        chart1.Series("Series1").LegendText = "總量"
        chart1.Series("Series2").LegendText = "均量"
        chart1.Series("Series3").LegendText = "均量上限"
        chart1.Series("Series4").LegendText = "均量下限"
        ' Checking 不顯示 turns the value labels on; leaving it unchecked turns them off.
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

        表格資料1()
        ' Reads GridView3 after 表格資料1() has run; it takes the first row's second cell, if
        ' GridView3 has a row here.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text & "(成交量 標準差1.5倍)"
        MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    Protected Sub Button155_Click(sender As Object, e As EventArgs) Handles Button155.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String =
"SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均價合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均價合計 DESC"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        ' The minimum volume is sent as text and converted by the server for the comparison.
        dcmd.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button156_Click(sender As Object, e As EventArgs) Handles Button156.Click
        Dim connectionString As String = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cn As New SqlConnection(connectionString)
        Dim sqlS1 As String =
"SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均量合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均量合計 DESC"
        Dim dcmd As New SqlDataAdapter(sqlS1, cn)
        dcmd.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim ds = New DataSet()
        dcmd.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cn.Close()
        dcmd.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

End Class
