' Declares the server controls of an ASP.NET Web Forms page as fields: text boxes, labels,
' buttons, a check box, drop-down lists, a chart, grid views and SQL data sources. Because the
' class inherits Page, the page framework assigns each field the control whose ID in the markup
' matches the field name. That happens while the control tree is built, so the fields are not set
' yet while the constructor runs and can be used from the page lifecycle events onward.
Partial Public Class pricepicking2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field is Protected so the class generated from the page markup, which derives from this
    ''' one, can assign it. WithEvents lets methods of this class subscribe to a control's events
    ''' with Handles clauses. Renaming a field without renaming the matching control ID breaks that
    ''' link.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents movetextbox As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents month As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents season As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Non-ASCII identifiers are legal here, but they must match the markup IDs character for
    ''' character, just like the ASCII names.
    ''' </summary>
    Protected WithEvents 不顯示 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 計算56 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算57 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算58 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算60 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 計算61 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 起日 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HyperLink41 As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink42 As Global.System.Web.UI.WebControls.HyperLink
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
    ''' <summary>
    ''' The chart type comes from System.Web.UI.DataVisualization.Charting, so the project must
    ''' reference that assembly for the page to compile.
    ''' </summary>
    Protected WithEvents chart1 As Global.System.Web.UI.DataVisualization.Charting.Chart
    Protected WithEvents GridViewone As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents GridView2 As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents Button154 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridView3 As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents Button153 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents GridViewincome As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents SqlDataSourceincome As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents GridViewfinance As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents SqlDataSourcefinance As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents GridView4 As Global.System.Web.UI.WebControls.GridView

    ''' <summary>
    ''' The empty public constructor adds no setup of its own. The derived page class calls it
    ''' before any control exists, so control access belongs in page events rather than here.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
