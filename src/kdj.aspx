<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="kdj.aspx.vb" Inherits="Web01.kdj" %>
<%@ Register Assembly="System.Web.DataVisualization" Namespace="System.Web.UI.DataVisualization.Charting" TagPrefix="asp" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>kdj</title>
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
            <asp:Button ID="Button3" runat="server" Text="Button3" />
            <asp:Button ID="計算56" runat="server" Text="計算56" /><br />
            <asp:Label ID="Label27" runat="server" Text="Label27"></asp:Label>
            <asp:Button ID="計算57" runat="server" Text="計算57" />
            <asp:Button ID="計算58" runat="server" Text="計算58" />
            <asp:Button ID="計算59" runat="server" Text="計算59" />
            <asp:Button ID="計算60" runat="server" Text="計算60" /><br />
            <asp:Label ID="Label28" runat="server" Text="起日"></asp:Label>
            <asp:TextBox ID="起日" runat="server"></asp:TextBox>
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
            <asp:Button ID="Button126" runat="server" Text="Button126" />
            <asp:Button ID="Button144" runat="server" Text="Button144" /><br />
            <asp:CheckBox ID="不顯示" runat="server" Text="不顯示" />
            <asp:Button ID="Button87" runat="server" Text="Button87" />
            <asp:Button ID="Button88" runat="server" Text="Button88" /><br />
            <asp:TextBox ID="TextBox11" runat="server"></asp:TextBox>
            <asp:Button ID="Button93" runat="server" Text="Button93" />
            <asp:Button ID="Button138" runat="server" Text="Button138" />
            <asp:Button ID="Button145" runat="server" Text="Button145" />
            <asp:Button ID="Button139" runat="server" Text="Button139" />
            <asp:Button ID="Button148" runat="server" Text="Button148" />
            <asp:Button ID="Button147" runat="server" Text="Button147" />
            <asp:Button ID="Button149" runat="server" Text="Button149" /><br />
            <asp:TextBox ID="kind" runat="server"></asp:TextBox>
            <asp:Button ID="Button140" runat="server" Text="Button140" />
            <asp:Button ID="Button146" runat="server" Text="Button146" /><br />
            <asp:Label ID="Label29" runat="server" Text="總量"></asp:Label>
            <asp:TextBox ID="總量" runat="server"></asp:TextBox>
            <asp:TextBox ID="當日k下限" runat="server"></asp:TextBox>
            <asp:Label ID="Label30" runat="server" Text="當日k上限"></asp:Label>
            <asp:TextBox ID="當日k上限" runat="server"></asp:TextBox>
            <asp:TextBox ID="當日d下限" runat="server"></asp:TextBox>
            <asp:Label ID="Label31" runat="server" Text="當日d上限"></asp:Label>
            <asp:TextBox ID="當日d上限" runat="server"></asp:TextBox>
            <asp:TextBox ID="當日j下限" runat="server"></asp:TextBox>
            <asp:Label ID="Label32" runat="server" Text="當日j上限"></asp:Label>
            <asp:TextBox ID="當日j上限" runat="server"></asp:TextBox>
            <asp:Button ID="Button141" runat="server" Text="Button141" />
            <asp:Button ID="Button153" runat="server" Text="Button153" />
            <asp:Button ID="Button154" runat="server" Text="Button154" />
            <asp:Button ID="Button155" runat="server" Text="Button155" />
            <asp:Button ID="Button156" runat="server" Text="Button156" />
            <asp:Button ID="Button157" runat="server" Text="Button157" /><br />
            <asp:Label ID="Label35" runat="server" Text="crossprice"></asp:Label>
            <asp:TextBox ID="crossprice" runat="server"></asp:TextBox>
            <asp:Label ID="Label36" runat="server" Text="crossamount"></asp:Label>
            <asp:TextBox ID="crossamount" runat="server"></asp:TextBox>
            <asp:Label ID="Label37" runat="server" Text="three"></asp:Label>
            <asp:TextBox ID="three" runat="server"></asp:TextBox>
            <asp:Label ID="Label38" runat="server" Text="three投"></asp:Label>
            <asp:TextBox ID="three投" runat="server"></asp:TextBox>
            <asp:Label ID="Label39" runat="server" Text="three外"></asp:Label>
            <asp:TextBox ID="three外" runat="server"></asp:TextBox>
            <asp:Button ID="Button143" runat="server" Text="Button143" /><br />
            <asp:Label ID="Label33" runat="server" Text="chips1"></asp:Label>
            <asp:TextBox ID="chips1" runat="server"></asp:TextBox>
            <asp:Label ID="Label34" runat="server" Text="chips60"></asp:Label>
            <asp:TextBox ID="chips60" runat="server"></asp:TextBox>
            <asp:Button ID="Button142" runat="server" Text="Button142" />
            <asp:Button ID="Button150" runat="server" Text="Button150" />
            <asp:Button ID="Button151" runat="server" Text="Button151" />
            <asp:Button ID="Button152" runat="server" Text="Button152" /><br />
            <asp:GridView ID="GridViewone" runat="server" AutoGenerateSelectButton="True"></asp:GridView><br />
            <asp:GridView ID="GridView2" runat="server" AllowPaging="True" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource2"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 名稱, 代號, 一日成交價, 一日成交量, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, 二十日漲幅, 產業分類, 交易所分類, 股本億 FROM trend ORDER BY 一日漲幅 DESC"></asp:SqlDataSource>
            <asp:Chart ID="chart1" runat="server">
                <Series>
                    <asp:Series Name="Series1"></asp:Series>
                    <asp:Series Name="Series2"></asp:Series>
                    <asp:Series Name="Series3"></asp:Series>
                </Series>
                <ChartAreas>
                    <asp:ChartArea Name="ChartArea1"></asp:ChartArea>
                </ChartAreas>
                <Legends>
                    <asp:Legend Name="Legend1"></asp:Legend>
                </Legends>
            </asp:Chart><br />
            <asp:GridView ID="GridView3" runat="server"></asp:GridView><br />
            <asp:GridView ID="GridViewincome" runat="server" DataSourceID="SqlDataSourceincome"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourceincome" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM incomesum ORDER BY 日期 DESC"></asp:SqlDataSource>
            <asp:GridView ID="GridViewfinance" runat="server" DataSourceID="SqlDataSourcefinance"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourcefinance" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM financesum ORDER BY 日期 DESC"></asp:SqlDataSource>
        </div>
    </form>
</body>
</html>
