Imports Xunit

Public Class HeroesTests
    Inherits SiteTest

    ''' <summary>
    ''' Clears the hero table and inserts Axe and Lina, so each test starts from the same two rows;
    ''' every test here calls it first.
    ''' </summary>
    Private Shared Sub Seed()
        Db.Exec("fromaccessdatabase", "DELETE FROM hero")
        Db.Exec("fromaccessdatabase", "INSERT INTO hero (English_name, 中文名稱, 主要角色) VALUES (@p0, @p1, @p2)", "Axe", "斧王", "先鋒")
        Db.Exec("fromaccessdatabase", "INSERT INTO hero (English_name, 中文名稱, 主要角色) VALUES (@p0, @p1, @p2)", "Lina", "莉娜", "輔助")
    End Sub

    <Fact>
    Public Sub IndexListsTheSeededHeroes()
        Seed()
        Dim b As New Browser()
        b.Get("heroes/Index")
        Assert.Contains("斧王", b.Html)
        Assert.Contains("莉娜", b.Html)
        Assert.Contains("Axe", b.Html)
    End Sub

    <Fact>
    Public Sub CreateEditAndDeleteAHero()
        Seed()
        Dim b As New Browser()
        b.Get("heroes/Create")
        ' Submit posts the form loaded by the preceding Get with these fields filled in; a 302
        ' means the create succeeded and redirected.
        b.Submit(New Dictionary(Of String, String) From {{"English_name", "Zeus"}, {"中文名稱", "宙斯"}, {"主屬性", "智力"}})
        Assert.Equal(302, CInt(b.Response.StatusCode))
        b.Get("heroes/Index")
        Assert.Contains("宙斯", b.Html)
        ' The key is assigned by the database, so it is read back by English_name before the edit
        ' and delete pages can be addressed.
        Dim id = CInt(Db.Query("fromaccessdatabase", "SELECT 識別碼 FROM hero WHERE English_name = @p0", "Zeus").Rows(0)(0))

        b.Get("heroes/Edit/" & id)
        ' Only 中文名稱 is posted, so the next two assertions show that the edit changes that field
        ' while 主屬性 from the create survives.
        b.Submit(New Dictionary(Of String, String) From {{"中文名稱", "宙斯王"}})
        Assert.Equal("宙斯王", Db.Query("fromaccessdatabase", "SELECT 中文名稱 FROM hero WHERE 識別碼 = @p0", id).Rows(0)(0))
        Assert.Equal("智力", Db.Query("fromaccessdatabase", "SELECT 主屬性 FROM hero WHERE 識別碼 = @p0", id).Rows(0)(0))

        ' Both browsers load the delete page before either submits, so the second submit finds the
        ' row already gone and must answer 404.
        b.Get("heroes/Delete/" & id)
        Dim again As New Browser()
        again.Get("heroes/Delete/" & id)
        b.Submit()
        again.Submit()
        Assert.Equal(404, CInt(again.Response.StatusCode))
        Assert.Equal(0, Db.Query("fromaccessdatabase", "SELECT 識別碼 FROM hero WHERE 識別碼 = @p0", id).Rows.Count)
        b.Get("heroes/Index")
        Assert.DoesNotContain("宙斯", b.Html)
        Assert.Contains("斧王", b.Html)
    End Sub

    <Fact>
    Public Sub DetailsAnswers404ForAMissingIdAnd400WithoutOne()
        Seed()
        Dim b As New Browser()
        ' A numeric id with no row answers 404, while leaving the id out answers 400.
        b.Get("heroes/Details/999999")
        Assert.Equal(404, CInt(b.Response.StatusCode))
        b.Get("heroes/Details")
        Assert.Equal(400, CInt(b.Response.StatusCode))
    End Sub
End Class
