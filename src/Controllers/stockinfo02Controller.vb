' Provides scaffolded list, detail, create, edit and delete pages for the stockinfo02 table
' through a favor2Entities1 context owned by the controller. Unlike the deferred query in
' stockinfo01Controller.info02, Index loads the rows into a list before rendering. The
' single-record GET actions give 400 without an id and 404 when Find returns nothing. Each
' successful POST saves and redirects to Index.
Imports System.Data.Entity
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    Public Class stockinfo02Controller
        Inherits System.Web.Mvc.Controller

        Private db As New favor2Entities1

        ' GET: /stockinfo02/

        Function Index() As ActionResult
            ' ToList runs the query inside the action, so a database error surfaces here rather
            ' than while the view renders; no ordering is applied.
            Return View(db.stockinfo02.ToList())
        End Function

        ' GET: /stockinfo02/Details/5

        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find checks entities this context already tracks before querying by primary key.
            Dim stockinfo02 As stockinfo02 = db.stockinfo02.Find(id)
            If IsNothing(stockinfo02) Then
                Return HttpNotFound()
            End If
            Return View(stockinfo02)
        End Function

        ' GET: /stockinfo02/Create

        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: /stockinfo02/Create
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Create(<Bind(Include:="識別碼,名稱,代號,統計起日,統計止日,漲幅,外資,投信,自營商,三大法人合計,融資,融券,產業分類,交易所分類,股本億,備用一,備用二")> ByVal stockinfo02 As stockinfo02) As ActionResult
            ' Binding is limited to the listed properties; invalid input returns the form with its
            ' errors, and valid input is inserted.
            If ModelState.IsValid Then
                db.stockinfo02.Add(stockinfo02)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(stockinfo02)
        End Function

        ' GET: /stockinfo02/Edit/5

        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim stockinfo02 As stockinfo02 = db.stockinfo02.Find(id)
            If IsNothing(stockinfo02) Then
                Return HttpNotFound()
            End If
            Return View(stockinfo02)
        End Function

        ' POST: /stockinfo02/Edit/5
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Edit(<Bind(Include:="識別碼,名稱,代號,統計起日,統計止日,漲幅,外資,投信,自營商,三大法人合計,融資,融券,產業分類,交易所分類,股本億,備用一,備用二")> ByVal stockinfo02 As stockinfo02) As ActionResult
            If ModelState.IsValid Then
                ' Attaching as Modified writes every mapped column from the posted values, matched
                ' on 識別碼, so omitted fields must still be posted.
                db.Entry(stockinfo02).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(stockinfo02)
        End Function

        ' GET: /stockinfo02/Delete/5

        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim stockinfo02 As stockinfo02 = db.stockinfo02.Find(id)
            If IsNothing(stockinfo02) Then
                Return HttpNotFound()
            End If
            Return View(stockinfo02)
        End Function

        ' POST: /stockinfo02/Delete/5

        <HttpPost()> _
        <ActionName("Delete")> _
        <ValidateAntiForgeryToken()> _
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' ActionName maps this to POST Delete; the id cannot be missing, and an unknown id
            ' gives 404 before Remove.
            Dim stockinfo02 As stockinfo02 = db.stockinfo02.Find(id)
            If IsNothing(stockinfo02) Then
                Return HttpNotFound()
            End If
            db.stockinfo02.Remove(stockinfo02)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If (disposing) Then
                ' The context is released on explicit disposal, and the base controller is
                ' disposed afterward in both cases.
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
