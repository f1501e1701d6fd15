@ModelType Web01.View_merage4
@Code
    ViewData("Title") = "Edit"
End Code

<h2>Edit</h2>

@Using Html.BeginForm()
    @Html.AntiForgeryToken()
    @Html.EditorForModel()

    @<div>
        <input type="submit" value="Save" />
    </div>
End Using

<div>
    @Html.ActionLink("Back to List", "Index")
</div>
