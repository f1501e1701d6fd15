@ModelType IEnumerable(Of Web01.綜合三天)
@Code
    ViewData("Title") = "自選股2"
End Code

<h2>自選股2</h2>

@Html.Partial("Index", Model)
