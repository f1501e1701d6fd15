' Stock-picking page: the user clicks a row in a stock grid, and the page points a set of
' hyperlinks at outside chart and financial-report pages for that stock, then redraws whichever
' view Session("mykind") names. The selected stock is kept in session keys (stockno, stockname,
' incomename, incomeno, selectnumber), so it lasts past the postback. A batch button copies the
' first rows of the grid's current page into one of thirty tables chosen by a drop-down. Another
' button turns on ten-row paging, which limits how many rows that batch can reach.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.DataVisualization.Charting

Partial Public Class pricepicking2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only on the first request, so the text boxes keep what the user typed on later posts.
    ''' A grid with no rows leaves its box empty.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            ' Seeds a default name only on the first request; Button3 later replaces it with
            ' whatever is in TextBox1.
            Session("名稱") = "台積電"
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
            計算日期() '這是月資料
        End If

    End Sub

    ''' <summary>
    ''' Copies the name box and the two period boxes into the 名稱, 月份 and 季份 session keys. It changes
    ''' nothing else on the page, so the new values matter only where they are later read.
    ''' </summary>
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub



    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging

        ' SelectedIndexChanging fires before the grid updates its selection, so SelectedRow would
        ' still point at the old row. Setting SelectedIndex first makes the reads below see the
        ' row that was just clicked.
        GridView2.SelectedIndex = e.NewSelectedIndex '假如有這行則一定要最少選二行才有觸發sql
        Dim myno1 As Object
        myno1 = GridView2.SelectedRow.Cells(1).Text


        TextBox1.Text = CStr(myno1)
        Session("selectnumber") = e.NewSelectedIndex
        Dim mystockname As String = ""
        Dim mystockno As String = ""

        ' The number is trimmed because it is appended to every link and stored in session; the
        ' name cell is used as is. For example, cell text " 2330 " becomes "2330".
        mystockno = Trim(GridView2.SelectedRow.Cells(2).Text)
        mystockname = GridView2.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text

        ' Each link's label carries the name, and its query or path ends with the trimmed number.
        ' HyperLink44 and HyperLink45 share one label and differ only in the trailing chart path.
        HyperLink41.Text = "點我看" & mystockname & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & mystockno

        HyperLink42.Text = "點我看" & mystockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & mystockno

        HyperLink44.Text = "點我看" & mystockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & mystockno

        HyperLink45.Text = "點我看" & mystockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & mystockno & "/technical-chart"


        income.Text = "每月營收" & mystockname
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & mystockno

        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & mystockno

        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & mystockno

        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & mystockno

        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & mystockno


        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & mystockno

        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & mystockno

        gross3.Text = "淨利率" & mystockname
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & mystockno

        ' These keys repeat the stockname and stockno values under a second pair of names.
        Session("incomename") = mystockname
        Session("incomeno") = mystockno
        Response.Write("上方有超連結可看玩股網線型")
        MaintainScrollPositionOnPostBack = CBool("false")

        Dim popstr24003 As Object
        popstr24003 = Session("mykind")

        ' The mode stored in Session("mykind") decides which view is rebuilt for the newly chosen
        ' stock. An unset key, or any other value, falls to Case Else and redraws nothing.
        Select Case popstr24003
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
            Case Else
        End Select
        ' Moves focus to movetextbox after every selection, whichever view branch ran.
        movetextbox.Focus()

    End Sub


    ''' <summary>
    ''' Writes one row per grid row into the table picked by DropDownList2, using the same name and
    ''' number columns the selection handler reads.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click

        Dim myno As Integer
        Dim myno1, myno2, mykd1 As String
        ' The loop writes topno1 rows, so topno1 = 10 writes 10 rows. Rows holds only the rows on the
        ' current page, so with paging at 10 a value above 10 stops at the tenth row. A non-numeric topno1
        ' throws in CInt before any insert.
        For myno = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1


            ' Cell 1 holds the name and cell 2 the number. CellValue is applied to both before
            ' they become insert parameters.
            myno1 = CellValue(GridView2.Rows(myno).Cells(1))
            myno2 = CellValue(GridView2.Rows(myno).Cells(2))
            mykd1 = ""

            ' Values "0" through "29" select incomechar, incomechar1 … incomechar29. For example,
            ' "3" gives INSERT INTO [incomechar3]. Every case uses the same two columns.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    mykd1 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    mykd1 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    mykd1 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    mykd1 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    mykd1 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    mykd1 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    mykd1 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    mykd1 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    mykd1 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    mykd1 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    mykd1 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    mykd1 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    mykd1 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    mykd1 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    mykd1 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    mykd1 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    mykd1 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    mykd1 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    mykd1 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    mykd1 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    mykd1 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    mykd1 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    mykd1 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    mykd1 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    mykd1 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    mykd1 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    mykd1 = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    mykd1 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    mykd1 = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    mykd1 = "INSERT INTO [incomechar29]([名稱],[代號])"


                Case Else
            End Select
            ' No space is needed before VALUES because the column list ends in ")". @stockname and
            ' @stockno are bound by name to the two InsertParameters added below.
            mykd1 = mykd1 + "VALUES (@stockname, @stockno)"
            ' A new data source is built and disposed for each row. Inserts are not grouped, so if
            ' one throws partway through the loop, the rows written before it remain.
            Dim dv26 As New SqlDataSource()
            With dv26
                .ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                .DataSourceMode = SqlDataSourceMode.DataSet
                .InsertCommand = mykd1
                .InsertParameters.Add("stockname", myno1)
                .InsertParameters.Add("stockno", myno2)
                .Insert()
                .Dispose()
            End With

        Next

        ' DropDownList2.Text returns the selected value, so the message names the table number,
        ' not the list item's display text.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)


    End Sub

    ''' <summary>
    ''' Turns on paging with ten rows per page. Because Rows holds only the current page, this also
    ''' caps how many rows Button126 can insert in one batch.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click

        GridView2.AllowPaging = True
        GridView2.PageSize = 10

        GridView2.AllowPaging = True
        GridView2.PageSize = 10
    End Sub

End Class
