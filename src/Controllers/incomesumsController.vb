Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    Public Class incomesumsController
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' One context serves every action of this controller instance and is released in Dispose.
        ''' The queries handed to views run only when the view enumerates them, so the context has
        ''' to stay open until rendering finishes.
        ''' </summary>
        Private db As New stockchangedateEntities1

        '
        ' GET: /incomesums/
        Function Index1() As ActionResult
            ' Reads name, month and season from session state. Here month and season stay strings,
            ' whereas Index and the other actions convert them to Integer.
            Dim name As String = Session("名稱")
            Dim month As String = Session("月份")
            Dim Season As String = Session("季份")
            ' With no name stored in session, the fallback shows every row whose 日期 is "202202",
            ' in no particular order.
            If Session("名稱") = "" Then
                Return View(From cust In db.incomesum
                            Where (cust.日期 = "202202")
                            Select cust)
            End If
            ' Otherwise it lists every row for that name, oldest 日期 first, with no upper date
            ' bound.
            Return View(From cust In db.incomesum
                        Where ((cust.名稱 = name))
                        Order By cust.日期
                        Select cust)
        End Function

        Function Index() As ActionResult
            Dim name As String = Session("名稱")
            ' Converting the session value to Integer turns a missing month into 0.
            Dim month As Integer = Session("月份")
            Dim Season As Integer = Session("季份")
            If Session("名稱") = "" Then
                Return View(From cust In db.incomesum
                            Where (cust.日期 = "202202")
                            Select cust)
            End If
            ' Lists the name's rows dated up to the session month, newest first. With month
            ' 202203, rows dated 202203 and 202202 appear and a row dated 202204 is left out.
            Return View(From cust In db.incomesum
                        Where (cust.名稱 = name) And cust.日期 <= month
                        Order By cust.日期 Descending
                        Select cust)


        End Function

        '
        ' GET: /incomesums/Details/5
        Function Details(ByVal id As Integer?) As ActionResult
            ' A missing id is answered with 400 and an id with no matching row with 404, so
            ' callers can tell a malformed request from a stale link.
            If (IsNothing(id)) Then Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            ' Find looks the row up by primary key and checks entities the context already tracks
            ' before querying.
            Dim incomesum As incomesum = db.incomesum.Find(id)
            If (IsNothing(incomesum)) Then Return HttpNotFound()
            Return View(incomesum)
        End Function

        '
        ' GET: /incomesums/Create
        Function Create() As ActionResult
            ' Shows an empty form; the POST overload below receives what it submits.
            Return View()
        End Function

        '
        ' POST: /incomesums/Create
        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Create(<Bind(Include:="自動編號,代號,名稱,年成長,累計營收年成長,月變動,近12月營收成長,單月營收億,累計營收億,日期")> ByVal incomesum As incomesum) As ActionResult
            ' Bind limits which posted fields are copied into the entity. When validation fails,
            ' the Index list is rendered instead of the form.
            If ModelState.IsValid Then
                db.incomesum.Add(incomesum)
                ' Redirecting after a successful insert means a browser refresh does not post the
                ' form again.
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            ' Rebuilds the same list Index would show, using the same session fallback.
            Dim name As String = Session("名稱")
            Dim month As Integer = Session("月份")
            Dim Season As Integer = Session("季份")
            If Session("名稱") = "" Then
                Return View("Index", From cust In db.incomesum
                            Where (cust.日期 = "202202")
                            Select cust)
            End If
            Return View("Index", From cust In db.incomesum
                        Where (cust.名稱 = name) And cust.日期 <= month
                        Order By cust.日期 Descending
                        Select cust)
        End Function

        '
        ' GET: /incomesums/Edit/5
        Function Edit(ByVal id As Integer?) As ActionResult
            If (IsNothing(id)) Then Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            Dim incomesum As incomesum = db.incomesum.Find(id)
            If (IsNothing(incomesum)) Then Return HttpNotFound()
            Return View(incomesum)
        End Function

        '
        ' POST: /incomesums/Edit/5
        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Edit(<Bind(Include:="自動編號,代號,名稱,年成長,累計營收年成長,月變動,近12月營收成長,單月營收億,累計營收億,日期")> ByVal incomesum As incomesum) As ActionResult
            If ModelState.IsValid Then
                ' Setting the state to Modified attaches the posted object, so SaveChanges issues
                ' an update of all its mapped columns without loading the row first.
                db.Entry(incomesum).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            ' This is the same Index list rebuild used by Create when validation fails.
            Dim name As String = Session("名稱")
            Dim month As Integer = Session("月份")
            Dim Season As Integer = Session("季份")
            If Session("名稱") = "" Then
                Return View("Index", From cust In db.incomesum
                            Where (cust.日期 = "202202")
                            Select cust)
            End If
            Return View("Index", From cust In db.incomesum
                        Where (cust.名稱 = name) And cust.日期 <= month
                        Order By cust.日期 Descending
                        Select cust)
        End Function

        '
        ' GET: /incomesums/Delete/5
        Function Delete(ByVal id As Integer?) As ActionResult
            If (IsNothing(id)) Then Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            ' This GET only confirms the row exists, then shows the filtered list rather than the
            ' single record. Removal happens in DeleteConfirmed.
            If (IsNothing(db.incomesum.Find(id))) Then Return HttpNotFound()
            Dim name As String = Session("名稱")
            Dim month As Integer = Session("月份")
            Dim Season As Integer = Session("季份")
            If Session("名稱") = "" Then
                Return View(From cust In db.incomesum
                            Where (cust.日期 = "202202")
                            Select cust)
            End If
            Return View(From cust In db.incomesum
                        Where (cust.名稱 = name) And cust.日期 <= month
                        Order By cust.日期 Descending
                        Select cust)
        End Function

        '
        ' POST: /incomesums/Delete/5
        <HttpPost()> _
        <ActionName("Delete")> _
        <ValidateAntiForgeryToken()> _
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' ActionName lets this POST answer the same Delete URL as the GET action above.
            Dim incomesum As incomesum = db.incomesum.Find(id)
            ' The row may already be gone, for example after an earlier delete, so this returns
            ' 404 rather than failing in Remove.
            If IsNothing(incomesum) Then
                Return HttpNotFound()
            End If
            db.incomesum.Remove(incomesum)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If (disposing) Then
                ' Disposing is true only for an explicit Dispose call, which is when the context
                ' and its connection are released.
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
