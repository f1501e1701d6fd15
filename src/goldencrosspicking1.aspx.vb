' Screens, charts and saves stocks on a Web Forms page that reads two SQL Server catalogs:
' stockchangedate for screening and watch lists, and stockprice for holding-ratio history. The
' search and threshold buttons run parameterized queries and bind each result DataSet to
' GridViewone. Picking a row in GridViewone or GridView2 copies that stock's name and code into
' TextBox1, into Session and into a set of external report links. The chart handlers then read the
' name from TextBox1, or from Session, so a row is normally picked before charting. Button126
' copies the top rows of GridView2's current page into one of thirty watch-list tables, and the
' paging buttons decide how many rows that page can hold. Each database call creates its own
' connection or data source object.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Web.UI.DataVisualization.Charting

''' <summary>
''' Declares no fields of its own, so anything that must survive a postback goes through Session or
''' through the controls themselves.
''' </summary>
Public Class goldencrosspicking1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Seeds month and season from the grids so that Button3 has values to store even before the
    ''' user edits the boxes.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then

            ' Runs only on the first request. Later postbacks keep whatever the boxes hold.
            ' An empty grid leaves its box empty. Cells(1) is the second column.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text

        End If

    End Sub

    ''' <summary>
    ''' Takes a snapshot into Session, so later edits to the three boxes do not reach these keys
    ''' until the button is clicked again. The two row-selection handlers also write TextBox1, so
    ''' this normally stores the name of the last stock picked.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        '2.藉由Session來儲存選取值
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text


    End Sub



    ''' <summary>
    ''' Handles a row pick in GridView2 and spreads the picked stock's name and code to TextBox1,
    ''' Session and the report links.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        ' During SelectedIndexChanging, SelectedIndex still holds the old value, so it is set
        ' first. Without this, SelectedRow would point at the previously selected row, or be
        ' Nothing on the first pick and throw.
        GridView2.SelectedIndex = e.NewSelectedIndex
        Dim h As Object
        ' Cells(1) holds the stock name and Cells(2) the stock code, and the same two cells feed
        ' TextBox1, Session and every link below.
        h = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = h

        ' NewSelectedIndex counts rows within the page GridView2 is showing, not within the whole
        ' result.
        Session("selectnumber") = e.NewSelectedIndex
        Dim fl As String = ""
        Dim fn As String = ""

        ' The code is trimmed before it goes into URLs and Session, while the name is kept exactly
        ' as the cell gives it.
        fn = Trim(GridView2.SelectedRow.Cells(2).Text)
        fl = GridView2.SelectedRow.Cells(1).Text
        ' stockname is the value 秀圖 and 表格資料 filter on, so picking a row here changes what they
        ' chart and list.
        Session("stockno") = Trim((GridView2.SelectedRow.Cells(2).Text))
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text

        ' Each link gets a caption built from the name and a target built by appending the trimmed
        ' code to a fixed base address. The code is inserted as it stands, with no encoding.
        HyperLink41.Text = "點我看" & fl & "理財寶線型"

        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & fn

        HyperLink42.Text = "點我看" & fl & "股狗網線型"

        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & fn

        HyperLink44.Text = "點我看" & fl & "玩股網線型"

        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & fn


        ' HyperLink45 uses the same base as HyperLink44 plus a path suffix, so the two links share
        ' a caption and differ only in the page they open.
        HyperLink45.Text = "點我看" & fl & "玩股網線型"

        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & fn & "/technical-chart"

        income.Text = "每月營收" & fl

        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & fn

        ' The remaining report links carry fixed captions; of these links only income and gross3
        ' also include the stock name in their caption.
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & fn
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & fn
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & fn
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & fn
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & fn
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & fn
        gross3.Text = "淨利率" & fl
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & fn

        ' incomename and incomeno repeat the name and code under separate keys, alongside
        ' stockname and stockno.
        Session("incomename") = fl
        Session("incomeno") = fn

        ' Response.Write emits this text ahead of the rendered page, and only on this postback.
        Response.Write("上方有超連結可看玩股網線型")


    End Sub




    ''' <summary>
    ''' Copies the name and code from the top rows of GridView2's current page into the watch-list
    ''' table chosen in DropDownList2.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click

        ' topno1 = 4 writes rows 0 to 3, which is four stocks. Rows
        ' holds only the page the grid is showing now, so a larger topno1 stops at that page's last
        ' row, the tenth with the PageSize of 10 set by Button87. Empty or
        ' non-numeric text makes CInt throw before anything is written.
        For i = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1
            ' The name is read from Cells(1) and the code from Cells(2), the same columns the
            ' selection handler uses.
            Dim cstock As String = CellValue(GridView2.Rows(i).Cells(1))
            Dim cno As String = CellValue(GridView2.Rows(i).Cells(2))
            Dim elementbefore As String = ""
            ' The list value cannot change within one request, so every row of a single run goes
            ' to the same table.
            Dim id As String = DropDownList2.SelectedValue

            ' Value "0" maps to incomechar with no suffix, and "1" to "29" map to incomechar1 to
            ' incomechar29, thirty tables in all; for example, "7" gives [incomechar7]. Any other
            ' value leaves elementbefore empty, so only the VALUES clause is sent and the insert
            ' fails.
            Select Case id
                Case "0"
                    elementbefore = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    elementbefore = "INSERT INTO [incomechar1]([名稱],[代號])"

                Case "2"
                    elementbefore = "INSERT INTO [incomechar2]([名稱],[代號])"

                Case "3"
                    elementbefore = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    elementbefore = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    elementbefore = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    elementbefore = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    elementbefore = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    elementbefore = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    elementbefore = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    elementbefore = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    elementbefore = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    elementbefore = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    elementbefore = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    elementbefore = "INSERT INTO [incomechar14]([名稱],[代號])"

                Case "15"
                    elementbefore = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    elementbefore = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    elementbefore = "INSERT INTO [incomechar17]([名稱],[代號])"

                Case "18"
                    elementbefore = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    elementbefore = "INSERT INTO [incomechar19]([名稱],[代號])"

                Case "20"
                    elementbefore = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    elementbefore = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    elementbefore = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    elementbefore = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    elementbefore = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    elementbefore = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    elementbefore = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    elementbefore = "INSERT INTO [incomechar27]([名稱],[代號])"

                Case "28"
                    elementbefore = "INSERT INTO [incomechar28]([名稱],[代號])"

                Case "29"
                    elementbefore = "INSERT INTO [incomechar29]([名稱],[代號])"

            End Select

            ' No space is needed before VALUES because the closing parenthesis ends the column
            ' list. For "7" the result is INSERT INTO [incomechar7]([名稱],[代號])VALUES (@stockname,
            ' @stockno).
            elementbefore = elementbefore & "VALUES (@stockname, @stockno)"

            ' A new SqlDataSource is built per row, and Insert opens and closes its own
            ' connection. Each row is therefore a separate statement with no shared transaction,
            ' and rows inserted before a failure stay in the table.
            Dim SqlDataSource3 As New SqlDataSource
            SqlDataSource3.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            SqlDataSource3.DataSourceMode = SqlDataSourceMode.DataSet
            SqlDataSource3.InsertCommand = elementbefore
            ' Both values go in as parameters, so a name containing a quote is stored as text
            ' rather than changing the statement.
            SqlDataSource3.InsertParameters.Add("stockname", cstock)
            SqlDataSource3.InsertParameters.Add("stockno", cno)

            SqlDataSource3.Insert()
            SqlDataSource3.Dispose()

        Next

        ' DropDownList2.Text returns the selected value, so the message shows the list value, such
        ' as 7, not the item's display text.
        Response.Write("整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)

    End Sub

    ''' <summary>
    ''' Shows GridView2 ten rows per page, which also caps Button126 at ten rows.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
    End Sub

    ''' <summary>
    ''' A page size of 3000 puts up to 3000 rows on one page, which lets Button126's topno1 reach
    ''' that far.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000

    End Sub

    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric is checked first and OrElse short-circuits, so CInt runs only on numeric text.
        ' Text such as 0 or -5 passes IsNumeric but fails the < 1 test. CInt rounds fractions, so
        ' 0.6 becomes 1 and is accepted. Numeric text beyond the Integer range passes IsNumeric,
        ' but CInt then throws.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = CInt(TextBox11.Text)
        GridView2.AllowPaging = True
        GridView2.PageSize = CInt(TextBox11.Text)
    End Sub

    ''' <summary>
    ''' Draws three holding-ratio series for the stock named in Session("stockname"), from a fixed
    ''' lower bound on 資料日期 onward, and then fills GridView3 with the same rows through 表格資料.
    ''' </summary>
    Sub 秀圖()

        chart1.Visible = True
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' The three views are joined on both code and 資料日期, so a row appears only when all three
        ' views have it for that stock. ROW_NUMBER numbers the result rows 1, 2, 3 in 自動編號 order,
        ' and that sequence, not 資料日期, becomes the X value. For example, three matching rows plot
        ' evenly at X = 1, 2 and 3, however far apart their dates are.
        Dim sqlQuery As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"

        ' Fill opens the closed connection itself and closes it again when done, so Fill never
        ' leaves Conn open.
        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        ' The name comes from Session, not TextBox1, so this charts the last stock picked in a
        ' grid even if TextBox1 was edited since.
        sda.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        ' The series mapping is the same throughout the page: Series1 takes the 1000-and-above
        ' column, Series2 the 400-and-above column and Series3 the 20-and-below column. The Y
        ' member names must match the SQL aliases exactly.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        ' The members must already be set when DataBind runs, because binding reads them to pull
        ' the X and Y values from each row.
        chart1.DataBind()
        Conn.Close()
        表格資料()

    End Sub

    ''' <summary>
    ''' Runs the same join as 秀圖, filtered by the same Session name and fixed start date, but binds
    ''' GridView3.
    ''' </summary>
    Sub 表格資料()

        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        Dim sqlQuery As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        Conn.Close()
        ' DataBind has already built the grid's rows, so disposing the adapter and DataSet
        ' afterward does not empty GridView3.
        sda.Dispose()
        ds.Dispose()


    End Sub

    ''' <summary>
    ''' Draws the same chart as 秀圖, but takes the name from TextBox1 and the lower bound from 起日, so
    ''' the user chooses the range. It then refreshes GridView3 through 表格資料1 with the same two
    ''' inputs.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click

        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        Dim sqlQuery As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        ' Both values are passed as string parameters, so the >= test on 資料日期 relies on SQL Server
        ' converting the text to that column's type.
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        chart1.DataBind()
        Conn.Close()
        表格資料1()

    End Sub

    ''' <summary>
    ''' Serves as the table counterpart of 計算56 and 計算60: it runs the same query with the same
    ''' TextBox1 and 起日 values and binds the result into GridView3, so the grid and the chart show
    ''' the same rows.
    ''' </summary>
    Sub 表格資料1()

        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        Dim sqlQuery As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Charts only the 1000-and-above history, read from its own view. Only Series1 receives
    ''' members here; Series2 and Series3 just have their labels turned off.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' TOP (100) PERCENT with ORDER BY returns every matching row sorted by code and then date.
        ' X軸 still numbers the rows by 自動編號, and the chart places points by that number.
        Dim sqlQuery As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig1000
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        ' The parameters are added name first and start second. SqlClient matches parameters by
        ' name, so their order here does not matter.
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")

        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"

        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = ds
        chart1.DataBind()
        Conn.Close()

    End Sub

    ''' <summary>
    ''' Runs the same query and series mapping as 計算56, also refreshes GridView3, and then makes the
    ''' chart taller.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        Dim sqlQuery As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        chart1.DataBind()
        Conn.Close()
        表格資料1()
        ' Height is set after binding, and the value 1500 converts implicitly to a pixel Unit.
        chart1.Height = 1500


    End Sub

    ''' <summary>
    ''' Single-view variant for the 400-and-above history: it feeds Series2 only and shows labels on
    ''' that series alone.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        Dim sqlQuery As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig400
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")


        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = ds
        chart1.DataBind()
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Follows the same single-view pattern, reading View_equity20sum into Series3 and showing
    ''' labels only there.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        Dim sqlQuery As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equity20sum
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")


        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        chart1.DataBind()
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Searches by partial name across the trend, crossover, KD, MACD and weekly-holding sources
    ''' and shows the hits in GridViewone.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' All six sources are INNER joined on the code, so a stock missing from any one of them is
        ' left out. LIKE '%' + @name + '%' matches the text anywhere in the name; for example,
        ' typing 電 returns every name containing it. Rows sort by price-crossover count, then
        ' institutional-crossover count, then the two-period holding increase, each descending.
        Dim sqlQuery As String = "SELECT          TOP (100) PERCENT dbo.trend.名稱, dbo.trend.代號, dbo.avggold三大法人.漲幅, dbo.avggold三大法人.成交價, 
                            dbo.avggold三大法人.總量, dbo.trend.一日漲幅, dbo.trend.三日漲幅, dbo.trend.五日漲幅, dbo.trend.十日漲幅, 
                            dbo.trend.二十日漲幅, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, 
                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, 
                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1macd.macd, dbo.day1kd.日黃金交叉 as kd日黃金交叉, dbo.day1kd.週黃金交叉 as kd週黃金交叉, dbo.day1kd.月黃金交叉 as kd月黃金交叉, 
                            dbo.View_weekequity.近二期增幅 AS [股權近二期增幅%], dbo.View_weekequity.近三期增幅, 
                            dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, dbo.View_weekequity.近六期增幅, 
                            dbo.View_weekequity.近七期增幅, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.avggold INNER JOIN
                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號 INNER JOIN
                            dbo.avggold三大法人 ON dbo.trend.代號 = dbo.avggold三大法人.股票代號 INNER JOIN
                            dbo.day1kd ON dbo.trend.代號 = dbo.day1kd.股票代號 INNER JOIN
                            dbo.day1macd ON dbo.trend.代號 = dbo.day1macd.股票代號 INNER JOIN
                            dbo.View_weekequity ON dbo.trend.代號 = dbo.View_weekequity.代號
