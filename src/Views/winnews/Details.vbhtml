@ModelType Web01.winnew
@Code
    ViewData("Title") = "Details"
End Code

<h2>Details</h2>

<div>
    @Html.DisplayForModel()
</div>
<p>
    @Html.ActionLink("Edit", "Edit", New With {.id = Model.自動編號}) |
    @Html.ActionLink("Back to List", "Index")
</p>
