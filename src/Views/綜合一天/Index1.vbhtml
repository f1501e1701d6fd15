@ModelType IEnumerable(Of Web01.綜合一天)
@Code
    ViewData("Title") = "Index1"
End Code

<h2>Index1</h2>

@Html.Partial("Index", Model)
