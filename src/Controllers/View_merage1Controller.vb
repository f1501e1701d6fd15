' Serves list, detail, create, edit and delete pages over the View_merage1 set through one Entity
' Framework context held by each controller instance. The five Index actions differ only in which
' incomechar set they inner-join on 代號. Each of those pages shows only the View_merage1 rows whose
' code appears in that set, ranked by three counts. The GET Details, Edit and Delete actions share
' one lookup pattern: a missing id gives 400, an unknown key gives 404, and otherwise the row goes
' to the view. The POST actions write through the same context and redirect to Index on success,
' and Dispose releases the context when the controller is torn down.
Imports System.Data.Entity
Imports System.Net
Imports System.Web.Mvc

Namespace Controllers
Public Class View_merage1Controller
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' Shared by every action of one controller instance and released in Dispose, so entities found
    ''' or attached in an action stay tracked by it until then.
    ''' </summary>
    Private db As New stockchangedateEntities1

    ' GET: /View_merage1/
   Function Index() As System.Web.Mvc.ActionResult
        Dim myval As String = Session("名稱")
        Dim myval3 As String = Session("月份")
        Dim myval1 As String = Session("季份")
        ' The join is an inner join, so a row with no matching 代號 in incomechar is dropped, and a
        ' code that appears twice there yields the row twice. Sort keys apply in order: two rows
        ' that each have 均價黃金交叉次數 of 3 are ordered by the larger 股權近二期增幅_ first, and only a tie on
        ' both falls through to 三大法人黃金交叉次數.
        Return View(From cust In (From s In db.View_merage1
        Join s2 In db.incomechar On s.代號 Equals s2.代號
        Select s)
        Order By cust.均價黃金交叉次數 Descending, cust.股權近二期增幅_ Descending, cust.三大法人黃金交叉次數 Descending
        Select cust
        )
    End Function

        Function Index1() As System.Web.Mvc.ActionResult
            Dim myval As String = Session("名稱")
            Dim myval3 As String = Session("月份")
            Dim myval1 As String = Session("季份")
            ' Same query as Index but joined on incomechar1, and Index2 to Index4 likewise use
            ' incomechar2 to incomechar4, so a change to the filter or sort must be repeated in
            ' all five.
            Return View(From cust In (From s In db.View_merage1
            Join s2 In db.incomechar1 On s.代號 Equals s2.代號
            Select s)
            Order By cust.均價黃金交叉次數 Descending, cust.股權近二期增幅_ Descending, cust.三大法人黃金交叉次數 Descending
            Select cust
            )
        End Function
    Function Index2() As System.Web.Mvc.ActionResult
        Dim myval As String = Session("名稱")
        Dim myval3 As String = Session("月份")
        Dim myval1 As String = Session("季份")
        Return View(From cust In (From s In db.View_merage1
        Join s2 In db.incomechar2 On s.代號 Equals s2.代號
        Select s)
        Order By cust.均價黃金交叉次數 Descending, cust.股權近二期增幅_ Descending, cust.三大法人黃金交叉次數 Descending
        Select cust
        )
    End Function

    Function Index3() As System.Web.Mvc.ActionResult
        Dim myval As String = Session("名稱")
        Dim myval3 As String = Session("月份")
        Dim myval1 As String = Session("季份")
        Return View(From cust In (From s In db.View_merage1
        Join s2 In db.incomechar3 On s.代號 Equals s2.代號
        Select s)
        Order By cust.均價黃金交叉次數 Descending, cust.股權近二期增幅_ Descending, cust.三大法人黃金交叉次數 Descending
        Select cust
        )
    End Function
    Function Index4() As System.Web.Mvc.ActionResult
        Dim myval As String = Session("名稱")
        Dim myval3 As String = Session("月份")
        Dim myval1 As String = Session("季份")
        Return View(From cust In (From s In db.View_merage1
        Join s2 In db.incomechar4 On s.代號 Equals s2.代號
        Select s)
        Order By cust.均價黃金交叉次數 Descending, cust.股權近二期增幅_ Descending, cust.三大法人黃金交叉次數 Descending
        Select cust
        )
    End Function

    ' GET: /View_merage1/Details/5
    Function Details(ByVal id As System.Nullable(Of Integer)) As System.Web.Mvc.ActionResult
        ' Without an id no row can be named, so the request is rejected as 400 before the database
        ' is touched.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        ' Find looks up by primary key and returns an entity the context already tracks before it
        ' queries the database.
        Dim view_merage1 As View_merage1 = db.View_merage1.Find(id)
        If IsNothing(view_merage1) Then
            Return HttpNotFound()
        End If
        Return View(view_merage1)
    End Function

    ' GET: /View_merage1/Create
    Function Create() As System.Web.Mvc.ActionResult
        Return View()
    End Function

    ' POST: /View_merage1/Create
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,股權近二期增幅_,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,產業分類,交易所分類,股本億,日期,識別碼")> ByVal view_merage1 As View_merage1) As System.Web.Mvc.ActionResult
        ' Only the properties listed in Bind are filled from the form. When validation fails, the
        ' same object goes back to the view so the user's input is shown again.
        If ModelState.IsValid Then
            db.View_merage1.Add(view_merage1)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(view_merage1)
    End Function

    ' GET: /View_merage1/Edit/5
    Function Edit(ByVal id As System.Nullable(Of Integer)) As System.Web.Mvc.ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_merage1 As View_merage1 = db.View_merage1.Find(id)
        If IsNothing(view_merage1) Then
            Return HttpNotFound()
        End If
        Return View(view_merage1)
    End Function

    ' POST: /View_merage1/Edit/5
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,股權近二期增幅_,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,產業分類,交易所分類,股本億,日期,識別碼")> ByVal view_merage1 As View_merage1) As System.Web.Mvc.ActionResult
        If ModelState.IsValid Then
            ' The posted object is not loaded first. Marking it Modified attaches it and makes
            ' SaveChanges update every mapped column of the row matching its key from the posted
            ' values.
            db.Entry(view_merage1).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(view_merage1)
    End Function

    ' GET: /View_merage1/Delete/5
    Function Delete(ByVal id As System.Nullable(Of Integer)) As System.Web.Mvc.ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim view_merage1 As View_merage1 = db.View_merage1.Find(id)
        If IsNothing(view_merage1) Then
            Return HttpNotFound()
        End If
        Return View(view_merage1)
    End Function

    ' POST: /View_merage1/Delete/5
    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As System.Web.Mvc.ActionResult
        ' Exposed as the POST form of Delete through ActionName, since a second Delete taking the
        ' same Integer id could not be declared. A row already removed yields 404.
        Dim view_merage1 As View_merage1 = db.View_merage1.Find(id)
        If IsNothing(view_merage1) Then
            Return HttpNotFound()
        End If
        db.View_merage1.Remove(view_merage1)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The context is released only on explicit disposal, and the base call then completes the
        ' controller's own cleanup.
        If disposing Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