where dbo.trend.名稱 like '%' + @name + '%'
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold三大法人.三大法人黃金交叉次數 DESC, [股權近二期增幅%] DESC"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Does for GridViewone what the GridView2 handler does. It reads the name from Cells(1) and
    ''' the code from Cells(2), and every query bound to GridViewone selects the name first and the
    ''' code second. Any new query for this grid must keep that order, or the links and Session
    ''' receive the wrong values.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        ' SelectedIndex is set before SelectedRow is read, for the same reason as in the GridView2
        ' handler.
        GridViewone.SelectedIndex = e.NewSelectedIndex
        Dim h As Object
        h = GridViewone.SelectedRow.Cells(1).Text
        TextBox1.Text = h

        Session("selectnumber") = e.NewSelectedIndex
        Dim fl As String = ""
        Dim fn As String = ""

        fn = Trim(GridViewone.SelectedRow.Cells(2).Text)
        fl = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim((GridViewone.SelectedRow.Cells(2).Text))
        ' Writes the same Session keys as the GridView2 handler, so whichever grid was picked last
        ' decides what 秀圖 charts.
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text

        HyperLink41.Text = "點我看" & fl & "理財寶線型"

        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & fn

        HyperLink42.Text = "點我看" & fl & "股狗網線型"

        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & fn

        HyperLink44.Text = "點我看" & fl & "玩股網線型"

        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & fn


        HyperLink45.Text = "點我看" & fl & "玩股網線型"

        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & fn & "/technical-chart"

        income.Text = "每月營收" & fl

        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & fn

        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & fn
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & fn
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & fn
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & fn
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & fn
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & fn
        gross3.Text = "淨利率" & fl
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & fn

        Session("incomename") = fl
        Session("incomeno") = fn

        Response.Write("上方有超連結可看玩股網線型")


    End Sub

    ''' <summary>
    ''' Runs a lighter name search that shows price, change and volume from View_stockchange next to
    ''' crossover counts from avggold, the two inner-joined on the code.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' With no ORDER BY, the order of rows in the grid is left to the server.
        Dim sqlQuery As String = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs the widest name search, pulling basic quote data plus every indicator source into
    ''' GridViewone.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' avggold and View_value are INNER joined, and View_basicinfo is then RIGHT joined, so a
        ' listed stock whose name matches still appears even without avggold or View_value rows.
        ' The later LEFT joins key on avggold.股票代號, which is NULL for such rows, so their other
        ' columns come back NULL too, and the descending sort places those NULLs last. DISTINCT
        ' drops repeated rows, and N'%' keeps the pattern Unicode for Chinese names.
        Dim sqlQuery As String = "SELECT DISTINCT 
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
WHERE          (dbo.View_basicinfo.名稱 like N'%' + @name + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Filters the prebuilt winnew table by the category text in kind.Text, matching either the
    ''' industry or the exchange category.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' Because of the OR, a term found in either column is enough; for example, kind = 電子 keeps
        ' rows whose 產業分類 or 交易所分類 contains it. Rows sort by price-crossover count, then by 股本億,
        ' both descending.
        Dim sqlQuery As String = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度一日, 集中度二日, 集中度三日, 集中度四日, 
                            集中度五日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, 
                            二十日漲幅, 四十日漲幅, 六十日漲幅, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, 
                            [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 
                            合計五天, 法人十天, 主力十天, 合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 
                            一週庫存比率, 二週庫存比率, 三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 
                            近二期增幅, 近三期增幅, 近四期增幅, 近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 
                            資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 
                            股本億, 日期
FROM              winnew
WHERE          (產業分類 like N'%' + @kind + N'%') or (交易所分類 like N'%' + @kind + N'%')
ORDER BY   均價黃金交叉次數 DESC, 股本億 DESC"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Applies Button140's category filter to View_stockchange joined with avggold, returning
    ''' Button145's shorter column set.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' The inner join drops any stock that is missing from either source, and rows sort by
        ' price-crossover count and then volume-crossover count, both descending.
        Dim sqlQuery As String = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' The first of three threshold screens over the win table, this one tests only the MACD value
    ''' and the day, week and month KD values.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' Every comparison is strict, so a row that equals a threshold is dropped; for example,
        ' with daykd at 0, a row whose 日kd黃金交叉 is 0 is excluded. Rows sort by the day KD value
        ' ascending, then by MACD ascending.
        Dim sqlQuery As String = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd > @daymacd) AND (日kd黃金交叉  > @daykd) AND (週kd黃金交叉  > @weekkd) AND 
                            (月kd黃金交叉  > @monthkd)
