@ModelType IEnumerable(Of Web01.winnew)
@Code
    ViewData("Title") = "Index4"
End Code

<h2>Index4</h2>

@Html.Partial("Index", Model)
