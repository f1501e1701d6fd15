' Backs a stock-screening page with three event handlers that share DropDownList2.Text as the
' option selector and the 起 box as the target day. Button21 uses the option to pick a source
' database and query, binds the matching rows for that day to GridView2, and then reads the bound
' grid cells back to copy each row into a per-option table in poem1_stock11. Button23 uses the
' same option and day to delete the stored rows up to that day from the matching table. Selecting
' a GridView7 row saves that stock's name and code in Session and points the page's hyperlinks at
' outside chart and report pages for that stock.
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs one day's screen and stores its result. The steps must stay in order: choose the
    ''' connection, choose the query, bind GridView2, then walk GridView2.Rows. The store step reads
    ''' what the grid shows, not the DataSet, so it depends on the bind having already happened.
    ''' </summary>
    Protected Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        ' GridView2 shows the result, and GridView7 is hidden so the two grids do not appear
        ' together.
        GridView2.Visible = True
        GridView7.Visible = False
        Dim conn As SqlConnection = Nothing
        Dim adp As SqlDataAdapter = Nothing
        Dim ds As DataSet = Nothing

        ' protal is the connection string. It stays empty only for options that leave through the
        ' Exit Sub below, so no connection is opened with an empty string.
        Dim protal As String = ""

        ' The first Select only picks the database. An option listed here can still lack a query
        ' in the second Select and stop there.
        Select Case DropDownList2.Text
            Case "十日融資減少張數"
                protal = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True"
            Case "土洋同買投信"
                protal = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
            Case "土洋同買外資", "投信連買", "外資連買"
                protal = "Data Source=db01.example;Initial Catalog=stockchangedate;Integrated Security=True"
            Case "成交金額"
                protal = "Data Source=db01.example;Initial Catalog=poem1_stock7;Integrated Security=True"
            Case "主力買賣超佔股本比"
                protal = "Data Source=db01.example;Initial Catalog=poem1_stock1;Integrated Security=True"
            Case "三大法人買賣超張數"
                protal = "Data Source=db01.example;Initial Catalog=poem1_stock3;Integrated Security=True"
            Case "投信持股比率"
                protal = "Data Source=db01.example;Initial Catalog=poem1_stock9;Integrated Security=True"
            Case "外資持股比率"
                protal = "Data Source=db01.example;Initial Catalog=poem1_stock10;Integrated Security=True"
            Case "四季紅"
                protal = "Data Source=db01.example;Initial Catalog=stockchangefour;Integrated Security=True"
            ' Exit Sub here comes before the Try, so nothing has been opened and the success
            ' message at the end is not written.
            Case Else
                Response.Write("請重新選取其他選項")
                Exit Sub
        End Select

        ' If anything inside throws, the Catch rethrows it unchanged and the Finally still closes
        ' the connection. The success message after End Try is therefore written only when no step
        ' failed, including every row insert.
        Try

            Dim builder As New SqlConnectionStringBuilder
            ' conn is opened here so that it exists before the query Select. An Exit Sub in that
            ' Select still passes through the Finally, which closes it.
            conn = New SqlConnection(protal)
            conn.Open()


            Dim sql As String = ""

            ' Each query returns five columns in a fixed order. The store loops below read them
            ' back by position as cells 0 to 4, so column order here and cell index there must
            ' change together.
            Select Case DropDownList2.Text
                Case "十日融資減少張數"
                    ' Sorting ascending on the ten-day margin change puts the largest decreases
                    ' first, since decreases are the most negative values.
                    sql = "SELECT 自動編號, (名稱+代號) as 股票名稱代號, 資增減近10日, 券增減近10日, 日期 FROM [View_financingbills] where 日期 = @start order by 資增減近10日 asc"
                Case "四季紅"
                    ' 四季紅 is the only query that uses @volume. It keeps rows of the chosen day
                    ' whose 總量 is at least keyword3, sorted by one-day concentration with the
                    ' highest first.
                    sql = "SELECT 識別碼, 股票名稱, [集中度5日],[集中度1日], 日期 FROM chips4 where (日期 = @start and 總量 >= @volume) order by [集中度1日] desc"
                Case "土洋同買投信"
                    ' Both 土洋同買 queries keep rows where 外資 and 投信 are each strictly above their
                    ' thresholds on the chosen day. They differ only in sort key and in which of
                    ' the two columns comes third.
                    sql = "SELECT 自動編號, 名稱 + 代號 AS 股票名稱代號, 投信, 外資, 日期 FROM threemastervalue where ((外資 > @foreign) AND (投信 > @invest) and 日期 = @start) order by 投信 desc"
                Case "土洋同買外資"
                    sql = "SELECT 自動編號, 名稱 + 代號 AS 股票名稱代號, 外資, 投信, 日期 FROM threemastervalue where ((外資 > @foreign) AND (投信 > @invest) and 日期 = @start) order by 外資 desc"
                ' 投信連買 and 外資連買 use the same filter as the 土洋同買 pair and differ only in the table
                ' they are stored into.
                Case "投信連買"
                    sql = "SELECT 自動編號, 名稱 + 代號 AS 股票名稱代號, 投信, 外資, 日期 FROM threemastervalue where ((外資 > @foreign) AND (投信 > @invest) and 日期 = @start) order by 投信 desc"
                Case "外資連買"
                    sql = "SELECT 自動編號, 名稱 + 代號 AS 股票名稱代號, 外資, 投信, 日期 FROM threemastervalue where ((外資 > @foreign) AND (投信 > @invest) and 日期 = @start) order by 外資 desc"
                Case Else
                    Response.Write("請重新選取其他選項")
                    Exit Sub
            End Select

            ' Command String 建構指令字串
            ' SqlDataAdapter是DataSet和SQL Server資料庫的資料橋樑

            ' 建構SqlDataAdapter資料填充器
            adp = New SqlDataAdapter(sql, conn)
            ' All four parameters are added for every query, and each query uses only the ones it
            ' names. The values are passed as the raw text box strings, so SQL Server converts
            ' them when comparing against 日期, 總量, 外資 and 投信.
            adp.SelectCommand.Parameters.AddWithValue("@start", 起.Text)
            ' keyword3 is read only by the 四季紅 query. For the other options its value has no
            ' effect on the rows returned.
            adp.SelectCommand.Parameters.AddWithValue("@volume", keyword3.Text)
            adp.SelectCommand.Parameters.AddWithValue("@foreign", 外資買超.Text)
            adp.SelectCommand.Parameters.AddWithValue("@invest", 投信買超.Text)
            ' 建構DataSet資料集
            ds = New DataSet()
            ' 填充DataSet
            adp.Fill(ds, "名稱")

            ' 將DataSet的資料設定給GridView當作資料來源
            GridView2.DataSource = ds
            ' 繫結GridView資料
            GridView2.DataBind()


            ' Only these six options store rows. Options that only have a connection case stopped
            ' at the prompt of the query Select above.
            Select Case DropDownList2.Text
                Case "十日融資減少張數"
                    ' One insert runs per visible grid row, and each insert opens its own
                    ' connection through a new SqlDataSource. The inserts are not grouped, so rows
                    ' stored before a failing row stay in the table.
                    For Each row As GridViewRow In GridView2.Rows

                        ' CInt and CDbl throw on empty or non-numeric cell text. A failure of that
                        ' kind reaches the Catch, is rethrown, and stops the loop partway through.
                        Dim name1 As Integer = CInt(row.Cells(0).Text)
                        Dim mail1 As String = row.Cells(1).Text
                        Dim word1 As Double = CDbl(row.Cells(2).Text)
                        Dim word2 As Double = CDbl(row.Cells(3).Text)
                        ' Cell 4 holds 日期 and is converted with CInt, so each day value must be
                        ' whole-number text. The same holds in every loop below.
                        Dim word3 As Integer = CInt(row.Cells(4).Text)

                        Dim strsql As String = ""
                        ' Values bind to columns by position, so column name1 receives @mail1
                        ' (cell 1), mail1 receives @word1 (cell 2), word1 receives @word2 (cell
                        ' 3), and 時間戳記 receives @word3 (cell 4). For a grid row 7, X1, -350, 20,
                        ' 113, the stored row is name1 = X1, mail1 = -350, word1 = 20, 時間戳記 = 113.
                        ' Cell 0 is parsed but not stored.
                        strsql = "INSERT INTO [poema150_bills] ([name1], [mail1], [word1], [時間戳記]) values(@mail1,@word1,@word2,@word3)"
                        ' Every store branch writes to poem1_stock11, whichever database the rows
                        ' were read from.
                        Dim dataSource1 As New SqlDataSource()
                        dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        dataSource1.DataSourceMode = SqlDataSourceMode.DataSet
                        dataSource1.InsertCommand = strsql
                        dataSource1.InsertParameters.Add("mail1", mail1)
                        dataSource1.InsertParameters.Add("word1", CStr(word1))
                        dataSource1.InsertParameters.Add("word2", CStr(word2))
                        dataSource1.InsertParameters.Add("word3", CStr(word3))
                        ' Insert opens the connection, runs the command and closes the connection
                        ' on its own, which is why nothing else in the loop opens or closes it.
                        dataSource1.Insert()

                    Next
                ' 四季紅 is the only branch that stores cell 0. Its five columns, 識別碼 through 日期,
                ' take the five cells in order, so the stored row matches the grid row.
                Case "四季紅"
                    For Each row As GridViewRow In GridView2.Rows

                        Dim name1 As Integer = CInt(row.Cells(0).Text)
                        Dim mail1 As String = row.Cells(1).Text
                        Dim word1 As Double = CDbl(row.Cells(2).Text)
                        Dim word2 As Double = CDbl(row.Cells(3).Text)
                        Dim word3 As Integer = CInt(row.Cells(4).Text)

                        Dim strsql As String = ""
                        ' For this table, 日期 and not 時間戳記 holds the stored day, and Button23
                        ' filters on 日期 to match.
                        strsql = "Insert into poema150_test(識別碼,股票名稱,[集中度五日],[集中度一日],日期) values(@name1,@mail1,@word1,@word2,@word3)"
                        Dim dataSource1 As New SqlDataSource()
                        dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        dataSource1.DataSourceMode = SqlDataSourceMode.DataSet
                        dataSource1.InsertCommand = strsql
                        dataSource1.InsertParameters.Add("name1", CStr(name1))
                        dataSource1.InsertParameters.Add("mail1", mail1)
                        dataSource1.InsertParameters.Add("word1", CStr(word1))
                        dataSource1.InsertParameters.Add("word2", CStr(word2))
                        dataSource1.InsertParameters.Add("word3", CStr(word3))
                        dataSource1.Insert()

                    Next
                ' Stores into poema150_Investment with the same positional mapping as
                ' poema150_bills. Since this query puts 投信 in cell 2 and 外資 in cell 3, the stored
                ' mail1 holds 投信 and word1 holds 外資.
                Case "土洋同買投信"
                    For Each row As GridViewRow In GridView2.Rows

                        Dim name1 As Integer = CInt(row.Cells(0).Text)
                        Dim mail1 As String = row.Cells(1).Text
                        Dim word1 As Double = CDbl(row.Cells(2).Text)
                        Dim word2 As Double = CDbl(row.Cells(3).Text)
                        Dim word3 As Integer = CInt(row.Cells(4).Text)

                        Dim strsql As String = ""
                        strsql = "Insert into poema150_Investment([name1], [mail1], [word1], [時間戳記]) values(@mail1,@word1,@word2,@word3)"
                        Dim dataSource1 As New SqlDataSource()
                        dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        dataSource1.DataSourceMode = SqlDataSourceMode.DataSet
                        dataSource1.InsertCommand = strsql
                        dataSource1.InsertParameters.Add("mail1", mail1)
                        dataSource1.InsertParameters.Add("word1", CStr(word1))
                        dataSource1.InsertParameters.Add("word2", CStr(word2))
                        dataSource1.InsertParameters.Add("word3", CStr(word3))
                        dataSource1.Insert()

                    Next
                ' Stores into poema150_Foreigner. This query swaps the order so that 外資 is in cell
                ' 2, so the stored mail1 holds 外資 and word1 holds 投信.
                Case "土洋同買外資"
                    For Each row As GridViewRow In GridView2.Rows

                        Dim name1 As Integer = CInt(row.Cells(0).Text)
                        Dim mail1 As String = row.Cells(1).Text
                        Dim word1 As Double = CDbl(row.Cells(2).Text)
                        Dim word2 As Double = CDbl(row.Cells(3).Text)
                        Dim word3 As Integer = CInt(row.Cells(4).Text)

                        Dim strsql As String = ""
                        strsql = "Insert into poema150_Foreigner([name1], [mail1], [word1], [時間戳記]) values(@mail1,@word1,@word2,@word3)"
                        Dim dataSource1 As New SqlDataSource()
                        dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        dataSource1.DataSourceMode = SqlDataSourceMode.DataSet
                        dataSource1.InsertCommand = strsql
                        dataSource1.InsertParameters.Add("mail1", mail1)
                        dataSource1.InsertParameters.Add("word1", CStr(word1))
                        dataSource1.InsertParameters.Add("word2", CStr(word2))
                        dataSource1.InsertParameters.Add("word3", CStr(word3))
                        dataSource1.Insert()

                    Next
                ' The query leaves 投信 in cell 2, so mail1 holds 投信 as in the 土洋同買投信 table.
                Case "投信連買"
                    For Each row As GridViewRow In GridView2.Rows

                        Dim name1 As Integer = CInt(row.Cells(0).Text)
                        Dim mail1 As String = row.Cells(1).Text
                        Dim word1 As Double = CDbl(row.Cells(2).Text)
                        Dim word2 As Double = CDbl(row.Cells(3).Text)
                        Dim word3 As Integer = CInt(row.Cells(4).Text)

                        Dim strsql As String = ""
                        strsql = "Insert into poema150_onlyInvestment([name1], [mail1], [word1], [時間戳記]) values(@mail1,@word1,@word2,@word3)"
                        Dim dataSource1 As New SqlDataSource()
                        dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        dataSource1.DataSourceMode = SqlDataSourceMode.DataSet
                        dataSource1.InsertCommand = strsql
                        dataSource1.InsertParameters.Add("mail1", mail1)
                        dataSource1.InsertParameters.Add("word1", CStr(word1))
                        dataSource1.InsertParameters.Add("word2", CStr(word2))
                        dataSource1.InsertParameters.Add("word3", CStr(word3))
                        dataSource1.Insert()

                    Next
                ' The query leaves 外資 in cell 2, so mail1 holds 外資 as in the 土洋同買外資 table.
                Case "外資連買"
                    For Each row As GridViewRow In GridView2.Rows

                        Dim name1 As Integer = CInt(row.Cells(0).Text)
                        Dim mail1 As String = row.Cells(1).Text
                        Dim word1 As Double = CDbl(row.Cells(2).Text)
                        Dim word2 As Double = CDbl(row.Cells(3).Text)
                        Dim word3 As Integer = CInt(row.Cells(4).Text)

                        Dim strsql As String = ""
                        strsql = "Insert into poema150_onlyForeigner([name1], [mail1], [word1], [時間戳記]) values(@mail1,@word1,@word2,@word3)"
                        Dim dataSource1 As New SqlDataSource()
                        dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        dataSource1.DataSourceMode = SqlDataSourceMode.DataSet
                        dataSource1.InsertCommand = strsql
                        dataSource1.InsertParameters.Add("mail1", mail1)
                        dataSource1.InsertParameters.Add("word1", CStr(word1))
                        dataSource1.InsertParameters.Add("word2", CStr(word2))
                        dataSource1.InsertParameters.Add("word3", CStr(word3))
                        dataSource1.Insert()

                    Next
                ' Only reached for an option that has a connection case and a query case but no
                ' store case. No such option exists at present, so this branch is not taken.
                Case Else
                    Response.Write("請重新選取其他選項")
            End Select
        Catch ex As Exception
            ' 處理例外
            Throw
        Finally

            ' 關閉資料庫連線
            If conn IsNot Nothing Then conn.Close()
            ' adp and ds are checked for Nothing because an exception or an Exit Sub can happen
            ' before they are created.
            If adp IsNot Nothing Then adp.Dispose()
            If ds IsNot Nothing Then ds.Dispose()

        End Try
        ' This line runs only after the chosen rows were read and stored.
        Response.Write("SQL:" & DropDownList2.Text & " 單天的資料新增成功")


    End Sub

    ''' <summary>
    ''' Clears stored rows for the chosen option up to and including the day in 起. Each delete
    ''' removes every row whose stored day is at or before that value, not just one day. For
    ''' example, with 起 at 113, rows stored at 100 and 113 are removed and a row at 114 stays.
    ''' </summary>
    Protected Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click

        ' This list differs from Button21's store list: it adds poema150_5, poema150_6 and
        ' poema150_7 for 三大法人買賣超張數, 投信持股比率 and 外資持股比率.
        Select Case DropDownList2.Text
            Case "十日融資減少張數"

                Dim sqlstring As String = ""
                ' The parameter is added below as "start" without the @. SqlDataSource adds the
                ' prefix, so it binds to @start here.
                sqlstring = "delete from poema150_bills where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            Case "土洋同買投信"

                Dim sqlstring As String = ""
                sqlstring = "delete from poema150_Investment where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            Case "土洋同買外資"

                Dim sqlstring As String = ""
                sqlstring = "delete from poema150_Foreigner where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            Case "投信連買"

                Dim sqlstring As String = ""
                sqlstring = "delete from poema150_onlyInvestment where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            Case "外資連買"

                Dim sqlstring As String = ""
                sqlstring = "delete from poema150_onlyForeigner where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            ' Button21 has no store case for this option, so this delete only affects rows that
            ' other code put into poema150_5.
            Case "三大法人買賣超張數"

                Dim sqlstring As String = ""
                sqlstring = "delete from poema150_5 where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            Case "投信持股比率"

                Dim sqlstring As String = ""
                sqlstring = "delete from poema150_6 where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            Case "外資持股比率"

                Dim sqlstring As String = ""
                sqlstring = "delete from poema150_7 where (時間戳記 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            Case "四季紅"

                Dim sqlstring As String = ""
                ' This table is filtered on 日期 because that is the column Button21's 四季紅 branch
                ' fills with the day.
                sqlstring = "delete from poema150_test where (日期 <= @start)"
                Dim dataSource1 As New SqlDataSource()
                dataSource1.ConnectionString = "Data Source=db01.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                dataSource1.DeleteCommand = sqlstring
                dataSource1.DeleteParameters.Add("start", 起.Text)
                dataSource1.Delete()
            ' Unlike Button21, this branch does not exit, so the cleared message below is still
            ' written after the prompt.
            Case Else
                Response.Write("請重新選取其他選項")
        End Select


        ' Written after every choice, including after the prompt from Case Else. A failing Delete
        ' throws before this line, since nothing here catches it.
        Response.Write("SQL:" & DropDownList2.Text & "表  單天的資料巳清除")

    End Sub

    ''' <summary>
    ''' Runs before the grid applies the new selection, so e.NewSelectedIndex is the row being
    ''' picked and GridView7.SelectedRow still points at the previous one.
    ''' </summary>
    Private Sub GridView7_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView7.SelectedIndexChanging
        Dim idx As Integer = e.NewSelectedIndex '這一行的行數存在e.NewSelectedIndex中，選取GridView的某一行，將其值給idx
        ' Setting SelectedIndex here is what makes the SelectedRow reads below return the newly
        ' picked row rather than the old selection.
        GridView7.SelectedIndex = idx

        ' Cell 1 is read as the stock name and cell 2 as the stock code. This relies on GridView7
        ' showing them in that order.
        Dim selectMember As String = GridView7.SelectedRow.Cells(1).Text
        Session("selectnumber") = e.NewSelectedIndex


        Dim stockname As String = ""
        Dim stockno As String = ""


        ' The code is trimmed because it is appended directly to each link's query string or path,
        ' where spaces around it would change the target.
        stockno = Trim(GridView7.SelectedRow.Cells(2).Text)
        stockname = GridView7.SelectedRow.Cells(1).Text

        ' Session keeps the index, name and code of the picked stock across later requests. The
        ' name and code are stored again below under the income keys.
        Session("stockno") = Trim(GridView7.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView7.SelectedRow.Cells(1).Text

        ' Every link below is built by appending the trimmed stock code to a fixed external
        ' address. Only the visible text carries the stock name, so the same code drives every
        ' target page.
        HyperLink41.Text = "點我看" + stockname + "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno

        HyperLink42.Text = "點我看" + stockname + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno

        HyperLink44.Text = "點我看" + stockname + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno

        HyperLink45.Text = "點我看" + stockname + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno & "/technical-chart"


        ' The report links get their targets from the same stock code. Only income and gross3 also
        ' include the name in their text.
        income.Text = "每月營收" & stockname
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & stockno

        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & stockno

        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & stockno

        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & stockno

        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & stockno

        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & stockno

        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & stockno

        gross3.Text = "淨利率" & stockname
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & stockno

        ' These two keys hold the same name and code as stockname and stockno, so other pages can
        ' read either pair.
        Session("incomename") = stockname
        Session("incomeno") = stockno

        Response.Write("上方有超連結可看玩股網線型")
        ' CBool("false") evaluates to False, so the page does not restore its scroll position
        ' after this postback.
        Me.MaintainScrollPositionOnPostBack = CBool("false")

    End Sub
End Class
