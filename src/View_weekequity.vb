''' <summary>
''' A record with no behavior. It holds the non-nullable integer 自動編號, the string 名稱, the nullable
''' integers 代號, 最新週 and 最舊週, seven nullable doubles numbered 一週 to 七週 and six more numbered 近二期 to
''' 近七期. Its 代號 is numeric, while View_主力加法人佔股本比彙總 keeps 代號 as a string.
''' </summary>
Public Class View_weekequity
    Public Property 自動編號 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Nullable(Of Integer)
    Public Property 一週庫存比率 As Nullable(Of Double)
    Public Property 二週庫存比率 As Nullable(Of Double)
    Public Property 三週庫存比率 As Nullable(Of Double)
    Public Property 四週庫存比率 As Nullable(Of Double)
    Public Property 五週庫存比率 As Nullable(Of Double)
    Public Property 六週庫存比率 As Nullable(Of Double)
    Public Property 七週庫存比率 As Nullable(Of Double)
    Public Property 近二期增幅 As Nullable(Of Double)
    Public Property 近三期增幅 As Nullable(Of Double)
    Public Property 近四期增幅 As Nullable(Of Double)
    Public Property 近五期增幅 As Nullable(Of Double)
    Public Property 近六期增幅 As Nullable(Of Double)
    Public Property 近七期增幅 As Nullable(Of Double)
    Public Property 最新週 As Nullable(Of Integer)
    Public Property 最舊週 As Nullable(Of Integer)
End Class
