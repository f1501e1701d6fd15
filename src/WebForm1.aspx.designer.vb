Option Strict On
Option Explicit On


Partial Public Class WebForm1

    '''<summary>
    '''form1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''LinkButton6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton6 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton2 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton3 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton28 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton28 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Label5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LinkButton9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton9 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton23 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton23 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton24 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton24 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton25 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton25 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton10 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton10 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton16 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton16 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton18 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton18 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton19 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton19 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton20 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton20 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton21 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton21 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton22 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton22 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Label4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LinkButton7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton7 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton17 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton17 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton8 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton1 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton4 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton5 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton11 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton11 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton12 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton12 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton13 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton13 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton14 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton14 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton15 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton15 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Label1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextBox1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''month 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents month As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''season 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents season As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''HyperLink41 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents HyperLink41 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink42 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents HyperLink42 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink44 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents HyperLink44 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''HyperLink45 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents HyperLink45 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''income 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents income As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents eps As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''eps1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents eps1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''incomes 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents incomes As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''balance 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents balance As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents gross1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents gross2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''gross3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents gross3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Button137 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Button137 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''GridView2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents GridView2 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Label6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''GridView3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents GridView3 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Label7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''GridView4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents GridView4 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''GridView5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents GridView5 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSource1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''LinkButton26 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton26 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton27 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents LinkButton27 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''SqlDataSource2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''SqlDataSource3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents SqlDataSource3 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''SqlDataSource4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents SqlDataSource4 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''SqlDataSource5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告可能需要將它從設計工具方塊檔中的
    '''宣告移到後置程式碼檔。
    '''</remarks>
    Protected WithEvents SqlDataSource5 As Global.System.Web.UI.WebControls.SqlDataSource
End Class
