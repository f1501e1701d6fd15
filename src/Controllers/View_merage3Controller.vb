' Serves list, detail, create, edit and delete pages for View_merage3 rows through one Entity
' Framework context per controller instance. The five Index actions differ only in which
' incomechar table they inner-join on stock code, so each keeps just the rows whose 股票代號 appears
' as a 代號 in that table, then sorts them. GET Edit and Delete load a row by key for a form. Their
' POST counterparts save through the same context and redirect to Index, and Dispose closes it.
Imports System.Net
Imports System.Data
Imports System.Data.Entity
Imports System.Web.Mvc

Namespace Controllers
    Public Class View_merage3Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' Shared by every action. The queries Index returns read from it when the view enumerates
        ''' them, so it must stay open until rendering ends, and only Dispose closes it.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: /View_merage3/

        Function Index() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Inner join: a row with no matching 代號 is dropped, and a code listed twice in
            ' incomechar yields that row twice. Rows sort descending on 均價黃金交叉次數, then 集中度1日, then
            ' 三大法人黃金交叉次數. For example, (5, 2.0, 1), (5, 3.1, 0) and (7, 0, 0) come out as (7, 0,
            ' 0), (5, 3.1, 0), (5, 2.0, 1).
            Dim MyResult = From cust In db.View_merage3
                               Join s2 In db.incomechar On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.均價黃金交叉次數 Descending, cust.集中度1日 Descending, cust.三大法人黃金交叉次數 Descending
            Return View(MyResult)
        End Function

        Function Index1() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Same filter and order as Index, except the kept codes come from incomechar1.
            Dim MyResult = From cust In db.View_merage3
                               Join s2 In db.incomechar1 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.均價黃金交叉次數 Descending, cust.集中度1日 Descending, cust.三大法人黃金交叉次數 Descending
            Return View(MyResult)
        End Function
        Function Index2() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Here the kept codes come from incomechar2.
            Dim MyResult = From cust In db.View_merage3
                               Join s2 In db.incomechar2 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.均價黃金交叉次數 Descending, cust.集中度1日 Descending, cust.三大法人黃金交叉次數 Descending
            Return View(MyResult)
        End Function
        Function Index3() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Here the kept codes come from incomechar3.
            Dim MyResult = From cust In db.View_merage3
                               Join s2 In db.incomechar3 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.均價黃金交叉次數 Descending, cust.集中度1日 Descending, cust.三大法人黃金交叉次數 Descending

            Return View(MyResult)
        End Function
        Function Index4() As ActionResult
            Dim 名稱 As String = Session("名稱")
            Dim 月份 As String = Session("月份")
            Dim 季份 As String = Session("季份")
            ' Here the kept codes come from incomechar4.
            Dim MyResult = From cust In db.View_merage3
                               Join s2 In db.incomechar4 On cust.股票代號 Equals s2.代號
                               Select cust
                               Order By cust.均價黃金交叉次數 Descending, cust.集中度1日 Descending, cust.三大法人黃金交叉次數 Descending
            Return View(MyResult)
        End Function

        ' GET: /View_merage3/Details/5

        Function Details(ByVal id As Integer?) As ActionResult
            ' A missing id gives 400 without a lookup. Find searches by primary key, checking rows
            ' db already tracks before querying, and an unknown key gives 404.
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_merage3 As View_merage3 = db.View_merage3.Find(id)
            If IsNothing(view_merage3) Then
                Return HttpNotFound()
            End If
            Return View(view_merage3)
        End Function

        ' GET: /View_merage3/Create

        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: /View_merage3/Create

        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="股票名稱,股票代號,漲幅,成交價,總量,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,投信,外資,投信10日合計,外資10日合計,大戶持股週增減,券資比,年成長最新,累計營收年成長最新,本益比預估,產業分類,股本億,日期,自動編號")> ByVal view_merage3 As View_merage3) As ActionResult
            ' Only the listed properties are bound, 自動編號 included. Invalid input redisplays the
            ' form with the posted values. Otherwise the row is inserted and the browser is
            ' redirected, so a refresh does not post it again.
            If ModelState.IsValid Then
                db.View_merage3.Add(view_merage3)
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_merage3)
        End Function

        ' GET: /View_merage3/Edit/5

        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_merage3 As View_merage3 = db.View_merage3.Find(id)
            If IsNothing(view_merage3) Then
                Return HttpNotFound()
            End If
            Return View(view_merage3)
        End Function

        ' POST: /View_merage3/Edit/5

        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="股票名稱,股票代號,漲幅,成交價,總量,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,投信,外資,投信10日合計,外資10日合計,大戶持股週增減,券資比,年成長最新,累計營收年成長最新,本益比預估,產業分類,股本億,日期,自動編號")> ByVal view_merage3 As View_merage3) As ActionResult
            If ModelState.IsValid Then
                ' Marking the posted object Modified makes SaveChanges update every mapped column
                ' of the row its key names, without loading it first. A key that matches no row
                ' makes SaveChanges throw.
                db.Entry(view_merage3).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If
            Return View(view_merage3)
        End Function

        ' GET: /View_merage3/Delete/5

        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If
            Dim view_merage3 As View_merage3 = db.View_merage3.Find(id)
            If IsNothing(view_merage3) Then
                Return HttpNotFound()
            End If
            Return View(view_merage3)
        End Function

        ' POST: /View_merage3/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' ActionName routes POSTs for Delete here. The id is not nullable, so a post without
            ' one fails at binding, and a row already removed gives 404.
            Dim view_merage3 As View_merage3 = db.View_merage3.Find(id)
            If IsNothing(view_merage3) Then
                Return HttpNotFound()
            End If
            db.View_merage3.Remove(view_merage3)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The context is released only on an explicit Dispose, before the base controller
            ' cleans up.
            If disposing Then
                db.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
