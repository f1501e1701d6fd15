' Lets a user pick a stock from a grid and turns that pick into links and session values.
' Selecting a row in GridView5 puts the stock name in TextBox1, saves the name and number in
' Session, and points twelve hyperlinks at external chart and report pages keyed by the number. On
' first load the month and season boxes are filled from two other grids. Button3 then copies the
' name, month and season boxes into Session.
Imports System.Web.UI.WebControls

Public Class Detailspicking
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            ' Runs only on first load so edits survive postbacks; it takes the second cell of each
            ' grid's first row, and leaves the box empty if that grid has no rows.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If
    End Sub


    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Reads the boxes at click time, so any edits made after the first load are what gets
        ' stored.
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    Private Sub GridView5_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView5.SelectedIndexChanging
        ' SelectedRow still reflects the old selection during the Changing event, so the index is
        ' set first to make the cell reads below see the new row.
        GridView5.SelectedIndex = e.NewSelectedIndex
        TextBox1.Text = GridView5.SelectedRow.Cells(1).Text
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""
        Dim stockno As String = ""
        ' Column 2 holds the number and column 1 the name; only the number is trimmed, because it
        ' is appended to every URL.
        stockno = Trim(GridView5.SelectedRow.Cells(2).Text)
        stockname = GridView5.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView5.SelectedRow.Cells(2).Text)
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        ' Each link is a fixed base plus the number, e.g. number 2330 gives ".../stock/2330" here
        ' and ".../stock/2330/technical-chart" below.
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
        ' These repeat the name and number already stored under "stockno", just under separate
        ' keys.
        Session("incomename") = stockname
        Session("incomeno") = stockno
        Response.Write("上方有超連結可看玩股網線型")
    End Sub
End Class
