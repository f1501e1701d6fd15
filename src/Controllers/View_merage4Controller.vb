' Serves list, detail, create, edit and delete pages for View_merage4 rows, sharing one Entity
' Framework context per controller instance. Each of the five Index actions inner-joins
' View_merage4 with a different incomechar table on stock code, then orders the surviving rows for
' the view. Details, Edit and Delete look a row up by key and answer 400 or 404 when they cannot.
' The POST actions bind a fixed property list, save through the context and redirect to Index.
Imports System.Net
Imports System.Data
Imports System.Data.Entity
Imports System.Web.Mvc

Namespace Controllers
    Public Class View_merage4Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' One context is used by every action and released in Dispose. The Index queries execute
        ''' only when the view enumerates them, so they depend on it staying open.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: /View_merage4/

        Function Index() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Only rows whose 股票代號 equals some 代號 in incomechar survive, once per match. Ordering
            ' is descending by 正負DI百分比, then 均價黃金交叉次數, then 三大法人黃金交叉次數. For example, (12, 3, 0),
            ' (12, 5, 1) and (8, 9, 9) come out as (12, 5, 1), (12, 3, 0), (8, 9, 9).
            Dim MyResult = From cust In db.View_merage4
                               Join s2 In db.incomechar On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.正負DI百分比 Descending, cust.均價黃金交叉次數 Descending, cust.三大法人黃金交叉次數 Descending

            Return View(MyResult)
        End Function

        Function Index1() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Identical to Index apart from joining incomechar1.
            Dim MyResult = From cust In db.View_merage4
                               Join s2 In db.incomechar1 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.正負DI百分比 Descending, cust.均價黃金交叉次數 Descending, cust.三大法人黃金交叉次數 Descending

            Return View(MyResult)
        End Function
        Function Index2() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Joins incomechar2 instead.
            Dim MyResult = From cust In db.View_merage4
                               Join s2 In db.incomechar2 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.正負DI百分比 Descending, cust.均價黃金交叉次數 Descending, cust.三大法人黃金交叉次數 Descending
            Return View(MyResult)
        End Function
        Function Index3() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Joins incomechar3 instead.
            Dim MyResult = From cust In db.View_merage4
                               Join s2 In db.incomechar3 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.正負DI百分比 Descending, cust.均價黃金交叉次數 Descending, cust.三大法人黃金交叉次數 Descending
            Return View(MyResult)
        End Function
        Function Index4() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Joins incomechar4 instead.
            Dim MyResult = From cust In db.View_merage4
                               Join s2 In db.incomechar4 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.正負DI百分比 Descending, cust.均價黃金交叉次數 Descending, cust.三大法人黃金交叉次數 Descending
            Return View(MyResult)
        End Function

        ' GET: /View_merage4/Details/5

        Function Details(ByVal id As Integer?) As ActionResult
            ' No id means 400. Find checks entities db already tracks, then the database, and
            ' returns Nothing for an unknown key, which becomes 404.
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_merage4 As View_merage4 = db.View_merage4.Find(id)
            If IsNothing(view_merage4) Then
                Return HttpNotFound()
            End If
            Return View(view_merage4)
        End Function

        ' GET: /View_merage4/Create

        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: /View_merage4/Create

        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="股票名稱,股票代號,漲跌,漲幅,成交價,總量,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,正DI,負DI,趨向ADX,正趨百分比,負趨百分比,正負DI百分比,k9,d9,今日macd,產業分類,股本億,日期,自動編號")> ByVal view_merage4 As View_merage4) As ActionResult
            ' The Bind list, including the DI and ADX columns and 自動編號, is the whole set of
            ' properties a post can fill. Failed validation shows the form again, and success
            ' inserts the row and redirects.
            If ModelState.IsValid Then
                db.View_merage4.Add(view_merage4)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_merage4)
        End Function

        ' GET: /View_merage4/Edit/5

        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_merage4 As View_merage4 = db.View_merage4.Find(id)
            If IsNothing(view_merage4) Then
                Return HttpNotFound()
            End If
            Return View(view_merage4)
        End Function

        ' POST: /View_merage4/Edit/5

        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="股票名稱,股票代號,漲跌,漲幅,成交價,總量,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,正DI,負DI,趨向ADX,正趨百分比,負趨百分比,正負DI百分比,k9,d9,今日macd,產業分類,股本億,日期,自動編號")> ByVal view_merage4 As View_merage4) As ActionResult
            If ModelState.IsValid Then
                ' The posted object is attached as Modified, so SaveChanges overwrites all mapped
                ' columns of the keyed row in one UPDATE. If no row has that key, SaveChanges
                ' throws instead of inserting.
                db.Entry(view_merage4).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            Return View(view_merage4)
        End Function

        ' GET: /View_merage4/Delete/5

        Function Delete(ByVal id As Integer?) As ActionResult
            ' GET only renders a confirmation page; removal waits for the POST.
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_merage4 As View_merage4 = db.View_merage4.Find(id)
            If IsNothing(view_merage4) Then
                Return HttpNotFound()
            End If
            Return View(view_merage4)
        End Function

        ' POST: /View_merage4/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' ActionName makes this the POST handler for Delete. Binding rejects a post with no
            ' id, since the parameter is not nullable, and an id already deleted gives 404.
            Dim view_merage4 As View_merage4 = db.View_merage4.Find(id)
            If IsNothing(view_merage4) Then
                Return HttpNotFound()
            End If
            db.View_merage4.Remove(view_merage4)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The context is disposed only when disposing is True, and the base controller then
            ' releases its own resources.
            If disposing Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
