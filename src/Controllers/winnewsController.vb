' Serves list, detail, create, edit and delete pages for the winnew entity set, all through one
' stockchangedateEntities1 context held for the controller's lifetime. The Index actions join
' winnew to one incomechar table each and pass the sorted query to the view. Details, Edit and
' Delete each run the same pattern for their GET requests: a missing id gives 400, a key with no
' row gives 404, and otherwise the entity goes to the view. Each POST action requires an
' anti-forgery token, saves with SaveChanges and redirects to Index. Dispose releases the context.
Imports System.Data.Entity
Imports System.Net
Imports System.Web.Mvc

Namespace Controllers
Public Class winnewsController
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' Every action uses this one context, and Dispose releases it when the controller is torn
    ''' down.
    ''' </summary>
    Private db As New stockchangedateEntities1

    ' GET: winnews
    Function Index() As ActionResult
        Dim a As String = Session("名稱")
        Dim b As String = Session("月份")
        Dim c As String = Session("季份")

        ' An inner join, so a winnew row whose 股票代號 has no matching 代號 in incomechar is dropped,
        ' and one with several matches appears once per match. The query is handed to the view
        ' unexecuted and runs when the view enumerates it.
        Return View(From s In db.winnew Join s2 In db.incomechar On s2.代號 Equals s.股票代號
                    Order By s.均價黃金交叉次數 Descending,
                    s.股本億 Descending
                    Select s
                    )
    End Function
    Function Index1() As ActionResult
        Dim a As String = Session("名稱")
        Dim b As String = Session("月份")
        Dim c As String = Session("季份")

        ' Rows are sorted by 合計一天 first, then by 均價黃金交叉次數, then by 股本億, all descending. For
        ' example, two rows that both have 合計一天 = 5 are ordered with the one whose 均價黃金交叉次數 is 3
        ' before the one whose count is 1.
        Return View(From s In db.winnew Join s2 In db.incomechar1 On s2.代號 Equals s.股票代號
                    Order By s.合計一天 Descending, s.均價黃金交叉次數 Descending,
                    s.股本億 Descending
                    Select s
                    )
    End Function
    Function Index2() As ActionResult
        Dim a As String = Session("名稱")
        Dim b As String = Session("月份")
        Dim c As String = Session("季份")

        ' This has the same shape and ordering as Index1. Only the joined set differs
        ' (incomechar2), and that set decides which winnew rows are listed.
        Return View(From s In db.winnew Join s2 In db.incomechar2 On s2.代號 Equals s.股票代號
                    Order By s.合計一天 Descending, s.均價黃金交叉次數 Descending,
                    s.股本億 Descending
                    Select s
                    )
    End Function
    Function Index3() As ActionResult
        Dim a As String = Session("名稱")
        Dim b As String = Session("月份")
        Dim c As String = Session("季份")

        Return View(From s In db.winnew Join s2 In db.incomechar27 On s2.代號 Equals s.股票代號
                    Order By s.合計一天 Descending, s.均價黃金交叉次數 Descending,
                    s.股本億 Descending
                    Select s
                    )
    End Function
    Function Index4() As ActionResult
        Dim a As String = Session("名稱")
        Dim b As String = Session("月份")
        Dim c As String = Session("季份")

        Return View(From s In db.winnew Join s2 In db.incomechar28 On s2.代號 Equals s.股票代號
                    Order By s.合計一天 Descending, s.均價黃金交叉次數 Descending,
                    s.股本億 Descending
                    Select s
                    )
    End Function

    Function Index5() As ActionResult
        Dim a As String = Session("名稱")
        Dim b As String = Session("月份")
        Dim c As String = Session("季份")

        ' The joined set here is incomechar29. Otherwise this is identical to Index3 and Index4.
        Return View(From s In db.winnew Join s2 In db.incomechar29 On s2.代號 Equals s.股票代號
                    Order By s.合計一天 Descending, s.均價黃金交叉次數 Descending,
                    s.股本億 Descending
                    Select s
                    )
    End Function


    ' GET: winnews/Details/5
    Function Details(ByVal id As Integer?) As ActionResult
        ' A request without an id is rejected with 400 before any database lookup.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If

        ' Find returns an entity the context already tracks with this key; otherwise it queries by
        ' primary key and returns Nothing when no row exists.
        Dim winnew As winnew = db.winnew.Find(id)

        If IsNothing(winnew) Then
            Return HttpNotFound()
        End If

        Return View(winnew)
    End Function

    ' GET: winnews/Create
    Function Create() As ActionResult
        Return View()
    End Function

    ' POST: winnews/Create
    '若要免於大量指派的過度張貼攻擊，請啟用您要繫繫的特定屬性，如需
    ' 詳細資訊，請參閱 https://go.microsoft.com/fwlink/?LinkId=317598。    
    <HttpPost>
    <ValidateAntiForgeryToken>
    Function Create(<Bind(Include:="自動編號,股票名稱,股票代號,站均,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,k9,d9,週k9,週d9,月k9,月d9,macd,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,本益比預估,本益比近四季,股價淨值比,現金殖利率,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,四十日漲幅,六十日漲幅,正DI,負DI,趨向ADX,正趨百分比,負趨百分比,正負DI百分比,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設,一週庫存比率,二週庫存比率,三週庫存比率,四週庫存比率,五週庫存比率,六週庫存比率,七週庫存比率,近二期增幅,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,最新週,資使用率,資使用率黃金交叉次數,券使用率,券使用率黃金交叉次數,券資比,券資比黃金交叉次數,產業分類,交易所分類,股本億,日期")> ByVal winnew As winnew) As ActionResult
        ' When validation fails, nothing is saved and the form is shown again with the posted
        ' values and their errors.
        If ModelState.IsValid Then
            db.winnew.Add(winnew)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(winnew)
    End Function

    ' GET: winnews/Edit/5
    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If

        Dim winnew As winnew = db.winnew.Find(id)

        If IsNothing(winnew) Then
            Return HttpNotFound()
        End If

        Return View(winnew)
    End Function

    ' POST: winnews/Edit/5
    '若要免於大量指派的過度張貼攻擊，請啟用您要繫繫的特定屬性，如需
    ' 詳細資訊，請參閱 https://go.microsoft.com/fwlink/?LinkId=317598。    
    <HttpPost>
    <ValidateAntiForgeryToken>
    Function Edit(<Bind(Include:="自動編號,股票名稱,股票代號,站均,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,k9,d9,週k9,週d9,月k9,月d9,macd,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,本益比預估,本益比近四季,股價淨值比,現金殖利率,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,四十日漲幅,六十日漲幅,正DI,負DI,趨向ADX,正趨百分比,負趨百分比,正負DI百分比,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設,一週庫存比率,二週庫存比率,三週庫存比率,四週庫存比率,五週庫存比率,六週庫存比率,七週庫存比率,近二期增幅,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,最新週,資使用率,資使用率黃金交叉次數,券使用率,券使用率黃金交叉次數,券資比,券資比黃金交叉次數,產業分類,交易所分類,股本億,日期")> ByVal winnew As winnew) As ActionResult
        If ModelState.IsValid Then
            ' Marking the detached posted object as Modified makes SaveChanges write every mapped
            ' column for the row with its key, without reading the row first. If no row has that
            ' key, SaveChanges throws instead of inserting.
            db.Entry(winnew).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(winnew)
    End Function

    ' GET: winnews/Delete/5
    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If

        Dim winnew As winnew = db.winnew.Find(id)

        If IsNothing(winnew) Then
            Return HttpNotFound()
        End If

        Return View(winnew)
    End Function

    ' POST: winnews/Delete/5
    <HttpPost>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        ' The entity is loaded again by key, because Remove needs an instance the context tracks.
        Dim winnew As winnew = db.winnew.Find(id)

        If IsNothing(winnew) Then
            Return HttpNotFound()
        End If

        ' Remove only marks the entity as deleted. The DELETE is sent when SaveChanges runs on the
        ' next line.
        db.winnew.Remove(winnew)
        db.SaveChanges()

        Return RedirectToAction("Index")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The context is released only on an explicit dispose and not during finalization. The
        ' base class is still called in both cases.
        If disposing Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
