Option Strict On
Option Explicit On


Partial Public Class pricepicking4
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''計算61 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents 計算61 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label28 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''起日 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents 起日 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HyperLink41 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink41 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink42 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink42 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink44 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink44 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink45 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink45 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''income 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents income As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents eps As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents eps1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''incomes 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents incomes As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''balance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents balance As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Button137 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button137 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label23 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''topno1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents topno1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label26 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropDownList2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents DropDownList2 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Button126 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button126 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button144 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button144 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button87 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button87 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button88 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button88 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''TextBox11 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents TextBox11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button93 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button93 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button138 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button138 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button145 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button145 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button139 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button139 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button148 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button148 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button147 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button147 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button149 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button149 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''kind 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents kind As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button140 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button140 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button146 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button146 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''總量 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents 總量 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label29 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label29 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''daymacd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents daymacd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label30 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label30 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''daykd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents daykd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label31 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''weekkd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents weekkd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label32 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''monthkd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents monthkd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button141 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button141 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label35 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label35 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''crossprice 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents crossprice As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label36 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label36 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''crossamount 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents crossamount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label37 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label37 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''three 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents three As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label38 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label38 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''three投 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents three投 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label39 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''three外 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents three外 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button143 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button143 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label33 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chips1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents chips1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label34 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chips60 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents chips60 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button142 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button142 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button150 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button150 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button151 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button151 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button152 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要進行修改，請將欄位宣告從 designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button152 As Global.System.Web.UI.WebControls.Button

End Class
