' Serves list, detail, create, edit and delete pages for hero rows through one Entity Framework
' context that the controller owns. GET actions that take an id check it, find the row by key and
' pass it to a view. POST actions check an anti-forgery token, save through the context and
' redirect to Index. An invalid create or edit shows the posted hero in its form again.
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
Public Class heroesController
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' Every action of this controller instance queries and saves through this context, and Dispose
    ''' releases it.
    ''' </summary>
    Private db As New fromaccessdatabaseEntities

    '<<<<<<<<<<<<<<< Index() 從資料視圖List<Of hero> >>>>>>>>>>>>>>
    Function Index() As ActionResult
        ' ToList runs the query at once, so the view receives every hero row already loaded into
        ' memory.
        Return View(db.hero.ToList())
    End Function

    '<<<<<<<<<<<<<<< Details(ByVal id As Integer?) 從資料視圖會員明細 >>>>>>>>>>>>>>
    Function Details(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim hero As hero = db.hero.Find(id)
        If IsNothing(hero) Then
            Return HttpNotFound()
        End If
        Return View(hero)
    End Function

    '<<<<<<<<<<<<<<< Create() 從資料視圖新增會員 >>>>>>>>>>>>>>
    Function Create() As ActionResult
        Return View()
    End Function

    '<<<<<<<<<<<<<<< Create(<Bind(Include:=xxx)> ByVal hero As hero) 寫入資料庫 >>>>>>>>>>>>>>
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="識別碼,English_name,中文名稱,中英文,主要角色,額外角色,主屬性,特別,人工一,備註")> ByVal hero As hero) As ActionResult
        If ModelState.IsValid Then
            db.hero.Add(hero)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        ' Returning the posted hero lets the form show the values the user entered along with the
        ' validation messages.
        Return View(hero)
    End Function

    '<<<<<<<<<<<<<<< Edit(ByVal id As Integer?) 從資料視圖修改會員 >>>>>>>>>>>>>>
    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim hero As hero = db.hero.Find(id)
        If IsNothing(hero) Then
            Return HttpNotFound()
        End If
        Return View(hero)
    End Function

    '<<<<<<<<<<<<<<< Edit(<Bind(Include:="xxx")> ByVal hero As hero) 更新資料庫 >>>>>>>>>>>>>>
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="識別碼,English_name,中文名稱,中英文,主要角色,額外角色,主屬性,特別,人工一,備註")> ByVal hero As hero) As ActionResult
        If ModelState.IsValid Then
            ' Setting the state to Modified attaches the posted hero, and SaveChanges writes every
            ' mapped column from it.
            db.Entry(hero).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If
        Return View(hero)
    End Function

    '<<<<<<<<<<<<<<< Delete(ByVal id As Integer?) 從資料視圖刪除會員 >>>>>>>>>>>>>>
    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim hero As hero = db.hero.Find(id)
        If IsNothing(hero) Then
            Return HttpNotFound()
        End If
        Return View(hero)
    End Function

    '<<<<<<<<<<<<<<< DeleteConfirmed(ByVal id As Integer) 從資料庫刪除會員 >>>>>>>>>>>>>>
    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        ' ActionName routes this POST to Delete. The row is found again by key, so a hero that is
        ' already removed yields 404 instead of a failed save.
        Dim hero As hero = db.hero.Find(id)
        If IsNothing(hero) Then
            Return HttpNotFound()
        End If
        db.hero.Remove(hero)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    ''' <summary>
    ''' Releases the context together with the controller.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
