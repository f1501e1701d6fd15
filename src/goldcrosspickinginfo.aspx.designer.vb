Option Strict On
Option Explicit On


Partial Public Class goldcrosspickinginfo

    '''<summary>
    '''form1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Label1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextBox1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''month 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents month As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''season 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents season As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算56 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents 計算56 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label27 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Label27 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''計算57 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents 計算57 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算58 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents 計算58 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算59 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents 計算59 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''計算60 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents 計算60 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label28 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''起日 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents 起日 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HyperLink41 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents HyperLink41 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink42 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents HyperLink42 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink44 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents HyperLink44 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink45 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents HyperLink45 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''income 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents income As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents eps As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents eps1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''incomes 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents incomes As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''balance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents balance As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents gross1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents gross2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents gross3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Button137 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Button137 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label23 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''topno1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents topno1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label26 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropDownList2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents DropDownList2 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Button126 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Button126 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button87 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Button87 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button88 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Button88 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''TextBox11 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents TextBox11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button93 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Button93 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button138 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents Button138 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''HyperLink46 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents HyperLink46 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''GridViewone 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents GridViewone As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''GridView2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents GridView2 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSource2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''chart1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents chart1 As Global.System.Web.UI.DataVisualization.Charting.Chart

    '''<summary>
    '''GridView3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents GridView3 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''GridViewincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents GridViewincome As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourceincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents SqlDataSourceincome As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridViewfinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents GridViewfinance As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourcefinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改項目移到程式碼後置檔案中的宣告。
    '''</remarks>
    Protected WithEvents SqlDataSourcefinance As Global.System.Web.UI.WebControls.SqlDataSource
End Class
