''' <summary>
''' Holds one record: an Integer 識別碼, defaulting to 0, and nine String properties, defaulting to
''' Nothing.
''' </summary>
Public Class hero
    Public Property 識別碼 As Integer
    Public Property English_name As String
    Public Property 中文名稱 As String
    Public Property 中英文 As String
    Public Property 主要角色 As String
    Public Property 額外角色 As String
    Public Property 主屬性 As String
    Public Property 特別 As String
    Public Property 人工一 As String
    Public Property 備註 As String
End Class
