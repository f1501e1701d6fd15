' Serves the list, detail, create, edit and delete pages for 綜合二十天 rows through Entity Framework,
' plus two ranked lists: Index1, and a top-50 list joined against incomechar5. All actions share
' the context in db, which is created with the controller and disposed in Dispose. Index and
' Index1 both read the name from session state, which an earlier request must have stored. Index1
' uses that name only when it is empty. Edits and deletes run as GET-then-POST pairs, where the
' POST checks the anti-forgery token, saves, and redirects to Index.
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web.Mvc

Namespace Controllers
Public Class 綜合二十天Controller
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' One context per controller instance; anything it tracks is released with the controller at
    ''' the end of the request.
    ''' </summary>
    Private db As New stockchangedateEntities1

    '
    ' GET: /？20天/

    Function Index() As ActionResult
        Dim bt As String = Session("名稱")
        Dim bu As String = Session("月份")
        Dim bx As String = Session("季份")
        ' An empty session name takes this branch, which keeps the same name filter but leaves the
        ' rows unordered.
        If (Session("名稱")) = "" Then
            Return View(From cust In db.綜合二十天
                        Where cust.名稱 = bt
                        Select cust)
        End If

        ' Rows whose name matches the session name, sorted by 識別碼; the query executes when the
        ' view enumerates it.
        Return View(From cust In db.綜合二十天
                              Where cust.名稱 = bt
                              Order By cust.識別碼
                              Select cust)
    End Function

    Function Index1() As ActionResult
        Dim bu As String = Session("名稱")
        Dim bv As String = Session("月份")
        Dim bw As String = Session("季份")
        ' With an empty session name Index1 returns the same unordered, name-filtered rows as the
        ' matching branch of Index.
        If (Session("名稱")) = "" Then
            Return View(From cust In db.綜合二十天
                                  Where cust.名稱 = bu
                                  Select cust)
        End If

        ' Otherwise the session name is ignored and the 50 lowest 識別碼 values are shown, for
        ' example ids 1 to 50 when ids start at 1 with no gaps; Take runs in SQL, so only those
        ' rows are fetched.
        Return View((From cust In db.綜合二十天
                              Order By cust.識別碼 Ascending
                              Select cust).Take(50))
    End Function

    Function 自選股5() As ActionResult
        Dim bs As String = Session("名稱")
        Dim bu As String = Session("月份")
        Dim bx As String = Session("季份")
        ' Only stocks with a matching incomechar5 code are kept. Each extra incomechar5 row for a
        ' code repeats that stock in the ranking before Take(50) cuts the list.
        Return View((From cust In (From s In db.綜合二十天
                                   Join s2 In db.incomechar5
                                   On s.代號 Equals s2.代號
                                   Select s)
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50))
    End Function
    '
    ' GET: /？20天/Details/5

    Function Details(ByVal id As Integer?) As ActionResult
        ' A missing id gives 400 and an unknown id gives 404, so the view never receives Nothing.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合二十天 As 綜合二十天 = db.綜合二十天.Find(id)
        If IsNothing(綜合二十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合二十天)
    End Function


    Function Detail2s(ByVal id As Integer?) As ActionResult
        ' Same lookup as Details; the only difference is the view chosen by this action's name.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合二十天 As 綜合二十天 = db.綜合二十天.Find(id)
        If IsNothing(綜合二十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合二十天)
    End Function
    '
    ' GET: /？20天/Create

    Function Create() As ActionResult
        Return View()
    End Function

    '
    ' POST: /？20天/Create

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合二十天 As 綜合二十天) As ActionResult
        ' Only the properties listed in Bind are taken from the post; a failed validation
        ' redisplays the form with the entered values instead of inserting.
        If ModelState.IsValid Then
            db.綜合二十天.Add(綜合二十天)
            db.SaveChanges()
            ' Redirecting after the save keeps a refresh from submitting the insert a second time.
            Return RedirectToAction("Index")
        End If

        Return View(綜合二十天)
    End Function

    '
    ' GET: /？20天/Edit/5

    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合二十天 As 綜合二十天 = db.綜合二十天.Find(id)
        If IsNothing(綜合二十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合二十天)
    End Function

    '
    ' POST: /？20天/Edit/5

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合二十天 As 綜合二十天) As ActionResult
        If ModelState.IsValid Then
            ' Attaching the entity as Modified updates every mapped column of the row, so fields
            ' left out of the form are overwritten with defaults.
            db.Entry(綜合二十天).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(綜合二十天)
    End Function

    '
    ' GET: /？20天/Delete/5

    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合二十天 As 綜合二十天 = db.綜合二十天.Find(id)
        If IsNothing(綜合二十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合二十天)
    End Function

    '
    ' POST: /？20天/Delete/5

    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        ' Bound to POST Delete through ActionName; the id is looked up again, and a row deleted in
        ' the meantime gives 404 rather than an error from Remove.
        Dim 綜合二十天 As 綜合二十天 = db.綜合二十天.Find(id)
        If IsNothing(綜合二十天) Then
            Return HttpNotFound()
        End If
        db.綜合二十天.Remove(綜合二十天)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            ' Disposes the context this controller owns; MVC calls Dispose once the request has
            ' finished.
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