ORDER BY   日kd黃金交叉 ASC, macd ASC"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        ' The box texts go in as string parameters, so each comparison relies on SQL Server
        ' converting the text to that column's type.
        sda.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Keeps Button141's columns and sort but makes every test &gt;= and adds five crossover-count
    ''' minimums. With every box at 0, it keeps only rows whose nine tested values are all at least
    ''' 0.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        Dim sqlQuery As String = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @threeinvest) AND (外資黃金交叉次數  >= @threeforeign)
ORDER BY   日kd黃金交叉 ASC, macd ASC"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        sda.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        sda.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        ' @threeinvest is filled from three投 and @threeforeign from three外, matching the 投信 and 外資
        ' crossover columns in the WHERE clause.
        sda.SelectCommand.Parameters.AddWithValue("@threeinvest", three投.Text)
        sda.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True


    End Sub

    ''' <summary>
    ''' Extends Button143's screen with chip-concentration minimums, and sorts instead by
    ''' price-crossover count descending, then day KD ascending.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim ConnStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Conn As New SqlConnection(ConnStr)

        ' @chips1 limits only 集中度1日, while the single @chips60 value is reused for the 5, 10, 20
        ' and 60 day columns. For example, chips1 = 0 and chips60 = 2 keep rows whose 1-day value
        ' is above 0 and whose four longer values are each above 2. These concentration tests are
        ' strict, while the other tests stay >=.
        Dim sqlQuery As String = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @threeinvest) AND (外資黃金交叉次數  >= @threeforeign) AND (集中度1日 > @chips1) AND (集中度5日  > @chips60) AND (集中度10日  > @chips60) AND (集中度20日  > @chips60) AND (集中度60日  > @chips60)
ORDER BY   均價黃金交叉次數 desc, 日kd黃金交叉 ASC"

        Dim sda As New SqlDataAdapter(sqlQuery, Conn)
        sda.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        sda.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        sda.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        sda.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        sda.SelectCommand.Parameters.AddWithValue("@threeinvest", three投.Text)
        sda.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        sda.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        ' One parameter covers four columns because a named parameter can appear several times in
        ' one statement.
        sda.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)

        Dim ds As New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True


    End Sub
End Class
