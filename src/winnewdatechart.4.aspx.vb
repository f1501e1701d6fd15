' Code-behind for a web page whose button handlers each run one query against SQL Server and show
' the result in the shared GridViewone grid, plus one handler that copies the grid's rows into a
' chosen table. Every query handler follows the same steps: build a SqlConnection and
' SqlDataAdapter, fill a DataSet table named 名稱, bind it to GridViewone, close and dispose, then
' make the grid visible. Each user-supplied filter (TextBox1, kind, 總量 or the session value 名稱) is
' passed as a SQL parameter. Button144_Click reads whatever rows GridViewone currently holds, so
' its output depends on which query last filled the grid.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Copies every row of GridViewone into the table picked by DropDownList2, one INSERT per row,
    ''' then writes a single completion message. Each row is inserted separately with no
    ''' transaction, so an exception part-way leaves the earlier rows already written.
    ''' </summary>
    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click
        ' Name and code are read by cell position 1 and 2, so they depend on the column layout of
        ' the query that last bound the grid.
        For Each cc As GridViewRow In GridViewone.Rows
            ' CellValue decodes the rendered cell text, so an empty cell is inserted as "".
            Dim 名稱變數, 代號變數 As String
            名稱變數 = CellValue(cc.Cells(1))
            代號變數 = CellValue(cc.Cells(2))
            Dim sql1, datalist As String
            sql1 = ""

            ' Values "0" to "29" select one of thirty tables; "0" maps to incomechar with no
            ' suffix and "n" maps to incomecharn. The dropdown value is the same on every pass of
            ' the loop, so each row goes to the same table.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    sql1 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    sql1 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    sql1 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    sql1 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    sql1 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    sql1 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    sql1 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    sql1 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    sql1 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    sql1 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    sql1 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    sql1 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    sql1 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    sql1 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    sql1 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    sql1 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    sql1 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    sql1 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    sql1 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    sql1 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    sql1 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    sql1 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    sql1 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    sql1 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    sql1 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    sql1 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    sql1 = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    sql1 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    sql1 = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    sql1 = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select

            ' Example: value "3" gives "INSERT INTO [incomechar3]([名稱],[代號])VALUES (@name,
            ' @code)"; no space is needed before VALUES because the column list ends in a
            ' parenthesis.
            datalist = sql1 & "VALUES (@name, @code)"

            ' A new SqlDataSource is built for every row, and Insert runs datalist against the
            ' connection string set on it.
            Dim Sds As New SqlDataSource
            Sds.ConnectionString = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            Sds.DataSourceMode = SqlDataSourceMode.DataSet
            Sds.InsertCommand = datalist
            ' Parameter names are given without the @ prefix; SqlDataSource adds it for SqlClient,
            ' so they bind to @name and @code in datalist.
            Sds.InsertParameters.Add("name", 名稱變數)
            Sds.InsertParameters.Add("code", 代號變數)
            Sds.Insert()
            Sds.Dispose()
        Next
        ' DropDownList2.Text returns the selected value, so the message shows the number such as
        ' "3", not the list item's display text.
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Searches stocks whose name contains TextBox1's text, joining moving-average cross counts
    ''' from avggold with the current quote from View_stockchange.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' TOP (100) PERCENT with no ORDER BY returns every row in no guaranteed order. The inner
        ' join drops any stock missing from either source. An empty TextBox1 gives LIKE '%%',
        ' which matches every non-null 名稱.
        sql2 = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"

        Dim myda As New SqlDataAdapter(sql2, mycn)
        ' AddWithValue with a String sends @name as nvarchar.
        myda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim myds As New DataSet
        ' Fill opens mycn itself when it is closed and closes it again when done, so no explicit
        ' Open is needed.
        myda.Fill(myds, "名稱")
        ' With no DataMember set, the grid binds to the DataSet's first table, the one filled as
        ' 名稱.
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        ' DataBind has already built the grid rows from the data, so disposing myds here does not
        ' empty the grid.
        myds.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Lists stocks whose industry or exchange classification contains the kind text.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' Either classification matching is enough because of the OR. Results are ranked by price
        ' cross count, and ties are broken by volume cross count, both descending.
        sql2 = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        myda.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the result set of sp_readwin_only_price.
    ''' </summary>
    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' With the default CommandType of Text, a batch that is only a procedure name runs that
        ' procedure, because SQL Server lets the first statement of a batch omit EXEC.
        sql2 = "sp_readwin_only_price"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs sp_readwin_one for the name stored in session.
    ''' </summary>
    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' EXEC passes @name positionally as the procedure's first argument.
        sql2 = "EXEC sp_readwin_one @name"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        ' Without Session("名稱") @name is sent as an empty name, as the other screens do.
        myda.SelectCommand.Parameters.AddWithValue("@name", Session("名稱") & "")
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one connects to the stockchange catalog rather than
    ''' stockchangedate.
    ''' </summary>
    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchange;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' The three arguments 0, 0 and 1000 are fixed literals with no user input, passed
        ' positionally to the procedure.
        sql2 = "sp_fourseason_oneday1 0 ,0 ,1000"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists the stocks that have fewer than ten rows in View_line10, together with the average
    ''' price over the rows they do have.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' The average is SUM/COUNT rounded to 2 places; for example, three rows priced 10, 11 and
        ' 12 give 33/3 = 11.00 with 個數 = 3.
        sql2 = "SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數
FROM              View_line10
GROUP BY   代號, 名稱
HAVING           (COUNT(代號) < 10)
ORDER BY   個數"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Counts the rows each stock has in View_計算均價站上個數1 and keeps only stocks that appear more than
    ''' once, with the highest count first.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        sql2 = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數
