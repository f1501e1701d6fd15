Option Strict On
Option Explicit On


Partial Public Class todaydmi

    '''<summary>
    '''form1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Label1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextBox1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''month 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents month As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''season 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents season As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''HyperLink41 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink41 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink42 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink42 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink44 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink44 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink45 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink45 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''income 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents income As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents eps As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents eps1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''incomes 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents incomes As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''balance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents balance As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents gross3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Button137 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button137 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''HyperLink1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink4 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink5 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink6 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink7 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink8 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink9 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink10 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink10 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink11 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink11 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink12 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents HyperLink12 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Button2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label23 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''topno1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents topno1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label26 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropDownList2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents DropDownList2 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Button126 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button126 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button87 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button87 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button88 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button88 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''TextBox11 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents TextBox11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button93 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button93 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button138 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button138 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button145 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button145 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button139 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button139 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''kind 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents kind As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button140 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button140 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button146 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button146 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label29 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label29 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''daymacd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents daymacd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label30 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label30 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''daykd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents daykd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label31 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''weekkd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents weekkd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label32 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''monthkd 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents monthkd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button141 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button141 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label35 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label35 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''crossprice 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents crossprice As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label36 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label36 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''crossamount 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents crossamount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label37 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label37 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''three 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents three As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label38 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label38 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''three投 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents three投 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label39 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''three外 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents three外 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button143 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button143 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label33 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chips1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents chips1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label34 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chips60 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents chips60 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button142 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Button142 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''GridViewone 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridViewone As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''GridView2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridView2 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSource2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridViewincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridViewincome As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourceincome 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents SqlDataSourceincome As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''GridViewfinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridViewfinance As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSourcefinance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改為將欄位概括宣告從
    '''設計工具檔案移至程式碼後置檔案。
    '''</remarks>
    Protected WithEvents SqlDataSourcefinance As Global.System.Web.UI.WebControls.SqlDataSource
End Class
