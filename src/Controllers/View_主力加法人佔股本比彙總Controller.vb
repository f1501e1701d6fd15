Imports System.Data
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    ''' <summary>
    ''' Serves list, detail, create, edit and delete pages for View_主力加法人佔股本比彙總 rows through one
    ''' Entity Framework context per controller instance. Index limits the list to the name held in
    ''' session under "名稱" and sorts it by 合計一天, highest first. Actions taking an id answer 400 when
    ''' the id is absent and 404 when no row has that key. Posts must carry an anti-forgery token
    ''' and pass model validation before SaveChanges runs, and a successful change redirects to
    ''' Index.
    ''' </summary>
    Public Class View_主力加法人佔股本比彙總Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' One context serves every action of this controller instance and is released in Dispose.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: View_主力加法人佔股本比彙總
        Function Index() As ActionResult
            Dim m, inv, hip As String
            m = Session("名稱")
            inv = Session("月份")
            hip = Session("季份")

            ' The query reaches the view unexecuted, so the database is read while the view
            ' enumerates it, which is before Dispose runs; rows with 合計一天 of 4.2 and 1.5 appear in
            ' that order.
            Return View((From cust In db.View_主力加法人佔股本比彙總
                         Where cust.名稱 = m
                         Order By cust.合計一天 Descending
                         Select cust))
        End Function

        ' GET: View_主力加法人佔股本比彙總/Details/5
        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find matches the primary key and returns a row the context already tracks before it
            ' queries the database.
            Dim view_主力加法人佔股本比彙總 As View_主力加法人佔股本比彙總 = db.View_主力加法人佔股本比彙總.Find(id)
            If IsNothing(view_主力加法人佔股本比彙總) Then
                Return HttpNotFound()
            End If
            Return View(view_主力加法人佔股本比彙總)
        End Function

        ' GET: View_主力加法人佔股本比彙總/Create
        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: View_主力加法人佔股本比彙總/Create
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="自動編號,名稱,代號,成交價,漲跌,總量,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設")> ByVal view_主力加法人佔股本比彙總 As View_主力加法人佔股本比彙總) As ActionResult
            ' Invalid input shows the form again with the posted values and errors instead of
            ' saving.
            If ModelState.IsValid Then
                db.View_主力加法人佔股本比彙總.Add(view_主力加法人佔股本比彙總)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_主力加法人佔股本比彙總)
        End Function

        ' GET: View_主力加法人佔股本比彙總/Edit/5
        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_主力加法人佔股本比彙總 As View_主力加法人佔股本比彙總 = db.View_主力加法人佔股本比彙總.Find(id)
            If IsNothing(view_主力加法人佔股本比彙總) Then
                Return HttpNotFound()
            End If
            Return View(view_主力加法人佔股本比彙總)
        End Function

        ' POST: View_主力加法人佔股本比彙總/Edit/5
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="自動編號,名稱,代號,成交價,漲跌,總量,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設")> ByVal view_主力加法人佔股本比彙總 As View_主力加法人佔股本比彙總) As ActionResult
            If ModelState.IsValid Then
                ' Marking the posted object Modified attaches it without loading the stored row,
                ' so SaveChanges overwrites every mapped column of the row whose key came with the
                ' form.
                db.Entry(view_主力加法人佔股本比彙總).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            Return View(view_主力加法人佔股本比彙總)
        End Function

        ' GET: View_主力加法人佔股本比彙總/Delete/5
        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_主力加法人佔股本比彙總 As View_主力加法人佔股本比彙總 = db.View_主力加法人佔股本比彙總.Find(id)
            If IsNothing(view_主力加法人佔股本比彙總) Then
                Return HttpNotFound()
            End If
            Return View(view_主力加法人佔股本比彙總)
        End Function

        ' POST: View_主力加法人佔股本比彙總/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            Dim view_主力加法人佔股本比彙總 As View_主力加法人佔股本比彙總 = db.View_主力加法人佔股本比彙總.Find(id)
            If IsNothing(view_主力加法人佔股本比彙總) Then
                Return HttpNotFound()
            End If
            ' Remove only marks the row as deleted; the delete reaches the database at
            ' SaveChanges.
            db.View_主力加法人佔股本比彙總.Remove(view_主力加法人佔股本比彙總)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Only a call with disposing True releases the context; the base controller is
            ' disposed either way.
            If (disposing) Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
