@ModelType Web01.View_merage3
@Code
    ViewData("Title") = "Create"
End Code

<h2>Create</h2>

@Code
    If Model Is Nothing Then ViewData.Model = New Web01.View_merage3()
End Code

@Using Html.BeginForm()
    @Html.AntiForgeryToken()
    @Html.EditorForModel()

    @<div>
        <input type="submit" value="Create" />
    </div>
End Using

<div>
    @Html.ActionLink("Back to List", "Index")
</div>
