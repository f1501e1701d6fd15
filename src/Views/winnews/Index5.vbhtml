@ModelType IEnumerable(Of Web01.winnew)
@Code
    ViewData("Title") = "Index5"
End Code

<h2>Index5</h2>

@Html.Partial("Index", Model)
