Imports System.Data
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    ''' <summary>
    ''' Serves list, detail, create, edit and delete pages for View_均線均量彙總 rows through one Entity
    ''' Framework context per controller instance. Index shows only the rows whose 股票名稱 equals the
    ''' name stored in session under "名稱". Actions given an id reply 400 if the id is missing and
    ''' 404 if no row matches. Posts need an anti-forgery token and a valid model state before
    ''' SaveChanges, and then redirect to Index.
    ''' </summary>
    Public Class View_均線均量彙總Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' All actions of this controller instance share this context until Dispose closes it.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: View_均線均量彙總
        Function Index() As ActionResult
            Dim m, inv, hip As String
            m = Session("名稱")
            inv = Session("月份")
            hip = Session("季份")

            ' With no Order By, the database decides the row order; the query runs when the view
            ' enumerates it, which is still before Dispose.
            Return View((From cust In db.View_均線均量彙總
                         Where cust.股票名稱 = m
                         Select cust))

        End Function

        ' GET: View_均線均量彙總/Details/5
        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' A request for /Details/5 looks up the row whose primary key is 5.
            Dim view_均線均量彙總 As View_均線均量彙總 = db.View_均線均量彙總.Find(id)
            If IsNothing(view_均線均量彙總) Then
                Return HttpNotFound()
            End If
            Return View(view_均線均量彙總)
        End Function

        ' GET: View_均線均量彙總/Create
        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: View_均線均量彙總/Create
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="自動編號,股票名稱,股票代號,成交價,漲幅,總量,五日乖離,十日乖離,二十日乖離,三十五日乖離,六十日乖離,一百二十日乖離,二百日乖離,二百四十日乖離,五日均線,十日均線,二十日均線,六十日均線,站均價,站均量,產業分類,交易所分類,股本億,日期")> ByVal view_均線均量彙總 As View_均線均量彙總) As ActionResult
            ' When validation fails, nothing is added and the user sees the form again with the
            ' values they entered.
            If ModelState.IsValid Then
                db.View_均線均量彙總.Add(view_均線均量彙總)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_均線均量彙總)
        End Function

        ' GET: View_均線均量彙總/Edit/5
        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_均線均量彙總 As View_均線均量彙總 = db.View_均線均量彙總.Find(id)
            If IsNothing(view_均線均量彙總) Then
                Return HttpNotFound()
            End If
            Return View(view_均線均量彙總)
        End Function

        ' POST: View_均線均量彙總/Edit/5
        '若要免於過量張貼攻擊，請啟用您要連結的特定屬性，如需
        ' 如需細節，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="自動編號,股票名稱,股票代號,成交價,漲幅,總量,五日乖離,十日乖離,二十日乖離,三十五日乖離,六十日乖離,一百二十日乖離,二百日乖離,二百四十日乖離,五日均線,十日均線,二十日均線,六十日均線,站均價,站均量,產業分類,交易所分類,股本億,日期")> ByVal view_均線均量彙總 As View_均線均量彙總) As ActionResult
            If ModelState.IsValid Then
                ' Setting the state to Modified updates the row that matches the posted key
                ' without reading it first, so every mapped column is written from the posted
                ' object.
                db.Entry(view_均線均量彙總).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            Return View(view_均線均量彙總)
        End Function

        ' GET: View_均線均量彙總/Delete/5
        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_均線均量彙總 As View_均線均量彙總 = db.View_均線均量彙總.Find(id)
            If IsNothing(view_均線均量彙總) Then
                Return HttpNotFound()
            End If
            Return View(view_均線均量彙總)
        End Function

        ' POST: View_均線均量彙總/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' The row is looked up again by key so the context tracks it before Remove; a key with
            ' no row yields 404.
            Dim view_均線均量彙總 As View_均線均量彙總 = db.View_均線均量彙總.Find(id)
            If IsNothing(view_均線均量彙總) Then
                Return HttpNotFound()
            End If
            db.View_均線均量彙總.Remove(view_均線均量彙總)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Releases the context only when called with disposing True, then lets the base
            ' controller dispose.
            If (disposing) Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
