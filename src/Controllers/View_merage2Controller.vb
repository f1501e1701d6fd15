' Serves records of View_merage2 from the Entity Framework context held in db. Five listing
' actions differ only in which incomechar set they inner-join on 代號 before sorting, while the rest
' are scaffolded Details, Create, Edit and Delete actions. Each lookup uses Find and returns 400
' when no id is given or 404 when no row matches. Each successful write calls SaveChanges and then
' redirects to Index. One context serves every action of a controller instance and is released in
' Dispose.
Imports System.Data.Entity
Imports System.Net
Imports System.Web.Mvc

Namespace Controllers
    Public Class View_merage2Controller
        Inherits System.Web.Mvc.Controller

        ''' <summary>
        ''' Created with the controller and shared by all its actions, so tracked entities persist
        ''' only for one request's controller instance.
        ''' </summary>
        Private db As New stockchangedateEntities1

        ' GET: View_merage2
        Function Index() As ActionResult

            Dim stockid As String = Session("名稱")
            Dim stockid2 As String = Session("月份")
            Dim stockid3 As String = Session("季份")

            ' The inner join drops View_merage2 rows whose 代號 is missing from incomechar and
            ' repeats a row once per duplicate match. Ties are broken in order: for rows (合計一天,
            ' 均價黃金交叉次數, 三大法人黃金交叉次數) A(5,2,1), B(5,3,0) and C(7,0,0), the result is C, B, A. The
            ' query is deferred and runs against db when the view enumerates it.
            Dim details As Object = From cust In (From s In db.View_merage2
                                                  Join s2 In db.incomechar On s.代號 Equals s2.代號
                                                  Select s)
                                    Order By cust.合計一天 Descending,
                                    cust.均價黃金交叉次數 Descending,
                                    cust.三大法人黃金交叉次數 Descending
                                    Select cust

            Return View(details)
        End Function
        Function Index1() As ActionResult

            Dim stockid As String = Session("名稱")
            Dim stockid2 As String = Session("月份")
            Dim stockid3 As String = Session("季份")

            ' Same query as Index, but the join is against incomechar1.
            Dim details As Object = From cust In (From s In db.View_merage2
                                                  Join s2 In db.incomechar1 On s.代號 Equals s2.代號
                                                  Select s)
                                    Order By cust.合計一天 Descending,
                                    cust.均價黃金交叉次數 Descending,
                                    cust.三大法人黃金交叉次數 Descending
                                    Select cust

            Return View(details)
        End Function
        Function Index2() As ActionResult

            Dim stockid As String = Session("名稱")
            Dim stockid2 As String = Session("月份")
            Dim stockid3 As String = Session("季份")

            ' Same query as Index, but the join is against incomechar2.
            Dim details As Object = From cust In (From s In db.View_merage2
                                                  Join s2 In db.incomechar2 On s.代號 Equals s2.代號
                                                  Select s)
                                    Order By cust.合計一天 Descending,
                                    cust.均價黃金交叉次數 Descending,
                                    cust.三大法人黃金交叉次數 Descending
                                    Select cust

            Return View(details)
        End Function
        Function Index3() As ActionResult

            Dim stockid As String = Session("名稱")
            Dim stockid2 As String = Session("月份")
            Dim stockid3 As String = Session("季份")

            ' Same query as Index, but the join is against incomechar3.
            Dim details As Object = From cust In (From s In db.View_merage2
                                                  Join s2 In db.incomechar3 On s.代號 Equals s2.代號
                                                  Select s)
                                    Order By cust.合計一天 Descending,
                                    cust.均價黃金交叉次數 Descending,
                                    cust.三大法人黃金交叉次數 Descending
                                    Select cust

            Return View(details)
        End Function
        Function Index4() As ActionResult

            Dim stockid As String = Session("名稱")
            Dim stockid2 As String = Session("月份")
            Dim stockid3 As String = Session("季份")

            ' Same query as Index, but the join is against incomechar4.
            Dim details As Object = From cust In (From s In db.View_merage2
                                                  Join s2 In db.incomechar4 On s.代號 Equals s2.代號
                                                  Select s)
                                    Order By cust.合計一天 Descending,
                                    cust.均價黃金交叉次數 Descending,
                                    cust.三大法人黃金交叉次數 Descending
                                    Select cust

            Return View(details)
        End Function

        ' GET: View_merage2/Details/5
        Function Details(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If

            ' Find returns an entity already tracked by db without a query, and otherwise looks it
            ' up by key in the database.
            Dim view_merage2 As View_merage2 = db.View_merage2.Find(id)

            If IsNothing(view_merage2) Then
                Return HttpNotFound()
            End If

            Return View(view_merage2)
        End Function

        ' GET: View_merage2/Create
        Function Create() As ActionResult
            Return View()
        End Function

        ' POST: View_merage2/Create
        ' 若要免於 overposting 攻擊，請啟用想要繫結的特定屬性，
        ' 如需詳細資訊，請參閱 https://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Create(<Bind(Include:="名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設,產業分類,交易所分類,股本億,日期,自動編號")> ByVal view_merage2 As View_merage2) As ActionResult
            ' Only properties named in Bind Include are taken from the form; any other property
            ' keeps its default value.
            If ModelState.IsValid Then
                db.View_merage2.Add(view_merage2)
                db.SaveChanges()
                ' Redirecting after a successful post keeps a browser refresh from submitting the
                ' insert again.
                Return RedirectToAction("Index")
            End If

            ' On validation failure the posted values are shown again so the user can correct
            ' them.
            Return View(view_merage2)
        End Function

        ' GET: View_merage2/Edit/5
        Function Edit(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If

            Dim view_merage2 As View_merage2 = db.View_merage2.Find(id)

            If IsNothing(view_merage2) Then
                Return HttpNotFound()
            End If

            Return View(view_merage2)
        End Function

        ' POST: View_merage2/Edit/5
        ' 若要免於 overposting 攻擊，請啟用想要繫結的特定屬性，
        ' 如需詳細資訊，請參閱 https://go.microsoft.com/fwlink/?LinkId=317598。
        <HttpPost()>
        <ValidateAntiForgeryToken()>
        Function Edit(<Bind(Include:="名稱,代號,漲幅,成交價,總量,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,macd,k9,d9,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設,產業分類,交易所分類,股本億,日期,自動編號")> ByVal view_merage2 As View_merage2) As ActionResult
            If ModelState.IsValid Then
                ' Marking the detached entity Modified makes SaveChanges update every mapped
                ' column from the posted values, matched by key. If no row matches, SaveChanges
                ' throws instead of inserting.
                db.Entry(view_merage2).State = EntityState.Modified
                db.SaveChanges()
                Return RedirectToAction("Index")
            End If

            Return View(view_merage2)
        End Function

        ' GET: View_merage2/Delete/5
        Function Delete(ByVal id As Integer?) As ActionResult
            If IsNothing(id) Then
                Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
            End If

            Dim view_merage2 As View_merage2 = db.View_merage2.Find(id)

            If IsNothing(view_merage2) Then
                Return HttpNotFound()
            End If

            Return View(view_merage2)
        End Function

        ' POST: View_merage2/Delete/5
        <HttpPost()>
        <ActionName("Delete")>
        <ValidateAntiForgeryToken()>
        Function DeleteConfirmed(ByVal id As Integer) As ActionResult
            ' The row is loaded again before removal, so a row deleted since the confirmation page
            ' returns 404 rather than failing in SaveChanges.
            Dim view_merage2 As View_merage2 = db.View_merage2.Find(id)
            If IsNothing(view_merage2) Then
                Return HttpNotFound()
            End If
            db.View_merage2.Remove(view_merage2)
            db.SaveChanges()

            Return RedirectToAction("Index")
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' disposing is true only on an explicit Dispose call, which is when the context and
            ' its connection are released.
            If disposing Then
                db.Dispose()
            End If

            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
