' Lets a user pick a row from any of four stock grids and turns that row into a set of outside
' chart and financial-report links, while keeping the choice in session state for later requests.
' Each grid's SelectedIndexChanging handler marks the clicked row as selected and reads a name
' from cell 1 and a code from cell 2. It then rewrites the text and address of the same twelve
' hyperlinks and stores the name, code and row index under shared session keys. Because all four
' handlers write identical controls and keys, the grid clicked last decides what the page and
' session hold. Button3 separately saves the text box, which the grid handlers also fill, together
' with the month and season inputs.
Imports System.Web.UI.WebControls

Public Class WebForm1
    Inherits System.Web.UI.Page

    '建立變數連到資料庫
    Public dbfor As New fromaccessdatabaseEntities

    ''' <summary>
    ''' Has an empty body, so on a postback the grids, text box and hyperlinks show only what view
    ''' state restored or what an event handler sets later in the same request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


    End Sub

    '把名稱、月份、季份存進session
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The three inputs are copied as raw strings with no checks, so a blank box stores an
        ' empty string. TextBox1 holds either what the user typed or cell 1 of the last grid row
        ' selected.
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    '點每一列讓textbox顯示選到的那一檔
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging

        'gridview顯示所點擊的資料
        GridView2.SelectedIndex = e.NewSelectedIndex
        '把選到的每一列傳到textbox上
        Dim theStockno = GridView2.SelectedRow.Cells(1).Text
        ' SelectedRow is found through SelectedIndex, which during SelectedIndexChanging still
        ' points at the previous row until the assignment above runs. That assignment is what
        ' makes every SelectedRow read in this handler return the clicked row; without it, a first
        ' click would find no selected row.
        TextBox1.Text = theStockno
        ' NewSelectedIndex is the row's position within the grid that raised the event, so this
        ' value alone does not say which of the four grids was used.
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""
        Dim stockno As String = ""
        ' Only the code is trimmed; the name from cell 1 is used as it stands. For example, a cell
        ' text of " 1234 " becomes "1234", so the links end in "=1234" or "/1234".
        stockno = Trim(GridView2.SelectedRow.Cells(2).Text)
        stockname = GridView2.SelectedRow.Cells(1).Text

        ' Stores the same trimmed value as stockno; "incomeno" is set to it again further down, so
        ' both keys hold the code.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)

        '補hyperlink時，要記得加.Text和.NavigateUrl
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        ' Each address is a fixed prefix with the code appended as the final path segment or query
        ' value. An empty code cell therefore produces the bare prefix.
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        ' Unlike the others, this address appends a further fixed parameter after the code, so the
        ' code sits in the middle of the query string.
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/astock/techchart?StockNo=" & stockno & "&m=dk"
        '上網只看到每月損益，每股盈餘，月營收
        income.Text = "每月營收" & stockname
        ' The report links from here on share one path and differ only in the report page name
        ' before "?stockno=". Of these, only the income and gross3 link texts include the stock
        ' name.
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
        '傳名稱和代號進session
        Session("incomename") = stockname
        ' Session keeps the name and code across this user's later requests; a later selection in
        ' any of the four grids overwrites both.
        Session("incomeno") = stockno
        ' Text written with Response.Write during event handling is emitted ahead of the rendered
        ' page markup, so this message appears at the top of the response rather than next to the
        ' links.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub


    '每個gridview都要有一樣的選取處理
    Private Sub GridView3_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView3.SelectedIndexChanging

        'gridview顯示所點擊的資料
        GridView3.SelectedIndex = e.NewSelectedIndex
        '把選到的每一列傳到textbox上
        Dim theStockno = GridView3.SelectedRow.Cells(1).Text
        ' Follows the same steps as the GridView2 handler. A change to the cells read, the links
        ' or the session keys has to be repeated in all four handlers, or the grids will leave the
        ' page in different states.
        TextBox1.Text = theStockno
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""
        Dim stockno As String = ""
        stockno = Trim(GridView3.SelectedRow.Cells(2).Text)
        stockname = GridView3.SelectedRow.Cells(1).Text

        ' Set before the links are rebuilt, so session and links always reflect the same row once
        ' the handler completes.
        Session("stockno") = Trim(GridView3.SelectedRow.Cells(2).Text)

        '補hyperlink時，要記得加.Text和.NavigateUrl
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/astock/techchart?StockNo=" & stockno & "&m=dk"
        '上網只看到每月損益，每股盈餘，月營收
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
        '傳名稱和代號進session
        Session("incomename") = stockname
        Session("incomeno") = stockno
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Reads from GridView4 with the same cell positions, so its columns must keep the name in cell
    ''' 1 and the code in cell 2.
    ''' </summary>
    Private Sub GridView4_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView4.SelectedIndexChanging

        'gridview顯示所點擊的資料
        GridView4.SelectedIndex = e.NewSelectedIndex
        '把選到的每一列傳到textbox上
        Dim theStockno = GridView4.SelectedRow.Cells(1).Text
        TextBox1.Text = theStockno
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""
        Dim stockno As String = ""
        stockno = Trim(GridView4.SelectedRow.Cells(2).Text)
        stockname = GridView4.SelectedRow.Cells(1).Text

        Session("stockno") = Trim(GridView4.SelectedRow.Cells(2).Text)

        '補hyperlink時，要記得加.Text和.NavigateUrl
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/astock/techchart?StockNo=" & stockno & "&m=dk"
        '上網只看到每月損益，每股盈餘，月營收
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
        '傳名稱和代號進session
        Session("incomename") = stockname
        Session("incomeno") = stockno
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Handler for the fourth grid, with the same order requirement: SelectedIndex must be set
    ''' before any SelectedRow read.
    ''' </summary>
    Private Sub GridView5_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView5.SelectedIndexChanging


        'gridview顯示所點擊的資料
        GridView5.SelectedIndex = e.NewSelectedIndex
        '把選到的每一列傳到textbox上
        Dim theStockno = GridView5.SelectedRow.Cells(1).Text
        TextBox1.Text = theStockno
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""
        Dim stockno As String = ""
        stockno = Trim(GridView5.SelectedRow.Cells(2).Text)
        stockname = GridView5.SelectedRow.Cells(1).Text

        Session("stockno") = Trim(GridView5.SelectedRow.Cells(2).Text)

        '補hyperlink時，要記得加.Text和.NavigateUrl
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/astock/techchart?StockNo=" & stockno & "&m=dk"
        '上網只看到每月損益，每股盈餘，月營收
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
        '傳名稱和代號進session
        Session("incomename") = stockname
        Session("incomeno") = stockno
        ' As in the other handlers, this runs on every selection, so repeated clicks within one
        ' request flow still produce only one message per response.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub


End Class
