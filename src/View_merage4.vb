''' <summary>
''' A record of twenty-four auto-properties with no behavior, so whatever code fills or reads it
''' decides every rule. Only 自動編號 is a non-nullable Integer and so always holds a value, zero until
''' set. 股票代號 and 日期 are nullable integers, 股票名稱 and 產業分類 are strings, and the other nineteen are
''' nullable doubles that read as Nothing when unset.
''' </summary>
Public Class View_merage4
    Public Property 股票名稱 As String
    Public Property 股票代號 As Nullable(Of Integer)
    Public Property 漲跌 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 成交價 As Nullable(Of Double)
    Public Property 總量 As Nullable(Of Double)
    Public Property 均價黃金交叉次數 As Nullable(Of Double)
    Public Property 均量黃金交叉次數 As Nullable(Of Double)
    Public Property 三大法人黃金交叉次數 As Nullable(Of Double)
    Public Property 外資黃金交叉次數 As Nullable(Of Double)
    Public Property 投信黃金交叉次數 As Nullable(Of Double)
    Public Property 正DI As Nullable(Of Double)
    Public Property 負DI As Nullable(Of Double)
    Public Property 趨向ADX As Nullable(Of Double)
    Public Property 正趨百分比 As Nullable(Of Double)
    Public Property 負趨百分比 As Nullable(Of Double)
    Public Property 正負DI百分比 As Nullable(Of Double)
    Public Property k9 As Nullable(Of Double)
    Public Property d9 As Nullable(Of Double)
    Public Property 今日macd As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 股本億 As Nullable(Of Double)
    Public Property 日期 As Nullable(Of Integer)
    Public Property 自動編號 As Integer
End Class
