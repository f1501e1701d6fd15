' Declares the server controls of a System.Web.UI.Page as protected fields so page code can read
' and set them: text boxes, labels, many buttons, four drop-down lists, four grid views and three
' SqlDataSource controls. Each field is WithEvents, so any method whose Handles clause names the
' field receives that control's events, and the class is Partial, so its members may be split
' across several files.
Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET assigns each field to the markup control whose ID equals the field name, so renaming
    ''' a field without its control ID leaves the field Nothing at run time.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents month As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents season As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' These button names contain non-ASCII characters, and the matching control IDs in the markup
    ''' must use exactly the same characters for the fields to be bound.
    ''' </summary>
    Protected WithEvents 計算56 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算57 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算58 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算60 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button155 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button156 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button157 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button158 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button159 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button160 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button161 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算59 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算66 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算62 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算64 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算65 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算63 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents mysort1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents mysort2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents mysort3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropDownList3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents myselfselect As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label40 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Button162 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents jdown As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents jup As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button163 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridView2 As Global.System.Web.UI.WebControls.GridView
    ''' <summary>
    ''' Declaring a data source WithEvents lets a handler react to its events, such as Selecting,
    ''' which runs before the query executes.
    ''' </summary>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents Button154 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button153 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridViewincome As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents SqlDataSourceincome As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents GridViewfinance As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents SqlDataSourcefinance As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents GridView4 As Global.System.Web.UI.WebControls.GridView

    ''' <summary>
    ''' The fields are still Nothing here because the page builds its control tree later in its
    ''' lifecycle, so code in this constructor must not touch any control.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
