' Web Forms code-behind for a stock page. Selecting a row in GridView2 stores that stock's name
' and code in Session, copies the name into TextBox1, and points a set of hyperlinks at external
' chart and report pages for that code. Button126 inserts the name and code of the first rows on
' GridView2's current page into one of thirty tables picked by DropDownList2. 秀圖 and the 計算
' handlers query SQL Server views of holding ratios for one stock name, number the rows as X軸 and
' bind them to chart1's series; the three-series ones also fill GridView3 through 表格資料 or 表格資料1.
' 秀圖 and 表格資料 take the name from Session("stockname") and a fixed date bound, while the 計算
' handlers take it from TextBox1 and the start date from 起日, so selecting a row first gives both
' paths the same name.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.DataVisualization.Charting
Imports System.Data.SqlClient


Public Class goldencross1info
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs only on the first request, so after a postback month and season keep whatever the
        ' user typed or what was copied in then, and those are the values Button3 saves.
        If Not Page.IsPostBack Then

            ' An empty GridViewincome or GridViewfinance leaves its box empty.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text

        End If

    End Sub

    ''' <summary>
    ''' Saves TextBox1, month and season into Session under 名稱, 月份 and 季份 so they outlive this
    ''' request; TextBox1 holds the name copied by the last GridView2 selection unless the user
    ''' edited it.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        Dim num1 As Object
        Dim name As String = ""
        Dim no_number As String = ""
        ' The new index must be assigned first because SelectedRow still refers to the previous
        ' selection during SelectedIndexChanging; without it every value below would describe the
        ' old stock, and on the first selection SelectedRow would be Nothing.
        GridView2.SelectedIndex = e.NewSelectedIndex

        num1 = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = num1
        ' NewSelectedIndex counts rows within GridView2's current page, so with PageSize 10 the
        ' third row of page 2 is stored as 2, not 12.
        Session("selectnumber") = e.NewSelectedIndex

        ' Cell 2 holds the stock code and cell 1 the name; the code is trimmed because it is
        ' appended to every URL below, while the name is used as shown.
        no_number = Trim(GridView2.SelectedRow.Cells(2).Text)
        name = GridView2.SelectedRow.Cells(1).Text


        ' stockname is the key that 秀圖 and 表格資料 read back as their @name filter, so selecting a
        ' row is what decides which stock those two show.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text

        ' Each link's text embeds the name and its URL ends with the trimmed code; for code 1234,
        ' HyperLink44's URL ends in 1234 and HyperLink45's in 1234/technical-chart.
        HyperLink41.Text = "點我看" + name + "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & no_number

        HyperLink42.Text = "點我看" + name + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & no_number

        HyperLink44.Text = "點我看" + name + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & no_number

        HyperLink45.Text = "點我看" + name + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & no_number & "/technical-chart"

        ' The eight report links share one query-string pattern and differ only in the report
        ' path; only income and gross3 also put the name in their display text.
        income.Text = "每月營收" + name
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & no_number

        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & no_number

        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & no_number

        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & no_number

        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & no_number

        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & no_number

        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & no_number

        gross3.Text = "淨利率" + name
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & no_number

        Session("incomename") = name
        Session("incomeno") = no_number


        ' Response.Write output is sent ahead of the rendered page markup, so this message appears
        ' above the form.
        Response.Write("上方有超連結可看玩股網線型")

    End Sub

    ''' <summary>
    ''' For each of the first topno1 rows on GridView2's current page, inserts that row's name and
    ''' code into the table chosen by DropDownList2, using one SqlDataSource and one INSERT per row.
    ''' The inserts are independent, so if one throws, rows already inserted stay and the remaining
    ''' rows are not attempted.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        Dim print001 As Integer
        Dim name As String
        Dim no_number As String
        Dim allnumber As String = ""
        Dim stockmarket As String
        ' topno1 = 5 inserts rows 0 to 4, which is 5 rows. Non-numeric input throws in CInt.
        ' Rows only holds the current page, so a larger topno1 stops at the page's last row.
        For print001 = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1
            ' Name comes from cell 1 and code from cell 2, the same columns the selection handler
            ' reads.
            name = CellValue(GridView2.Rows(print001).Cells(1))
            no_number = CellValue(GridView2.Rows(print001).Cells(2))
            allnumber = ""
            ' SelectedValue does not change during the loop, so every row of one batch goes to the
            ' same table.
            stockmarket = DropDownList2.SelectedValue

            ' DropDownList2 must supply "0" to "29": "0" maps to incomechar and n to incomecharn.
            ' Any other value leaves allnumber empty, so the command is only the VALUES clause and
            ' the insert throws.
            Select Case stockmarket
                Case "0"
                    allnumber = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    allnumber = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    allnumber = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    allnumber = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    allnumber = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    allnumber = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    allnumber = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    allnumber = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    allnumber = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    allnumber = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    allnumber = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    allnumber = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    allnumber = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    allnumber = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    allnumber = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    allnumber = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    allnumber = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    allnumber = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    allnumber = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    allnumber = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    allnumber = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    allnumber = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    allnumber = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    allnumber = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    allnumber = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    allnumber = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    allnumber = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    allnumber = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    allnumber = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    allnumber = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select

            ' No space is needed before VALUES because the column list ends in a parenthesis; for
            ' value "3" the command reads INSERT INTO [incomechar3]([名稱],[代號])VALUES (@name, @no).
            allnumber = allnumber + "VALUES (@name, @no)"

            Dim sds1 As New SqlDataSource
            sds1.ConnectionString =
                    "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            sds1.DataSourceMode = System.Web.UI.WebControls.SqlDataSourceMode.DataSet
            sds1.InsertCommand = allnumber
            ' Name and code travel as parameters bound to @name and @no, not as text spliced into
            ' the command.
            sds1.InsertParameters.Add("name", name)
            sds1.InsertParameters.Add("no", no_number)
            ' Only name opts out of the default empty-to-NULL conversion, so an empty name is
            ' stored as an empty string while an empty code is sent as NULL.
            sds1.InsertParameters("name").ConvertEmptyStringToNull = False
            ' Insert runs the command at once; each row gets a fresh SqlDataSource, which is
            ' disposed right after its insert.
            sds1.Insert()
            sds1.Dispose()
        Next
        ' ListControl.Text returns the selected value, so the message names the list value, such
        ' as 3, rather than the item's display text.
        Response.Write("整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)

    End Sub

    ''' <summary>
    ''' Fixes GridView2 at 10 rows per page; because Button126 only walks the current page, this
    ''' also caps a batch insert at 10 rows.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
        GridView2.AllowPaging = True
        GridView2.PageSize = 10

    End Sub
    ''' <summary>
    ''' A page size of 3000 shows up to 3000 rows at once, which lets Button126 reach that many rows
    ''' in one batch.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
    End Sub

    ''' <summary>
    ''' IsNumeric accepts decimals and CInt rounds half to even, so 12.7 becomes 13, 2.5 becomes 2,
    ''' and 0.4 becomes 0 and is rejected. A numeric text beyond Integer range passes IsNumeric and
    ''' then throws an OverflowException in CInt.
    ''' </summary>
    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = CInt(TextBox11.Text)
        GridView2.AllowPaging = True
        GridView2.PageSize = CInt(TextBox11.Text)
    End Sub

    ''' <summary>
    ''' Makes chart1 visible and plots three holding-ratio series for the stock in
    ''' Session("stockname"), using the fixed lower bound 20220301 on 資料日期 rather than 起日. It then
    ''' fills GridView3 with the same rows through 表格資料.
    ''' </summary>
    Sub 秀圖()
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        chart1.Visible = True

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)

        ' The two INNER JOINs keep a date only when all three views have a row for the same 證券代號
        ' and 資料日期, so a date missing from any view drops out. ROW_NUMBER numbers the rows 1 to n
        ' in 自動編號 order: rows with 自動編號 5, 9 and 12 plot at X 1, 2 and 3, so gaps between dates do
        ' not show as gaps on the axis.
        mySelect = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
                        "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
                        "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
                        "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf &
                        "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf &
                        "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
                        "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
                        "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
                        "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
                        "WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"


        myAdapter = New SqlDataAdapter(mySelect, conn)
        ' Appending an empty string turns a missing session value into an empty string instead of
        ' Nothing, so the parameter always receives a string.
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", Session("stockname") & "")
        myDS = New DataSet
        ' Fill opens the connection itself when it finds it closed and closes it again afterwards,
        ' so no explicit Open is needed before this call.
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱

        ' Series1 takes the 1000張以上 ratio, Series2 the 400張以上 ratio and Series3 the 20張以下 ratio;
        ' these member names must match the AS aliases in the query exactly.
        chart1.Series("Series1").XValueMember = "X軸"  'X軸
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"  'Y軸

        chart1.Series("Series2").XValueMember = "X軸"  'X軸
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"  'Y軸

        chart1.Series("Series3").XValueMember = "X軸"  'X軸
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"  'Y軸

        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        ' Binding to the DataSet uses its first table, the one Fill named 名稱.
        chart1.DataSource = myDS
        chart1.DataBind()


        conn.Close()
        表格資料()
    End Sub

    ''' <summary>
    ''' Runs the same joined query as 秀圖, with the same fixed date bound and Session name, and binds
    ''' the rows to GridView3 so the table lists the same rows the chart plots.
    ''' </summary>
    Sub 表格資料()
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)

        mySelect = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
                       "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
                       "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
                       "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
                       "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf &
                       "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
                       "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
                       "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
                       "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
                       "WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"


        myAdapter = New SqlDataAdapter(mySelect, conn)
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", Session("stockname") & "")
        myDS = New DataSet
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱

        GridView3.DataSource = myDS
        GridView3.DataBind()

        conn.Close()

        ' Only the adapter and DataSet are disposed here, after GridView3 has already built its
        ' rows during DataBind.
        myAdapter.Dispose()
        myDS.Dispose()

    End Sub

    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)

        mySelect = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
                        "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
                        "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
                        "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
                        "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf &
                        "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
                        "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
                        "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
                        "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
                        "WHERE          (dbo.View_chart20.資料日期 >= @start) AND (dbo.View_chart20.名稱 = @name)"

        myAdapter = New SqlDataAdapter(mySelect, conn)
        ' 起日's text is passed as a string parameter and compared with 資料日期 on the server;
        ' SqlClient matches parameters by name, so the order in which they are added does not
        ' matter.
        myAdapter.SelectCommand.Parameters.AddWithValue("@start", 起日.Text)
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myDS = New DataSet
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱

        chart1.Series("Series1").XValueMember = "X軸"  'X軸
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"  'Y軸

        chart1.Series("Series2").XValueMember = "X軸"  'X軸
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"  'Y軸

        chart1.Series("Series3").XValueMember = "X軸"  'X軸
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"  'Y軸

        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = myDS
        chart1.DataBind()


        conn.Close()
        表格資料1()
    End Sub
    ''' <summary>
    ''' GridView3 counterpart of 計算56 and 計算60: the same join filtered by 起日 and TextBox1, so the
    ''' table matches the rows those two handlers plotted.
    ''' </summary>
    Sub 表格資料1()
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)

        mySelect = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
                       "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
                       "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
                       "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
                       "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf &
                       "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
                       "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
                       "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
                       "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
                       "WHERE          (dbo.View_chart20.資料日期 >= @start) AND (dbo.View_chart20.名稱 = @name)"

        myAdapter = New SqlDataAdapter(mySelect, conn)
        myAdapter.SelectCommand.Parameters.AddWithValue("@start", 起日.Text)
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myDS = New DataSet
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱

        GridView3.DataSource = myDS
        GridView3.DataBind()

        conn.Close()

        myAdapter.Dispose()
        myDS.Dispose()

    End Sub


    ''' <summary>
    ''' Plots only the 1000張以上 ratio from View_equitybig1000 on Series1 and leaves GridView3 as it
    ''' was.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)
        ' ORDER BY 證券代號, 資料日期 sets the output order, while X軸 is numbered by 自動編號, so X positions
        ' follow 自動編號 even where the two orders differ.
        mySelect = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf &
            "FROM              dbo.View_equitybig1000" & vbCrLf &
            "WHERE          (名稱 = @name) and (資料日期 >= @start) ORDER BY   證券代號, 資料日期"

        myAdapter = New SqlDataAdapter(mySelect, conn)
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myAdapter.SelectCommand.Parameters.AddWithValue("@start", 起日.Text)
        myDS = New DataSet
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱

        chart1.Series("Series1").XValueMember = "X軸"  'X軸
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"  'Y軸

        ' Series2 and Series3 are not rebound here; only their value labels are switched off,
        ' leaving labels on Series1 alone.
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = myDS
        chart1.DataBind()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Uses the same query, series binding and GridView3 fill as 計算56, and then sets chart1 to a
    ''' height of 1500, which the Integer-to-Unit conversion reads as pixels.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)

        mySelect = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
                        "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
                        "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
                        "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
                        "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf &
                        "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
                        "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
                        "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
                        "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
                        "WHERE          (dbo.View_chart20.資料日期 >= @start) AND (dbo.View_chart20.名稱 = @name)"

        myAdapter = New SqlDataAdapter(mySelect, conn)
        myAdapter.SelectCommand.Parameters.AddWithValue("@start", 起日.Text)
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myDS = New DataSet
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱

        chart1.Series("Series1").XValueMember = "X軸"  'X軸
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"  'Y軸

        chart1.Series("Series2").XValueMember = "X軸"  'X軸
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"  'Y軸

        chart1.Series("Series3").XValueMember = "X軸"  'X軸
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"  'Y軸

        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = myDS
        chart1.DataBind()


        conn.Close()
        表格資料1()
        ' Height is set after binding and only changes how tall the rendered chart is, not which
        ' points it holds.
        chart1.Height = 1500
    End Sub

    ''' <summary>
    ''' Single-series counterpart for View_equitybig400: plots its ratio on Series2 and shows value
    ''' labels only on Series2, leaving GridView3 untouched.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)
        mySelect = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf &
            "FROM              dbo.View_equitybig400" & vbCrLf &
            "WHERE          (名稱 = @name) and (資料日期 >= @start) ORDER BY   證券代號, 資料日期"

        myAdapter = New SqlDataAdapter(mySelect, conn)
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myAdapter.SelectCommand.Parameters.AddWithValue("@start", 起日.Text)
        myDS = New DataSet
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱


        chart1.Series("Series2").XValueMember = "X軸"  'X軸
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"  'Y軸

        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False

        chart1.DataSource = myDS
        chart1.DataBind()
        conn.Close()


    End Sub

    ''' <summary>
    ''' Single-series counterpart for View_equity20sum: plots its ratio on Series3 with value labels
    ''' only on Series3; like 計算57 and 計算58, it does not refill GridView3.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim conStr As String
        Dim conn As SqlConnection

        Dim myAdapter As SqlDataAdapter
        Dim mySelect As String
        Dim myDS As DataSet

        conStr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        conn = New SqlConnection(conStr)
        mySelect = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf &
            "FROM              dbo.View_equity20sum" & vbCrLf &
            "WHERE          (名稱 = @name) and (資料日期 >= @start) ORDER BY   證券代號, 資料日期"

        myAdapter = New SqlDataAdapter(mySelect, conn)
        myAdapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myAdapter.SelectCommand.Parameters.AddWithValue("@start", 起日.Text)
        myDS = New DataSet
        myAdapter.Fill(myDS, "名稱")   '把資料存入DataST並將資料表命名為　名稱

        chart1.Series("Series3").XValueMember = "X軸"  'X軸
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"  'Y軸
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = myDS
        chart1.DataBind()
        conn.Close()
    End Sub
End Class
