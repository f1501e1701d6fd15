Imports System.Data
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    ''' <summary>
    ''' Offers list, detail, create, edit and delete pages for View_成交值前150名_黃金交叉等 rows over one
    ''' Entity Framework context per controller instance. Index lists every row in ascending 識別碼
    ''' order. Actions that take an id return 400 when the id is missing and 404 when no row has
    ''' that key. Each post is checked for an anti-forgery token and model validity before
    ''' SaveChanges, and a successful change redirects to Index.
    ''' </summary>
    Public Class View_成交值前150名_黃金交叉等Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' A single context is shared across this controller's actions and released in Dispose.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: View_成交值前150名_黃金交叉等
        Function Index() As ActionResult
            ' The ordered query is passed to the view unexecuted and runs when the view enumerates
            ' it; rows with 識別碼 3, 1 and 2 are shown as 1, 2, 3.
            Return View(
              (From cust In db.View_成交值前150名_黃金交叉等
               Order By cust.識別碼
               Select cust))
        End Function

        ' GET: View_成交值前150名_黃金交叉等/Details/5
        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find resolves the id by primary key and can return a row the context already tracks
            ' without a trip to the database.
            Dim view_成交值前150名_黃金交叉等 As View_成交值前150名_黃金交叉等 = db.View_成交值前150名_黃金交叉等.Find(id)
            If IsNothing(view_成交值前150名_黃金交叉等) Then
                Return HttpNotFound()
            End If
            Return View(view_成交值前150名_黃金交叉等)
        End Function

        ' GET: View_成交值前150名_黃金交叉等/Create
        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: View_成交值前150名_黃金交叉等/Create
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="識別碼,名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,word1,產業分類,交易所分類,股本億,日期")> ByVal view_成交值前150名_黃金交叉等 As View_成交值前150名_黃金交叉等) As ActionResult
            ' A valid post inserts the bound object and redirects, so refreshing the result page
            ' does not resubmit the form.
            If ModelState.IsValid Then
                db.View_成交值前150名_黃金交叉等.Add(view_成交值前150名_黃金交叉等)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_成交值前150名_黃金交叉等)
        End Function

        ' GET: View_成交值前150名_黃金交叉等/Edit/5
        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_成交值前150名_黃金交叉等 As View_成交值前150名_黃金交叉等 = db.View_成交值前150名_黃金交叉等.Find(id)
            If IsNothing(view_成交值前150名_黃金交叉等) Then
                Return HttpNotFound()
            End If
            Return View(view_成交值前150名_黃金交叉等)
        End Function

        ' POST: View_成交值前150名_黃金交叉等/Edit/5
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="識別碼,名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,word1,產業分類,交易所分類,股本億,日期")> ByVal view_成交值前150名_黃金交叉等 As View_成交值前150名_黃金交叉等) As ActionResult
            If ModelState.IsValid Then
                ' Setting Modified attaches the object without loading it, and SaveChanges then
                ' updates the row with the posted key using every mapped column.
                db.Entry(view_成交值前150名_黃金交叉等).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            Return View(view_成交值前150名_黃金交叉等)
        End Function

        ' GET: View_成交值前150名_黃金交叉等/Delete/5
        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_成交值前150名_黃金交叉等 As View_成交值前150名_黃金交叉等 = db.View_成交值前150名_黃金交叉等.Find(id)
            If IsNothing(view_成交值前150名_黃金交叉等) Then
                Return HttpNotFound()
            End If
            Return View(view_成交值前150名_黃金交叉等)
        End Function

        ' POST: View_成交值前150名_黃金交叉等/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' This POST is reached at the Delete URL through ActionName; it reloads the row
            ' because Remove needs a tracked entity.
            Dim view_成交值前150名_黃金交叉等 As View_成交值前150名_黃金交叉等 = db.View_成交值前150名_黃金交叉等.Find(id)
            If IsNothing(view_成交值前150名_黃金交叉等) Then
                Return HttpNotFound()
            End If
            db.View_成交值前150名_黃金交叉等.Remove(view_成交值前150名_黃金交叉等)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Only disposing True closes the context; the base Dispose runs in both cases.
            If (disposing) Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
