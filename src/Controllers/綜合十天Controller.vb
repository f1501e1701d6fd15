Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
Public Class 綜合十天Controller
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' As in the five-day controller, each instance owns one context used by every action it serves
    ''' and disposed with the controller.
    ''' </summary>
    Private db As New stockchangedateEntities1

    ' GET: 綜合十天
    Function Index() As ActionResult
        Dim 客戶名稱 As String = Me.Session("名稱")
        Dim 客戶月份 As String = Me.Session("月份")
        Dim 客戶季份 As String = Me.Session("季份")
        ' An empty session name filters on that empty value with no ordering; otherwise that
        ' name's rows come back ordered by 識別碼.
        If Me.Session("名稱") = "" Then Return View(From cust In db.綜合十天 Where cust.名稱 = 客戶名稱 Select cust)
        Return View(From cust In db.綜合十天 Where cust.名稱 = 客戶名稱 Order By cust.識別碼 Select cust)
    End Function


    ' GET: 綜合十天
    Function Index1() As ActionResult
        Dim 客戶名稱 As String = Me.Session("名稱")
        Dim 客戶月份 As String = Me.Session("月份")
        Dim 客戶季份 As String = Me.Session("季份")
        If Me.Session("名稱") = "" Then Return View(From cust In db.綜合十天 Where cust.名稱 = 客戶名稱 Select cust)
        ' A non-empty session name is not used as a filter here: the first 50 rows of the table
        ' ordered by 識別碼 are shown to anyone.
        Return View(From cust In db.綜合十天 Order By cust.識別碼 Select cust Take 50)
    End Function

    ' GET: 綜合十天/自選股4
    Function 自選股4() As ActionResult
        Dim 客戶名稱 As String = Me.Session("名稱")
        Dim 客戶月份 As String = Me.Session("月份")
        Dim 客戶季份 As String = Me.Session("季份")
        ' The join with incomechar4 on 代號 keeps matching rows only, repeats a row once per
        ' duplicate code in incomechar4, then takes the 50 highest 主力加法人比率合計 values.
        Return View(From s In db.綜合十天 Join s2 In db.incomechar4 On s.代號 Equals s2.代號 Select cust = s Order By cust.主力加法人比率合計 Descending Select cust Take 50)
    End Function

    ' GET: 綜合十天/Details/5
    Function Details(ByVal id As Integer?) As ActionResult
        ' Missing id returns 400; Find then looks up the primary key and a miss returns 404.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合十天 As 綜合十天 = db.綜合十天.Find(id)
        If IsNothing(綜合十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合十天)
    End Function

    ' GET: 綜合十天/Detail2s/5
    Function Detail2s(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合十天 As 綜合十天 = db.綜合十天.Find(id)
        If IsNothing(綜合十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合十天)
    End Function

    ' GET: 綜合十天/Create
    Function Create() As ActionResult
        Return View()
    End Function

    ' POST: 綜合十天/Create
    ' 若要免於過量張貼攻擊，請啟用這些您要繫結的特定屬性，如需 
    ' 詳細資訊，請參閱 https://go.microsoft.com/fwlink/?LinkId=317598。
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合十天 As 綜合十天) As ActionResult
        ' Only the listed properties bind from the form; an invalid model re-renders the form
        ' instead of saving.
        If ModelState.IsValid Then
            db.綜合十天.Add(綜合十天)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Return View(綜合十天)
    End Function

    ' GET: 綜合十天/Edit/5
    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合十天 As 綜合十天 = db.綜合十天.Find(id)
        If IsNothing(綜合十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合十天)
    End Function

    ' POST: 綜合十天/Edit/5
    ' 若要免於過量張貼攻擊，請啟用這些您要繫結的特定屬性，如需 
    ' 詳細資訊，請參閱 https://go.microsoft.com/fwlink/?LinkId=317598。
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="識別碼,名稱,代號,成交價,漲跌,漲幅,總量,三大法人買賣超佔股本比_,主力買賣超佔股本比_,主力加法人比率合計,三大法人,主力買賣超,產業分類,交易所分類,股本億,排名,日期")> ByVal 綜合十天 As 綜合十天) As ActionResult
        If ModelState.IsValid Then
            ' Attaching with state Modified overwrites all mapped columns of the row whose key is
            ' 識別碼, using the posted values.
            db.Entry(綜合十天).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If
        Return View(綜合十天)
    End Function

    ' GET: 綜合十天/Delete/5
    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim 綜合十天 As 綜合十天 = db.綜合十天.Find(id)
        If IsNothing(綜合十天) Then
            Return HttpNotFound()
        End If
        Return View(綜合十天)
    End Function

    ' POST: 綜合十天/Delete/5
    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult
        Dim 綜合十天 As 綜合十天 = db.綜合十天.Find(id)
        If IsNothing(綜合十天) Then
            Return HttpNotFound()
        End If
        ' Remove only marks the tracked entity; the row is deleted when SaveChanges runs on the
        ' next line.
        db.綜合十天.Remove(綜合十天)
        db.SaveChanges()
        Return RedirectToAction("Index")
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