FROM              View_計算均價站上個數1
GROUP BY   股票代號, 股票名稱
HAVING           (COUNT(股票代號) > 1)
ORDER BY   COUNT(股票代號) DESC"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Shows, for stocks whose name contains TextBox1's text, today's price against each moving
    ''' average from five to two hundred forty days.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' Each 站上 column is SIGN(ROUND(price - average, 2)): 1 above, -1 below, 0 when equal to
        ' two decimals. Example: 50.004 against 50.00 rounds to 0.00, which gives 0. DISTINCT
        ' removes identical rows.
        sql2 = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) 
                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, 
                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, 
                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, 
                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, 
                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, 
                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期
FROM              linedaytotol
WHERE          (股票名稱 like N'%' + @name + N'%')"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        myda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists winnewdatechange rows whose total volume is at least the 總量 text box value, ranked by
    ''' the four-period price sum.
    ''' </summary>
    Protected Sub Button153_Click(sender As Object, e As EventArgs) Handles Button153.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' 總量.Text is sent as a string parameter, so SQL Server does any conversion needed to
        ' compare it with the 總量 column.
        sql2 = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均價合計 DESC"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        myda.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub


    ''' <summary>
    ''' Same filter and columns as Button153_Click, but ranked by the four-period volume sum instead
    ''' of the price sum.
    ''' </summary>
    Protected Sub Button154_Click(sender As Object, e As EventArgs) Handles Button154.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        sql2 = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均量合計 DESC"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        myda.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same as Button153_Click, with an added rank column 流水號.
    ''' </summary>
    Protected Sub Button155_Click(sender As Object, e As EventArgs) Handles Button155.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        ' 流水號 is numbered with the same ordering as the final ORDER BY, so it counts 1, 2, 3 down
        ' the grid. Ties on 近4期均價合計 receive distinct numbers in an arbitrary order.
        sql2 = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均價合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均價合計 DESC"
        Dim myda As New SqlDataAdapter(sql2, mycn)
        myda.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub


    ''' <summary>
    ''' Same as Button154_Click, with 流水號 numbered by the four-period volume sum.
    ''' </summary>
    Protected Sub Button156_Click(sender As Object, e As EventArgs) Handles Button156.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        sql2 = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均量合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均量合計 DESC"

        Dim myda As New SqlDataAdapter(sql2, mycn)
        myda.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Compares institutional cross counts across five consecutive day views and ranks stocks by
    ''' the growth over the last four periods.
    ''' </summary>
    Protected Sub Button157_Click(sender As Object, e As EventArgs) Handles Button157.Click
        Dim constr, sql2 As String
        constr = "Data Source=sqlserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mycn As New SqlConnection(constr)
        sql2 = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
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
        Dim myda As New SqlDataAdapter(sql2, mycn)
        Dim myds As New DataSet
        myda.Fill(myds, "名稱")
        GridViewone.DataSource = myds
        GridViewone.DataBind()
        mycn.Close()
        myda.Dispose()
        myds.Dispose()
        GridViewone.Visible = True
    End Sub

End Class
