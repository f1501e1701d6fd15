Partial Public Class Detailspicking

    '''<summary>
    '''form1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Label1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextBox1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''month 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents month As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''season 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents season As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''HyperLink41 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink41 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink42 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink42 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink44 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink44 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink45 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink45 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''income 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents income As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents eps As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents eps1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''incomes 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents incomes As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''balance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents balance As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Button137 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button137 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''GridView5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridView5 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSource5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents SqlDataSource5 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridViewincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridViewincome As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourceincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents SqlDataSourceincome As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridViewfinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridViewfinance As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourcefinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告從設計工具檔案移動到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents SqlDataSourcefinance As Global.System.Web.UI.WebControls.SqlDataSource
End Class
