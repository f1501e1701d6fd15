' Serves winnewdate records: Index lists the rows whose 股票名稱 matches the name stored in Session
' under 名稱, newest 日期 first. Details, Create, Edit and Delete work on single rows by key.
' Key-based GET actions answer 400 for a missing id and 404 for an unknown one. POST actions need
' the anti-forgery token and valid model state before saving, then return to the filtered Index.
' All actions share one stockchangedateEntities1 context that Dispose releases.
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
Public Class winnewdatesController
    Inherits System.Web.Mvc.Controller

    Private db As New stockchangedateEntities1

    '
    ' GET: /winnewdates/

    Function Index() As ActionResult
        ' The stock name comes from session state, not from the URL, so the list depends on an
        ' earlier request having stored a value under 名稱.
        Dim s股票名稱 As String = CStr(Session("名稱"))
        Dim s月份 As String = CStr(Session("月份"))
        Dim s季份 As String = CStr(Session("季份"))

        ' Equality is exact and no row limit applies: every stored row for that name is listed,
        ' and a name matching nothing yields an empty page.
        Dim stockRows As IQueryable(Of winnewdate) = (From cust In db.winnewdate Where cust.股票名稱 = s股票名稱 Order By cust.日期 Descending Select cust)

        ' The IQueryable is still unexecuted here; the view enumerates it while db is open.
        Return View(stockRows)
    End Function

    '
    ' GET: /winnewdates/Details/5

    Function Details(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim winnewdate As winnewdate = db.winnewdate.Find(id)
        If IsNothing(winnewdate) Then
            Return HttpNotFound()
        End If
        Return View(winnewdate)
    End Function

    '
    ' GET: /winnewdates/Create

    Function Create() As ActionResult
        Return View()
    End Function

    '
    ' POST: /winnewdates/Create

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="自動編號,股票名稱,股票代號,站均,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,k9,d9,週k9,週d9,月k9,月d9,macd,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,本益比預估,本益比近四季,股價淨值比,現金殖利率,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,四十日漲幅,六十日漲幅,正DI,負DI,趨向ADX,正趨百分比,負趨百分比,正負DI百分比,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設,一週庫存比率,二週庫存比率,三週庫存比率,四週庫存比率,五週庫存比率,六週庫存比率,七週庫存比率,近二期增幅,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,最新週,資使用率,資使用率黃金交叉次數,券使用率,券使用率黃金交叉次數,券資比,券資比黃金交叉次數,產業分類,交易所分類,股本億,日期")> ByVal winnewdate As winnewdate) As ActionResult
        ' Bind limits form binding to the listed columns; fields not listed keep their defaults,
        ' and an invalid model returns the form without saving.
        If ModelState.IsValid Then
            db.winnewdate.Add(winnewdate)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(winnewdate)
    End Function

    '
    ' GET: /winnewdates/Edit/5

    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim winnewdate As winnewdate = db.winnewdate.Find(id)
        If IsNothing(winnewdate) Then
            Return HttpNotFound()
        End If
        Return View(winnewdate)
    End Function

    '
    ' POST: /winnewdates/Edit/5

    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="自動編號,股票名稱,股票代號,站均,均價黃金交叉次數,均量黃金交叉次數,三大法人黃金交叉次數,外資黃金交叉次數,投信黃金交叉次數,k9,d9,週k9,週d9,月k9,月d9,macd,集中度1日,集中度5日,集中度10日,集中度20日,集中度60日,本益比預估,本益比近四季,股價淨值比,現金殖利率,一日漲幅,三日漲幅,五日漲幅,十日漲幅,二十日漲幅,四十日漲幅,六十日漲幅,正DI,負DI,趨向ADX,正趨百分比,負趨百分比,正負DI百分比,三大法人佔股本比_一天,主力佔股本比_一天,合計一天,法人三天,主力三天,合計三天,法人五天,主力五天,合計五天,法人十天,主力十天,合計十天,法人二十天,主力二十天,合計二十天,法人預設,主力預設,合計預設,一週庫存比率,二週庫存比率,三週庫存比率,四週庫存比率,五週庫存比率,六週庫存比率,七週庫存比率,近二期增幅,近三期增幅,近四期增幅,近五期增幅,近六期增幅,近七期增幅,最新週,資使用率,資使用率黃金交叉次數,券使用率,券使用率黃金交叉次數,券資比,券資比黃金交叉次數,產業分類,交易所分類,股本億,日期")> ByVal winnewdate As winnewdate) As ActionResult
        If ModelState.IsValid Then
            ' Modified state makes SaveChanges overwrite every mapped column of the row with that
            ' key from the posted values.
            db.Entry(winnewdate).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(winnewdate)
    End Function

    '
    ' GET: /winnewdates/Delete/5

    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim winnewdate As winnewdate = db.winnewdate.Find(id)
        If IsNothing(winnewdate) Then
            Return HttpNotFound()
        End If
        Return View(winnewdate)
    End Function

    '
    ' POST: /winnewdates/Delete/5

    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        ' The row is fetched again by key because Remove needs an entity tracked by this context;
        ' a row already gone yields 404 instead.
        Dim winnewdate As winnewdate = db.winnewdate.Find(id)
        If IsNothing(winnewdate) Then
            Return HttpNotFound()
        End If
        db.winnewdate.Remove(winnewdate)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
