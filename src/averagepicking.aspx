<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="averagepicking.aspx.vb" Inherits="Web01.averagepicking" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>averagepicking</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>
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
            <asp:Label ID="Label23" runat="server" Text="topno1"></asp:Label>
            <asp:TextBox ID="topno1" runat="server"></asp:TextBox>
            <asp:Label ID="Label26" runat="server" Text="自選股"></asp:Label>
            <asp:DropDownList ID="DropDownList2" runat="server">
                <asp:ListItem>0</asp:ListItem>
                <asp:ListItem>1</asp:ListItem>
                <asp:ListItem>2</asp:ListItem>
                <asp:ListItem>3</asp:ListItem>
                <asp:ListItem>4</asp:ListItem>
                <asp:ListItem>5</asp:ListItem>
                <asp:ListItem>6</asp:ListItem>
                <asp:ListItem>7</asp:ListItem>
                <asp:ListItem>8</asp:ListItem>
                <asp:ListItem>9</asp:ListItem>
                <asp:ListItem>10</asp:ListItem>
                <asp:ListItem>11</asp:ListItem>
                <asp:ListItem>12</asp:ListItem>
                <asp:ListItem>13</asp:ListItem>
                <asp:ListItem>14</asp:ListItem>
                <asp:ListItem>15</asp:ListItem>
                <asp:ListItem>16</asp:ListItem>
                <asp:ListItem>17</asp:ListItem>
                <asp:ListItem>18</asp:ListItem>
                <asp:ListItem>19</asp:ListItem>
                <asp:ListItem>20</asp:ListItem>
                <asp:ListItem>21</asp:ListItem>
                <asp:ListItem>22</asp:ListItem>
                <asp:ListItem>23</asp:ListItem>
                <asp:ListItem>24</asp:ListItem>
                <asp:ListItem>25</asp:ListItem>
                <asp:ListItem>26</asp:ListItem>
                <asp:ListItem>27</asp:ListItem>
                <asp:ListItem>28</asp:ListItem>
                <asp:ListItem>29</asp:ListItem>
            </asp:DropDownList>
            <asp:Button ID="Button126" runat="server" Text="Button126" /><br />
            <asp:GridView ID="GridView4" runat="server" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource4"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSource4" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 股票名稱, 股票代號, 均價黃金交叉次數, 均量黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期 FROM avggold ORDER BY 均價黃金交叉次數 DESC, 均量黃金交叉次數 DESC"></asp:SqlDataSource>
            <asp:GridView ID="GridViewincome" runat="server" DataSourceID="SqlDataSourceincome"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourceincome" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM incomesum ORDER BY 日期 DESC"></asp:SqlDataSource>
            <asp:GridView ID="GridViewfinance" runat="server" DataSourceID="SqlDataSourcefinance"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourcefinance" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM financesum ORDER BY 日期 DESC"></asp:SqlDataSource>
        </div>
    </form>
</body>
</html>
