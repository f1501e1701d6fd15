' Serves MVC pages over the View_weekequity set of the stockchangedateEntities1 context. It offers
' ranked or filtered list pages, six list pages limited to stocks whose 代號 appears in an
' incomechar table, single-record pages looked up by key, and create, edit and delete forms. Every
' action shares the one context held in db, which lives as long as the controller and is released
' in Dispose. The Index and Index1 lists read their filter from the session value 名稱 on each
' request. Create, edit and delete each pair a GET that shows a page with a POST that checks an
' anti-forgery token and writes the change.
Imports System.Data
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
Public Class View_weekequityController
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' A single context per controller instance: all queries and saves in this class go through it,
    ''' and Dispose releases it.
    ''' </summary>
    Private db As New stockchangedateEntities1

    ' GET: /View_weekequity/
    Function Index() As ActionResult
        Dim s As String = Session("名稱")
        Dim tt As String = Session("月份")
        Dim yy As String = Session("季份")

        ' In VB, comparing with = to "" treats Nothing as equal to "", so a missing 名稱 session
        ' entry also takes this branch. It then returns every row whose 名稱 equals s, with no
        ' ordering and no limit.
        If Session("名稱") = "" Then

            Return View(From cust In db.View_weekequity
                        Where cust.名稱 = s
                        Select cust)

        Else

            ' With a non-empty 名稱, this branch returns at most 50 rows of that 名稱, highest 一週庫存比率
            ' first. For example, 120 matching rows give the top 50, and 30 matching rows give all
            ' 30.
            Return View(
           (From cust In db.View_weekequity
            Where cust.名稱 = s
            Order By cust.一週庫存比率 Descending
            Select cust).Take(50))

        End If

    End Function
    ' GET: /View_weekequity/Index1
    Function Index1() As ActionResult
        Dim s As String = Session("名稱")
        Dim tt As String = Session("月份")
        Dim yy As String = Session("季份")

        ' This is the same empty-or-missing test as Index, and the first branch filters by s in
        ' the same way.
        If Session("名稱") = "" Then

            Return View(From cust In db.View_weekequity
                        Where cust.名稱 = s
                        Select cust)

        Else

            ' Unlike Index, this branch ignores 名稱 altogether: it ranks every row by 近二期增幅 and
            ' keeps the first 50.
            Return View(
           (From cust In db.View_weekequity
            Order By cust.近二期增幅 Descending
            Select cust).Take(50))

        End If

    End Function
    Function 自選股0() As ActionResult
        Dim tt As String = Session("名稱")
        Dim tt1 As String = Session("月份")
        Dim tt2 As String = Session("季份")
        ' This is an inner join, so a View_weekequity row is listed only when incomechar has a row
        ' with the same 代號. It is listed once per such match, so a 代號 that appears twice in
        ' incomechar appears twice here. Results are sorted by 近二期增幅 descending, with no limit.
        Return View(
          (From cust In db.View_weekequity
           Join s In db.incomechar
           On cust.代號 Equals s.代號
           Order By cust.近二期增幅 Descending
           Select cust))

    End Function
    Function 自選股1() As ActionResult
        Dim tt As String = Session("名稱")
        Dim tt1 As String = Session("月份")
        Dim tt2 As String = Session("季份")
        ' This uses the same join, ordering and duplicate behaviour as 自選股0, but matches against
        ' incomechar1; 自選股2 through 自選股5 do the same with incomechar2 through incomechar5.
        Return View(
          (From cust In db.View_weekequity
           Join s In db.incomechar1
           On cust.代號 Equals s.代號
           Order By cust.近二期增幅 Descending
           Select cust))

    End Function
    Function 自選股2() As ActionResult
        Dim tt As String = Session("名稱")
        Dim tt1 As String = Session("月份")
        Dim tt2 As String = Session("季份")
        Return View(
          (From cust In db.View_weekequity
           Join s In db.incomechar2
           On cust.代號 Equals s.代號
           Order By cust.近二期增幅 Descending
           Select cust))

    End Function
    Function 自選股3() As ActionResult
        Dim tt As String = Session("名稱")
        Dim tt1 As String = Session("月份")
        Dim tt2 As String = Session("季份")
        Return View(
          (From cust In db.View_weekequity
           Join s In db.incomechar3
           On cust.代號 Equals s.代號
           Order By cust.近二期增幅 Descending
           Select cust))

    End Function
    Function 自選股4() As ActionResult
        Dim tt As String = Session("名稱")
        Dim tt1 As String = Session("月份")
        Dim tt2 As String = Session("季份")
        Return View(
          (From cust In db.View_weekequity
           Join s In db.incomechar4
           On cust.代號 Equals s.代號
           Order By cust.近二期增幅 Descending
           Select cust))

    End Function
    Function 自選股5() As ActionResult
        Dim tt As String = Session("名稱")
        Dim tt1 As String = Session("月份")
        Dim tt2 As String = Session("季份")
        Return View(
          (From cust In db.View_weekequity
           Join s In db.incomechar5
           On cust.代號 Equals s.代號
           Order By cust.近二期增幅 Descending
           Select cust))

    End Function
    ' GET: /View_weekequity/Details/5
    Function Details(ByVal id As Integer?) As ActionResult
        ' A request with no id, or with one that cannot bind to an integer, arrives as Nothing and
        ' gets 400 without any lookup.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        ' Find searches by primary key and returns an entity already tracked by db without
        ' querying; otherwise it queries the database. Nothing means no such row, which gives a
        ' 404.
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    ' GET: /View_weekequity/Detail2s/5
    Function Detail2s(ByVal id As Integer?) As ActionResult
        ' Detail2s and the 自選股N detail actions repeat this 400, lookup and 404 sequence exactly;
        ' they differ only in the view each one renders.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    Function 自選股0detail(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    Function 自選股1detail(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    Function 自選股2detail(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    Function 自選股3detail(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    Function 自選股4detail(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    Function 自選股5detail(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function
    ' GET: /View_weekequity/Create
    Function Create() As ActionResult
        ' This renders an empty form, which posts back to the Create overload below.
        Return View()
    End Function

    ' POST: /View_weekequity/Create
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="自動編號,名稱,代號,一週庫存比率,二週庫存比率,三週庫存比率,四週庫存比率,五週庫存比率,六週庫存比率,七週庫存比率,近二期增幅,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,最新週,最舊週")> ByVal view_weekequity As View_weekequity) As ActionResult
        ' Bind Include limits model binding to the listed properties, so other posted fields are
        ' ignored. When validation fails, the form is shown again with the entered values instead
        ' of saving.
        If ModelState.IsValid Then
            ' Add only marks the entity as Added; the insert runs at SaveChanges. The redirect to
            ' Index means a browser refresh does not post the form again.
            db.View_weekequity.Add(view_weekequity)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(view_weekequity)
    End Function

    ' GET: /View_weekequity/Edit/5
    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function

    ' POST: /View_weekequity/Edit/5
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="自動編號,名稱,代號,一週庫存比率,二週庫存比率,三週庫存比率,四週庫存比率,五週庫存比率,六週庫存比率,七週庫存比率,近二期增幅,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,最新週,最舊週")> ByVal view_weekequity As View_weekequity) As ActionResult
        If ModelState.IsValid Then
            ' Marking the posted object Modified attaches it to the context, so SaveChanges
            ' updates every mapped column of the row with its key. A property not bound from the
            ' form is written with whatever value it holds, such as its default.
            db.Entry(view_weekequity).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If
        Return View(view_weekequity)
    End Function

    ' GET: /View_weekequity/Delete/5
    Function Delete(ByVal id As Integer?) As ActionResult
        ' The GET only shows the record for confirmation; removal happens in the POST below.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        Return View(view_weekequity)
    End Function

    ' POST: /View_weekequity/Delete/5
    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        ' ActionName("Delete") sends POSTs to the Delete URL here. The row is looked up again
        ' because nothing from the GET survives between requests, and a row already gone gives a
        ' 404.
        Dim view_weekequity As View_weekequity = db.View_weekequity.Find(id)
        If IsNothing(view_weekequity) Then
            Return HttpNotFound()
        End If
        ' Remove marks the entity Deleted, SaveChanges issues the delete, and the browser then
        ' goes back to Index.
        db.View_weekequity.Remove(view_weekequity)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The context is disposed only on an explicit Dispose call, not during finalization; base
        ' cleanup runs in either case.
        If (disposing) Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
