@ModelType IEnumerable(Of Web01.View_merage4)
@Code
    ViewData("Title") = "Index2"
End Code

<h2>Index2</h2>

@Html.Partial("Index", Model)
