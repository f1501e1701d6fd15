@ModelType IEnumerable(Of Web01.View_equitybig1000)
@Code
    ViewData("Title") = "Index1000"
End Code

<h2>Index1000</h2>

<table class="table">
    <tr>
        <th>
            @Html.DisplayNameFor(Function(model) model.自動編號)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.名稱)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.證券代號)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.占集保庫存數總比例)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.成交價)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.產業分類)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.交易所分類)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.股本億)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.市值億)
        </th>
        <th>
            @Html.DisplayNameFor(Function(model) model.資料日期)
        </th>
    </tr>

    @For Each item In Model
        @<tr>
            <td>
                @Html.DisplayFor(Function(modelItem) item.自動編號)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.名稱)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.證券代號)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.占集保庫存數總比例)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.成交價)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.產業分類)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.交易所分類)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.股本億)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.市值億)
            </td>
            <td>
                @Html.DisplayFor(Function(modelItem) item.資料日期)
            </td>
        </tr>
    Next

</table>
