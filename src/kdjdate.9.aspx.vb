' Code-behind for a stock screening page: it runs SQL Server queries chosen by DropDownList2,
' shows the results in GridView2, and copies rows from GridView7 into a numbered incomechar table.
' Changing DropDownList2 first presets the sort direction in DropDownList1, and OrderDirection
' later reads it when showexcel builds its ORDER BY clause. The 起 text box supplies the @day
' cutoff for every query. Button104 and Button120 also read boundary dates from Session. Each
' query or insert creates its own SqlDataSource, runs one command, and disposes it, so no
' connection state is shared between handlers.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Maps DropDownList1's value to a sort keyword that is appended to ORDER BY text. The
    ''' comparison ignores case, so "ASC" and "asc" both return "asc".
    ''' </summary>
    Private Function OrderDirection() As String
        Dim v As String = DropDownList1.SelectedValue
        If String.Equals(v, "asc", StringComparison.OrdinalIgnoreCase) Then Return "asc"
        If String.Equals(v, "desc", StringComparison.OrdinalIgnoreCase) Then Return "desc"
        ' Any other value, including an empty selection, returns "" and leaves SQL Server's
        ' default ascending order. Because only these fixed literals can come back, the list value
        ' itself never reaches the query text.
        Return ""
    End Function

    ''' <summary>
    ''' Runs the query matching DropDownList2's text and binds the rows to GridView2. Both grids are
    ''' made visible first, even when no branch matches and only a message is written.
    ''' </summary>
    Protected Sub showexcel()
        GridView2.Visible = True
        GridView7.Visible = True
        '十日的資料
        Dim varyear1 As String = ""
        Dim varmonth1 As String = ""
        Dim varday1 As String = ""
        varyear1 = Now.Year
        varmonth1 = Now.Month
        varday1 = Now.Day
        Dim now1 As Date = System.DateTime.Now
        Dim tenday As Date = System.DateTime.Now.AddDays(-22)
        Dim tenyy As String = tenday.Year
        Dim tenmm As String = tenday.Month
        Dim tendd As String = tenday.Day
        ' Single-digit month and day values get a leading zero, so month 3 and day 7 become "03"
        ' and "07", giving a yyyyMMdd string for 22 days back.
        Select Case Len(tenmm)
            Case 1
                tenmm = "0" + tenmm
            Case 2
        End Select
        Select Case Len(tendd)
            Case 1
                tendd = "0" + tendd
            Case 2
        End Select
        Dim todayttenmm = tenyy + tenmm + tendd
        '十日的資料
        Dim thediffis As String = ""
        ' Each branch keeps only names with no row dated before @day, which means names whose
        ' earliest row falls on or after the 起 date. A name that has any earlier row is dropped,
        ' even if it also appears later.
        Select Case DropDownList2.Text
            Case "四季紅"
                ' DISTINCT * collapses only rows that match in every column. Rows are ordered by
                ' 集中度一日 in the direction from OrderDirection.
                thediffis = "select DISTINCT * From poema150_test Where " +
                                     "(股票名稱 not In (Select 股票名稱 From poema150_test where 日期 < @day))" +
                                     " Order By 集中度一日 " + OrderDirection()
                Dim y As New SqlDataSource
                y.ConnectionString = "Data Source=dbserver.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                y.SelectCommand = thediffis
                ' DataSet mode makes Select return a DataView. In DataReader mode the result could
                ' not be assigned to the DataView variable on the next lines.
                y.DataSourceMode = SqlDataSourceMode.DataSet
                ' @day is bound by name from the 起 text, so the date text goes in as a parameter
                ' value and is not spliced into the SQL.
                y.SelectParameters.Add("day", 起.Text)
                Dim ds_current As DataView
                ds_current = y.Select(New DataSourceSelectArguments)
                GridView2.DataSource = ds_current
                GridView2.DataBind()
                ' The DataView is already filled and bound, so GridView2 keeps its rows after the
                ' source is disposed.
                y.Dispose()
            Case "十日融資減少張數"
                ' The aliases rename name1, mail1, word1 and 時間戳記, so GridView2 shows these rows
                ' under the same kind of headings as the other branches. Sorting is on mail1, the
                ' ten-day margin count, and the DropDownList2 handler presets ascending order for
                ' this choice.
                thediffis = "Select DISTINCT 識別碼, name1 As 股票名稱, mail1 As 十日融資張數, word1 As 十日融券張數, 時間戳記 As 日期 " +
                                             "From poema150_bills" +
                                             " Where " +
                                             "(name1 not In (Select name1 From poema150_bills where 時間戳記 < @day))" +
                                             " Order By mail1 " + OrderDirection()
                Dim y As New SqlDataSource
                y.ConnectionString = "Data Source=dbserver.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                y.SelectCommand = thediffis
                y.DataSourceMode = SqlDataSourceMode.DataSet
                y.SelectParameters.Add("day", 起.Text)
                Dim ds_current As DataView
                ds_current = y.Select(New DataSourceSelectArguments)
                GridView2.DataSource = ds_current
                GridView2.DataBind()
                y.Dispose()
            Case "土洋同買投信"
                ' The same shape as the previous branch but over poema150_Investment. Here mail1
                ' is shown as 投信 and word1 as 外資, and rows sort by mail1.
                thediffis = "Select DISTINCT 識別碼, name1 As 股票名稱, mail1 As 投信, word1 As 外資, 時間戳記 As 日期 " +
                                             "From poema150_Investment" +
                                             " Where " +
                                             "(name1 not In (Select name1 From poema150_Investment where 時間戳記 < @day))" +
                                             " Order By mail1 " + OrderDirection()
                Dim y As New SqlDataSource
                y.ConnectionString = "Data Source=dbserver.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                y.SelectCommand = thediffis
                y.DataSourceMode = SqlDataSourceMode.DataSet
                y.SelectParameters.Add("day", 起.Text)
                Dim ds_current As DataView
                ds_current = y.Select(New DataSourceSelectArguments)
                GridView2.DataSource = ds_current
                GridView2.DataBind()
                y.Dispose()

            Case "土洋同買外資"
                ' Uses the same columns with the aliases swapped relative to the 投信 branch. Here
                ' mail1 is 外資, so sorting by mail1 ranks by the foreign-investor figure.
                thediffis = "Select DISTINCT 識別碼, name1 As 股票名稱, mail1 As 外資, word1 As 投信, 時間戳記 As 日期 " +
                                             "From poema150_Foreigner" +
                                             " Where " +
                                             "(name1 not In (Select name1 From poema150_Foreigner where 時間戳記 < @day))" +
                                             " Order By mail1 " + OrderDirection()
                Dim y As New SqlDataSource
                y.ConnectionString = "Data Source=dbserver.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                y.SelectCommand = thediffis
                y.DataSourceMode = SqlDataSourceMode.DataSet
                y.SelectParameters.Add("day", 起.Text)
                Dim ds_current As DataView
                ds_current = y.Select(New DataSourceSelectArguments)
                GridView2.DataSource = ds_current
                GridView2.DataBind()
                y.Dispose()
            Case "aaaaaaa"
                ' The same query as 四季紅, except the direction is fixed to desc and DropDownList1
                ' is ignored.
                thediffis = "Select DISTINCT * From poema150_test Where " +
                                       "(股票名稱 not In (Select 股票名稱 From poema150_test where 日期 < @day))" +
                                       " Order By 集中度一日 desc"
                Dim y As New SqlDataSource
                y.ConnectionString = "Data Source=dbserver.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                y.SelectCommand = thediffis
                y.DataSourceMode = SqlDataSourceMode.DataSet
                y.SelectParameters.Add("day", 起.Text)
                Dim ds_current As DataView
                ds_current = y.Select(New DataSourceSelectArguments)
                GridView2.DataSource = ds_current
                GridView2.DataBind()
                y.Dispose()
            Case Else
                ' Unmatched choices bind nothing, so GridView2 keeps whatever it held before.
                Response.Write("請重新選取其他選項")
        End Select
    End Sub
    Protected Sub Button103_Click(sender As Object, e As EventArgs) Handles Button103.Click
        ' The text is converted to Integer implicitly, so non-numeric input throws before anything
        ' is written. A count of 0 gives ub = -1: the loop is skipped, but the completion message
        ' is still written. A count larger than GridView7's row count stops at its last row.
        Dim ub As Integer = topvalue2.Text - 1
        ub = Math.Min(ub, GridView7.Rows.Count - 1)
        For i As Integer = 0 To ub
            ' Cell 1 is treated as a name followed by a four-character code. For example,
            ' "ABC1234" gives name "ABC" and code "1234". Text shorter than four characters makes
            ' the Left length negative, and Strings.Left throws.
            Dim newnamex As String = Strings.Left(GridView7.Rows(i).Cells(1).Text, Len(GridView7.Rows(i).Cells(1).Text) - 4)
            Dim newnumberx As String = Strings.Right(GridView7.Rows(i).Cells(1).Text, 4)
            Dim insertcmd As String = ""
            ' The values "0" to "19" pick the target table, with "0" mapping to the unsuffixed
            ' incomechar. Any other value leaves only the VALUES clause below, which the server
            ' rejects when Insert runs.
            Select Case tablename2.SelectedValue
                Case "0"
                    insertcmd = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    insertcmd = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    insertcmd = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    insertcmd = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    insertcmd = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    insertcmd = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    insertcmd = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    insertcmd = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    insertcmd = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    insertcmd = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    insertcmd = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    insertcmd = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    insertcmd = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    insertcmd = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    insertcmd = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    insertcmd = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    insertcmd = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    insertcmd = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    insertcmd = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    insertcmd = "INSERT INTO [incomechar19]([名稱],[代號])"
            End Select
            ' The closing parenthesis of the column list ends the token, so no space is needed
            ' before VALUES.
            insertcmd = insertcmd + "VALUES (@name, @code)"

            ' Each row gets its own data source and its own insert outside any transaction. An
            ' exception partway through leaves the earlier rows already written and skips the
            ' completion message.
            Dim sqlDS As New SqlDataSource
            sqlDS.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            sqlDS.DataSourceMode = SqlDataSourceMode.DataSet
            sqlDS.InsertCommand = insertcmd
            sqlDS.InsertParameters.Add("name", newnamex)
            sqlDS.InsertParameters.Add("code", newnumberx)
            sqlDS.Insert()
            sqlDS.Dispose()

        Next
        ' Reports the selected table number, not the number of rows written.
        Response.Write("整批建檔完成,資料巳寫入自選股" + tablename2.SelectedValue)
    End Sub

    ''' <summary>
    ''' Shows stocks whose 均價黃金交叉次數 turned positive on the 起 date without having been positive on
    ''' any earlier date in the window that starts at Session("mygoldday"). The query runs only for
    ''' the 黃金交叉 choice.
    ''' </summary>
    Protected Sub Button104_Click(sender As Object, e As EventArgs) Handles Button104.Click
        '十日的資料
        Dim varyear104 As String = ""
        Dim varmonth104 As String = ""
        Dim varday104 As String = ""
        varyear104 = Now.Year
        varmonth104 = Now.Month
        varday104 = Now.Day
        Dim now104 As Date = System.DateTime.Now
        Dim tenday104 As Date = System.DateTime.Now.AddDays(-22)
        Dim tenyy104 As String = tenday104.Year
        Dim tenmm104 As String = tenday104.Month
        Dim tendd104 As String = tenday104.Day
        Select Case Len(tenmm104)
            Case 1
                tenmm104 = "0" + tenmm104
            Case 2
        End Select
        Select Case Len(tendd104)
            Case 1
                tendd104 = "0" + tendd104
            Case 2
        End Select
        Dim todayttenmm104 = tenyy104 + tenmm104 + tendd104
        '十日的資料
        Select Case DropDownList2.Text
            Case "黃金交叉"
                Dim kb As String
                ' The outer query takes rows dated @day with a positive count. The subquery drops
                ' any name that had a positive count on a date from @goldday up to, but not
                ' including, @day. Results sort by the count in descending order.
                kb = "SELECT 股票名稱, 股票代號, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                                           投信黃金交叉次數, k9, d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 正DI, 負DI, 趨向ADX,
                                         正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 法人三天,
                                         主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, 合計十天, 一週庫存比率, 二週庫存比率,
                                           三週庫存比率, 四週庫存比率, 五週庫存比率, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數,
                                          券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億 FROM winnewdate 
               Where (均價黃金交叉次數 > 0) And (日期 = @day) And (Not (股票名稱 IN
                                                (SELECT          股票名稱
                                                 From winnewdate As winnewdate_1
                                                 Where (日期 < @day) And (日期 >= @goldday) And (均價黃金交叉次數 > 0))))
                ORDER BY   均價黃金交叉次數 DESC"
                Dim y As New SqlDataSource
                y.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                y.SelectCommand = kb
                y.DataSourceMode = SqlDataSourceMode.DataSet
                y.SelectParameters.Add("day", 起.Text)
                ' The window start comes from Session and is passed as text, the same way as the 起
                ' date.
                y.SelectParameters.Add("goldday", CStr(Session("mygoldday")))
                Dim ds_current As DataView
                ds_current = y.Select(New DataSourceSelectArguments)
                GridView2.DataSource = ds_current
                GridView2.DataBind()
                y.Dispose()
            Case Else
                Response.Write("請重新選取其他選項")
        End Select
        ' GridView2 is shown after the Select Case. On an unmatched choice it shows its previous
        ' contents next to the message.
        GridView2.Visible = True
    End Sub
    ''' <summary>
    ''' Runs on each change of DropDownList2 and presets the sort direction plus the two net-buy
    ''' text boxes for the chosen screen. Setting SelectedValue to a value missing from
    ''' DropDownList1 throws.
    ''' </summary>
    Private Sub DropDownList2_TextChanged(sender As Object, e As EventArgs) Handles DropDownList2.SelectedIndexChanged
        Select Case DropDownList2.Text
            Case "十日融資減少張數"
                ' Margin decreases read best from the smallest value, so this choice defaults to
                ' ascending. The other listed choices default to descending.
                DropDownList1.SelectedValue = "asc"
                投信買超.Text = "0"
                外資買超.Text = "0"
            Case "土洋同買投信"
                DropDownList1.SelectedValue = "desc"
                投信買超.Text = "0"
                外資買超.Text = "0"
            Case "土洋同買外資"
                DropDownList1.SelectedValue = "desc"
                投信買超.Text = "0"
                外資買超.Text = "0"
            ' 投信連買 and 外資連買 only preset values here. showexcel has no branch for them, so running
            ' it with either choice writes its re-select message.
            Case "投信連買"
                DropDownList1.SelectedValue = "desc"
                投信買超.Text = "0"
                外資買超.Text = "-9000"
            Case "外資連買"
                DropDownList1.SelectedValue = "desc"
                投信買超.Text = "-9000"
                外資買超.Text = "0"
            Case "四季紅"
                DropDownList1.SelectedValue = "desc"
                投信買超.Text = "0"
                外資買超.Text = "0"
            Case Else
                ' 黃金交叉 and any other unlisted choice land here, so the re-select message is
                ' followed by the confirmation below.
                Response.Write("請重新選取其他選項")
        End Select
        ' Written on every change, including after the re-select message.
        Response.Write("SQL:" + DropDownList2.Text + " 買賣超的參數巳更改")
    End Sub

    ''' <summary>
    ''' Lists stocks that had a row on the day in Session("mygoldday前一天") but no row on the 起 date.
    ''' The query runs only for the 黃金交叉 choice.
    ''' </summary>
    Protected Sub Button120_Click(sender As Object, e As EventArgs) Handles Button120.Click
        '十日的資料
        Dim varyear104 As String = ""
        Dim varmonth104 As String = ""
        Dim varday104 As String = ""
        varyear104 = Now.Year
        varmonth104 = Now.Month
        varday104 = Now.Day
        Dim now104 As Date = System.DateTime.Now
        Dim tenday104 As Date = System.DateTime.Now.AddDays(-22)
        Dim tenyy104 As String = tenday104.Year
        Dim tenmm104 As String = tenday104.Month
        Dim tendd104 As String = tenday104.Day
        Select Case Len(tenmm104)
            Case 1
                tenmm104 = "0" + tenmm104
            Case 2
        End Select
        Select Case Len(tendd104)
            Case 1
                tendd104 = "0" + tendd104
            Case 2
        End Select
        Dim todayttenmm104 = tenyy104 + tenmm104 + tendd104
        '十日的資料
        Select Case DropDownList2.Text
            Case "黃金交叉"
                Dim kb As String
                ' With the >= 0 test on both sides, the comparison is between rows present on each
                ' date. A name drops out if it has any non-negative row on @day, and the rest sort
                ' by their previous-day count in descending order.
                kb = "SELECT 股票名稱, 股票代號, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                                           投信黃金交叉次數, k9, d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 正DI, 負DI, 趨向ADX,
                                         正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 法人三天,
                                         主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, 合計十天, 一週庫存比率, 二週庫存比率,
                                           三週庫存比率, 四週庫存比率, 五週庫存比率, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數,
                                          券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億 FROM winnewdate 
               Where (均價黃金交叉次數 >= 0) And (日期 = @prevday) And (Not (股票名稱 IN
                                                (SELECT          股票名稱
                                                 From winnewdate As winnewdate_1
                                                 Where (日期 = @day) And (均價黃金交叉次數 >= 0))))
                ORDER BY   均價黃金交叉次數 DESC"
                Dim y As New SqlDataSource
                y.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                y.SelectCommand = kb
                y.DataSourceMode = SqlDataSourceMode.DataSet
                ' The previous-day boundary is read from Session as text and bound by name, so the
                ' order in which the two parameters are added does not matter.
                y.SelectParameters.Add("prevday", CStr(Session("mygoldday前一天")))
                y.SelectParameters.Add("day", 起.Text)
                Dim ds_current As DataView
                ds_current = y.Select(New DataSourceSelectArguments)
                GridView2.DataSource = ds_current
                GridView2.DataBind()
                y.Dispose()
            Case Else
                Response.Write("請重新選取其他選項")
        End Select
        ' GridView2 is made visible whether or not a query ran, as in Button104_Click.
        GridView2.Visible = True
    End Sub

End Class
