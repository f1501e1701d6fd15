' Shows shareholding data for the stock name kept in session and offers scaffolded maintenance
' pages for View_equitybig400. Index, Index1000 and Index10 query three different entity sets of
' the same stockpriceEntities context. They use the same name filter and the same newest-first
' order on 資料日期, and each renders its own view. Detail, create, edit and delete act only on
' View_equitybig400, find rows by primary key, and return the user to Index after a save. The
' context in db lives as long as the controller and is released in Dispose.
Imports System.Data.Entity
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    Public Class View_equitybig400Controller
        Inherits System.Web.Mvc.Controller

        Private db As New stockpriceEntities

        ' GET: /View_equitybig400/

#Region "股價查詢"

        Function Index() As System.Web.Mvc.ActionResult

            Dim bh As String = Session.Item("名稱")
            Dim mh As String = Session.Item("月份")
            Dim ch As String = Session.Item("季份")
            ' Rows match only when 名稱 equals the session value exactly; the query is deferred and
            ' runs when the view enumerates it.
            Return View(From cust In db.View_equitybig400 Where cust.名稱 = bh Order By cust.資料日期 Descending Select cust)

        End Function

#End Region

        ''' <summary>
        ''' 大戶持股1000張
        ''' </summary>
        Function Index1000() As System.Web.Mvc.ActionResult

            Dim bh As String = Session.Item("名稱")
            Dim mh As String = Session.Item("月份")
            Dim ch As String = Session.Item("季份")
            ' Same filter and order as Index but over View_equitybig1000, so a change to one
            ' listing's query must be repeated in the others to keep them alike.
            Return View(From cust In db.View_equitybig1000 Where cust.名稱 = bh Order By cust.資料日期 Descending Select cust)

        End Function

        ''' <summary>
        ''' 小戶持股10張
        ''' </summary>
        Function Index10() As System.Web.Mvc.ActionResult

            Dim bh As String = Session.Item("名稱")
            Dim mh As String = Session.Item("月份")
            Dim ch As String = Session.Item("季份")
            ' Reads View_equitysmall10; the descending 資料日期 order puts the latest holdings first.
            Return View(From cust In db.View_equitysmall10 Where cust.名稱 = bh Order By cust.資料日期 Descending Select cust)

        End Function

        ' GET: /View_equitybig400/Details/5

        Function Details(ByVal id As Integer?) As ActionResult
            ' A missing id gives 400 and an id with no row gives 404, before any view is rendered.
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_equitybig400 As View_equitybig400 = db.View_equitybig400.Find(id)
            If IsNothing(view_equitybig400) Then
                Return HttpNotFound()
            End If
            Return View(view_equitybig400)
        End Function

        ' GET: /View_equitybig400/Create

        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: /View_equitybig400/Create
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Create(<Bind(Include:="自動編號,名稱,證券代號,占集保庫存數總比例,成交價,產業分類,交易所分類,股本億,市值億,資料日期")> ByVal view_equitybig400 As View_equitybig400) As ActionResult
            ' Only the listed fields are bound from the form; invalid input returns the same view
            ' with its errors so the user can correct it.
            If ModelState.IsValid Then
                db.View_equitybig400.Add(view_equitybig400)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_equitybig400)
        End Function

        ' GET: /View_equitybig400/Edit/5

        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_equitybig400 As View_equitybig400 = db.View_equitybig400.Find(id)
            If IsNothing(view_equitybig400) Then
                Return HttpNotFound()
            End If
            Return View(view_equitybig400)
        End Function

        ' POST: /View_equitybig400/Edit/5
        ' 為了避免過量張貼攻擊，請啟用您要繫結的特定屬性，如需
        ' 詳細資訊，請參閱 http://go.microsoft.com/fwlink/?LinkId=317598。

        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Edit(<Bind(Include:="自動編號,名稱,證券代號,占集保庫存數總比例,成交價,產業分類,交易所分類,股本億,市值億,資料日期")> ByVal view_equitybig400 As View_equitybig400) As ActionResult
            If ModelState.IsValid Then
                ' SaveChanges writes every mapped column from the posted object, matched on 自動編號,
                ' so the edit form must post every field, including the key.
                db.Entry(view_equitybig400).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_equitybig400)
        End Function

        ' GET: /View_equitybig400/Delete/5

        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_equitybig400 As View_equitybig400 = db.View_equitybig400.Find(id)
            If IsNothing(view_equitybig400) Then
                Return HttpNotFound()
            End If
            Return View(view_equitybig400)
        End Function

        ' POST: /View_equitybig400/Delete/5

        <HttpPost()> _
        <ActionName("Delete")> _
        <ValidateAntiForgeryToken()> _
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' ActionName lets this POST share the Delete URL; Find runs again because the entity
            ' shown by the GET request belonged to another request's context.
            Dim view_equitybig400 As View_equitybig400 = db.View_equitybig400.Find(id)
            If IsNothing(view_equitybig400) Then
                Return HttpNotFound()
            End If
            db.View_equitybig400.Remove(view_equitybig400)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If (disposing) Then
                ' The context is released only on explicit disposal; MyBase.Dispose runs in both
                ' cases.
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
