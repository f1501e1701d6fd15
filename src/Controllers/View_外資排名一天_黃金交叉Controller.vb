Imports System.Data
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    ''' <summary>
    ''' Provides list, detail, create, edit and delete pages for View_外資排名一天_黃金交叉 rows over one
    ''' Entity Framework context held per controller instance. Index loads every row without
    ''' filtering or sorting. Each action that takes an id returns 400 for a missing id and 404 when
    ''' Find locates no row. Each post checks an anti-forgery token and the model state before it
    ''' saves and redirects to Index.
    ''' </summary>
    Public Class View_外資排名一天_黃金交叉Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' The context is created with the controller, used by every action, and disposed with it.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: View_外資排名一天_黃金交叉
        Function Index() As ActionResult
            ' ToList runs the query at once and loads all rows into memory, so the view gets a
            ' finished list rather than a live query.
            Return View(db.View_外資排名一天_黃金交叉.ToList())
        End Function

        ' GET: View_外資排名一天_黃金交叉/Details/5
        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find takes the key from the route, so /Details/12 loads the row whose primary key is
            ' 12, or returns Nothing.
            Dim view_外資排名一天_黃金交叉 As View_外資排名一天_黃金交叉 = db.View_外資排名一天_黃金交叉.Find(id)
            If IsNothing(view_外資排名一天_黃金交叉) Then
                Return HttpNotFound()
            End If
            Return View(view_外資排名一天_黃金交叉)
        End Function

        ' GET: View_外資排名一天_黃金交叉/Create
        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: View_外資排名一天_黃金交叉/Create
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="識別碼,名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,word1,產業分類,交易所分類,股本億,日期")> ByVal view_外資排名一天_黃金交叉 As View_外資排名一天_黃金交叉) As ActionResult
            ' Only the properties listed in Bind are copied from the form; if validation still
            ' fails, the form is shown again and nothing is saved.
            If ModelState.IsValid Then
                db.View_外資排名一天_黃金交叉.Add(view_外資排名一天_黃金交叉)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_外資排名一天_黃金交叉)
        End Function

        ' GET: View_外資排名一天_黃金交叉/Edit/5
        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_外資排名一天_黃金交叉 As View_外資排名一天_黃金交叉 = db.View_外資排名一天_黃金交叉.Find(id)
            If IsNothing(view_外資排名一天_黃金交叉) Then
                Return HttpNotFound()
            End If
            Return View(view_外資排名一天_黃金交叉)
        End Function

        ' POST: View_外資排名一天_黃金交叉/Edit/5
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="識別碼,名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,word1,產業分類,交易所分類,股本億,日期")> ByVal view_外資排名一天_黃金交叉 As View_外資排名一天_黃金交叉) As ActionResult
            If ModelState.IsValid Then
                ' Attaching the object as Modified makes SaveChanges issue an update of all mapped
                ' columns for the posted key, with no read beforehand.
                db.Entry(view_外資排名一天_黃金交叉).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            Return View(view_外資排名一天_黃金交叉)
        End Function

        ' GET: View_外資排名一天_黃金交叉/Delete/5
        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_外資排名一天_黃金交叉 As View_外資排名一天_黃金交叉 = db.View_外資排名一天_黃金交叉.Find(id)
            If IsNothing(view_外資排名一天_黃金交叉) Then
                Return HttpNotFound()
            End If
            Return View(view_外資排名一天_黃金交叉)
        End Function

        ' POST: View_外資排名一天_黃金交叉/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' The row is fetched again here because Remove needs an entity that this context
            ' tracks.
            Dim view_外資排名一天_黃金交叉 As View_外資排名一天_黃金交叉 = db.View_外資排名一天_黃金交叉.Find(id)
            If IsNothing(view_外資排名一天_黃金交叉) Then
                Return HttpNotFound()
            End If
            db.View_外資排名一天_黃金交叉.Remove(view_外資排名一天_黃金交叉)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' disposing is True for an explicit Dispose call; only then is the context released
            ' before the base class cleans up.
            If (disposing) Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
