@ModelType IEnumerable(Of Web01.View_weekequity)
@Code
    ViewData("Title") = "Index1"
End Code

<h2>Index1</h2>

@Html.Partial("Index", Model)
