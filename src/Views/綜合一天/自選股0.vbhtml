@ModelType IEnumerable(Of Web01.綜合一天)
@Code
    ViewData("Title") = "自選股0"
End Code

<h2>自選股0</h2>

@Html.Partial("Index", Model)
