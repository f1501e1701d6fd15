@ModelType IEnumerable(Of Web01.winnew)
@Code
    ViewData("Title") = "Index3"
End Code

<h2>Index3</h2>

@Html.Partial("Index", Model)
