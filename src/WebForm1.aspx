<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="WebForm1.aspx.vb" Inherits="Web01.WebForm1" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>WebForm1</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>
            <asp:LinkButton ID="LinkButton6" runat="server">LinkButton6</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton2" runat="server">LinkButton2</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton3" runat="server">LinkButton3</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton28" runat="server">LinkButton28</asp:LinkButton><br />
            <asp:Label ID="Label5" runat="server" Text="Label5"></asp:Label>
            <asp:LinkButton ID="LinkButton9" runat="server">LinkButton9</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton23" runat="server">LinkButton23</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton24" runat="server">LinkButton24</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton25" runat="server">LinkButton25</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton10" runat="server">LinkButton10</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton16" runat="server">LinkButton16</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton18" runat="server">LinkButton18</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton19" runat="server">LinkButton19</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton20" runat="server">LinkButton20</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton21" runat="server">LinkButton21</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton22" runat="server">LinkButton22</asp:LinkButton><br />
            <asp:Label ID="Label4" runat="server" Text="Label4"></asp:Label>
            <asp:LinkButton ID="LinkButton7" runat="server">LinkButton7</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton17" runat="server">LinkButton17</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton8" runat="server">LinkButton8</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton1" runat="server">LinkButton1</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton4" runat="server">LinkButton4</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton5" runat="server">LinkButton5</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton11" runat="server">LinkButton11</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton12" runat="server">LinkButton12</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton13" runat="server">LinkButton13</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton14" runat="server">LinkButton14</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton15" runat="server">LinkButton15</asp:LinkButton><br />
            <asp:Label ID="Label1" runat="server" Text="股票名稱"></asp:Label>
            <asp:TextBox ID="TextBox1" runat="server"></asp:TextBox>
            <asp:Label ID="Label2" runat="server" Text="月份"></asp:Label>
            <asp:TextBox ID="month" runat="server"></asp:TextBox>
            <asp:Label ID="Label3" runat="server" Text="季份"></asp:Label>
            <asp:TextBox ID="season" runat="server"></asp:TextBox>
            <asp:Button ID="Button3" runat="server" Text="Button3" /><br />
            <asp:HyperLink ID="HyperLink41" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="HyperLink42" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="HyperLink44" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="HyperLink45" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="income" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="eps" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="eps1" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="incomes" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="balance" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="gross1" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="gross2" runat="server"></asp:HyperLink><br />
            <asp:HyperLink ID="gross3" runat="server"></asp:HyperLink><br />
            <asp:Button ID="Button137" runat="server" Text="Button137" /><br />
            <asp:GridView ID="GridView2" runat="server" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource2"></asp:GridView><br />
            <asp:Label ID="Label6" runat="server" Text="Label6"></asp:Label>
            <asp:GridView ID="GridView3" runat="server" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource3"></asp:GridView><br />
            <asp:Label ID="Label7" runat="server" Text="Label7"></asp:Label>
            <asp:GridView ID="GridView4" runat="server" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource4"></asp:GridView><br />
            <asp:GridView ID="GridView5" runat="server" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource5"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSource1" runat="server"></asp:SqlDataSource>
            <asp:LinkButton ID="LinkButton26" runat="server">LinkButton26</asp:LinkButton><br />
            <asp:LinkButton ID="LinkButton27" runat="server">LinkButton27</asp:LinkButton><br />
            <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 名稱, 代號, 一日成交價, 一日成交量, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, 二十日漲幅, 產業分類, 交易所分類, 股本億 FROM trend ORDER BY 一日漲幅 DESC"></asp:SqlDataSource>
            <asp:SqlDataSource ID="SqlDataSource3" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 股票名稱, 股票代號, 均價黃金交叉次數, 均量黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期 FROM avggold ORDER BY 均價黃金交叉次數 DESC, 均量黃金交叉次數 DESC"></asp:SqlDataSource>
            <asp:SqlDataSource ID="SqlDataSource4" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期 FROM winnew ORDER BY 均價黃金交叉次數 DESC, 均量黃金交叉次數 DESC"></asp:SqlDataSource>
            <asp:SqlDataSource ID="SqlDataSource5" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 名稱, 代號, 成交價, 漲跌, 漲幅, 總量 FROM View_basicinfo ORDER BY 漲幅 DESC"></asp:SqlDataSource>
        </div>
    </form>
</body>
</html>
