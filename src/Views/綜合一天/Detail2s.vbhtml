@ModelType Web01.綜合一天
@Code
    ViewData("Title") = "Detail2s"
End Code

<h2>Detail2s</h2>

<div>
    @Html.DisplayForModel()
</div>
<p>
    @Html.ActionLink("Edit", "Edit", New With {.id = Model.識別碼}) |
    @Html.ActionLink("Back to List", "Index")
</p>
