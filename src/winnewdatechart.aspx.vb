' On first load, the code fills the month and season boxes from the first rows of two grids, looks
' up a start timestamp and shows it in 起日. The button then copies the typed name, month and season
' into session state.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then

            Session("名稱") = "台積電"
            ' Cells(1) is the second column of the first row. A grid with no rows leaves its box
            ' empty.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
            Dim comm As String = ""

            ' The inner query keeps the 33,000 rows with the highest 識別碼, and MIN picks the
            ' earliest 時間戳記 among them. Without GROUP BY this always returns one row, named 三天.
            comm = "SELECT MIN(時間戳記) AS 三天 FROM(SELECT TOP (33000) 時間戳記 From dbo.View_poem1_stock Order By 識別碼 DESC) As line3"


            Dim comr As New SqlDataSource
            comr.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=120;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            comr.SelectCommand = comm
            comr.DataSourceMode = SqlDataSourceMode.DataSet

            Dim ds3 As New DataSourceSelectArguments
            ' DataSet mode makes Select return a DataView, so this cast holds.
            Dim dataview3 As DataView = CType(comr.Select(ds3), DataView)
            GridViewstart.DataSource = dataview3
            GridViewstart.DataBind()
            comr.Dispose()
            起日.Text = GridViewstart.Rows(0).Cells(0).Text
        End If
    End Sub

    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Replaces the fixed name set at first load with the typed text, and stores month and
        ' season as they now appear, including any user edits.
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text

    End Sub

End Class
