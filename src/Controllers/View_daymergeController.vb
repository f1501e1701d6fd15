' Serves pages over the View_daymerge entity set: a list filtered by the stock name held in
' session, plus scaffolded detail, create, edit and delete pages. The actions share the one
' context in db, which is created with the controller and released in Dispose. Single-record
' actions find rows by primary key. They answer 400 when no id is given and 404 when no row
' matches. The POST actions check the anti-forgery token, save, and then redirect to Index, so a
' browser refresh does not resend the form.
Imports System.Data.Entity
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    Public Class View_daymergeController
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' MVC builds a new controller for each request, so this context and the entities it tracks
        ''' last for one request.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: /View_daymerge/

#Region "股價查詢"

        Function Index() As System.Web.Mvc.ActionResult

            ' The list depends on the 名稱 value already stored in session; rows match only when
            ' their 名稱 equals it exactly.
            Dim bh As String = Session.Item("名稱")
            Dim mh As String = Session.Item("月份")
            Dim ch As String = Session.Item("季份")
            ' The query is not run here; the view enumerates it while db is still open, and the
            ' newest 日期 comes first.
            Return View(From cust In db.View_daymerge Where cust.名稱 = bh Order By cust.日期 Descending Select cust)

        End Function

#End Region

        ' GET: /View_daymerge/Details/5

        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find returns an entity this context already tracks without a round trip; otherwise
            ' it queries by primary key.
            Dim view_daymerge As View_daymerge = db.View_daymerge.Find(id)
            If IsNothing(view_daymerge) Then
                Return HttpNotFound()
            End If
            Return View(view_daymerge)
        End Function

        ' GET: /View_daymerge/Create

        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: /View_daymerge/Create
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Create(<Bind(Include:="自動編號,名稱,代號,總量,投信,外資,自營商,三大法人,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,資使用率,券使用率,券資比,日期,成交價,漲幅,產業分類,交易所分類")> ByVal view_daymerge As View_daymerge) As ActionResult
            ' Bind limits model binding to the listed properties; on failed validation the form is
            ' shown again with the posted values and errors.
            If ModelState.IsValid Then
                db.View_daymerge.Add(view_daymerge)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_daymerge)
        End Function

        ' GET: /View_daymerge/Edit/5

        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_daymerge As View_daymerge = db.View_daymerge.Find(id)
            If IsNothing(view_daymerge) Then
                Return HttpNotFound()
            End If
            Return View(view_daymerge)
        End Function

        ' POST: /View_daymerge/Edit/5
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Edit(<Bind(Include:="自動編號,名稱,代號,總量,投信,外資,自營商,三大法人,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,資使用率,券使用率,券資比,日期,成交價,漲幅,產業分類,交易所分類")> ByVal view_daymerge As View_daymerge) As ActionResult
            If ModelState.IsValid Then
                ' Marking the detached object Modified makes SaveChanges update every mapped
                ' column from the posted values, matched on 自動編號, so the form must post all of
                ' them; if no row has that key, SaveChanges throws a concurrency exception.
                db.Entry(view_daymerge).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_daymerge)
        End Function

        ' GET: /View_daymerge/Delete/5

        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_daymerge As View_daymerge = db.View_daymerge.Find(id)
            If IsNothing(view_daymerge) Then
                Return HttpNotFound()
            End If
            Return View(view_daymerge)
        End Function

        ' POST: /View_daymerge/Delete/5

        <HttpPost()> _
        <ActionName("Delete")> _
        <ValidateAntiForgeryToken()> _
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' Reached by POST /View_daymerge/Delete through ActionName; the row is read again, and
            ' a row removed since the confirmation page gives 404.
            Dim view_daymerge As View_daymerge = db.View_daymerge.Find(id)
            If IsNothing(view_daymerge) Then
                Return HttpNotFound()
            End If
            db.View_daymerge.Remove(view_daymerge)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If (disposing) Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
