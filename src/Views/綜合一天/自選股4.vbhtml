@ModelType IEnumerable(Of Web01.綜合一天)
@Code
    ViewData("Title") = "自選股4"
End Code

<h2>自選股4</h2>

@Html.Partial("Index", Model)
