''' <summary>
''' A record with no behavior whose eleven properties all appear, with the same names and types, in
''' View_merage4: 自動編號 is non-nullable and the rest are nullable.
''' </summary>
Public Class View_todaydmistep3
    Public Property 自動編號 As Integer
    Public Property 股票代號 As Nullable(Of Integer)
    Public Property 正DI As Nullable(Of Double)
    Public Property 負DI As Nullable(Of Double)
    Public Property 趨向ADX As Nullable(Of Double)
    Public Property 正趨百分比 As Nullable(Of Double)
    Public Property 負趨百分比 As Nullable(Of Double)
    Public Property 正負DI百分比 As Nullable(Of Double)
    Public Property k9 As Nullable(Of Double)
    Public Property d9 As Nullable(Of Double)
    Public Property 今日macd As Nullable(Of Double)
End Class
