' Gives View_集中市場1 rows list, detail, create, edit and delete pages over a per-controller
' stockchangedateEntities1 context. Each key-based GET rejects a missing id with 400 and an
' unknown one with 404. Each POST checks the anti-forgery token, changes the entity's state, calls
' SaveChanges once and redirects to Index, where only the most recent rows are listed.
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
Public Class View_集中市場1Controller
    Inherits System.Web.Mvc.Controller

    Private db As New stockchangedateEntities1

    '
    ' GET: /View_集中市場1/

    Function Index() As ActionResult
        ' Descending 日期 order plus Take(30) becomes one database query returning at most 30 rows,
        ' or fewer when the source holds fewer; ties on 日期 come back in no fixed order.
        Dim cust = (From s In db.View_集中市場1 Order By s.日期 Descending Select s).Take(30)
        Return View(cust)
    End Function

    '
    ' GET: /View_集中市場1/Details/5

    Function Details(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        ' Find returns Nothing rather than throwing when no row carries the key, which drives the
        ' HttpNotFound branch.
        Dim view_集中市場1 As View_集中市場1 = db.View_集中市場1.Find(id)
        If IsNothing(view_集中市場1) Then
            Return HttpNotFound()
        End If
        Return View(view_集中市場1)
    End Function

    '
    ' GET: /View_集中市場1/Create

    Function Create() As ActionResult
        Return View()
    End Function

    '
    ' POST: /View_集中市場1/Create

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="自動編號,股票名稱,股票代號,一日交叉成功,五日交叉成功,十日交叉成功,二十日交叉成功,三十五日交叉成功,六十日交叉成功,一百二十日交叉成功,二百日交叉成功,均價黃金交叉次數,日期")> ByVal view_集中市場1 As View_集中市場1) As ActionResult
        ' An invalid model skips SaveChanges and re-renders the form with the submitted values and
        ' their validation messages.
        If ModelState.IsValid Then
            db.View_集中市場1.Add(view_集中市場1)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(view_集中市場1)
    End Function

    '
    ' GET: /View_集中市場1/Edit/5

    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_集中市場1 As View_集中市場1 = db.View_集中市場1.Find(id)
        If IsNothing(view_集中市場1) Then
            Return HttpNotFound()
        End If
        Return View(view_集中市場1)
    End Function

    '
    ' POST: /View_集中市場1/Edit/5

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="自動編號,股票名稱,股票代號,一日交叉成功,五日交叉成功,十日交叉成功,二十日交叉成功,三十五日交叉成功,六十日交叉成功,一百二十日交叉成功,二百日交叉成功,均價黃金交叉次數,日期")> ByVal view_集中市場1 As View_集中市場1) As ActionResult
        If ModelState.IsValid Then
            ' The entity arrives detached from the form, so setting its state to Modified is what
            ' attaches it; SaveChanges then issues one update matched on its key.
            db.Entry(view_集中市場1).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(view_集中市場1)
    End Function

    '
    ' GET: /View_集中市場1/Delete/5

    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_集中市場1 As View_集中市場1 = db.View_集中市場1.Find(id)
        If IsNothing(view_集中市場1) Then
            Return HttpNotFound()
        End If
        Return View(view_集中市場1)
    End Function

    '
    ' POST: /View_集中市場1/Delete/5

    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        Dim view_集中市場1 As View_集中市場1 = db.View_集中市場1.Find(id)
        If IsNothing(view_集中市場1) Then
            Return HttpNotFound()
        End If
        db.View_集中市場1.Remove(view_集中市場1)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    ''' <summary>
    ''' The context is disposed only when disposing is True, that is, when the framework releases
    ''' the controller after the request.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
