' Serves list, detail, create, edit and delete pages for View_投信排名一天_黃金交叉 records through one
' stockchangedateEntities1 context. GET actions take a nullable id. They answer 400 when the id is
' absent and 404 when Find returns Nothing, and otherwise render the record. POST actions require
' the anti-forgery token and valid model state. They then add, mark modified or remove the entity,
' save, and redirect to Index.
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
Public Class View_投信排名一天_黃金交叉Controller
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' Created with the controller and shared by all its actions; it is released only in the
    ''' Dispose override below.
    ''' </summary>
    Private db As New stockchangedateEntities1

    '
    ' GET: /View_投信排名一天_黃金交叉/

    Function Index() As ActionResult
        ' ToList loads every row at once and applies no ordering, so rows appear in whatever order
        ' the database returns them.
        Return View(db.View_投信排名一天_黃金交叉.ToList())
    End Function

    '
    ' GET: /View_投信排名一天_黃金交叉/Details/5

    Function Details(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        ' Find looks up by entity key, first among entities this context already tracks, and
        ' returns Nothing when no row has that key.
        Dim view_投信排名一天_黃金交叉 As View_投信排名一天_黃金交叉 = db.View_投信排名一天_黃金交叉.Find(id)
        If IsNothing(view_投信排名一天_黃金交叉) Then
            Return HttpNotFound()
        End If
        Return View(view_投信排名一天_黃金交叉)
    End Function

    '
    ' GET: /View_投信排名一天_黃金交叉/Create

    Function Create() As ActionResult
        Return View()
    End Function

    '
    ' POST: /View_投信排名一天_黃金交叉/Create

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="識別碼,名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,word1,產業分類,交易所分類,股本億,日期")> ByVal view_投信排名一天_黃金交叉 As View_投信排名一天_黃金交叉) As ActionResult
        ' Only the properties named in Bind are filled from the form; on validation failure the
        ' posted values go back to the same view and nothing is saved.
        If ModelState.IsValid Then
            db.View_投信排名一天_黃金交叉.Add(view_投信排名一天_黃金交叉)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(view_投信排名一天_黃金交叉)
    End Function

    '
    ' GET: /View_投信排名一天_黃金交叉/Edit/5

    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_投信排名一天_黃金交叉 As View_投信排名一天_黃金交叉 = db.View_投信排名一天_黃金交叉.Find(id)
        If IsNothing(view_投信排名一天_黃金交叉) Then
            Return HttpNotFound()
        End If
        Return View(view_投信排名一天_黃金交叉)
    End Function

    '
    ' POST: /View_投信排名一天_黃金交叉/Edit/5

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="識別碼,名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,word1,產業分類,交易所分類,股本億,日期")> ByVal view_投信排名一天_黃金交叉 As View_投信排名一天_黃金交叉) As ActionResult
        If ModelState.IsValid Then
            ' Setting Modified on the posted, untracked entity makes SaveChanges update every
            ' mapped column by key; when no row has that key, EF raises a concurrency exception
            ' rather than inserting.
            db.Entry(view_投信排名一天_黃金交叉).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(view_投信排名一天_黃金交叉)
    End Function

    '
    ' GET: /View_投信排名一天_黃金交叉/Delete/5

    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_投信排名一天_黃金交叉 As View_投信排名一天_黃金交叉 = db.View_投信排名一天_黃金交叉.Find(id)
        If IsNothing(view_投信排名一天_黃金交叉) Then
            Return HttpNotFound()
        End If
        Return View(view_投信排名一天_黃金交叉)
    End Function

    '
    ' POST: /View_投信排名一天_黃金交叉/Delete/5

    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        Dim view_投信排名一天_黃金交叉 As View_投信排名一天_黃金交叉 = db.View_投信排名一天_黃金交叉.Find(id)
        If IsNothing(view_投信排名一天_黃金交叉) Then
            Return HttpNotFound()
        End If
        db.View_投信排名一天_黃金交叉.Remove(view_投信排名一天_黃金交叉)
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
