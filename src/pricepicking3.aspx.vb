Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.DataVisualization.Charting
Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' Page for searching stocks, filtering them on price, volume, indicators and institutional
''' trading, charting institutional buying and selling, and saving chosen stocks into watch lists.
''' Nearly every handler builds its own SQL, fills GridViewone or GridView3, and ends with the grid
''' made visible.
''' </summary>
Public Class pricepicking3
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only on the first request, so postbacks keep whatever values the user has changed
    ''' since.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Page_Load runs before the handler of whichever control caused the postback. Without this
        ' test, every postback would put the default name back into Session("名稱") and refill month
        ' and season before that handler ran. Button148 would then always search the default name,
        ' and the user's month and season edits would be overwritten.
        If Page.IsPostBack = False Then
            ' Default name used by chart titles and Button148 until a row is selected or Button3
            ' is clicked.
            Session("名稱") = "台積電"
            ' An empty GridViewincome or GridViewfinance leaves its box empty. Cells(1) is the
            ' second column.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            ' Right after season is read, 計算日期 fills 起日. 起日 is the @startday value for
            ' mymasterquery1, 投信, 外資 and their three table methods, so the institutional charts
            ' and tables depend on that call having run on the first request.
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
            計算日期()
        End If
    End Sub

    ''' <summary>
    ''' Keeps Session("名稱") in step with TextBox1. The chart queries read TextBox1, but the chart
    ''' titles read Session("名稱"), so a name typed without clicking this button gives a chart titled
    ''' with the previous name. 月份 and 季份 are not read in this class.
    ''' </summary>
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        ' The three boxes are only copied here; nothing is queried or drawn. The stored name shows
        ' up on the next chart title and in Button148's procedure call.
        Session("名稱") = TextBox1.Text
        ' Only the text is copied, so an empty month or season box stores an empty string, not
        ' Nothing.
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub


    ''' <summary>
    ''' Picking a row in GridView2 makes that stock current for the whole page. The handler copies
    ''' the name and code into TextBox1 and several session keys, points the link controls at the
    ''' stock, and redraws whichever institutional chart was last chosen. e.Cancel is never set, so
    ''' the grid goes on to complete the selection after this handler returns.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        ' During SelectedIndexChanging the grid still reports the previous row as SelectedRow.
        ' Setting SelectedIndex first makes SelectedRow below refer to the row just clicked.
        GridView2.SelectedIndex = e.NewSelectedIndex
        Dim a As Object
        ' Cells(1) must hold the stock name and Cells(2) the stock code. Every result bound to
        ' this grid has to keep that column order, because the lines below and Button126 read
        ' these two positions.
        a = GridView2.SelectedRow.Cells(1).Text '第一個欄位
        ' Cell text comes back as the grid rendered it. Bound values are HTML-encoded by default,
        ' and an empty cell reads back as "&nbsp;". Whatever is read here is what TextBox1, the
        ' name session keys and the chart queries then receive.
        TextBox1.Text = a
        ' e.NewSelectedIndex counts rows on the current page only. With page size 10, choosing the
        ' first row of the third page stores 0, not 20.
        Session("selectnumber") = e.NewSelectedIndex
        Dim linkstockchinese As String = ""
        Dim linkstock As String = "" '點選超連結所要帶入的股號
        ' Only the code is trimmed. The name from Cells(1) is used as it stands, so TextBox1 and
        ' the name session keys keep any spaces around it, while the URLs below get the bare code.
        linkstock = Trim(GridView2.SelectedRow.Cells(2).Text)
        linkstockchinese = GridView2.SelectedRow.Cells(1).Text
        ' Session("名稱") feeds the chart titles and Button148, and Session("stockname") feeds 秀圖
        ' and 表格資料. The other keys written here are not read in this class.
        Session("名稱") = GridView2.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text
        ' Each link below pairs a label built from the name with a URL built from the code. The
        ' code is appended with no URL encoding, so these links are well formed only for codes
        ' made of characters such as letters and digits.
        HyperLink41.Text = "點我看" & linkstockchinese & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & linkstock
        HyperLink42.Text = "點我看" & linkstockchinese & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & linkstock
        HyperLink44.Text = "點我看" & linkstockchinese & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & linkstock
        ' HyperLink44 and HyperLink45 show the same label text. Only the URL differs: the second
        ' adds a path segment after the code.
        HyperLink45.Text = "點我看" & linkstockchinese & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & linkstock & "/technical-chart"

        ' The eight report links differ only in the path before "?stockno=". Only income and
        ' gross3 add the stock name to their label; the other six keep fixed labels whichever
        ' stock is picked.
        income.Text = "每月營收" & linkstockchinese
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & linkstock
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & linkstock
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & linkstock
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & linkstock
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & linkstock
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & linkstock
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & linkstock
        gross3.Text = "淨利率" & linkstockchinese
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & linkstock
        Session("incomename") = linkstockchinese
        Session("incomeno") = linkstock
        ' Response.Write output goes out ahead of the page markup, so this message appears at the
        ' very top of the page.
        Response.Write("上方有超連結可看玩股網線型")

        ' The string "false" converts to the Boolean False. With scroll restoring off, the browser
        ' is not returned to its old position, and the Focus call at the end decides where the
        ' page lands.
        MaintainScrollPositionOnPostBack = ("false")
        ' Session("mykind") is set by 計算56, 計算57 and 計算58, so picking another stock redraws
        ' whichever chart was shown last. Those procedures filter on TextBox1.Text, which is why
        ' TextBox1 is filled above before this point. Until one of the three buttons has been
        ' clicked the value is Nothing, no case matches and nothing is redrawn.
        Dim mypk As Object = Session("mykind")
        ' The three labels must match, character for character, the strings stored by 計算56, 計算57
        ' and 計算58. If either side is renamed, picking a row quietly stops redrawing that chart
        ' and no error is raised.
        Select Case mypk
            Case "三大法人"
                ' Each chart procedure also refills GridView3 and rewrites chart1's title, so
                ' picking a row replaces the table under the chart as well as the plotted lines.
                mymasterquery1()
            Case "投信"
                投信()
            Case "外資"
                外資()
        End Select

        ' Focus is set even when no chart was redrawn, so every row selection lands the page on
        ' movetextbox.
        movetextbox.Focus()
    End Sub


    ''' <summary>
    ''' Saves the first topno1 rows of GridView2's current page into the watch-list table chosen in
    ''' DropDownList2, one parameterized insert per row. A completion message is written once the
    ''' loop ends.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        Dim stockname As String '這兩個是用來取值的
        Dim stockno As String
        Dim sqlc As String = ""
        ' The loop writes topno1 rows: topno1 = 10 writes rows 0 to 9, which is 10 stocks. Rows
        ' holds only the current page of GridView2, so a number above that page's row count
        ' stops at its last row. CInt throws on text that is not a number.
        For gg As Integer = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1
            ' Name and code are taken from Cells(1) and Cells(2), the same positions the
            ' row-selection handler reads. A result bound to GridView2 with other columns in those
            ' positions would be saved with the wrong values.
            stockname = CellValue(GridView2.Rows(gg).Cells(1)) '第一個欄位
            stockno = CellValue(GridView2.Rows(gg).Cells(2)) '第二欄字
            ' sqlc is cleared at the start of every pass, so a row never reuses the statement text
            ' built for the previous row.
            sqlc = ""

            ' The list values "0" to "29" choose the watch-list table. "0" maps to incomechar, and
            ' any other value n maps to incomecharn. Each table takes the columns 名稱 and 代號, and
            ' myselfselect later joins on 代號.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    sqlc = "INSERT INTO [incomechar](" & "[名稱]," & "[代號])"
                Case "1"
                    sqlc = "INSERT INTO [incomechar1](" & "[名稱],[代號])"
                Case "2"
                    sqlc = "INSERT INTO [incomechar2](" & "[名稱],[代號])"
                Case "3"
                    sqlc = "INSERT INTO [incomechar3](" & "[名稱],[代號])"
                Case "4"
                    sqlc = "INSERT INTO [incomechar4](" & "[名稱],[代號])"
                Case "5"
                    sqlc = "INSERT INTO [incomechar5](" & "[名稱],[代號])"
                Case "6"
                    sqlc = "INSERT INTO [incomechar6](" & "[名稱],[代號])"
                Case "7"
                    sqlc = "INSERT INTO [incomechar7](" & "[名稱],[代號])"
                Case "8"
                    sqlc = "INSERT INTO [incomechar8](" & "[名稱],[代號])"
                Case "9"
                    sqlc = "INSERT INTO [incomechar9](" & "[名稱],[代號])"
                Case "10"
                    sqlc = "INSERT INTO [incomechar10](" & "[名稱],[代號])"
                Case "11"
                    sqlc = "INSERT INTO [incomechar11](" & "[名稱],[代號])"
                Case "12"
                    sqlc = "INSERT INTO [incomechar12](" & "[名稱],[代號])"
                Case "13"
                    sqlc = "INSERT INTO [incomechar13](" & "[名稱],[代號])"
                Case "14"
                    sqlc = "INSERT INTO [incomechar14](" & "[名稱],[代號])"
                Case "15"
                    sqlc = "INSERT INTO [incomechar15](" & "[名稱],[代號])"
                Case "16"
                    sqlc = "INSERT INTO [incomechar16](" & "[名稱],[代號])"
                Case "17"
                    sqlc = "INSERT INTO [incomechar17](" & "[名稱],[代號])"
                Case "18"
                    sqlc = "INSERT INTO [incomechar18](" & "[名稱],[代號])"
                Case "19"
                    sqlc = "INSERT INTO [incomechar19](" & "[名稱],[代號])"
                Case "20"
                    sqlc = "INSERT INTO [incomechar20](" & "[名稱],[代號])"
                Case "21"
                    sqlc = "INSERT INTO [incomechar21](" & "[名稱],[代號])"
                Case "22"
                    sqlc = "INSERT INTO [incomechar22](" & "[名稱],[代號])"
                Case "23"
                    sqlc = "INSERT INTO [incomechar23](" & "[名稱],[代號])"
                Case "24"
                    sqlc = "INSERT INTO [incomechar24](" & "[名稱],[代號])"
                Case "25"
                    sqlc = "INSERT INTO [incomechar25](" & "[名稱],[代號])"
                Case "26"
                    sqlc = "INSERT INTO [incomechar26](" & "[名稱],[代號])"
                Case "27"
                    sqlc = "INSERT INTO [incomechar27](" & "[名稱],[代號])"
                Case "28"
                    sqlc = "INSERT INTO [incomechar28](" & "[名稱],[代號])"
                ' A new watch list needs a case here, the matching case in Button144 and a list
                ' item in DropDownList2. All three must agree on the value and on the table name.
                Case "29"
                    sqlc = "INSERT INTO [incomechar29](" & "[名稱],[代號])"
            End Select

            ' T-SQL accepts VALUES directly after the closing ")" of the column list without a
            ' space. Name and code go in as parameters, not as text in the statement.
            sqlc = sqlc & "VALUES (@stockname, @stockno)"
            ' Each row gets its own SqlDataSource and its own insert, with no transaction around
            ' the loop. Rows written before a failure stay in the table. Nothing checks whether a
            ' stock is already in the list, so saving it twice stores it twice.
            Dim SqlDataSource44 As New SqlDataSource
            ' The connect timeout here is 180 seconds. Elsewhere this class uses 15 seconds or the
            ' default.
            SqlDataSource44.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"


            ' DataSourceMode only governs Select. Insert sends the InsertCommand straight to the
            ' server and returns the affected row count, which is not used here.
            SqlDataSource44.DataSourceMode = SqlDataSourceMode.DataSet
            SqlDataSource44.InsertCommand = (sqlc)
            ' Both parameters are added by name, without "@", and hold the cell text as strings.
            ' SqlDataSource supplies the prefix when it builds the command, which matches
            ' @stockname and @stockno in sqlc.
            SqlDataSource44.InsertParameters.Add("stockname", stockname)
            SqlDataSource44.InsertParameters.Add("stockno", stockno)
            SqlDataSource44.Insert()
            ' Each pass disposes its own data source at the end, so no parameter or setting from
            ' one row can reach the next row's insert.
            SqlDataSource44.Dispose()


        Next

        ' DropDownList2.Text returns the selected value, so the message names the list by its
        ' number ("0" to "29"), not by the item text shown.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)

    End Sub

    ''' <summary>
    ''' Sets page size 10 on one grid and keeps paging on. Page size limits what the save buttons
    ''' can reach: Button126 and Button144 read only the rows of the current page, so at size 10 a
    ''' single click saves at most 10 stocks.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        ' 不顯示 picks the grid: checked acts on GridViewone, unchecked on GridView2. In the chart
        ' procedures the same box turns point labels on when checked.
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 10
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 10
        Else

            ' With 不顯示 unchecked, the setting goes to GridView2 instead, and GridViewone's page
            ' size is left as it was. The two grids never share one page size.
            GridView2.AllowPaging = True
            GridView2.PageSize = 10
            GridView2.AllowPaging = True
            GridView2.PageSize = 10
        End If
    End Sub

    ''' <summary>
    ''' Page size 3000 puts a result of up to 3000 rows on one page, so Button144 can save all of
    ''' them in one click. A result of 3001 rows still puts its last row on page two.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 3000
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 3000

        Else
            GridView2.AllowPaging = True
            GridView2.PageSize = 3000
            GridView2.AllowPaging = True
            GridView2.PageSize = 3000
        End If
    End Sub

    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric accepts decimals, which CInt rounds to the nearest integer with ties going to
        ' even. So "0.6" becomes 1 and passes, "0.5" becomes 0 and exits, and "2.5" becomes 2.
        ' OrElse stops CInt from running on text that is not numeric. Numeric text too large for
        ' Integer still makes CInt throw.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            ' Text that is not a number of at least 1 leaves the paging as it was.
            GridViewone.PageSize = CInt(TextBox11.Text)
            GridViewone.AllowPaging = True
            GridViewone.PageSize = CInt(TextBox11.Text)
        Else

            GridView2.AllowPaging = True
            GridView2.PageSize = CInt(TextBox11.Text)
            GridView2.AllowPaging = True
            GridView2.PageSize = CInt(TextBox11.Text)
        End If
    End Sub

    ''' <summary>
    ''' Plots the 1000張以上, 400張以上 and 20張以下 columns as Series1, Series2 and Series3. It reads
    ''' Session("stockname"), not TextBox1, so it follows the last row picked in either grid.
    ''' </summary>
    Sub 秀圖()
        ' This is the only procedure in the class that sets chart1.Visible. The three
        ' institutional chart procedures leave visibility as they find it.
        chart1.Visible = True
        ''*****************************
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        ' This chart and 表格資料 read the stockprice database. Every other query in the class uses
        ' stockchangedate, except Button149, which uses stockchange.
        Dim conn As New SqlConnection(sql_connstr_name)
        ' The three views are joined on code and 資料日期, so only dates present in all three appear.
        ' The X軸 numbering follows 自動編號, not the date.
        Dim strSql As String = "SELECT " &
                         "          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " &
                         "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " &
                         "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " &
                         "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf &
                         "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf &
                         "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
                         "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
                         "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
                         "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
                         "WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        ' The date bound is a literal in the SQL text, so unlike the institutional charts this
        ' chart does not follow 起日. Moving its start means editing both this query and the copy in
        ' 表格資料.
        Dim da As New SqlDataAdapter(strSql, conn)
        ' Convert.ToString gives an empty string when the session key is absent. The query still
        ' runs and compares 名稱 with '' instead of failing on a null parameter value.
        da.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))
        Dim ds As New DataSet
        ' Fill opens the closed connection itself and closes it again when it is done.
        da.Fill(ds, "名稱")

        '**************
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        ' Labels are always switched on here, whatever 不顯示 says. Only the institutional charts
        ' follow that box.
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        ' DataBind copies the rows into chart points during this call, so the plotted points stay
        ' when the DataSet goes out of scope at the end of the procedure.
        chart1.DataBind()

        ' Fill closes a connection that it opened itself, so this Close finds the connection
        ' already closed and changes nothing.
        conn.Close()

        表格資料()

    End Sub

    ''' <summary>
    ''' Shows the rows behind 秀圖's chart in GridView3, keyed on Session("stockname") as well. The
    ''' SQL is a separate copy of 秀圖's; the only textual difference is that ROW_NUMBER orders by the
    ''' qualified dbo.View_chart20.自動編號. Edits to the filter or the columns must go into both
    ''' copies, or the table and the chart disagree.
    ''' </summary>
    Public Sub 表格資料()
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        Dim strSql As String = "SELECT " &
                         "          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " &
                         "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " &
                         "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " &
                         "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
                         "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf &
                         "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
                         "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
                         "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
                         "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
                         "WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        ' GridView builds its rows during DataBind, so disposing the DataSet afterwards does not
        ' empty the grid.
        GridView3.DataSource = ds
        GridView3.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()

    End Sub


    ''' <summary>
    ''' Picks the start date for the institutional charts: the smallest 時間戳記 among the 105750 rows
    ''' of View_poem1_stock with the highest 識別碼. The value is written into 起日 by way of GridView4.
    ''' With fewer than 105750 rows, TOP returns them all and the minimum covers the whole view.
    ''' </summary>
    Public Sub 計算日期()
        Dim STRSQL As String = ""
        ' MIN without GROUP BY always returns exactly one row, even when nothing qualifies, so
        ' Rows(0) below exists. With no qualifying rows the value is NULL.
        STRSQL = "SELECT MIN(時間戳記) AS 三天 FROM" &
                 "(SELECT TOP (105750) 時間戳記 From dbo.View_poem1_stock Order By 識別碼 DESC) As line3"

        ' SqlDataSource22 is created in code and never added to the page. Its Select therefore
        ' runs at once, on the call below, not during the page's own data-binding stage.
        Dim SqlDataSource22 As New SqlDataSource
        SqlDataSource22.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"

        SqlDataSource22.SelectCommand = STRSQL
        ' DataSet mode is what makes Select return a DataView, which is the type the variable
        ' below is declared to hold.
        SqlDataSource22.DataSourceMode = SqlDataSourceMode.DataSet
        Dim myDataSrvIcon As System.Data.DataView
        myDataSrvIcon = SqlDataSource22.Select(New System.Web.UI.DataSourceSelectArguments)
        ' GridView4 only carries the value across. 起日 receives the cell text as the grid renders
        ' it, so @startday gets that rendered text rather than the raw column value.
        GridView4.DataSource = myDataSrvIcon
        GridView4.DataBind()
        SqlDataSource22.Dispose()
        起日.Text = GridView4.Rows(0).Cells(0).Text
    End Sub

    ''' <summary>
    ''' Draws the chart first, then records its kind for the row-selection handlers to redraw later.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        mymasterquery1()
        ' The kind is stored only after mymasterquery1 returns. An exception while drawing leaves
        ' Session("mykind") at its earlier value, and row selection keeps redrawing the previous
        ' kind.
        Session("mykind") = "三大法人"
    End Sub
    ''' <summary>
    ''' Draws the 三大法人 chart. Only SqlDataSource1's command, its parameters and the series mapping
    ''' are set here; no rows are fetched in this procedure.
    ''' </summary>
    Sub mymasterquery1()
        ' ROW_NUMBER over 日期 gives X values 1, 2, 3, … in date order, so missing dates leave no
        ' gaps on the x axis. The upper and lower limit columns come ready-made from 標準差資訊2法人;
        ' this page does no band arithmetic.
        SqlDataSource1.SelectCommand = "SELECT " &
                         "          標準差資訊2法人.自動編號, 標準差資訊2法人.名稱, 標準差資訊2法人.代號, threemasternumber.三大法人 as 三大法人, " &
                         "                            標準差資訊2法人.五十日三大法人 as 五十日三大法人平均, 標準差資訊2法人.三大法人STD, 標準差資訊2法人.三大法人上限 as 三大法人上限, " &
                         "                            標準差資訊2法人.三大法人下限 as 三大法人下限, 標準差資訊2法人.五十日投信, 標準差資訊2法人.投信STD, " &
                         "                            標準差資訊2法人.投信上限, 標準差資訊2法人.投信下限, 標準差資訊2法人.五十日外資, 標準差資訊2法人.外資STD, " &
                         "                            標準差資訊2法人.外資上限, 標準差資訊2法人.外資下限,  ROW_NUMBER() OVER (ORDER BY 標準差資訊2法人.日期) AS X軸" & vbCrLf &
                         "FROM              標準差資訊2法人 INNER JOIN" & vbCrLf &
                         "                            threemasternumber ON 標準差資訊2法人.代號 = threemasternumber.代號 AND " & vbCrLf &
                         "                            標準差資訊2法人.日期 = threemasternumber.日期" & vbCrLf & vbCrLf & vbCrLf &
                         "    WHERE          (標準差資訊2法人.日期 >=  @startday) AND (標準差資訊2法人.名稱 = @stockname)" & vbCrLf &
                         "     order by X軸 asc"
        ' 起日 goes in as text through the parameter's DefaultValue. SQL Server converts it for the
        ' >= comparison with 日期, so 起日 has to hold text that converts to that column's type.
        SetSelectParameter("startday", 起日.Text)
        ' The filter uses =, not LIKE, so TextBox1 must hold the full name exactly. A partial name
        ' that the search buttons accept finds rows there but draws an empty chart here.
        SetSelectParameter("stockname", TextBox1.Text)

        '**************
        chart1.Series("Series1").XValueMember = "X軸"
        ' Every YValueMembers name must match an AS alias in the SelectCommand above. Renaming an
        ' alias in only one of the two places breaks the binding.
        chart1.Series("Series1").YValueMembers = "三大法人"
        ' Series2 to Series4 read stored columns, the 50-day average and the stored limits, so
        ' those lines change only when 標準差資訊2法人 changes. Series1 is each day's own count from
        ' threemasternumber.
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "五十日三大法人平均"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "三大法人上限"
        ' Series4 and Title1 must exist on chart1; a name lookup for an element that is not there
        ' throws.
        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "三大法人下限"

        ' Checked shows a value label on every point of all four series; unchecked hides them.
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

        表格資料法人()
        ' The title reads Session("名稱") while the query reads TextBox1.Text. The two agree only
        ' when they were last set together, by a row selection or by Button3. The 1.5 in the text
        ' has to match whatever width the stored limits were built with.
        chart1.Titles("Title1").Text = Session("名稱") & " (三大法人買賣超張數 標準差1.5倍)"
        MaintainScrollPositionOnPostBack = ("false")
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Works whether or not the parameter already exists, from the markup or from an earlier call.
    ''' A missing one is added. An existing one only has its DefaultValue replaced, so the command
    ''' never ends up with two parameters of the same name.
    ''' </summary>
    Private Sub SetSelectParameter(ByVal name As String, ByVal value As String)
        ' The string indexer of SelectParameters returns Nothing when no parameter has that name,
        ' and that is the case this test detects.
        If SqlDataSource1.SelectParameters(name) Is Nothing Then
            ' The name has no "@". SqlDataSource adds the prefix when it builds the command, which
            ' gives @startday and @stockname as used in the SelectCommand.
            SqlDataSource1.SelectParameters.Add(name, value)
        Else
            ' A plain Parameter has no other source, so DefaultValue is exactly the value the
            ' query receives, sent as the string passed in.
            SqlDataSource1.SelectParameters(name).DefaultValue = value
        End If
    End Sub

    ''' <summary>
    ''' Table and column names cannot be passed as SQL parameters, so names taken from drop-down
    ''' values are bracketed here before they go into the command text. Each dot-separated part is
    ''' trimmed and bracketed on its own: "dbo.avggold" becomes "[dbo].[avggold]".
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        ' Convert.ToString turns Nothing into an empty string, which comes out as "[]". SQL Server
        ' rejects an empty bracketed name, so the query fails instead of running with no table or
        ' column.
        Dim parts As String() = Convert.ToString(name).Split("."c)
        For i As Integer = 0 To parts.Length - 1
            ' Spaces around each part are trimmed, so "dbo . avggold" also gives
            ' "[dbo].[avggold]". Spaces inside a part stay inside its brackets.
            Dim part As String = parts(i).Trim()
            ' A part that is already in brackets is unwrapped first and its doubled "]]" turned
            ' back into "]". So "[a]]b]" and "a]b" both come out as "[a]]b]", with no second layer
            ' of brackets.
            If part.Length >= 2 AndAlso part.StartsWith("[") AndAlso part.EndsWith("]") Then
                part = part.Substring(1, part.Length - 2).Replace("]]", "]")
            End If
            ' A "]" inside a name is doubled, which is how T-SQL escapes it inside a bracketed
            ' identifier.
            parts(i) = "[" & part.Replace("]", "]]") & "]"
        Next
        ' A single name with no dot, such as "incomechar3", yields one part and comes out as
        ' "[incomechar3]".
        Return String.Join(".", parts)
    End Function


    ''' <summary>
    ''' Joins 標準差資訊2 to basicinfo on code and date, so a date missing from either table drops out.
    ''' It filters on 起日 and TextBox1 like the institutional tables.
    ''' </summary>
    Public Sub 表格資料1()
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        Dim strSql As String = "SELECT " &
                         "          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, " &
                         "                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, " &
                         "                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, " &
                         "                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸" & vbCrLf &
                         "FROM              標準差資訊2 INNER JOIN" & vbCrLf &
                         "                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期" & vbCrLf &
                         "WHERE          (標準差資訊2.日期 >=  @startday) AND (標準差資訊2.名稱 = @stockname)" & vbCrLf &
                        "order by X軸 asc"
        Dim da As New SqlDataAdapter(strSql, conn)
        ' 起日 and TextBox1 are sent as text here, just as they are to SqlDataSource1 in the chart
        ' procedures, so the same box values select the same date range in this table.
        da.SelectCommand.Parameters.AddWithValue("@startday", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        ' GridView3 is given the whole DataSet and shows its first table. Fill created only one
        ' table here, so that is the query result.
        GridView3.DataSource = ds
        GridView3.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()

    End Sub

    ''' <summary>
    ''' Fills GridView3 with the same rows the chart draws. This SQL repeats the text given to
    ''' SqlDataSource1 in mymasterquery1, so an edit to one must be copied to the other, or the
    ''' table and the chart disagree.
    ''' </summary>
    Public Sub 表格資料法人()
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        Dim strSql As String = "SELECT " &
                         "          標準差資訊2法人.自動編號, 標準差資訊2法人.名稱, 標準差資訊2法人.代號, threemasternumber.三大法人 as 三大法人, " &
                         "                            標準差資訊2法人.五十日三大法人 as 五十日三大法人平均, 標準差資訊2法人.三大法人STD, 標準差資訊2法人.三大法人上限 as 三大法人上限, " &
                         "                            標準差資訊2法人.三大法人下限 as 三大法人下限, 標準差資訊2法人.五十日投信, 標準差資訊2法人.投信STD, " &
                         "                            標準差資訊2法人.投信上限, 標準差資訊2法人.投信下限, 標準差資訊2法人.五十日外資, 標準差資訊2法人.外資STD, " &
                         "                            標準差資訊2法人.外資上限, 標準差資訊2法人.外資下限,  ROW_NUMBER() OVER (ORDER BY 標準差資訊2法人.日期) AS X軸" & vbCrLf &
                         "FROM              標準差資訊2法人 INNER JOIN" & vbCrLf &
                         "                            threemasternumber ON 標準差資訊2法人.代號 = threemasternumber.代號 AND " & vbCrLf &
                         "                            標準差資訊2法人.日期 = threemasternumber.日期" & vbCrLf & vbCrLf & vbCrLf &
                         "    WHERE          (標準差資訊2法人.日期 >=  @startday) AND (標準差資訊2法人.名稱 = @stockname)" & vbCrLf &
                         "     order by X軸 asc"
        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.AddWithValue("@startday", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds1 As New DataSet
        ' Fill names this table 名稱1 instead of 名稱. The name only labels the table inside the
        ' DataSet and does not change what GridView3 shows.
        da.Fill(ds1, "名稱1")
        GridView3.DataSource = ds1
        GridView3.DataBind()
        conn.Close()
        da.Dispose()
        ds1.Dispose()

    End Sub

    ''' <summary>
    ''' Searches the trend table by name and shows the rise columns in GridViewone. Name and code
    ''' lead the select list, as in the other SELECT statements in this class that fill GridViewone,
    ''' which keeps them at the positions the selection handler reads.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        'trend

        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Matches the text anywhere in 名稱, and an empty box matches every row whose 名稱 is not
        ' NULL. AddWithValue with a String sends nvarchar, so the pattern is Unicode even where
        ' the '%' literal has no N prefix.
        Dim strSql As String = "SELECT [名稱], [代號], [一日成交價], [一日成交量], [一日漲幅], [三日漲幅], [五日漲幅], [十日漲幅], " &
                               "[二十日漲幅], [產業分類], [交易所分類], [股本億] FROM [trend] " &
                               "where 名稱 like '%' + @name + '%'"
        Dim da As New SqlDataAdapter(strSql, conn)
        ' Characters that LIKE treats specially, such as % or _, keep that meaning when typed into
        ' TextBox1, because the typed text becomes part of the pattern.
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        ' The grid is made visible only after the bind. If the query throws, the handler stops
        ' before this line and the grid keeps its earlier state.
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same steps as GridView2_SelectedIndexChanging, applied to GridViewone. Every query bound to
    ''' GridViewone therefore has to put the name in Cells(1) and the code in Cells(2).
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        GridViewone.SelectedIndex = e.NewSelectedIndex
        Dim a As Object
        a = GridViewone.SelectedRow.Cells(1).Text '第一個欄位
        TextBox1.Text = a
        Session("selectnumber") = e.NewSelectedIndex
        Dim linkstockchinese As String = ""
        Dim linkstock As String = "" '點選超連結所要帶入的股號
        linkstock = Trim(GridViewone.SelectedRow.Cells(2).Text)
        linkstockchinese = GridViewone.SelectedRow.Cells(1).Text
        ' Unlike the GridView2 handler, this one writes Session("名稱") after stockno and stockname.
        ' All three are set before the redraw below, so the chart title still names the newly
        ' picked stock.
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text
        Session("名稱") = GridViewone.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" & linkstockchinese & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & linkstock
        HyperLink42.Text = "點我看" & linkstockchinese & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & linkstock
        HyperLink44.Text = "點我看" & linkstockchinese & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & linkstock
        HyperLink45.Text = "點我看" & linkstockchinese & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & linkstock & "/technical-chart"

        income.Text = "每月營收" & linkstockchinese
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & linkstock
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & linkstock
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & linkstock
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & linkstock
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & linkstock
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & linkstock
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & linkstock
        gross3.Text = "淨利率" & linkstockchinese
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & linkstock
        Session("incomename") = linkstockchinese
        Session("incomeno") = linkstock
        Response.Write("上方有超連結可看玩股網線型")

        MaintainScrollPositionOnPostBack = ("false")


        ' Redraws the chart kind last chosen; see GridView2_SelectedIndexChanging.
        Dim mypk As Object = Session("mykind")
        Select Case mypk
            Case "三大法人"
                mymasterquery1()
            Case "投信"
                投信()
            Case "外資"
                外資()
        End Select

        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Searches by name across the joined indicator tables and views, and shows every match in
    ''' GridViewone. Rows sort by price-average crossings, then share capital, then MACD, all
    ''' descending.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' The RIGHT OUTER JOIN keeps every View_basicinfo stock that matches the name, even one
        ' with no avggold row. For such a stock the avggold columns are NULL, and so are those of
        ' every later LEFT JOIN, because they key on avggold.股票代號. DESC puts NULLs last, so these
        ' stocks sort to the end. DISTINCT drops repeated rows that the one-to-many joins can
        ' produce.
        Dim strSql As String = "SELECT DISTINCT " &
                         "                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, " &
                         "                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, " &
                         "                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, " &
                         "                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, " &
                         "                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, " &
                         "                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, " &
                         "                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, " &
                         "                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, " &
                         "                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, " &
                         "                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, " &
                         "                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, " &
                         "                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], " &
                         "                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, " &
                         "                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, " &
                         "                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, " &
                         "                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, " &
                         "                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, " &
                         "                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, " &
                         "                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, " &
                         "                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, " &
                         "                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期" & vbCrLf &
                         "FROM              dbo.avggold INNER JOIN" & vbCrLf &
                         "                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號" & vbCrLf &
                         "WHERE          (dbo.View_basicinfo.名稱 like N'%' + @name + '%')" & vbCrLf &
                         "ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"

        ' TOP (100) PERCENT returns every row. The row order in the result comes from the ORDER BY
        ' at the end, not from the TOP.
        Dim da As New SqlDataAdapter(strSql, conn)
        ' With SELECT DISTINCT, every ORDER BY column must also appear in the select list.
        ' 均價黃金交叉次數, 股本億 and macd all do, so a new sort column has to be added to the list as well.
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Lists the winnew rows whose industry or exchange classification contains kind.Text. Rows
    ''' sort by price crossings, then volume crossings, then 站均.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Reads the prepared winnew table and matches the text against either 產業分類 or 交易所分類.
        Dim strSql As String = "SELECT " &
                         "          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, " &
                         "                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, " &
                         "                            集中度60日, [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 合計三天, 合計五天, 合計十天, 合計二十天, " &
                         "                            合計預設, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, 一週庫存比率, 二週庫存比率, 三週庫存比率, " &
                         "                            四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 近五期增幅, " &
                         "                            近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, " &
                         "                            券資比黃金交叉次數, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, " &
                         "                            二十日漲幅, 四十日漲幅, 六十日漲幅, 產業分類, 交易所分類, 股本億, 日期" & vbCrLf &
                         "FROM              winnew" & vbCrLf &
                         "WHERE          (產業分類 like N'%' + @kind + '%') or (交易所分類 like N'%' + @kind + '%')" & vbCrLf &
                         "ORDER BY 均價黃金交叉次數 desc, 均量黃金交叉次數 desc, 站均 desc"
        Dim da As New SqlDataAdapter(strSql, conn)
        ' An empty kind.Text turns both patterns into '%%', so every row with at least one
        ' non-NULL classification is listed.
        da.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Filters all stocks on volume, MACD and the daily, weekly and monthly K values, then sorts by
    ''' the three columns chosen in mysort1 to mysort3.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' A comparison with NULL is never true, so the WHERE drops any stock without a day1macd or
        ' day1kd row, even though those tables are outer-joined. Because of SELECT DISTINCT, SQL
        ' Server requires the mysort1 to mysort3 values to name columns in the select list. A
        ' qualified value such as "dbo.day1macd.macd" also works, since QuoteIdentifier brackets
        ' each part.
        Dim strSql As String = "SELECT DISTINCT " &
                         "                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, " &
                         "                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, " &
                         "                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, " &
                         "                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, " &
                         "                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, " &
                         "                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, " &
                         "                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, " &
                         "                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, " &
                         "                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, " &
                         "                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, " &
                         "                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, " &
                         "                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], " &
                         "                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, " &
                         "                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, " &
                         "                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, " &
                         "                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, " &
                         "                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, " &
                         "                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, " &
                         "                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, " &
                         "                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, " &
                         "                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期" & vbCrLf &
                         "FROM              dbo.avggold INNER JOIN" & vbCrLf &
                         "                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號" & vbCrLf &
                         "WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @macd) AND (dbo.day1kd.k9  > @dayk) AND (dbo.day1kd.週k9  > @weekk) AND " & vbCrLf &
                        "                           (dbo.day1kd.月k9  > @monthk)" & vbCrLf &
                         "ORDER BY " & DescendingOnce(QuoteIdentifier(mysort1.SelectedValue), QuoteIdentifier(mysort2.SelectedValue), QuoteIdentifier(mysort3.SelectedValue))

        ' The ORDER BY is text built from the three list values, because column names cannot be
        ' sent as parameters. QuoteIdentifier brackets each value before it is handed to
        ' DescendingOnce, so the list values have to be real column names.
        Dim da As New SqlDataAdapter(strSql, conn)
        ' CDbl parses with the server's current culture and throws on blank or non-numeric text,
        ' so no query runs unless all five boxes hold numbers. 總量 is an inclusive floor; MACD and
        ' the three K values must be strictly greater.
        da.SelectCommand.Parameters.AddWithValue("@volume", CDbl(總量.Text))
        da.SelectCommand.Parameters.AddWithValue("@macd", CDbl(daymacd.Text))
        da.SelectCommand.Parameters.AddWithValue("@dayk", CDbl(daykd.Text))
        da.SelectCommand.Parameters.AddWithValue("@weekk", CDbl(weekkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@monthk", CDbl(monthkd.Text))
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Adds crossing-count floors and 集中度 thresholds to Button141's filter. All twelve numeric
    ''' boxes read below must hold numbers before any query runs.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Adds the crossing-count floors (inclusive) and 集中度 thresholds (strict) to Button141's
        ' filter. @chips60 is compared with the 5, 10, 20 and 60-day columns alike; only 集中度1日
        ' uses @chips1.
        Dim strSql As String = "SELECT DISTINCT " &
                         "                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, " &
                         "                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, " &
                         "                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, " &
                         "                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, " &
                         "                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, " &
                         "                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, " &
                         "                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, " &
                         "                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, " &
                         "                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, " &
                         "                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, " &
                         "                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, " &
                         "                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], " &
                         "                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, " &
                         "                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, " &
                         "                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, " &
                         "                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, " &
                         "                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, " &
                         "                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, " &
                         "                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, " &
                         "                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, " &
                         "                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期" & vbCrLf &
                         "FROM              dbo.avggold INNER JOIN" & vbCrLf &
                         "                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號" & vbCrLf &
                         "WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @macd) AND (dbo.day1kd.k9  > @dayk) AND (dbo.day1kd.週k9  > @weekk) AND " & vbCrLf &
                        "                           (dbo.day1kd.月k9  > @monthk) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)" & vbCrLf &
                         "                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threeinvest) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign) AND (dbo.View_chips5table.集中度1日 > @chips1) AND (dbo.View_chips5table.集中度5日  > @chips60) AND (dbo.View_chips5table.集中度10日  > @chips60) AND (dbo.View_chips5table.集中度20日  > @chips60) AND (dbo.View_chips5table.集中度60日  > @chips60)" & vbCrLf &
                         "ORDER BY " & DescendingOnce(QuoteIdentifier(mysort1.SelectedValue), QuoteIdentifier(mysort2.SelectedValue), QuoteIdentifier(mysort3.SelectedValue))

        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.AddWithValue("@volume", CDbl(總量.Text))
        da.SelectCommand.Parameters.AddWithValue("@macd", CDbl(daymacd.Text))
        da.SelectCommand.Parameters.AddWithValue("@dayk", CDbl(daykd.Text))
        da.SelectCommand.Parameters.AddWithValue("@weekk", CDbl(weekkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@monthk", CDbl(monthkd.Text))
        ' The crossing-count floors use >=, so entering 0 keeps stocks with no crossings. A stock
        ' with no avggold or avggold三大法人 row is still dropped, because its NULL count fails every
        ' comparison.
        da.SelectCommand.Parameters.AddWithValue("@crossprice", CDbl(crossprice.Text))
        da.SelectCommand.Parameters.AddWithValue("@crossamount", CDbl(crossamount.Text))
        da.SelectCommand.Parameters.AddWithValue("@three", CDbl(three.Text))
        da.SelectCommand.Parameters.AddWithValue("@threeinvest", CDbl(three投.Text))
        da.SelectCommand.Parameters.AddWithValue("@threeforeign", CDbl(three外.Text))
        ' 集中度1日 must be strictly greater than chips1, so a value exactly equal to the box is
        ' dropped. The same holds for chips60 against the four longer periods.
        da.SelectCommand.Parameters.AddWithValue("@chips1", CDbl(chips1.Text))
        ' One box sets the threshold for all four longer 集中度 periods.
        da.SelectCommand.Parameters.AddWithValue("@chips60", CDbl(chips60.Text))
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same as Button142 without the 集中度 conditions. It reads ten of Button142's twelve boxes;
    ''' chips1 and chips60 have no effect on this query.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Button142's filter without the 集中度 conditions, so stocks with no View_chips5table row
        ' can still pass.
        Dim strSql As String = "SELECT DISTINCT " &
                         "                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, " &
                         "                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, " &
                         "                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, " &
                         "                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, " &
                         "                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, " &
                         "                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, " &
                         "                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, " &
                         "                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, " &
                         "                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, " &
                         "                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, " &
                         "                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, " &
                         "                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], " &
                         "                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, " &
                         "                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, " &
                         "                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, " &
                         "                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, " &
                         "                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, " &
                         "                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, " &
                         "                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, " &
                         "                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, " &
                         "                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, " &
                         "                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, " &
                         "                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期" & vbCrLf &
                         "FROM              dbo.avggold INNER JOIN" & vbCrLf &
                         "                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN" & vbCrLf &
                         "                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號" & vbCrLf &
                         "WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @macd) AND (dbo.day1kd.k9  > @dayk) AND (dbo.day1kd.週k9  > @weekk) AND " & vbCrLf &
                        "                           (dbo.day1kd.月k9  > @monthk) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)" & vbCrLf &
                         "                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threeinvest) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign)" & vbCrLf &
                         "ORDER BY " & DescendingOnce(QuoteIdentifier(mysort1.SelectedValue), QuoteIdentifier(mysort2.SelectedValue), QuoteIdentifier(mysort3.SelectedValue))

        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.AddWithValue("@volume", CDbl(總量.Text))
        da.SelectCommand.Parameters.AddWithValue("@macd", CDbl(daymacd.Text))
        da.SelectCommand.Parameters.AddWithValue("@dayk", CDbl(daykd.Text))
        da.SelectCommand.Parameters.AddWithValue("@weekk", CDbl(weekkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@monthk", CDbl(monthkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@crossprice", CDbl(crossprice.Text))
        da.SelectCommand.Parameters.AddWithValue("@crossamount", CDbl(crossamount.Text))
        da.SelectCommand.Parameters.AddWithValue("@three", CDbl(three.Text))
        da.SelectCommand.Parameters.AddWithValue("@threeinvest", CDbl(three投.Text))
        da.SelectCommand.Parameters.AddWithValue("@threeforeign", CDbl(three外.Text))
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Saves the current page of GridViewone into the watch list chosen in DropDownList2. The table
    ''' choice, the column positions and the no-duplicate-check rule are the same as in Button126.
    ''' </summary>
    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click
        ' Only rows on GridViewone's current page are written. To save the whole result in one
        ' pass, first put it on a single page with Button88 (page size 3000) or Button93.
        For Each c1 As GridViewRow In GridViewone.Rows
            Dim stockname As String '這兩個是用來取值的
            Dim stockno As String
            stockname = CellValue(c1.Cells(1)) '第一個欄位
            stockno = CellValue(c1.Cells(2)) '第二欄字
            Dim sqlc As String = ""

            ' DropDownList2 is read on every pass, but its value cannot change within one request,
            ' so all rows go into the same table.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    sqlc = "INSERT INTO [incomechar](" & "[名稱]," & "[代號])"
                Case "1"
                    sqlc = "INSERT INTO [incomechar1](" & "[名稱],[代號])"
                Case "2"
                    sqlc = "INSERT INTO [incomechar2](" & "[名稱],[代號])"
                Case "3"
                    sqlc = "INSERT INTO [incomechar3](" & "[名稱],[代號])"
                Case "4"
                    sqlc = "INSERT INTO [incomechar4](" & "[名稱],[代號])"
                Case "5"
                    sqlc = "INSERT INTO [incomechar5](" & "[名稱],[代號])"
                Case "6"
                    sqlc = "INSERT INTO [incomechar6](" & "[名稱],[代號])"
                Case "7"
                    sqlc = "INSERT INTO [incomechar7](" & "[名稱],[代號])"
                Case "8"
                    sqlc = "INSERT INTO [incomechar8](" & "[名稱],[代號])"
                Case "9"
                    sqlc = "INSERT INTO [incomechar9](" & "[名稱],[代號])"
                Case "10"
                    sqlc = "INSERT INTO [incomechar10](" & "[名稱],[代號])"
                Case "11"
                    sqlc = "INSERT INTO [incomechar11](" & "[名稱],[代號])"
                Case "12"
                    sqlc = "INSERT INTO [incomechar12](" & "[名稱],[代號])"
                Case "13"
                    sqlc = "INSERT INTO [incomechar13](" & "[名稱],[代號])"
                Case "14"
                    sqlc = "INSERT INTO [incomechar14](" & "[名稱],[代號])"
                Case "15"
                    sqlc = "INSERT INTO [incomechar15](" & "[名稱],[代號])"
                Case "16"
                    sqlc = "INSERT INTO [incomechar16](" & "[名稱],[代號])"
                Case "17"
                    sqlc = "INSERT INTO [incomechar17](" & "[名稱],[代號])"
                Case "18"
                    sqlc = "INSERT INTO [incomechar18](" & "[名稱],[代號])"
                Case "19"
                    sqlc = "INSERT INTO [incomechar19](" & "[名稱],[代號])"
                Case "20"
                    sqlc = "INSERT INTO [incomechar20](" & "[名稱],[代號])"
                Case "21"
                    sqlc = "INSERT INTO [incomechar21](" & "[名稱],[代號])"
                Case "22"
                    sqlc = "INSERT INTO [incomechar22](" & "[名稱],[代號])"
                Case "23"
                    sqlc = "INSERT INTO [incomechar23](" & "[名稱],[代號])"
                Case "24"
                    sqlc = "INSERT INTO [incomechar24](" & "[名稱],[代號])"
                Case "25"
                    sqlc = "INSERT INTO [incomechar25](" & "[名稱],[代號])"
                Case "26"
                    sqlc = "INSERT INTO [incomechar26](" & "[名稱],[代號])"
                Case "27"
                    sqlc = "INSERT INTO [incomechar27](" & "[名稱],[代號])"
                Case "28"
                    sqlc = "INSERT INTO [incomechar28](" & "[名稱],[代號])"
                Case "29"
                    sqlc = "INSERT INTO [incomechar29](" & "[名稱],[代號])"
            End Select

            sqlc = sqlc & "VALUES (@stockname, @stockno)"
            Dim SqlDataSource44 As New SqlDataSource
            SqlDataSource44.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"


            SqlDataSource44.DataSourceMode = SqlDataSourceMode.DataSet
            SqlDataSource44.InsertCommand = (sqlc)
            SqlDataSource44.InsertParameters.Add("stockname", stockname)
            SqlDataSource44.InsertParameters.Add("stockno", stockno)
            SqlDataSource44.Insert()
            SqlDataSource44.Dispose()
        Next

        ' The message is written only after the last insert, because an exception from any insert
        ' ends the handler before this line.
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub




    ''' <summary>
    ''' A name search like Button138's, but over price data joined with avggold's crossing counts.
    ''' There is no ORDER BY, so TOP (100) PERCENT returns the rows in no guaranteed order.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Matches the name anywhere in 名稱. The INNER JOIN keeps only stocks that have both price
        ' data and avggold counts.
        Dim strSql As String = "SELECT " &
                         "          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, " &
                         "                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, " &
                         "                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, " &
                         "                            dbo.avggold.日期" & vbCrLf &
                         "FROM              dbo.View_stockchange INNER JOIN" & vbCrLf &
                         "                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 " &
                         " where 名稱 like '%' + @name + '%'"

        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Matches the text against either classification. Results sort by price crossings, then
        ' volume crossings.
        Dim strSql As String = "SELECT " &
                         "          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, " &
                         "                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, " &
                         "                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, " &
                         "                            dbo.avggold.日期" & vbCrLf &
                         "FROM              dbo.View_stockchange INNER JOIN" & vbCrLf &
                         "                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號" & vbCrLf &
                         "WHERE          (dbo.avggold.產業分類 like N'%' + @kind + '%') or (dbo.avggold.交易所分類 like N'%' + @kind + '%')" & vbCrLf &
                         "ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"

        Dim da As New SqlDataAdapter(strSql, conn)
        ' The same kind box drives Button140. This version takes prices from View_stockchange and
        ' returns fewer columns.
        da.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' A batch whose first statement is a bare procedure name runs that procedure, so no EXEC
        ' is needed while CommandType stays Text.
        Dim strSql As String = "sp_readwin_only_price"
        ' No parameters are sent; the procedure alone decides the rows and columns, and
        ' GridViewone shows whatever comes back. If it returns several result sets, Fill stores
        ' each one as its own table (名稱, 名稱1, …) and the grid shows only the first.
        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub



    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Takes the name from Session("名稱"), so it follows the last row selected or Button3, not
        ' what is currently typed in TextBox1.
        Dim strSql As String = "EXEC sp_readwin_one @name"
        Dim da As New SqlDataAdapter(strSql, conn)
        ' Session("名稱") is set on the page's first request, so the procedure gets the default name
        ' until a row is picked or Button3 is clicked. An absent key would arrive as an empty
        ' string, not NULL.
        da.SelectCommand.Parameters.AddWithValue("@name", Convert.ToString(Session("名稱")))
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchange;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Same bare-procedure form, here with positional arguments. This one connects to
        ' stockchange, not stockchangedate.
        Dim strSql As String = "sp_fourseason_oneday1 0 ,0 ,1000"
        ' The three numbers are fixed in the command text and no control supplies them, so
        ' changing them means editing this string.
        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' The average is ROUND(SUM(成交價) / COUNT(代號), 2); 9 rows summing 456.3 give 50.7. HAVING
        ' keeps only stocks with fewer than 10 rows in View_line10, fewest first.
        Dim strSql As String = "SELECT " &
                         "          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數" & vbCrLf &
                         "FROM              View_line10" & vbCrLf &
                         "GROUP BY   代號, 名稱" & vbCrLf &
                         "HAVING           (COUNT(代號) < 10)" & vbCrLf &
                         "ORDER BY   個數"
        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Lists only stocks that appear more than once in View_計算均價站上個數1, most often first.
        Dim strSql As String = "SELECT " &
                         "          股票名稱, 股票代號, COUNT(股票代號) AS 次數" & vbCrLf &
                         "FROM              View_計算均價站上個數1" & vbCrLf &
                         "GROUP BY   股票代號, 股票名稱" & vbCrLf &
                         "HAVING           (COUNT(股票代號) > 1)" & vbCrLf &
                         "ORDER BY   COUNT(股票代號) DESC"

        ' Each row of the view counts once for its stock: a stock with 3 rows shows 次數 3, and a
        ' stock with a single row is left out by the HAVING test.
        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' SIGN(ROUND(price − average, 2)) gives 1 above, −1 below and 0 when the gap rounds to
        ' zero. For example, 100.5 against 100 gives 1, and 100.004 against 100 gives 0. A NULL
        ' average gives NULL.
        Dim strSql As String = "SELECT DISTINCT " &
                         "                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) " &
                         "                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, " &
                         "                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, " &
                         "                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, " &
                         "                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, " &
                         "                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, " &
                         "                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期" & vbCrLf &
                         "FROM              linedaytotol" & vbCrLf &
                         "WHERE          (股票名稱 like N'%' + @name + '%')"
        Dim da As New SqlDataAdapter(strSql, conn)
        ' Unlike the name searches of Button138 and Button145, this reads linedaytotol and shows a
        ' 1, 0 or −1 flag beside each moving average. DISTINCT drops rows that repeat every
        ' selected value.
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' The postback itself refreshes the page; this only turns off scroll restoring and moves focus
    ''' to movetextbox.
    ''' </summary>
    Protected Sub Button154_Click(sender As Object, e As EventArgs) Handles Button154.Click
        MaintainScrollPositionOnPostBack = ("false")
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Same as Button154.
    ''' </summary>
    Protected Sub Button153_Click(sender As Object, e As EventArgs) Handles Button153.Click

        MaintainScrollPositionOnPostBack = ("false")
        movetextbox.Focus()
    End Sub








    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        投信()
        ' "投信" must match the Case label in both row-selection handlers, or picking a row no
        ' longer redraws this chart.
        Session("mykind") = "投信"
    End Sub


    ''' <summary>
    ''' The 投信 version of mymasterquery1, with its own aliases and legend texts.
    ''' </summary>
    Sub 投信()

        ' The aliases 投信, 五十日投信平均, 投信上限 and 投信下限 exist for the series mapping below. The 三大法人 and
        ' 外資 band columns are returned as well but are not plotted.
        SqlDataSource1.SelectCommand = "Select 標準差資訊2法人.自動編號, 標準差資訊2法人.名稱, 標準差資訊2法人.代號, threemasternumber.投信 as 投信, " & vbCrLf &
                                       "                                    標準差資訊2法人.五十日三大法人, 標準差資訊2法人.三大法人STD, 標準差資訊2法人.三大法人上限," & vbCrLf &
                                       "                                    標準差資訊2法人.三大法人下限, 標準差資訊2法人.五十日投信 as 五十日投信平均, 標準差資訊2法人.投信STD," & vbCrLf &
                                       "                                    標準差資訊2法人.投信上限 as 投信上限, 標準差資訊2法人.投信下限 as 投信下限, 標準差資訊2法人.五十日外資, 標準差資訊2法人.外資STD," & vbCrLf &
                                       "                                    標準差資訊2法人.外資上限, 標準差資訊2法人.外資下限,  ROW_NUMBER() OVER (ORDER BY 標準差資訊2法人.日期) AS X軸" & vbCrLf &
                                       "From 標準差資訊2法人 INNER Join" & vbCrLf &
                                       "                                    threemasternumber On 標準差資訊2法人.代號 = threemasternumber.代號 And" & vbCrLf &
                                       "                                    標準差資訊2法人.日期 = threemasternumber.日期" & vbCrLf & vbCrLf & vbCrLf &
                                       "    WHERE          (標準差資訊2法人.日期 >=  @startday) AND (標準差資訊2法人.名稱 = @stockname)" & vbCrLf &
                                       "     order by X軸 asc"
        ' These calls update the same two SqlDataSource1 parameters that mymasterquery1 and 外資
        ' use, so after any chart is drawn they hold the last 起日 and name passed in.
        SetSelectParameter("startday", 起日.Text)
        SetSelectParameter("stockname", TextBox1.Text)

        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "投信"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "五十日投信平均"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "投信上限"
        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "投信下限"
        ' Legend texts are set here, so they stay on the chart until some other procedure sets
        ' them again.
        chart1.Series("Series1").LegendText = "投信"
        chart1.Series("Series2").LegendText = "五十日投信平均"
        chart1.Series("Series3").LegendText = "投信上限"
        chart1.Series("Series4").LegendText = "投信下限"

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

        表格資料投信()
        chart1.Titles("Title1").Text = Session("名稱") & " 投信買賣超張數 標準差1.5倍"
        MaintainScrollPositionOnPostBack = ("false")
        movetextbox.Focus()
    End Sub


    ''' <summary>
    ''' Fills GridView3 with the same rows the 投信 chart draws. This SQL repeats the text in 投信, so
    ''' edits must be made in both places.
    ''' </summary>
    Public Sub 表格資料投信()
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        Dim strSql As String = "Select 標準差資訊2法人.自動編號, 標準差資訊2法人.名稱, 標準差資訊2法人.代號, threemasternumber.投信 as 投信, " & vbCrLf &
                                       "                                    標準差資訊2法人.五十日三大法人, 標準差資訊2法人.三大法人STD, 標準差資訊2法人.三大法人上限," & vbCrLf &
                                       "                                    標準差資訊2法人.三大法人下限, 標準差資訊2法人.五十日投信 as 五十日投信平均, 標準差資訊2法人.投信STD," & vbCrLf &
                                       "                                    標準差資訊2法人.投信上限 as 投信上限, 標準差資訊2法人.投信下限 as 投信下限, 標準差資訊2法人.五十日外資, 標準差資訊2法人.外資STD," & vbCrLf &
                                       "                                    標準差資訊2法人.外資上限, 標準差資訊2法人.外資下限,  ROW_NUMBER() OVER (ORDER BY 標準差資訊2法人.日期) AS X軸" & vbCrLf &
                                       "From 標準差資訊2法人 INNER Join" & vbCrLf &
                                       "                                    threemasternumber On 標準差資訊2法人.代號 = threemasternumber.代號 And" & vbCrLf &
                                       "                                    標準差資訊2法人.日期 = threemasternumber.日期" & vbCrLf & vbCrLf & vbCrLf &
                                       "    WHERE          (標準差資訊2法人.日期 >=  @startday) AND (標準差資訊2法人.名稱 = @stockname)" & vbCrLf &
                                       "     order by X軸 asc"
        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.AddWithValue("@startday", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the 外資 chart, then records "外資", so that picking a row in either grid redraws the same
    ''' chart for the newly chosen stock.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        外資()
        Session("mykind") = "外資"
    End Sub


    ''' <summary>
    ''' The 外資 version of mymasterquery1, with its own aliases and legend texts.
    ''' </summary>
    Sub 外資()
        SqlDataSource1.SelectCommand = "SELECT " &
                          "          標準差資訊2法人.自動編號, 標準差資訊2法人.名稱, 標準差資訊2法人.代號, threemasternumber.外資 as 外資, " &
                          "                            標準差資訊2法人.五十日外資 as 五十日外資平均, 標準差資訊2法人.外資STD, 標準差資訊2法人.外資上限 as 外資上限, 標準差資訊2法人.外資下限 as 外資下限, " &
                          "                            標準差資訊2法人.五十日三大法人, 標準差資訊2法人.三大法人STD, 標準差資訊2法人.三大法人上限, " &
                          "                            標準差資訊2法人.三大法人下限, 標準差資訊2法人.五十日投信, 標準差資訊2法人.投信STD, " &
                          "                            標準差資訊2法人.投信上限, 標準差資訊2法人.投信下限, ROW_NUMBER() OVER (ORDER BY 標準差資訊2法人.日期) AS X軸" & vbCrLf &
                         "FROM              標準差資訊2法人 INNER JOIN" & vbCrLf &
                         "                            threemasternumber ON 標準差資訊2法人.代號 = threemasternumber.代號 AND " & vbCrLf &
                         "                            標準差資訊2法人.日期 = threemasternumber.日期" & vbCrLf & vbCrLf & vbCrLf &
                         "    WHERE          (標準差資訊2法人.日期 >=  @startday) AND (標準差資訊2法人.名稱 = @stockname)" & vbCrLf &
                         "     order by X軸 asc"
        SetSelectParameter("startday", 起日.Text)
        SetSelectParameter("stockname", TextBox1.Text)

        ''*****************************
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "外資"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "五十日外資平均"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "外資上限"
        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "外資下限"
        chart1.Series("Series1").LegendText = "外資"
        chart1.Series("Series2").LegendText = "五十日外資平均"
        chart1.Series("Series3").LegendText = "外資上限"
        chart1.Series("Series4").LegendText = "外資下限"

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

        表格資料外資()
        chart1.Titles("Title1").Text = Session("名稱") & " 外資買賣超張數 標準差1.5倍"
        MaintainScrollPositionOnPostBack = ("false")
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Fills GridView3 with the same rows the 外資 chart draws. This SQL repeats the text in 外資, so
    ''' edits must be made in both places.
    ''' </summary>
    Public Sub 表格資料外資()
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        Dim strSql As String = "SELECT " &
                        "          標準差資訊2法人.自動編號, 標準差資訊2法人.名稱, 標準差資訊2法人.代號, threemasternumber.外資 as 外資, " &
                        "                            標準差資訊2法人.五十日外資 as 五十日外資平均, 標準差資訊2法人.外資STD, 標準差資訊2法人.外資上限 as 外資上限, 標準差資訊2法人.外資下限 as 外資下限, " &
                        "                            標準差資訊2法人.五十日三大法人, 標準差資訊2法人.三大法人STD, 標準差資訊2法人.三大法人上限, " &
                        "                            標準差資訊2法人.三大法人下限, 標準差資訊2法人.五十日投信, 標準差資訊2法人.投信STD, " &
                        "                            標準差資訊2法人.投信上限, 標準差資訊2法人.投信下限, ROW_NUMBER() OVER (ORDER BY 標準差資訊2法人.日期) AS X軸" & vbCrLf &
                        "FROM              標準差資訊2法人 INNER JOIN" & vbCrLf &
                        "                            threemasternumber ON 標準差資訊2法人.代號 = threemasternumber.代號 AND " & vbCrLf &
                        "                            標準差資訊2法人.日期 = threemasternumber.日期" & vbCrLf & vbCrLf & vbCrLf &
                        "    WHERE          (標準差資訊2法人.日期 >=  @startday) AND (標準差資訊2法人.名稱 = @stockname)" & vbCrLf &
                        "     order by X軸 asc"
        Dim da As New SqlDataAdapter(strSql, conn)
        da.SelectCommand.Parameters.AddWithValue("@startday", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Lists the winnewdatechange rows whose 總量 is at least the 總量 box. They are ranked by the
    ''' four-period price-average total, with 流水號 as the displayed rank.
    ''' </summary>
    Protected Sub Button155_Click(sender As Object, e As EventArgs) Handles Button155.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' 流水號 uses the same ordering as the final ORDER BY, so it is the rank as displayed: 1, 2,
        ' 3, … Ties still get distinct numbers, in no fixed order.
        Dim strSql As String = "SELECT " &
                       "          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, " &
                       "                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均價合計 desc) AS 流水號" & vbCrLf &
                       "FROM              winnewdatechange" & vbCrLf &
                       "WHERE          (總量 >= @volume)" & vbCrLf &
                       "ORDER BY   近4期均價合計 DESC"
        Dim da As New SqlDataAdapter(strSql, conn)
        ' Inclusive floor on 總量; CDbl throws on blank or non-numeric text.
        da.SelectCommand.Parameters.AddWithValue("@volume", CDbl(總量.Text))
        Dim ds As New DataSet

        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button156_Click(sender As Object, e As EventArgs) Handles Button156.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Same as Button155, but ranked and sorted by 近4期均量合計.
        Dim strSql As String = "SELECT " &
                        "          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, " &
                        "                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均量合計 desc) AS 流水號" & vbCrLf &
                        "FROM              winnewdatechange" & vbCrLf &
                        "WHERE          (總量 >= @volume)" & vbCrLf &
                        "ORDER BY   近4期均量合計 DESC"
        Dim da As New SqlDataAdapter(strSql, conn)
        ' The same 總量 box also sets the volume floor for Button141, Button142, Button143 and
        ' Button155, so one entry serves all of these searches.
        da.SelectCommand.Parameters.AddWithValue("@volume", CDbl(總量.Text))
        Dim ds As New DataSet

        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button157_Click(sender As Object, e As EventArgs) Handles Button157.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Each 近4期 total adds four step differences, which cancel down to day1 minus day5. Counts
        ' 10, 8, 7, 7, 4 give steps 2, 1, 0, 3 and a total of 6 = 10 − 4. A NULL in any of the
        ' five makes the total NULL, and DESC sorts it last. The INNER JOIN chain keeps a stock
        ' only if it is in all five day views and in View_stockchange.
        Dim strSql As String = "SELECT " &
                         "          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, " &
                         "                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, " &
                         "                            dbo.View_stockchange.總量, " &
                         "                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) " &
                         "                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, " &
                         "                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, " &
                         "                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, " &
                         "                            dbo.View_day1winnew.日期, " &
                         "                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, " &
                         "                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, " &
                         "                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, " &
                         "                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, " &
                         "                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, " &
                         "                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, " &
                         "                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, " &
                         "                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, " &
                         "                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, " &
                         "                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, " &
                         "                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, " &
                         "                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信" & vbCrLf &
                         "FROM              dbo.View_day1winnew INNER JOIN" & vbCrLf &
                         "                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號" & vbCrLf &
                         "ORDER BY   近4期三大法人合計 DESC, 近4期外資合計 DESC, 近4期投信合計 DESC"

        ' The ORDER BY names the select-list aliases directly, which SQL Server allows here
        ' because there is no DISTINCT. Button157, Button158 and Button159 differ only in the
        ' priority of the three totals.
        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button158_Click(sender As Object, e As EventArgs) Handles Button158.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Same query as Button157; only the ORDER BY priority differs, with the 外資 total first.
        Dim strSql As String = "SELECT " &
                         "          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, " &
                         "                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, " &
                         "                            dbo.View_stockchange.總量, " &
                         "                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) " &
                         "                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, " &
                         "                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, " &
                         "                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, " &
                         "                            dbo.View_day1winnew.日期, " &
                         "                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, " &
                         "                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, " &
                         "                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, " &
                         "                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, " &
                         "                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, " &
                         "                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, " &
                         "                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, " &
                         "                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, " &
                         "                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, " &
                         "                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, " &
                         "                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, " &
                         "                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信" & vbCrLf &
                         "FROM              dbo.View_day1winnew INNER JOIN" & vbCrLf &
                         "                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號" & vbCrLf &
                         "ORDER BY   近4期外資合計 DESC, 近4期三大法人合計 DESC,  近4期投信合計 DESC"

        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button159_Click(sender As Object, e As EventArgs) Handles Button159.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' Same query as Button157; only the ORDER BY priority differs, with the 投信 total first.
        Dim strSql As String = "SELECT " &
                         "          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, " &
                         "                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, " &
                         "                            dbo.View_stockchange.總量, " &
                         "                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) " &
                         "                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, " &
                         "                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) " &
                         "                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) " &
                         "                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) " &
                         "                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, " &
                         "                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, " &
                         "                            dbo.View_day1winnew.日期, " &
                         "                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, " &
                         "                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, " &
                         "                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, " &
                         "                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, " &
                         "                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, " &
                         "                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, " &
                         "                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, " &
                         "                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, " &
                         "                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, " &
                         "                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, " &
                         "                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, " &
                         "                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信" & vbCrLf &
                         "FROM              dbo.View_day1winnew INNER JOIN" & vbCrLf &
                         "                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN" & vbCrLf &
                         "                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號" & vbCrLf &
                         "ORDER BY   近4期投信合計 DESC, 近4期三大法人合計 DESC,  近4期外資合計 DESC"

        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the winnew indicator rows for the stocks saved in the watch list chosen in
    ''' DropDownList3. Rows sort by price crossings, then volume crossings, then MACD.
    ''' </summary>
    Protected Sub myselfselect_Click(sender As Object, e As EventArgs) Handles myselfselect.Click
        Dim sql_connstr_name As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(sql_connstr_name)
        ' DropDownList3's value names the watch-list table, which QuoteIdentifier brackets. That
        ' table needs a 代號 column, as the incomechar tables written by Button126 and Button144
        ' have. There is no DISTINCT, so a stock saved twice in the list shows twice. The select
        ' list is unqualified, so none of its column names may also exist in the watch-list table.
        Dim strSql As String = "SELECT " &
                         "          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, " &
                         "                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, " &
                         "                            集中度60日, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], " &
                         "                            [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, " &
                         "                            合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 一週庫存比率, 二週庫存比率, " &
                         "                            三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, " &
                         "                            近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, " &
                         "                            券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期" & vbCrLf &
                         "FROM              winnew as a1 " &
                         " INNER JOIN " & QuoteIdentifier(DropDownList3.SelectedValue) & " as a2 ON a1.股票代號 = a2.代號" & vbCrLf &
                         "ORDER BY   a1.均價黃金交叉次數 DESC, a1.均量黃金交叉次數 DESC, a1.macd DESC"
        ' A watch list with no rows gives an empty grid, which is still made visible below.
        Dim da As New SqlDataAdapter(strSql, conn)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
