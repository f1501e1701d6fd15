<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="pricepicking2.aspx.vb" Inherits="Web01.pricepicking2" %>
<%@ Register Assembly="System.Web.DataVisualization" Namespace="System.Web.UI.DataVisualization.Charting" TagPrefix="asp" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>pricepicking2</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>
            <asp:TextBox ID="movetextbox" runat="server"></asp:TextBox>
            <asp:Label ID="Label1" runat="server" Text="股票名稱"></asp:Label>
            <asp:TextBox ID="TextBox1" runat="server"></asp:TextBox>
            <asp:Label ID="Label2" runat="server" Text="月份"></asp:Label>
            <asp:TextBox ID="month" runat="server"></asp:TextBox>
            <asp:Label ID="Label3" runat="server" Text="季份"></asp:Label>
            <asp:TextBox ID="season" runat="server"></asp:TextBox>
            <asp:Button ID="Button3" runat="server" Text="Button3" /><br />
            <asp:CheckBox ID="不顯示" runat="server" Text="不顯示" />
            <asp:Button ID="計算56" runat="server" Text="計算56" />
            <asp:Button ID="計算57" runat="server" Text="計算57" />
            <asp:Button ID="計算58" runat="server" Text="計算58" />
            <asp:Button ID="計算60" runat="server" Text="計算60" />
            <asp:Button ID="計算61" runat="server" Text="計算61" /><br />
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
            <asp:Button ID="Button144" runat="server" Text="Button144" />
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
            <asp:Label ID="Label4" runat="server" Text="總量"></asp:Label>
            <asp:TextBox ID="總量" runat="server"></asp:TextBox>
            <asp:Label ID="Label29" runat="server" Text="daymacd"></asp:Label>
            <asp:TextBox ID="daymacd" runat="server"></asp:TextBox>
            <asp:Label ID="Label30" runat="server" Text="daykd"></asp:Label>
            <asp:TextBox ID="daykd" runat="server"></asp:TextBox>
            <asp:Label ID="Label31" runat="server" Text="weekkd"></asp:Label>
            <asp:TextBox ID="weekkd" runat="server"></asp:TextBox>
            <asp:Label ID="Label32" runat="server" Text="monthkd"></asp:Label>
            <asp:TextBox ID="monthkd" runat="server"></asp:TextBox>
            <asp:Button ID="Button141" runat="server" Text="Button141" /><br />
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
            <asp:Button ID="Button152" runat="server" Text="Button152" />
            <asp:Button ID="Button155" runat="server" Text="Button155" />
            <asp:Button ID="Button156" runat="server" Text="Button156" />
            <asp:Button ID="Button157" runat="server" Text="Button157" />
            <asp:Button ID="Button158" runat="server" Text="Button158" />
            <asp:Button ID="Button159" runat="server" Text="Button159" />
            <asp:Button ID="Button160" runat="server" Text="Button160" />
            <asp:Button ID="Button161" runat="server" Text="Button161" />
            <asp:Button ID="計算59" runat="server" Text="計算59" />
            <asp:Button ID="計算66" runat="server" Text="計算66" />
            <asp:Button ID="計算62" runat="server" Text="計算62" />
            <asp:Button ID="計算64" runat="server" Text="計算64" />
            <asp:Button ID="計算65" runat="server" Text="計算65" />
            <asp:Button ID="計算63" runat="server" Text="計算63" /><br />
            <asp:DropDownList ID="mysort1" runat="server">
                <asp:ListItem Selected="True">均價黃金交叉次數</asp:ListItem>
                <asp:ListItem>均量黃金交叉次數</asp:ListItem>
                <asp:ListItem>站均</asp:ListItem>
                <asp:ListItem>macd</asp:ListItem>
                <asp:ListItem>k9</asp:ListItem>
                <asp:ListItem>週k9</asp:ListItem>
                <asp:ListItem>月k9</asp:ListItem>
                <asp:ListItem>三大法人黃金交叉次數</asp:ListItem>
                <asp:ListItem>外資黃金交叉次數</asp:ListItem>
                <asp:ListItem>投信黃金交叉次數</asp:ListItem>
                <asp:ListItem>集中度1日</asp:ListItem>
            </asp:DropDownList>
            <asp:DropDownList ID="mysort2" runat="server">
                <asp:ListItem>均價黃金交叉次數</asp:ListItem>
                <asp:ListItem Selected="True">均量黃金交叉次數</asp:ListItem>
                <asp:ListItem>站均</asp:ListItem>
                <asp:ListItem>macd</asp:ListItem>
                <asp:ListItem>k9</asp:ListItem>
                <asp:ListItem>週k9</asp:ListItem>
                <asp:ListItem>月k9</asp:ListItem>
                <asp:ListItem>三大法人黃金交叉次數</asp:ListItem>
                <asp:ListItem>外資黃金交叉次數</asp:ListItem>
                <asp:ListItem>投信黃金交叉次數</asp:ListItem>
                <asp:ListItem>集中度1日</asp:ListItem>
            </asp:DropDownList>
            <asp:DropDownList ID="mysort3" runat="server">
                <asp:ListItem>均價黃金交叉次數</asp:ListItem>
                <asp:ListItem>均量黃金交叉次數</asp:ListItem>
                <asp:ListItem Selected="True">站均</asp:ListItem>
                <asp:ListItem>macd</asp:ListItem>
                <asp:ListItem>k9</asp:ListItem>
                <asp:ListItem>週k9</asp:ListItem>
                <asp:ListItem>月k9</asp:ListItem>
                <asp:ListItem>三大法人黃金交叉次數</asp:ListItem>
                <asp:ListItem>外資黃金交叉次數</asp:ListItem>
                <asp:ListItem>投信黃金交叉次數</asp:ListItem>
                <asp:ListItem>集中度1日</asp:ListItem>
            </asp:DropDownList>
            <asp:DropDownList ID="DropDownList3" runat="server">
                <asp:ListItem>incomechar</asp:ListItem>
                <asp:ListItem>incomechar1</asp:ListItem>
                <asp:ListItem>incomechar2</asp:ListItem>
                <asp:ListItem>incomechar3</asp:ListItem>
                <asp:ListItem>incomechar4</asp:ListItem>
                <asp:ListItem>incomechar5</asp:ListItem>
                <asp:ListItem>incomechar6</asp:ListItem>
                <asp:ListItem>incomechar7</asp:ListItem>
                <asp:ListItem>incomechar8</asp:ListItem>
                <asp:ListItem>incomechar9</asp:ListItem>
                <asp:ListItem>incomechar10</asp:ListItem>
                <asp:ListItem>incomechar11</asp:ListItem>
                <asp:ListItem>incomechar12</asp:ListItem>
                <asp:ListItem>incomechar13</asp:ListItem>
                <asp:ListItem>incomechar14</asp:ListItem>
                <asp:ListItem>incomechar15</asp:ListItem>
                <asp:ListItem>incomechar16</asp:ListItem>
                <asp:ListItem>incomechar17</asp:ListItem>
                <asp:ListItem>incomechar18</asp:ListItem>
                <asp:ListItem>incomechar19</asp:ListItem>
                <asp:ListItem>incomechar20</asp:ListItem>
                <asp:ListItem>incomechar21</asp:ListItem>
                <asp:ListItem>incomechar22</asp:ListItem>
                <asp:ListItem>incomechar23</asp:ListItem>
                <asp:ListItem>incomechar24</asp:ListItem>
                <asp:ListItem>incomechar25</asp:ListItem>
                <asp:ListItem>incomechar26</asp:ListItem>
                <asp:ListItem>incomechar27</asp:ListItem>
                <asp:ListItem>incomechar28</asp:ListItem>
                <asp:ListItem>incomechar29</asp:ListItem>
            </asp:DropDownList>
            <asp:Button ID="myselfselect" runat="server" Text="myselfselect" /><br />
            <asp:Chart ID="chart1" runat="server" DataSourceID="SqlDataSource1">
                <Series>
                    <asp:Series Name="Series1"></asp:Series>
                    <asp:Series Name="Series2"></asp:Series>
                    <asp:Series Name="Series3"></asp:Series>
                    <asp:Series Name="Series4"></asp:Series>
                </Series>
                <ChartAreas>
                    <asp:ChartArea Name="ChartArea1"></asp:ChartArea>
                </ChartAreas>
                <Titles>
                    <asp:Title Name="Title1"></asp:Title>
                </Titles>
                <Legends>
                    <asp:Legend Name="Legend1"></asp:Legend>
                </Legends>
            </asp:Chart><br />
            <asp:GridView ID="GridViewone" runat="server" AutoGenerateSelectButton="True"></asp:GridView><br />
            <asp:GridView ID="GridView2" runat="server" AllowPaging="True" AutoGenerateSelectButton="True" DataSourceID="SqlDataSource2"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 名稱, 代號, 一日成交價, 一日成交量, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, 二十日漲幅, 產業分類, 交易所分類, 股本億 FROM trend ORDER BY 一日漲幅 DESC"></asp:SqlDataSource>
            <asp:SqlDataSource ID="SqlDataSource1" runat="server" EnableViewState="False" CancelSelectOnNullParameter="False" ConnectionString="Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT 標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸 FROM 標準差資訊2 INNER JOIN basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期 WHERE (標準差資訊2.日期 >= @startdate) AND (標準差資訊2.名稱 = @stockname) order by X軸 asc">
                <SelectParameters>
                    <asp:Parameter Name="startdate" />
                    <asp:Parameter Name="stockname" />
                </SelectParameters>
            </asp:SqlDataSource>
            <asp:Button ID="Button154" runat="server" Text="Button154" /><br />
            <asp:GridView ID="GridView3" runat="server"></asp:GridView><br />
            <asp:Button ID="Button153" runat="server" Text="Button153" /><br />
            <asp:GridView ID="GridViewincome" runat="server" DataSourceID="SqlDataSourceincome"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourceincome" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM incomesum ORDER BY 日期 DESC"></asp:SqlDataSource>
            <asp:GridView ID="GridViewfinance" runat="server" DataSourceID="SqlDataSourcefinance"></asp:GridView><br />
            <asp:SqlDataSource ID="SqlDataSourcefinance" runat="server" ConnectionString="Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True" SelectCommand="SELECT TOP (1) 名稱, 日期 FROM financesum ORDER BY 日期 DESC"></asp:SqlDataSource>
            <asp:GridView ID="GridView4" runat="server"></asp:GridView><br />
        </div>
    </form>
</body>
</html>
