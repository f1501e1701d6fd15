' Serves the list, detail, create, edit and delete pages for 綜合三天 rows through Entity Framework,
' plus a 50-row ranking joined against incomechar2. Every action works through the single context
' in db, which is created with the controller and released in Dispose. Index filters by the name
' held in session state, so an earlier request must have stored that name for matching rows to
' appear. Edit and delete run as GET-then-POST pairs: the GET loads the row by id for the form,
' and the POST checks the anti-forgery token, saves the change and redirects back to Index.
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web.Mvc

Namespace Controllers
Public Class 綜合三天Controller
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' One context per controller instance, so entities tracked here are dropped when the
    ''' controller is disposed at the end of the request.
    ''' </summary>
    Private db As New stockchangedateEntities1

    '
    ' GET: /？3天/

    Function Index() As ActionResult
        Dim bs As String = Session("名稱")
        Dim bu As String = Session("月份")
        Dim bx As String = Session("季份")
        ' An empty session name takes this branch, which applies the same name filter but returns
        ' the rows in no set order.
        If (Session("名稱")) = "" Then
            Return View(From cust In db.綜合三天
                                  Where cust.名稱 = bs
                                  Select cust)
        End If

        ' Rows whose name equals the session name, ordered by 識別碼; the query is sent to the
        ' database only when the view enumerates it.
        Return View(From cust In db.綜合三天
                              Where cust.名稱 = bs
                              Order By cust.識別碼
                              Select cust)
    End Function

    Function 自選股2() As ActionResult
        Dim bs As String = Session("名稱")
        Dim bu As String = Session("月份")
        Dim bx As String = Session("季份")
        ' The inner join drops stocks with no incomechar2 row. A code matching several incomechar2
        ' rows appears once per match and can fill several of the 50 slots. Ordering and Take run
        ' in SQL and return the 50 highest ratios.
        Return View((From cust In (From s In db.綜合三天
                                   Join s2 In db.incomechar2
                                   On s.代號 Equals s2.代號
                                   Select s)
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50))
    End Function
    '
    ' GET: /？3天/Details/5

    Function Details(ByVal id As Integer?) As ActionResult
        ' A missing id gives 400 and an id with no row gives 404, so the view is always handed a
        ' loaded entity.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合三天 As 綜合三天 = db.綜合三天.Find(id)
        If IsNothing(綜合三天) Then
            Return HttpNotFound()
        End If
        Return View(綜合三天)
    End Function


    Function Detail2s(ByVal id As Integer?) As ActionResult
        ' Same lookup and status codes as Details; only the view chosen by the action name
        ' differs.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合三天 As 綜合三天 = db.綜合三天.Find(id)
        If IsNothing(綜合三天) Then
            Return HttpNotFound()
        End If
        Return View(綜合三天)
    End Function
    '
    ' GET: /？3天/Create

    Function Create() As ActionResult
        Return View()
    End Function

    '
    ' POST: /？3天/Create

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合三天 As 綜合三天) As ActionResult
        ' Bind admits only the listed properties from the post; invalid input re-renders the form
        ' with the posted values and validation errors and saves nothing.
        If ModelState.IsValid Then
            db.綜合三天.Add(綜合三天)
            ' Redirecting after the save keeps a browser refresh from posting the insert again.
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(綜合三天)
    End Function

    '
    ' GET: /？3天/Edit/5

    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合三天 As 綜合三天 = db.綜合三天.Find(id)
        If IsNothing(綜合三天) Then
            Return HttpNotFound()
        End If
        Return View(綜合三天)
    End Function

    '
    ' POST: /？3天/Edit/5

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合三天 As 綜合三天) As ActionResult
        If ModelState.IsValid Then
            ' Marking the whole entity Modified makes SaveChanges update every mapped column, so
            ' any property absent from the post is written with its default value.
            db.Entry(綜合三天).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(綜合三天)
    End Function

    '
    ' GET: /？3天/Delete/5

    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合三天 As 綜合三天 = db.綜合三天.Find(id)
        If IsNothing(綜合三天) Then
            Return HttpNotFound()
        End If
        Return View(綜合三天)
    End Function

    '
    ' POST: /？3天/Delete/5

    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        ' Reached as POST Delete through ActionName; the row is looked up again because only the
        ' id is posted, and a row already gone gives 404.
        Dim 綜合三天 As 綜合三天 = db.綜合三天.Find(id)
        If IsNothing(綜合三天) Then
            Return HttpNotFound()
        End If
        db.綜合三天.Remove(綜合三天)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            ' Releases the context owned by this controller; MVC calls Dispose once the request is
            ' finished.
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
