''' <summary>
''' Five unrelated classes hold the same seventeen auto-properties and contain no logic, so a value
''' read back is whatever a caller last assigned. Every numeric property except 識別碼 is nullable, so
''' Nothing can mark a value that was never set.
''' </summary>
Public Class 綜合一天
    ''' <summary>
    ''' 識別碼 is a plain Integer, so it is 0 until assigned and can't be told apart from a real 0.
    ''' </summary>
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    ''' <summary>
    ''' 代號 is Integer? while 名稱 is a String, so reading .Value before checking HasValue throws when
    ''' it was never set.
    ''' </summary>
    Public Property 代號 As Integer?
    Public Property 成交價 As Double?
    Public Property 漲跌 As Double?
    Public Property 漲幅 As Double?
    Public Property 總量 As Double?
    Public Property 三大法人買賣超佔股本比_ As Double?
    Public Property 主力買賣超佔股本比_ As Double?
    Public Property 主力加法人比率合計 As Double?
    Public Property 三大法人 As Double?
    Public Property 主力買賣超 As Double?
    ''' <summary>
    ''' Both string properties start as Nothing rather than an empty string.
    ''' </summary>
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Double?
    Public Property 排名 As Integer?
    Public Property 日期 As Integer?
End Class
''' <summary>
''' The members match 綜合一天 in name and type, but there is no shared base class or interface, so a
''' property added to one class is not added to the others.
''' </summary>
Public Class 綜合三天
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property 成交價 As Double?
    Public Property 漲跌 As Double?
    Public Property 漲幅 As Double?
    Public Property 總量 As Double?
    Public Property 三大法人買賣超佔股本比_ As Double?
    Public Property 主力買賣超佔股本比_ As Double?
    Public Property 主力加法人比率合計 As Double?
    Public Property 三大法人 As Double?
    Public Property 主力買賣超 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Double?
    Public Property 排名 As Integer?
    Public Property 日期 As Integer?
End Class
''' <summary>
''' Code that copies rows between these classes must map each property by hand, because the types
''' don't convert into one another.
''' </summary>
Public Class 綜合二十天
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property 成交價 As Double?
    Public Property 漲跌 As Double?
    Public Property 漲幅 As Double?
    Public Property 總量 As Double?
    Public Property 三大法人買賣超佔股本比_ As Double?
    Public Property 主力買賣超佔股本比_ As Double?
    Public Property 主力加法人比率合計 As Double?
    Public Property 三大法人 As Double?
    Public Property 主力買賣超 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Double?
    Public Property 排名 As Integer?
    Public Property 日期 As Integer?
End Class
Public Class 綜合五天
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property 成交價 As Double?
    Public Property 漲跌 As Double?
    Public Property 漲幅 As Double?
    Public Property 總量 As Double?
    Public Property 三大法人買賣超佔股本比_ As Double?
    Public Property 主力買賣超佔股本比_ As Double?
    Public Property 主力加法人比率合計 As Double?
    Public Property 三大法人 As Double?
    Public Property 主力買賣超 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Double?
    Public Property 排名 As Integer?
    Public Property 日期 As Integer?
End Class
''' <summary>
''' Null handling is the same as in 綜合一天.
''' </summary>
Public Class 綜合十天
    Public Property 識別碼 As Integer
    Public Property 名稱 As String
    Public Property 代號 As Integer?
    Public Property 成交價 As Double?
    Public Property 漲跌 As Double?
    Public Property 漲幅 As Double?
    Public Property 總量 As Double?
    Public Property 三大法人買賣超佔股本比_ As Double?
    Public Property 主力買賣超佔股本比_ As Double?
    Public Property 主力加法人比率合計 As Double?
    Public Property 三大法人 As Double?
    Public Property 主力買賣超 As Double?
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Double?
    Public Property 排名 As Integer?
    Public Property 日期 As Integer?
End Class
