' Serves list, detail, create, edit and delete pages for financesum rows through one Entity
' Framework context that the controller holds. The listing depends on session values. With an
' empty 名稱 it shows one fixed 日期; otherwise it shows the rows of that 名稱 up to the 季份 value,
' newest first. GET actions that take an id find the row by key and pass it to a view. POST
' actions check an anti-forgery token, write through the context and redirect to Index, while a
' failed create or edit rebuilds the same listing for the Index view.
Imports System.Data.Entity
Imports System.Linq
Imports System.Net
Imports System.Web
Imports System.Web.Mvc

Namespace Controllers
Public Class financesumsController
    Inherits System.Web.Mvc.Controller

    ''' <summary>
    ''' Every action of this controller instance queries and saves through this context, and Dispose
    ''' releases it.
    ''' </summary>
    Private db As New stockchangedateEntities1

    '<<<<<<<<<<<<<<< Index() 從資料視圖List<Of financesum> >>>>>>>>>>>>>>
    Function Index() As ActionResult

        ' Session values are Object and are converted on assignment, so a missing 季份 becomes 0 and
        ' the filter below becomes 日期 <= 0.
        Dim selstr As String = Session("名稱")
        Dim x As Integer = Session("月份")
        Dim z As Integer = Session("季份")

        If Session("名稱") = "" Then

            ' Only the rows of 日期 202202.
            Return View(From cust In db.financesum
                        Where cust.日期 = 202202
                        Select cust)

        Else

            ' Takes rows of the chosen 名稱 whose 日期 is not above 季份, newest first. For example,
            ' with 季份 202203 a row dated 202204 is dropped, and 202203 is listed before 202112.
            Return View(From cust In db.financesum
                     Where cust.名稱 = selstr AndAlso cust.日期 <= z
                     Order By cust.日期 Descending
                     Select cust)

        End If

    End Function

    '<<<<<<<<<<<<<<< Details(ByVal id As Integer?) 從資料視圖會員明細 >>>>>>>>>>>>>>
    Function Details(ByVal id As Integer?) As ActionResult
        ' A request with no id gets 400 before any lookup, and an id with no matching row gets
        ' 404.
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim financesum As financesum = db.financesum.Find(id)
        If IsNothing(financesum) Then
            Return HttpNotFound()
        End If
        Return View(financesum)
    End Function

    '<<<<<<<<<<<<<<< Create() 從資料視圖新增會員 >>>>>>>>>>>>>>
    Function Create() As ActionResult
        Return View()
    End Function

    '<<<<<<<<<<<<<<< Create(<Bind(Include:=xxx)> ByVal financesum As financesum) 寫入資料庫 >>>>>>>>>>>>>>
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Create(<Bind(Include:="自動編號,K線,代號,名稱,買進,賣出,成交價,漲跌,漲幅,K棒,單量,總量,最高,最低,EPS累計," &
                                   "毛利率,營業利益率,稅後純益,負債比率,EPS,ROE,ROA,EPS累計上季,毛利率上季,營業利益率上季," &
                                   "稅後純益率上季,負債比率上季,日期")> ByVal financesum As financesum) As ActionResult
        ' Only the listed properties are bound from the form. On success the row is inserted and
        ' the browser is redirected, so refreshing does not post it again.
        If ModelState.IsValid Then
            db.financesum.Add(financesum)
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        ' When validation fails, the form is not shown again; the Index listing is rebuilt from
        ' the same session values and rendered with the Index view.
        Dim selstr As String = Session("名稱")
        Dim x As Integer = Session("月份")
        Dim z As Integer = Session("季份")

        If Session("名稱") = "" Then

            Return View("Index", From cust In db.financesum
                        Where cust.日期 = 202202
                        Select cust)

        Else

            Return View("Index", From cust In db.financesum
                     Where cust.名稱 = selstr AndAlso cust.日期 <= z
                     Order By cust.日期 Descending
                     Select cust)

        End If
    End Function

    '<<<<<<<<<<<<<<< Edit(ByVal id As Integer?) 從資料視圖修改會員 >>>>>>>>>>>>>>
    Function Edit(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim financesum As financesum = db.financesum.Find(id)
        If IsNothing(financesum) Then
            Return HttpNotFound()
        End If
        Return View(financesum)
    End Function

    '<<<<<<<<<<<<<<< Edit(<Bind(Include:="xxx")> ByVal financesum As financesum) 更新資料庫 >>>>>>>>>>>>>>
    <HttpPost()>
    <ValidateAntiForgeryToken()>
    Function Edit(<Bind(Include:="自動編號,K線,代號,名稱,買進,賣出,成交價,漲跌,漲幅,K棒,單量,總量,最高,最低,EPS累計," &
                                 "毛利率,營業利益率,稅後純益,負債比率,EPS,ROE,ROA,EPS累計上季,毛利率上季,營業利益率上季," &
                                 "稅後純益率上季,負債比率上季,日期")> ByVal financesum As financesum) As ActionResult
        If ModelState.IsValid Then
            ' Marking the entity Modified attaches it, and SaveChanges then updates every mapped
            ' column with the posted values.
            db.Entry(financesum).State = EntityState.Modified
            db.SaveChanges()
            Return RedirectToAction("Index")
        End If

        Dim selstr As String = Session("名稱")
        Dim x As Integer = Session("月份")
        Dim z As Integer = Session("季份")

        If Session("名稱") = "" Then

            Return View("Index", From cust In db.financesum
                        Where cust.日期 = 202202
                        Select cust)

        Else

            Return View("Index", From cust In db.financesum
                     Where cust.名稱 = selstr AndAlso cust.日期 <= z
                     Order By cust.日期 Descending
                     Select cust)

        End If
    End Function

    '<<<<<<<<<<<<<<< Delete(ByVal id As Integer?) 從資料視圖刪除會員 >>>>>>>>>>>>>>
    Function Delete(ByVal id As Integer?) As ActionResult
        If IsNothing(id) Then
            Return New HttpStatusCodeResult(HttpStatusCode.BadRequest)
        End If
        Dim financesum As financesum = db.financesum.Find(id)
        If IsNothing(financesum) Then
            Return HttpNotFound()
        End If
        Return View(financesum)
    End Function

    '<<<<<<<<<<<<<<< DeleteConfirmed(ByVal id As Integer) 從資料庫刪除會員 >>>>>>>>>>>>>>
    <HttpPost()>
    <ActionName("Delete")>
    <ValidateAntiForgeryToken()>
    Function DeleteConfirmed(ByVal id As Integer) As ActionResult

        ' ActionName lets the confirmation form post to Delete under a separate method. The row is
        ' found again by key, so one that is already gone yields 404.
        Dim financesum As financesum = db.financesum.Find(id)
        If IsNothing(financesum) Then
            Return HttpNotFound()
        End If
        db.financesum.Remove(financesum)
        db.SaveChanges()

        Return RedirectToAction("Index")
    End Function

    ''' <summary>
    ''' The context's lifetime ends with the controller's.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            db.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
