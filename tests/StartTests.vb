Imports Xunit

Public Class StartTests
    Inherits SiteTest

    <Fact>
    Public Sub LineEquationFromTwoPoints()
        Dim b As New Browser()
        b.Get("test.aspx")
        b.Click("Button1", New Dictionary(Of String, String) From {{"TextBox1", "1"}, {"TextBox2", "3"}, {"TextBox3", "2"}, {"TextBox4", "6"}})
        ' The expected text fits the points (1,2) and (3,6): slope (6 − 2) / (3 − 1) = 2 and
        ' intercept 2 − 2·1 = 0.
        Assert.Equal("y = 2x + 0", b.Field("TextBox5"))
    End Sub

    <Fact>
    Public Sub HomeAboutShowsItsMessage()
        Dim b As New Browser()
        b.Get("Home/About")
        Assert.Contains("Your application description page.", b.Html)
        ' An empty path requests the site root, which must answer 200 with the Index heading even
        ' after another page was visited.
        b.Get("")
        Assert.Equal(200, CInt(b.Response.StatusCode))
        Assert.Contains("<h2>Index</h2>", b.Html)
    End Sub
End Class
