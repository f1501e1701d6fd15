Imports System.Data
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    ''' <summary>
    ''' Handles list, detail, create, edit and delete pages for View_外資排名一天不含ky rows through a
    ''' single Entity Framework context per controller instance. The forms bind only 識別碼, name1,
    ''' mail1, word1 and 時間戳記. Actions based on an id answer 400 without an id and 404 when no row
    ''' matches. Every post needs an anti-forgery token and a valid model state before SaveChanges,
    ''' after which the browser is sent back to Index.
    ''' </summary>
    Public Class View_外資排名一天不含kyController
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' The context lives as long as the controller and is closed by Dispose.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: View_外資排名一天不含ky
        Function Index() As ActionResult
            ' The full set is read into a list before the view renders, with no filter or order
            ' applied.
            Return View(db.View_外資排名一天不含ky.ToList())
        End Function

        ' GET: View_外資排名一天不含ky/Details/5
        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find searches by primary key and gives Nothing when no row has that key, which
            ' becomes a 404 below.
            Dim view_外資排名一天不含ky As View_外資排名一天不含ky = db.View_外資排名一天不含ky.Find(id)
            If IsNothing(view_外資排名一天不含ky) Then
                Return HttpNotFound()
            End If
            Return View(view_外資排名一天不含ky)
        End Function

        ' GET: View_外資排名一天不含ky/Create
        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: View_外資排名一天不含ky/Create
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="識別碼,name1,mail1,word1,時間戳記")> ByVal view_外資排名一天不含ky As View_外資排名一天不含ky) As ActionResult
            ' If the model state is invalid, nothing is added and the form comes back with the
            ' submitted values.
            If ModelState.IsValid Then
                db.View_外資排名一天不含ky.Add(view_外資排名一天不含ky)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_外資排名一天不含ky)
        End Function

        ' GET: View_外資排名一天不含ky/Edit/5
        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_外資排名一天不含ky As View_外資排名一天不含ky = db.View_外資排名一天不含ky.Find(id)
            If IsNothing(view_外資排名一天不含ky) Then
                Return HttpNotFound()
            End If
            Return View(view_外資排名一天不含ky)
        End Function

        ' POST: View_外資排名一天不含ky/Edit/5
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="識別碼,name1,mail1,word1,時間戳記")> ByVal view_外資排名一天不含ky As View_外資排名一天不含ky) As ActionResult
            If ModelState.IsValid Then
                ' The binder builds a fresh object, so its state is set to Modified to make
                ' SaveChanges update the stored row with that key.
                db.Entry(view_外資排名一天不含ky).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            Return View(view_外資排名一天不含ky)
        End Function

        ' GET: View_外資排名一天不含ky/Delete/5
        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_外資排名一天不含ky As View_外資排名一天不含ky = db.View_外資排名一天不含ky.Find(id)
            If IsNothing(view_外資排名一天不含ky) Then
                Return HttpNotFound()
            End If
            Return View(view_外資排名一天不含ky)
        End Function

        ' POST: View_外資排名一天不含ky/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            Dim view_外資排名一天不含ky As View_外資排名一天不含ky = db.View_外資排名一天不含ky.Find(id)
            If IsNothing(view_外資排名一天不含ky) Then
                Return HttpNotFound()
            End If
            ' Remove needs the tracked instance just found; the deletion is written when
            ' SaveChanges runs.
            db.View_外資排名一天不含ky.Remove(view_外資排名一天不含ky)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Releases the context only for an explicit dispose, then defers to the base class.
            If (disposing) Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
