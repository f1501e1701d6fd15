@ModelType Web01.綜合三天
@Code
    ViewData("Title") = "Details"
End Code

<h2>Details</h2>

<div>
    @Html.DisplayForModel()
</div>
<p>
    @Html.ActionLink("Edit", "Edit", New With {.id = Model.識別碼}) |
    @Html.ActionLink("Back to List", "Index")
</p>
