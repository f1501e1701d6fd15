' Runs a set of stock screens over a range of integer dates and copies each day's result rows into
' result tables that differ by option. Clicking Button19 calls loadtop. For each date, loadtop
' picks a source catalog and a parameterized query from the DropDownList2 option and fills
' GridView2. It then reads the rendered grid cells back and inserts them row by row into a table
' chosen by the option. The grid is the only hand-off between the read and write steps, so the
' cell indexes used for writing depend on the column order of each SELECT. delpoem1 uses its own
' connection and shares no state with loadtop.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Removes every row of leftchips in the stockchangefour catalog with a single unfiltered
    ''' DELETE.
    ''' </summary>
    Sub delpoem1()
        Dim conn As SqlConnection
        Dim strsql As String
        Dim sqlstr As String
        Dim objcom As SqlCommand
        Dim constr As String
        constr = "Data Source=dbhost.example;Initial Catalog=stockchangefour;Integrated Security=True"

        conn = New SqlConnection(constr)
        ' The connection is opened before the Try, so if Open throws there is nothing for the
        ' Finally to close and the exception leaves the method at once.
        conn.Open()

        'Sql字串設定
        strsql = ""

        sqlstr = "delete from leftchips"

        objcom = New SqlCommand(sqlstr, conn)
        ' The Finally disposes the command and closes the connection whether or not the delete
        ' throws; any exception from the delete still reaches the caller.
        Try
            objcom.ExecuteNonQuery()
        Finally
            objcom.Dispose()
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The handler adds nothing of its own; all parsing of the text boxes, and any exception it
    ''' raises, comes from loadtop.
    ''' </summary>
    Protected Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        loadtop()
    End Sub

    ''' <summary>
    ''' Handles each date from 起 to 迄 inclusive in its own pass, with its own connection, command
    ''' and dataset: query, bind to GridView2, then write the bound rows out. Inserts are not
    ''' grouped in a transaction, so if a later pass throws, rows already written for earlier dates
    ''' stay in place.
    ''' </summary>
    Sub loadtop()
        GridView2.Visible = True
        GridView7.Visible = False
        ' Only the literal words desc or asc can reach the ORDER BY text, because this value is
        ' concatenated rather than passed as a parameter. Any selection other than desc, ignoring
        ' case and surrounding spaces, becomes asc. Only the first five options use it.
        Dim sortorder As String = If(DropDownList1.SelectedValue.Trim().ToLowerInvariant() = "desc", "desc", "asc")
        ' Both bounds are parsed with CInt, so non-numeric text throws before any query runs, and
        ' a start above the end runs no passes. The counter steps by one: 起 = 3 and 迄 = 5 gives
        ' passes for 3, 4 and 5. A value with no matching rows just binds an empty grid and
        ' inserts nothing.
        For date1 As Integer = CInt(起.Text) To CInt(迄.Text)
            Dim select_how As String = ""
            Dim conn As SqlConnection
            Dim strsql As String

            ' Five options share the stockchangedate catalog, and each of the other four has its
            ' own. The three poem options later write back into the same catalog they read from.
            Select Case DropDownList2.Text
                Case "十日融資減少張數"
                    select_how = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Case "土洋同買投信"
                    select_how = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Case "土洋同買外資"
                    select_how = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Case "投信連買"
                    select_how = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Case "外資連買"
                    select_how = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Case "三大法人買賣超張數"
                    select_how = "Data Source=dbhost.example;Initial Catalog=poem1_stock3;Integrated Security=True"
                Case "投信持股比率"
                    select_how = "Data Source=dbhost.example;Initial Catalog=poem1_stock9;Integrated Security=True"
                Case "外資持股比率"
                    select_how = "Data Source=dbhost.example;Initial Catalog=poem1_stock10;Integrated Security=True"
                Case "四季紅"
                    select_how = "Data Source=dbhost.example;Initial Catalog=stockchangefour;Integrated Security=True"
                ' An unknown option only writes the message to the response; the pass does not
                ' stop here.
                Case Else
                    Response.Write("請重新選取其他選項")
            End Select
            conn = New SqlConnection(select_how)
            ' The command starts with empty text so that the option branch below can add its own
            ' parameters before the final text is assigned.
            Dim selcmd As New SqlCommand("", conn)

            strsql = ""
            Select Case DropDownList2.Text
                Case "十日融資減少張數"
                    ' Only the sort direction is spliced into the text; the row limit and date go
                    ' in as @top and @date, which are added after this Select.
                    strsql = "SELECT top (@top) 自動編號, (名稱+代號) as 股票名稱代號, 資增減近10日, 券增減近10日, 日期 FROM [View_financingbills] where 日期 = @date order by 資增減近10日 " & sortorder
                Case "土洋同買投信"
                    ' Both thresholds are strict, so with 外資買超 = 0 and 投信買超 = 0 a stock needs
                    ' positive values in both columns to appear. This option and 投信連買 run the same
                    ' query and differ only in the table their rows are written to; the same holds
                    ' for 土洋同買外資 and 外資連買.
                    strsql = "SELECT top (@top) 自動編號, 名稱 + 代號 AS 股票名稱代號, 投信, 外資, 日期 FROM [threemastervalue] where  (外資 > @foreign) AND (投信 > @trust) and 日期 = @date order by 投信 " & sortorder
                    selcmd.Parameters.AddWithValue("@foreign", CDec(外資買超.Text))
                    selcmd.Parameters.AddWithValue("@trust", CDec(投信買超.Text))
                Case "土洋同買外資"
                    strsql = "SELECT top (@top) 自動編號, 名稱 + 代號 AS 股票名稱代號, 外資, 投信, 日期 FROM [threemastervalue] where  (外資 > @foreign) AND (投信 > @trust) and 日期 = @date order by 外資 " & sortorder
                    selcmd.Parameters.AddWithValue("@foreign", CDec(外資買超.Text))
                    selcmd.Parameters.AddWithValue("@trust", CDec(投信買超.Text))
                Case "投信連買"
                    strsql = "SELECT top (@top) 自動編號, 名稱 + 代號 AS 股票名稱代號, 投信, 外資, 日期 FROM [threemastervalue] where  (外資 > @foreign) AND (投信 > @trust) and 日期 = @date order by 投信 " & sortorder
                    selcmd.Parameters.AddWithValue("@foreign", CDec(外資買超.Text))
                    selcmd.Parameters.AddWithValue("@trust", CDec(投信買超.Text))
                Case "外資連買"
                    strsql = "SELECT top (@top) 自動編號, 名稱 + 代號 AS 股票名稱代號, 外資, 投信, 日期 FROM [threemastervalue] where  (外資 > @foreign) AND (投信 > @trust) and 日期 = @date order by 外資 " & sortorder
                    selcmd.Parameters.AddWithValue("@foreign", CDec(外資買超.Text))
                    selcmd.Parameters.AddWithValue("@trust", CDec(投信買超.Text))
                ' The first column, 名次, counts the rows merged into each name1 and is never
                ' written back; the write step below stores its own running rank instead.
                Case "三大法人買賣超張數", "投信持股比率", "外資持股比率"
                    ' These options always sort descending and ignore DropDownList1. Each name1
                    ' collapses to one row, and its word1 values are summed for that date, in the
                    ' poem table of the option's own catalog.
                    strsql = "SELECT top (@top) COUNT(name1) AS 名次, name1 as 股票代號名稱, SUM(word1) as 買賣超張數愈大愈好 FROM poem WHERE (時間戳記 = @date ) GROUP BY name1 ORDER BY SUM(word1) desc"
                Case "四季紅"
                    ' This option also ignores DropDownList1 and always lists the highest 集中度1日
                    ' first; keyword3 sets an inclusive minimum for 總量.
                    strsql = "SELECT top (@top) 識別碼, 股票名稱, 集中度5日, 集中度1日, 日期 FROM [chips4] where 日期 = @date and 總量 >= @volume order by 集中度1日 desc"
                    selcmd.Parameters.AddWithValue("@volume", CDec(keyword3.Text))
                Case Else
                    Response.Write("請重新選取其他選項")
            End Select
            selcmd.CommandText = strsql
            ' CInt makes a non-numeric topvalue throw. @top and @date are added for every option,
            ' after the option's own parameters.
            selcmd.Parameters.AddWithValue("@top", CInt(topvalue.Text))
            ' The loop counter goes in as an Integer and is compared with 日期 or 時間戳記, depending on
            ' the query.
            selcmd.Parameters.AddWithValue("@date", date1)
            Dim sdr As SqlDataAdapter
            Dim dst As DataSet
            sdr = New SqlDataAdapter(selcmd)
            dst = New DataSet
            ' Fill opens the closed connection itself and closes it again when done, so no
            ' explicit Open is needed. The rows land in a table named 名稱 inside the new DataSet.
            sdr.Fill(dst, "名稱")
            GridView2.DataSource = dst
            ' Each pass rebinds the grid, so after the loop GridView2 shows only the last date's
            ' rows, even though every date's rows have been written.
            GridView2.DataBind()

            ' This rank counter restarts at 1 for every date because it is declared inside the
            ' loop; only the three poem options store it.
            Dim fnumber As Integer = 1
            Select Case DropDownList2.Text
                Case "十日融資減少張數"
                    ' Cells are read by position from the rendered grid, which relies on the grid
                    ' showing the SELECT columns in order. Cell 1 is the combined name and code,
                    ' and cells 2 and 3 are the ten-day changes; cell 0 is skipped. The stamp
                    ' comes from the loop date rather than from a cell.
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        Dim inp3 As String = row.Cells(3).Text
                        Dim inp4 As Integer = date1
                        Dim mydatasource As New SqlDataSource

                        ' Every row gets a new SqlDataSource, so each Insert runs as its own
                        ' statement on its own connection.
                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        mydatasource.InsertCommand = "INSERT INTO [poema150_bills] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        ' With a TypeCode given, the data source converts the cell text to
                        ' Decimal; text that does not parse throws and ends the whole method.
                        mydatasource.InsertParameters.Add("mail1", TypeCode.Decimal, inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Decimal, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                    Next
                Case "土洋同買投信"
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        Dim inp3 As String = row.Cells(3).Text
                        ' Assigning cell text to an Integer converts it implicitly. Because the
                        ' query kept only rows with 日期 = @date, this value normally equals date1.
                        Dim inp4 As Integer = row.Cells(4).Text
                        Dim mydatasource As New SqlDataSource

                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        ' Cell 2 is 投信 and cell 3 is 外資, matching this option's SELECT order, so
                        ' mail1 holds the trust figure and word1 the foreign one.
                        mydatasource.InsertCommand = "INSERT INTO [poema150_Investment] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        mydatasource.InsertParameters.Add("mail1", TypeCode.Decimal, inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Decimal, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                        fnumber = fnumber + 1
                    Next
                Case "土洋同買外資"
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        Dim inp3 As String = row.Cells(3).Text
                        Dim inp4 As Integer = row.Cells(4).Text
                        Dim mydatasource As New SqlDataSource

                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        ' This option's SELECT lists 外資 before 投信, so mail1 receives the foreign
                        ' figure and word1 the trust figure.
                        mydatasource.InsertCommand = "INSERT INTO [poema150_Foreigner] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        mydatasource.InsertParameters.Add("mail1", TypeCode.Decimal, inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Decimal, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                        fnumber = fnumber + 1
                    Next
                Case "投信連買"
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        Dim inp3 As String = row.Cells(3).Text
                        Dim inp4 As Integer = row.Cells(4).Text
                        Dim mydatasource As New SqlDataSource

                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        ' Same cell layout as 土洋同買投信; only the destination table differs.
                        mydatasource.InsertCommand = "INSERT INTO [poema150_onlyInvestment] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        mydatasource.InsertParameters.Add("mail1", TypeCode.Decimal, inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Decimal, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                        fnumber = fnumber + 1
                    Next
                Case "外資連買"
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        Dim inp3 As String = row.Cells(3).Text
                        Dim inp4 As Integer = row.Cells(4).Text
                        Dim mydatasource As New SqlDataSource

                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        ' Same cell layout as 土洋同買外資; only the destination table differs.
                        mydatasource.InsertCommand = "INSERT INTO [poema150_onlyForeigner] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        mydatasource.InsertParameters.Add("mail1", TypeCode.Decimal, inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Decimal, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                        fnumber = fnumber + 1
                    Next
                Case "三大法人買賣超張數"
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        ' The rank is the row's position in the descending sum order, so rows with
                        ' sums 500, 300 and 100 get 1, 2 and 3. fnumber is turned into a string
                        ' here and converted back to Int32 by the typed parameter.
                        Dim inp3 As String = fnumber
                        Dim inp4 As Integer = date1
                        Dim mydatasource As New SqlDataSource

                        ' Writes to poem_wrtable in poem1_stock3, the same catalog this option
                        ' read from.
                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock3;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        mydatasource.InsertCommand = "INSERT INTO [poem_wrtable] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        ' The summed figure from cell 2 is added without a TypeCode, so it is
                        ' passed as the cell text with no conversion by the data source.
                        mydatasource.InsertParameters.Add("mail1", inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Int32, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                        fnumber = fnumber + 1
                    Next
                ' Same steps as 三大法人買賣超張數, except that it writes to poem1_stock9, the catalog this
                ' option read from.
                Case "投信持股比率"
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        Dim inp3 As String = fnumber
                        Dim inp4 As Integer = date1
                        Dim mydatasource As New SqlDataSource

                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock9;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        mydatasource.InsertCommand = "INSERT INTO [poem_wrtable] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        mydatasource.InsertParameters.Add("mail1", inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Int32, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                        fnumber = fnumber + 1
                    Next
                ' Same steps as 三大法人買賣超張數, except that it writes to poem1_stock10, the catalog
                ' this option read from.
                Case "外資持股比率"
                    For Each row As GridViewRow In GridView2.Rows
                        Dim inp1 As String = row.Cells(1).Text
                        Dim inp2 As String = row.Cells(2).Text
                        Dim inp3 As String = fnumber
                        Dim inp4 As Integer = date1
                        Dim mydatasource As New SqlDataSource

                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock10;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        mydatasource.InsertCommand = "INSERT INTO [poem_wrtable] ([name1], [mail1], [word1], [時間戳記]) VALUES (@name1, @mail1, @word1, @stamp)"
                        mydatasource.InsertParameters.Add("name1", inp1)
                        mydatasource.InsertParameters.Add("mail1", inp2)
                        mydatasource.InsertParameters.Add("word1", TypeCode.Int32, inp3)
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp4))
                        mydatasource.Insert()
                        fnumber = fnumber + 1
                    Next
                Case "四季紅"
                    For Each row As GridViewRow In GridView2.Rows
                        ' This layout starts at cell 0 because 識別碼 is kept. The implicit
                        ' conversions to Integer and Double throw on non-numeric text, and the
                        ' values are turned back into strings for the typed parameters.
                        Dim inp1 As Integer = row.Cells(0).Text
                        Dim inp2 As String = row.Cells(1).Text
                        Dim inp3 As Double = row.Cells(2).Text
                        Dim inp4 As Double = row.Cells(3).Text
                        Dim inp5 As Integer = date1
                        Dim mydatasource As New SqlDataSource

                        ' Results go to poema150_test in poem1_stock11, the catalog that also
                        ' receives the rows of the first five options.
                        mydatasource.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                        mydatasource.DataSourceMode = SqlDataSourceMode.DataSet
                        mydatasource.InsertCommand = "Insert into poema150_test(識別碼,股票名稱,[集中度五日],[集中度一日],日期) values(@id, @stockname, @five, @one, @stamp)"
                        mydatasource.InsertParameters.Add("id", TypeCode.Int32, CStr(inp1))
                        mydatasource.InsertParameters.Add("stockname", inp2)
                        mydatasource.InsertParameters.Add("five", TypeCode.Double, CStr(inp3))
                        mydatasource.InsertParameters.Add("one", TypeCode.Double, CStr(inp4))
                        mydatasource.InsertParameters.Add("stamp", TypeCode.Int32, CStr(inp5))
                        mydatasource.Insert()
                    Next
                Case Else
                    ' Reached for an unknown option after the query step, so nothing is written
                    ' for that pass.
                    Response.Write("請重新選取其他選項")
            End Select


            ' conn was only opened by Fill, which already closed it, so this leaves it closed. The
            ' adapter and dataset are released before the next date.
            conn.Close()
            sdr.Dispose()
            dst.Dispose()

        Next


        ' Written once, after all dates, and only if no pass threw.
        Response.Write("SQL:" & DropDownList2.Text & " 巳完成寫入")
    End Sub

End Class
