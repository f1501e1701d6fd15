@ModelType Web01.View_weekequity
@Code
    ViewData("Title") = "自選股0detail"
End Code

<h2>自選股0detail</h2>

<div>
    @Html.DisplayForModel()
</div>
<p>
    @Html.ActionLink("Edit", "Edit", New With {.id = Model.自動編號}) |
    @Html.ActionLink("Back to List", "Index")
</p>
