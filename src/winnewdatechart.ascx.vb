Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page

    '''<summary>
    '''form1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Label1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算56 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents 計算56 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算57 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents 計算57 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算58 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents 計算58 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算59 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents 計算59 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算60 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents 計算60 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label28 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button161 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button161 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button162 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button162 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button163 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button163 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button156 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button156 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button164 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button164 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button165 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button165 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button166 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button166 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button167 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button167 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button157 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button157 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button158 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button158 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button159 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button159 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button168 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button168 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button169 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents Button169 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算61 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents 計算61 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''mysort1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents mysort1 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''mysort2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents mysort2 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''mysort3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents mysort3 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''DropDownList3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents DropDownList3 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''myselfselect 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents myselfselect As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''SqlDataSource2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridView3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents GridView3 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''GridViewincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents GridViewincome As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourceincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents SqlDataSourceincome As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridViewfinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents GridViewfinance As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourcefinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents SqlDataSourcefinance As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridViewstart 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''</remarks>
    Protected WithEvents GridViewstart As Global.System.Web.UI.WebControls.GridView

    ''' <summary>
    ''' The ASP.NET runtime creates this page through a public constructor that takes no parameters,
    ''' so this constructor must stay public and parameterless. The control fields declared above
    ''' are still Nothing while it runs. The page framework assigns them from the markup only after
    ''' construction, when it builds the control tree. Any code added here that reads or sets a
    ''' control, such as 起日, topno1 or chart1, would throw a NullReferenceException. Because each
    ''' field is declared WithEvents, assigning it is also what attaches any handlers that use a
    ''' Handles clause for that control. Event wiring therefore does not exist at this point either.
    ''' Work that needs the controls or their events belongs in Init or Load.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
