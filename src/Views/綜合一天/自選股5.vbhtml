@ModelType IEnumerable(Of Web01.綜合一天)
@Code
    ViewData("Title") = "自選股5"
End Code

<h2>自選股5</h2>

@Html.Partial("Index", Model)
