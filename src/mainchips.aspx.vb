' Fills a stock-lookup page. On first load, the month and season boxes take values from two grids.
' A button saves the name, month and season boxes to session. Selecting a GridView3 row puts its
' name in the name box, saves its index, name and stock number to session, and points the
' hyperlinks at external chart and report pages for that stock number. The button reads the name
' box, so a row selected before the click carries its name into session.
Imports System.Web.UI.WebControls

Public Class mainchips
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs only on first load, so postbacks keep any edits. Reads cell 1 of each grid's first
        ' row; an empty result leaves its box empty.
        If Not Page.IsPostBack Then
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If

    End Sub

    ''' <summary>
    ''' Saves what the three boxes hold at the moment of the click, so edits typed after a load or
    ''' selection replace the grid values.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    Private Sub GridView3_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView3.SelectedIndexChanging
        ' During the changing event, SelectedRow still points at the old row. Setting
        ' SelectedIndex first makes the reads below come from the row just clicked.
        GridView3.SelectedIndex = e.NewSelectedIndex
        Dim aa As Object = GridView3.SelectedRow.Cells(1).Text
        TextBox1.Text = CStr(aa)
        '把索引放入session
        Session("selectnumber") = e.NewSelectedIndex
        Dim namea As String = ""
        Dim stockno As String = ""
        ' Cell 1 holds the name and cell 2 the stock number. The number is trimmed because it is
        ' appended straight onto every URL below.
        stockno = Trim(GridView3.SelectedRow.Cells(2).Text)
        namea = GridView3.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView3.SelectedRow.Cells(2).Text)
        HyperLink41.Text = "點我看" & namea & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & namea & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & namea & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno
        HyperLink45.Text = "點我看" & namea & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno & "/technical-chart"
        income.Text = "每月營收" & namea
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
        gross3.Text = "淨利率" & namea
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & stockno
        Session("incomename") = namea
        Session("incomeno") = stockno


        ' Written straight into the response stream, so the text appears ahead of the page markup.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

End Class
