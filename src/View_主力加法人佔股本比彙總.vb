''' <summary>
''' A record with no behavior: the non-nullable integer 自動編號, the strings 名稱 and 代號, and twenty-one
''' nullable doubles. After 成交價, 漲跌 and 總量, the doubles come in six triples, one per period (一天, 三天,
''' 五天, 十天, 二十天, 預設), each giving 法人, 主力 and 合計 values. Only the one-day triple spells its first two
''' names out in full.
''' </summary>
Public Class View_主力加法人佔股本比彙總
    Public Property 自動編號 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 成交價 As Nullable(Of Double)
    Public Property 漲跌 As Nullable(Of Double)
    Public Property 總量 As Nullable(Of Double)
    Public Property 三大法人佔股本比_一天 As Nullable(Of Double)
    Public Property 主力佔股本比_一天 As Nullable(Of Double)
    Public Property 合計一天 As Nullable(Of Double)
    Public Property 法人三天 As Nullable(Of Double)
    Public Property 主力三天 As Nullable(Of Double)
    Public Property 合計三天 As Nullable(Of Double)
    Public Property 法人五天 As Nullable(Of Double)
    Public Property 主力五天 As Nullable(Of Double)
    Public Property 合計五天 As Nullable(Of Double)
    Public Property 法人十天 As Nullable(Of Double)
    Public Property 主力十天 As Nullable(Of Double)
    Public Property 合計十天 As Nullable(Of Double)
    Public Property 法人二十天 As Nullable(Of Double)
    Public Property 主力二十天 As Nullable(Of Double)
    Public Property 合計二十天 As Nullable(Of Double)
    Public Property 法人預設 As Nullable(Of Double)
    Public Property 主力預設 As Nullable(Of Double)
    Public Property 合計預設 As Nullable(Of Double)
End Class
