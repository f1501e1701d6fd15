''' <summary>
''' Carries one record through read-write auto-properties with no behaviour of its own; 識別碼 is the
''' only non-nullable value, while each Double and 日期 is Nullable so an absent figure reads as
''' Nothing rather than 0, and the property set is the same as View_外資排名一天_黃金交叉 and
''' View_投信排名一天_黃金交叉.
''' </summary>
Public Class View_成交值前150名_黃金交叉等
    Public Property 識別碼() As Integer
    Public Property 名稱() As String
    Public Property 代號() As String
    Public Property 漲幅() As Nullable(Of Double)
    Public Property 成交價() As Nullable(Of Double)
    Public Property 總量() As Nullable(Of Double)
    Public Property 一日漲幅() As Nullable(Of Double)
    Public Property 三日漲幅() As Nullable(Of Double)
    Public Property 五日漲幅() As Nullable(Of Double)
    Public Property 十日漲幅() As Nullable(Of Double)
    Public Property 二十日漲幅() As Nullable(Of Double)
    Public Property 均價黃金交叉次數() As Nullable(Of Double)
    Public Property 均量黃金交叉次數() As Nullable(Of Double)
    Public Property 三大法人黃金交叉次數() As Nullable(Of Double)
    Public Property 外資黃金交叉次數() As Nullable(Of Double)
    Public Property 投信黃金交叉次數() As Nullable(Of Double)
    Public Property macd() As Nullable(Of Double)
    Public Property k9() As Nullable(Of Double)
    Public Property d9() As Nullable(Of Double)
    Public Property word1() As String
    Public Property 產業分類() As String
    Public Property 交易所分類() As String
    Public Property 股本億() As Nullable(Of Double)
    Public Property 日期() As Nullable(Of Integer)
End Class
