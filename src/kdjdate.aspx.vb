' On first load, finds the oldest timestamp among the 900 newest rows of the view and shows it as
' both the start and end date.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class kdjdate
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Postbacks skip the query, so 起 and 迄 keep their posted values.
        If Not Page.IsPostBack Then
            Dim sqlfind2 As String = ""
            ' The inner query keeps the 900 highest 識別碼 rows, and the MIN aggregate always returns
            ' exactly one row.
            sqlfind2 = "SELECT MIN(時間戳記) AS 三天 FROM(SELECT TOP (900) 時間戳記 From dbo.View_poem1_stock Order By 識別碼 DESC) As line3"
            Dim SqlDataSourceold As New SqlDataSource
            SqlDataSourceold.ConnectionString = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            SqlDataSourceold.SelectCommand = sqlfind2
            SqlDataSourceold.DataSourceMode = SqlDataSourceMode.DataSet
            Dim oldview As DataView = CType(SqlDataSourceold.Select(New DataSourceSelectArguments()), DataView)
            GridView14.DataSource = oldview
            GridView14.DataBind()
            SqlDataSourceold.Dispose()
            起.Text = GridView14.Rows(0).Cells(0).Text
            迄.Text = GridView14.Rows(0).Cells(0).Text
        End If
    End Sub


End Class
