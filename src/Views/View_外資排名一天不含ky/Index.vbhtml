@ModelType IEnumerable(Of Web01.View_外資排名一天不含ky)
@Code
    ViewData("Title") = "Index"
End Code

<h2>Index</h2>

<p>
    @Html.ActionLink("Create New", "Create")
</p>
<table class="table">
    <tr>
        <th>
            @Html.DisplayNameFor(Function(model) model.識別碼)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.name1)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.mail1)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.word1)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.時間戳記)
        </th>
        <th></th>
    </tr>

    @For Each item In Model
        @<tr>
            <td>
                @Html.DisplayFor(Function(modelItem) item.識別碼)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.name1)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.mail1)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.word1)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.時間戳記)
            </td>
            <td>
                @Html.ActionLink("Edit", "Edit", New With {.id = item.識別碼}) |
                @Html.ActionLink("Details", "Details", New With {.id = item.識別碼}) |
                @Html.ActionLink("Delete", "Delete", New With {.id = item.識別碼})
            </td>
        </tr>
    Next

</table>
