@ModelType IEnumerable(Of Web01.View_weekequity)
@Code
    ViewData("Title") = "自選股3"
End Code

<h2>自選股3</h2>

@Html.Partial("Index", Model)
