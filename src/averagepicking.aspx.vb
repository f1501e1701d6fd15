' Lets a user pick a stock from a grid, see links to outside chart and report pages for it, and
' save rows from the same grid into one of thirty tables. Selecting a row in GridView4 fills
' TextBox1, rewrites the hyperlinks' text and targets, and puts the name and code into session
' state. Button126 walks the first rows of GridView4 and inserts each name and code, with
' DropDownList2 choosing the table. Page_Load fills the period boxes once, and Button3 copies the
' name and both periods into session state.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Public Class averagepicking
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This runs only on the first request, so postbacks keep any period the user typed. Row 0
        ' of each grid supplies the period, and an empty grid leaves its box empty.
        If Page.IsPostBack = False Then
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If

    End Sub

    ''' <summary>
    ''' Stores the name box and both period boxes under three session keys, so a later request can
    ''' read them; the periods are whatever Page_Load filled in or the user has since typed.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    ''' <summary>
    ''' Handles the Changing event, where SelectedRow still points at the previous selection, so the
    ''' index is set first to make SelectedRow the row just clicked. Column 1 holds the stock name
    ''' and column 2 its code.
    ''' </summary>
    Private Sub GridView4_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView4.SelectedIndexChanging
        GridView4.SelectedIndex = e.NewSelectedIndex
        Dim name As Object
        name = GridView4.SelectedRow.Cells(1).Text
        TextBox1.Text = name
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""
        Dim stockno As String = ""
        ' The code is trimmed before it goes into links and session, while the name is used
        ' exactly as the cell gives it.
        stockno = Trim(GridView4.SelectedRow.Cells(2).Text)
        stockname = GridView4.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView4.SelectedRow.Cells(2).Text)
        ' Each link is a fixed address with the code appended, so a code of 1234 gives a path or
        ' query that ends in 1234; the name only appears in link text.
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno & "/technical-chart"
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
        ' The same name and code also go into session under a second pair of keys, alongside the
        ' stockno key set above.
        Session("incomename") = stockname
        Session("incomeno") = stockno
        ' Response.Write emits this text ahead of the page's rendered markup.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    Protected Sub Button126_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button126.Click
        Dim i As Integer
        ' The upper bound is one less than the count, so entering 3 copies rows 0 through 2, which is three stocks.
        ' Text that is not a whole number throws; a count past the grid's current rows stops at its last row.
        For i = 0 To Math.Min(CInt(topno1.Text), GridView4.Rows.Count) - 1
            Dim stockname As String = ""
            Dim stockno As String = ""
            Dim userSQLmt02 As String = ""


            ' Reads columns 1 and 2 of row i, the same name and code columns the selection handler
            ' uses.
            stockname = CellValue(GridView4.Rows.Item(i).Cells(1))
            stockno = CellValue(GridView4.Rows.Item(i).Cells(2))
            '-------------------
            Select Case DropDownList2.SelectedValue
                Case "0"
                    userSQLmt02 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    userSQLmt02 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    userSQLmt02 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    userSQLmt02 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    userSQLmt02 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    userSQLmt02 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    userSQLmt02 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    userSQLmt02 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    userSQLmt02 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    userSQLmt02 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    userSQLmt02 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    userSQLmt02 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    userSQLmt02 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    userSQLmt02 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    userSQLmt02 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    userSQLmt02 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    userSQLmt02 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    userSQLmt02 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    userSQLmt02 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    userSQLmt02 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    userSQLmt02 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    userSQLmt02 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    userSQLmt02 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    userSQLmt02 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    userSQLmt02 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    userSQLmt02 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    userSQLmt02 = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    userSQLmt02 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    userSQLmt02 = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    userSQLmt02 = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select
            ' The closing parenthesis of the column list separates it from VALUES, so no space is
            ' needed. The name and code are passed as parameters; only the table name is built
            ' from text.
            userSQLmt02 = userSQLmt02 & "VALUES (@stockname, @stockno)"
            ' A new data source is built, used for a single insert and disposed for each row, so
            ' each row is its own insert; rows written before one that throws stay in the table.
            Dim SqlDataSource5 As New SqlDataSource

            Dim Data_Source_Svr As String = "dbserver.example"
            Dim Initial_Catalog As String = "stockchangedate"
            ' Integrated Security makes the connection use the Windows identity the page runs
            ' under rather than a user name and password.
            SqlDataSource5.ConnectionString = "Data Source=" & Data_Source_Svr & ";Initial Catalog=" & Initial_Catalog & ";Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            SqlDataSource5.DataSourceMode = SqlDataSourceMode.DataSet
            SqlDataSource5.InsertCommand = userSQLmt02
            SqlDataSource5.InsertParameters.Add("stockname", stockname)
            SqlDataSource5.InsertParameters.Add("stockno", stockno)
            SqlDataSource5.Insert()
            SqlDataSource5.Dispose()
        Next i
        ' For a drop-down list, Text returns the selected value, so the message ends with the
        ' number picked, such as 5.
        Response.Write("整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub
End Class
