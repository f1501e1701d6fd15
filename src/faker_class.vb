''' <summary>
''' Defines eleven data-only classes with the same four auto-implemented properties: an Integer 識別碼,
''' a String 名稱, a nullable Integer 代號 and a String equityinfo. None has methods or shared state.
''' Because they are separate types, moving a value from one class to another means copying each
''' property.
''' </summary>
Public Class incomechar
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    ''' <summary>
    ''' Integer? lets 代號 hold Nothing for no value, whereas 識別碼 reads 0 when it is never set.
    ''' </summary>
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar1
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar2
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar25
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar26
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar27
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar28
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar29
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar3
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class

''' <summary>
''' Same shape as incomechar; changing one class's properties does not change the others.
''' </summary>
Public Class incomechar4
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
Public Class incomechar5
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property equityinfo As String
End Class
