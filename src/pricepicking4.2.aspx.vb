' Code-behind for a stock-picking page that keeps the user's choices in Session between postbacks.
' On first load it seeds a default name, copies the latest period from two report grids into the
' month and season boxes, and calls 計算日期. Button3 saves the name, month and season boxes to
' Session. Choosing a row in GridView2 stores that row's name and code, points a set of hyperlinks
' at external chart and report pages for the code, and reruns whichever query Session("mykind")
' names.
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '網頁第一次執行時，會執行底下的判斷式
        If Not IsPostBack Then
            ' The default is set only on the first request, so later postbacks keep whatever
            ' Button3 stored.
            Session("名稱") = "台積電"
            ' Takes the first row of each report grid as the latest period. An empty grid leaves
            ' its box empty.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text

            計算日期()
        End If

    End Sub
    ''' <summary>
    ''' Copies the three text boxes into Session so the values last beyond this request.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text

    End Sub

    Private Sub GridView2_SelectedIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging

        ' The Changing event fires before the grid applies the new selection, so SelectedRow would
        ' still be the old row without this assignment.
        GridView2.SelectedIndex = e.NewSelectedIndex '取得新選取列的索引

        Dim myname As Object = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = myname
        Session("selectnumber") = e.NewSelectedIndex
        Dim s As String = ""
        Dim [as] As String = ""
        ' Column 2 holds the code and is trimmed because it is appended to URLs, e.g. " 1234 "
        ' becomes "1234"; column 1 holds the name and is used untrimmed.
        [as] = Trim(GridView2.SelectedRow.Cells(2).Text)
        s = GridView2.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text

        HyperLink41.Text = "點我看" & s & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & [as]
        HyperLink42.Text = "點我看" & s & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & [as]
        HyperLink44.Text = "點我看" & s & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & [as]
        ' Same label as HyperLink44, but it opens the technical-chart path.
        HyperLink45.Text = "點我看" & s & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & [as] & "/technical-chart"

        income.Text = "每月營收" + s
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & [as]
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & [as]
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & [as]
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & [as]
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & [as]
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & [as]
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & [as]
        gross3.Text = "淨利率" + s
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & [as]


        Session("incomename") = s
        Session("incomeno") = [as]
        Response.Write("上方有超連結可看玩股網線型")
        ' The string converts to False, so this response does not restore the scroll position.
        Me.MaintainScrollPositionOnPostBack = "false"

        ' With no matching value, or no value stored, no query runs.
        Select Case Session("mykind")

            Case "均價"
                myprictquery()

            Case "均量"
                均量()


            Case "myobv"
                obv()

            Case "myobva"
                obva()

            Case "mymacdjchart"
                Macdjchart()
        End Select
        movetextbox.Focus()


    End Sub


End Class
