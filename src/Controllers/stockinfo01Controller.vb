' Lists ten summary tables, stockinfo01 through stockinfo10, each through its own action and view,
' and gives scaffolded maintenance pages for stockinfo01 alone. The listing actions return every
' row of their table with no filter or ordering, so row order is whatever the database returns.
' This controller has no Index action, so create, edit and delete on stockinfo01 redirect to
' info01 after saving. The actions share the favor2Entities1 context in db, which is disposed with
' the controller.
Imports System.Data.Entity
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    Public Class stockinfo01Controller
        Inherits System.Web.Mvc.Controller

        Private db As New favor2Entities1

        ' GET: /stockinfo01/

        Function info01() As ActionResult
            ' The query reaches the view unexecuted and runs when the view enumerates it, while db
            ' is still open; info02 to info10 work the same way.
            Return View(From s In db.stockinfo01
                        Select s)
        End Function

        Function info02() As ActionResult
            ' Reads the same stockinfo02 set that stockinfo02Controller edits, but through a
            ' separate context instance, so changes saved there show here on the next request.
            Return View(From s In db.stockinfo02
                        Select s)
        End Function

        Function info03() As ActionResult
            Return View(From s In db.stockinfo03
                        Select s)
        End Function

        Function info04() As ActionResult
            Return View(From s In db.stockinfo04
                        Select s)
        End Function

        Function info05() As ActionResult
            Return View(From s In db.stockinfo05
                        Select s)
        End Function

        Function info06() As ActionResult
            Return View(From s In db.stockinfo06
                        Select s)
        End Function

        Function info07() As ActionResult
            Return View(From s In db.stockinfo07
                        Select s)
        End Function

        Function info08() As ActionResult
            Return View(From s In db.stockinfo08
                        Select s)
        End Function

        Function info09() As ActionResult
            Return View(From s In db.stockinfo09
                        Select s)
        End Function

        Function info10() As ActionResult
            ' View() with no name resolves to a view named after the action, so each infoNN action
            ' needs a matching view under the stockinfo01 views folder or the shared one.
            Return View(From s In db.stockinfo10
                        Select s)
        End Function

        ' GET: /stockinfo01/Details/5

        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find accepts the boxed nullable id; a number with no stockinfo01 row returns Nothing
            ' and leads to 404.
            Dim stockinfo01 As stockinfo01 = db.stockinfo01.Find(id)
            If IsNothing(stockinfo01) Then
                Return HttpNotFound()
            End If
            Return View(stockinfo01)
        End Function

        ' GET: /stockinfo01/Create

        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: /stockinfo01/Create
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Create(<Bind(Include:="識別碼,名稱,代號,統計起日,統計止日,漲幅,外資,投信,自營商,三大法人合計,融資,融券,產業分類,交易所分類,股本億,備用一,備用二")> ByVal stockinfo01 As stockinfo01) As ActionResult
            ' The listed properties include the key 識別碼, so a posted key value is bound too;
            ' invalid input redisplays the form, and valid input is inserted before the redirect
            ' to info01.
            If ModelState.IsValid Then
                db.stockinfo01.Add(stockinfo01)
                db.SaveChanges()
                Return RedirectToAction("info01")
            End If

            Return View(stockinfo01)
        End Function

        ' GET: /stockinfo01/Edit/5

        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim stockinfo01 As stockinfo01 = db.stockinfo01.Find(id)
            If IsNothing(stockinfo01) Then
                Return HttpNotFound()
            End If
            Return View(stockinfo01)
        End Function

        ' POST: /stockinfo01/Edit/5
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Edit(<Bind(Include:="識別碼,名稱,代號,統計起日,統計止日,漲幅,外資,投信,自營商,三大法人合計,融資,融券,產業分類,交易所分類,股本億,備用一,備用二")> ByVal stockinfo01 As stockinfo01) As ActionResult
            If ModelState.IsValid Then
                ' Modified makes SaveChanges update every mapped column from the posted object,
                ' matched on 識別碼; if no row has that key, a concurrency exception is thrown.
                db.Entry(stockinfo01).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("info01")
            End If

            Return View(stockinfo01)
        End Function

        ' GET: /stockinfo01/Delete/5

        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim stockinfo01 As stockinfo01 = db.stockinfo01.Find(id)
            If IsNothing(stockinfo01) Then
                Return HttpNotFound()
            End If
            Return View(stockinfo01)
        End Function

        ' POST: /stockinfo01/Delete/5

        <HttpPost()> _
        <ActionName("Delete")> _
        <ValidateAntiForgeryToken()> _
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' The non-nullable id must be present in the POST, because MVC cannot bind a missing
            ' value to Integer and fails the request before this code runs.
            Dim stockinfo01 As stockinfo01 = db.stockinfo01.Find(id)
            If IsNothing(stockinfo01) Then
                Return HttpNotFound()
            End If
            db.stockinfo01.Remove(stockinfo01)
            db.SaveChanges()
            Return RedirectToAction("info01")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If (disposing) Then
                ' Only explicit disposal releases the context; MyBase.Dispose runs either way.
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
