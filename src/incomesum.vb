''' <summary>
''' Holds one row read through stockchangedateEntities1.incomesum, where 自動編號 is the only value type
''' that cannot be Nothing, so callers must check the other numbers before use.
''' </summary>
Public Class incomesum
    Public Property 自動編號 As Integer
    Public Property 代號 As Nullable(Of Integer)
    Public Property 名稱 As String
    Public Property 年成長 As Nullable(Of Double)
    Public Property 累計營收年成長 As Nullable(Of Double)
    Public Property 月變動 As Nullable(Of Double)
    Public Property 近12月營收成長 As Nullable(Of Double)
    Public Property 單月營收億 As Nullable(Of Double)
    Public Property 累計營收億 As Nullable(Of Double)
    Public Property 日期 As Nullable(Of Integer)

End Class
