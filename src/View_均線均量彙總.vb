''' <summary>
''' A record with no behavior holding twenty-four properties: the non-nullable integer 自動編號, the
''' nullable integer 日期, four strings (股票名稱, 股票代號, 產業分類, 交易所分類) and eighteen nullable doubles. Among
''' the doubles are eight 乖離 values for periods from 五日 to 二百四十日 and four 均線 values. Here 股票代號 is a
''' string, while View_merage4 holds it as a nullable integer.
''' </summary>
Public Class View_均線均量彙總
    Public Property 自動編號 As Integer
    Public Property 股票名稱 As String
    Public Property 股票代號 As String
    Public Property 成交價 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 總量 As Nullable(Of Double)
    Public Property 五日乖離 As Nullable(Of Double)
    Public Property 十日乖離 As Nullable(Of Double)
    Public Property 二十日乖離 As Nullable(Of Double)
    Public Property 三十五日乖離 As Nullable(Of Double)
    Public Property 六十日乖離 As Nullable(Of Double)
    Public Property 一百二十日乖離 As Nullable(Of Double)
    Public Property 二百日乖離 As Nullable(Of Double)
    Public Property 二百四十日乖離 As Nullable(Of Double)
    Public Property 五日均線 As Nullable(Of Double)
    Public Property 十日均線 As Nullable(Of Double)
    Public Property 二十日均線 As Nullable(Of Double)
    Public Property 六十日均線 As Nullable(Of Double)
    Public Property 站均價 As Nullable(Of Double)
    Public Property 站均量 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Nullable(Of Double)
    Public Property 日期 As Nullable(Of Integer)
End Class
