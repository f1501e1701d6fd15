@ModelType Web01.View_外資排名一天_黃金交叉
@Code
    ViewData("Title") = "Delete"
End Code

<h2>Delete</h2>

<h3>Are you sure you want to delete this?</h3>
<div>
    @Html.DisplayForModel()
</div>

@Using Html.BeginForm()
    @Html.AntiForgeryToken()

    @<div>
        <input type="submit" value="Delete" /> |
        @Html.ActionLink("Back to List", "Index")
    </div>
End Using
