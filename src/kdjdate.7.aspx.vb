' Two button handlers give the page its data tools, and both are keyed on the text currently
' selected in DropDownList2. Each handler maps one of nine fixed option texts to a poema150 table
' in the same database. 計算30 empties that table, and 計算31 reads it back and binds it to GridView2.
' Both handlers build a throwaway SqlDataSource in code with the same connection string, so a
' table added or renamed must be edited in both Select Case blocks to keep the pair consistent. No
' call order is enforced, but querying right after clearing shows an empty grid.
Imports System.Web.UI.WebControls
Imports System.Web.UI

Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Deletes every row of the table that matches the dropdown choice, then reports the cleared
    ''' option on the response.
    ''' </summary>
    Protected Sub 計算30_Click(sender As Object, e As EventArgs) Handles 計算30.Click
        ' The local named TextBox15 holds the dropdown's text, not a text box value. Select Case
        ' compares it exactly under VB's default binary comparison, so any text other than the
        ' nine listed ones falls to Case Else.
        Dim TextBox15 As String = DropDownList2.Text
        Select Case TextBox15
            Case "十日融資減少張數"
                ' The DELETE has no WHERE clause, so every row in the table is removed while the
                ' table itself stays.
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_bills"
                ' The data source exists only for this one statement. Delete runs DeleteCommand at
                ' once against the connection string set just before it.
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                ' Delete returns the affected row count, which is ignored here. Clearing a table
                ' that is already empty affects 0 rows and still leads to the cleared message
                ' below.
                sds.Delete()
            ' From here on, each case repeats the same four steps, and only the target table name
            ' changes.
            Case "土洋同買投信"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_Investment"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            Case "土洋同買外資"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_Foreigner"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            Case "投信連買"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_onlyInvestment"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            Case "外資連買"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_onlyForeigner"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            ' The options from here on map to tables named by suffix (poema150_5, _6, _7, _test),
            ' so the option text is the only link between the choice and its table.
            Case "三大法人買賣超張數"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_5"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            Case "投信持股比率"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_6"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            Case "外資持股比率"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_7"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            Case "四季紅"
                Dim sqlA As String = ""
                sqlA =
                      "delete from poema150_test"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.DeleteCommand = sqlA
                sds.Delete()
            ' An unknown choice writes a prompt to choose again and exits, so no table is touched
            ' and the cleared message is never written.
            Case Else
                Response.Write("請重新選取其他選項")
                Exit Sub
        End Select
        ' This is reached only after one of the nine deletes succeeds. A failing Delete throws
        ' before this point. The message echoes the dropdown text, not the table name.
        Response.Write("SQL:" & DropDownList2.Text & " 的資料巳清除")
    End Sub

    ''' <summary>
    ''' Reads the chosen table into GridView2, ordered by 識別碼, and confirms the query on the
    ''' response.
    ''' </summary>
    Protected Sub 計算31_Click(sender As Object, e As EventArgs) Handles 計算31.Click
        ' The visibility switch happens before the choice is checked, so even the Case Else path
        ' leaves GridView2 shown and GridView7 hidden.
        GridView2.Visible = True
        GridView7.Visible = False
        Dim TextBox15 As String = DropDownList2.Text
        Select Case TextBox15
            Case "十日融資減少張數"
                ' The aliases become the grid's column names when columns are generated from the
                ' data. Here mail1 and word1 are shown under headers for the 10-day changes of the
                ' two quantities.
                Dim sqlA As String =
                    "Select 識別碼,name1 as 股票名稱代號,mail1 as 資增減近10日,word1 as 券增減近10日,時間戳記 From poema150_bills" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                ' DataSet mode makes Select return a DataView. In DataReader mode it returns a
                ' data reader, and the CType to DataView on the next line would throw
                ' InvalidCastException.
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                ' Empty DataSourceSelectArguments means no paging, no extra sort and no row count,
                ' so the whole table comes back. An empty table gives a DataView with zero rows.
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                ' Disposing after DataBind is fine for display, because binding has already copied
                ' the rows into the grid's row controls.
                sds.Dispose()
            Case "土洋同買投信"
                ' The meaning of mail1 and word1 depends on the table. Here mail1 is labeled 投信
                ' and word1 外資, while the poema150_Foreigner query below labels mail1 外資 and word1
                ' 投信.
                Dim sqlA As String =
                    "Select 識別碼,name1 as 股票名稱代號,mail1 as 投信,word1 as 外資,時間戳記 From poema150_Investment" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            Case "土洋同買外資"
                Dim sqlA As String =
                    "Select 識別碼,name1 as 股票名稱代號,mail1 as 外資,word1 as 投信,時間戳記 From poema150_Foreigner" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            ' This case uses the same aliases as 土洋同買投信 and only reads poema150_onlyInvestment
            ' instead.
            Case "投信連買"
                Dim sqlA As String =
                    "Select 識別碼,name1 as 股票名稱代號,mail1 as 投信,word1 as 外資,時間戳記 From poema150_onlyInvestment" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            ' This case matches the 土洋同買外資 labeling (mail1 as 外資) for poema150_onlyForeigner.
            Case "外資連買"
                Dim sqlA As String =
                    "Select 識別碼,name1 as 股票名稱代號,mail1 as 外資,word1 as 投信,時間戳記 From poema150_onlyForeigner" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            Case "三大法人買賣超張數"
                ' The queries for poema150_5, _6 and _7 use no aliases, so the raw column names
                ' name1, mail1 and word1 reach the grid.
                Dim sqlA As String =
                    "Select 識別碼,name1,mail1,word1,時間戳記 From poema150_5" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            Case "投信持股比率"
                Dim sqlA As String =
                    "Select 識別碼,name1,mail1,word1,時間戳記 From poema150_6" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            Case "外資持股比率"
                Dim sqlA As String =
                    "Select 識別碼,name1,mail1,word1,時間戳記 From poema150_7" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            Case "四季紅"
                ' Select * returns whatever columns poema150_test has, so a schema change there
                ' changes what GridView2 receives. The ORDER BY still needs that table to have a
                ' 識別碼 column.
                Dim sqlA As String =
                    "Select * From poema150_test" &
                    " order by 識別碼 asc"
                Dim sds As New SqlDataSource
                sds.ConnectionString = "Data Source=dbhost.example;Initial Catalog=poem1_stock11;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                sds.SelectCommand = sqlA
                sds.DataSourceMode = SqlDataSourceMode.DataSet
                Dim myView As DataView = CType(sds.Select(New DataSourceSelectArguments()), DataView)
                GridView2.DataSource = myView
                GridView2.DataBind()
                sds.Dispose()
            ' An unknown choice writes the prompt and exits before any binding, so GridView2 is
            ' not rebound by this click.
            Case Else
                Response.Write("請重新選取其他選項")
                Exit Sub
        End Select
        ' This is written only after a case has bound GridView2. A failed query or cast throws
        ' before reaching it, and the message echoes the option text.
        Response.Write("SQL:" & DropDownList2.Text & " 查詢成功")
    End Sub
End Class
