' Serves MVC actions over the 綜合一天 entity set through one stockchangedateEntities1 context field,
' which every action uses and Dispose releases. List actions build deferred LINQ queries and pass
' them to views, so each query runs in the database only when the view enumerates it. The 自選股0 to
' 自選股5 actions differ only in which incomechar table they join on 代號. Details, Edit and Delete
' look up one row by key, giving 400 for a missing id and 404 for an unknown row. Create, Edit and
' Delete each pair a GET that shows a form with a POST that checks the anti-forgery token, saves,
' and redirects to Index.
Imports System.Data.Entity
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
    Public Class 綜合一天Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' MVC creates a controller for each request by default, so this context and the entities
        ''' it tracks last for a single request.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: /綜合一天/

        Function Index() As ActionResult
            ' Session returns Object, which is converted to String here; a key that was never set
            ' gives Nothing.
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            Dim sql

            If Session("名稱") = "" Then
                sql = From cust In db.綜合一天
                      Where cust.名稱 = 名稱
                      Select cust
            End If

            ' Filters on the session 名稱 and sorts by the key 識別碼, so the list keeps the same order
            ' on each request.
            sql = From cust In db.綜合一天 Where cust.名稱 = 名稱
                  Order By cust.識別碼
                  Select cust

            ' sql has no declared type, so View receives it as Object; the view's model type must
            ' accept a query of 綜合一天 rows.
            Return View(sql)
        End Function

        Function Index1() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            Dim sql

            If Session("名稱") = "" Then
                sql = From cust In db.綜合一天
                      Where cust.名稱 = 名稱
                      Select cust
            End If

            ' Takes the first 50 rows of the whole table by 識別碼; ordering before Take makes the 50
            ' rows chosen the same on each call.
            sql = (From cust In db.綜合一天
                   Order By (cust.識別碼)
                   Select cust).Take(50)

            Return View(sql)
        End Function

        Function 自選股0() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")

            ' The inner join keeps only 綜合一天 rows whose 代號 appears in incomechar, then takes the
            ' 50 highest by 主力加法人比率合計. If incomechar holds one 代號 twice, the matching row appears
            ' twice and fills two of the 50 places.
            Dim cut = (From cust In db.綜合一天
                       Join s2 In db.incomechar
                       On cust.代號 Equals s2.代號
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50)
            Return View(cut)
        End Function

        Function 自選股1() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")

            ' Same ranking and limit as 自選股0, filtered by incomechar1 instead.
            Dim cut = (From cust In db.綜合一天
                       Join s2 In db.incomechar1
                       On cust.代號 Equals s2.代號
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50)
            Return View(cut)
        End Function

        Function 自選股2() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")

            Dim cut = (From cust In db.綜合一天
                       Join s2 In db.incomechar2
                       On cust.代號 Equals s2.代號
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50)
            Return View(cut)
        End Function

        Function 自選股3() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")

            Dim cut = (From cust In db.綜合一天
                       Join s2 In db.incomechar3
                       On cust.代號 Equals s2.代號
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50)
            Return View(cut)
        End Function

        Function 自選股4() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")

            Dim cut = (From cust In db.綜合一天
                       Join s2 In db.incomechar4
                       On cust.代號 Equals s2.代號
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50)
            Return View(cut)
        End Function

        Function 自選股5() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")

            ' Same ranking as the other 自選股 actions; only the joined table, incomechar5, differs.
            Dim cut = (From cust In db.綜合一天
                       Join s2 In db.incomechar5
                       On cust.代號 Equals s2.代號
                     Order By cust.主力加法人比率合計 Descending
                     Select cust).Take(50)
            Return View(cut)
        End Function

        ' GET: /綜合一天/Details/5

        Function Details(ByVal id As Integer?) As ActionResult
            ' id is nullable, so a request without one still reaches the action and gets 400
            ' rather than a binding error.
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            ' Find looks the primary key up among entities the context already tracks before it
            ' queries the database.
            Dim 綜合一天 As 綜合一天 = db.綜合一天.Find(id)
            If IsNothing(綜合一天) Then
                Return HttpNotFound()
            End If
            Return View(綜合一天)
        End Function

        ' GET: /綜合一天/Detail1s/5

        Function Detail1s(ByVal id As Integer?) As ActionResult
            ' Same lookup as Details; View() with no name renders the view named after this
            ' action, so only the page differs.
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim 綜合一天 As 綜合一天 = db.綜合一天.Find(id)
            If IsNothing(綜合一天) Then
                Return HttpNotFound()
            End If
            Return View(綜合一天)
        End Function


        ' GET: /綜合一天/Detailselect/5

        Function detailselect(ByVal id As Integer?) As ActionResult
            ' Same lookup again, rendered with the detailselect view.
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim 綜合一天 As 綜合一天 = db.綜合一天.Find(id)
            If IsNothing(綜合一天) Then
                Return HttpNotFound()
            End If
            Return View(綜合一天)
        End Function

        ' GET: /綜合一天/Detail2s/5

        Function Detail2s(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim 綜合一天 As 綜合一天 = db.綜合一天.Find(id)
            If IsNothing(綜合一天) Then
                Return HttpNotFound()
            End If
            Return View(綜合一天)
        End Function

        ' GET: /綜合一天/Create

        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: /綜合一天/Create
        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Create(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合一天 As 綜合一天) As ActionResult
            ' Bind admits only the listed properties from the form; when validation fails, the
            ' posted values go back to the form and nothing is saved.
            If ModelState.IsValid Then
                db.綜合一天.Add(綜合一天)
                db.SaveChanges()
                ' Redirecting after the save means that refreshing the page does not post the form
                ' again.
                Return RedirectToAction("Index")
            End If

            Return View(綜合一天)
        End Function

        ' GET: /綜合一天/Edit/5

        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim 綜合一天 As 綜合一天 = db.綜合一天.Find(id)
            If IsNothing(綜合一天) Then
                Return HttpNotFound()
            End If
            Return View(綜合一天)
        End Function

        ' POST: /綜合一天/Edit/5
        <HttpPost()> _
        <ValidateAntiForgeryToken()> _
        Function Edit(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合一天 As 綜合一天) As ActionResult
            If ModelState.IsValid Then
                ' Attaches the posted object and marks all of its properties modified, so
                ' SaveChanges writes every column of the row with that 識別碼.
                db.Entry(綜合一天).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(綜合一天)
        End Function

        ' GET: /綜合一天/Delete/5

        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim 綜合一天 As 綜合一天 = db.綜合一天.Find(id)
            If IsNothing(綜合一天) Then
                Return HttpNotFound()
            End If
            Return View(綜合一天)
        End Function

        ' POST: /綜合一天/Delete/5
        <HttpPost()> _
        <ActionName("Delete")> _
        <ValidateAntiForgeryToken()> _
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' The row is looked up again at POST time because it may have been removed after the
            ' GET page was shown; in that case the response is 404.
            Dim 綜合一天 As 綜合一天 = db.綜合一天.Find(id)
            If IsNothing(綜合一天) Then
                Return HttpNotFound()
            End If
            db.綜合一天.Remove(綜合一天)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        ''' <summary>
        ''' MVC disposes the controller after the request, which releases the shared context here
        ''' before the base class cleans up.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
