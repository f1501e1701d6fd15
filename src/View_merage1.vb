''' <summary>
''' Holds one flat record of named text and numeric values as auto-implemented properties, with no
''' logic of its own. Each numeric measure is a nullable Double, so a missing value stays Nothing
''' instead of reading as 0. Only the key at the end is non-nullable.
''' </summary>
Public Class View_merage1
    Public Property 名稱() As String
    Public Property 代號() As String
    Public Property 漲幅() As Double?
    Public Property 成交價() As Double?
    Public Property 總量() As Double?
    Public Property 一日漲幅() As Double?
    Public Property 三日漲幅() As Double?
    Public Property 五日漲幅() As Double?
    Public Property 十日漲幅() As Double?
    Public Property 二十日漲幅() As Double?
    Public Property 均價黃金交叉次數() As Double?
    Public Property 均量黃金交叉次數() As Double?
    Public Property 三大法人黃金交叉次數() As Double?
    Public Property 外資黃金交叉次數() As Double?
    Public Property 投信黃金交叉次數() As Double?
    Public Property macd() As Double?
    Public Property k9() As Double?
    Public Property d9() As Double?
    Public Property 股權近二期增幅_() As Double?
    Public Property 近三期增幅() As Double?
    Public Property 近四期增幅() As Double?
    Public Property 近五期增幅() As Double?
    Public Property 近六期增幅() As Double?
    Public Property 近七期增幅() As Double?
    Public Property 產業分類() As String
    Public Property 交易所分類() As String
    Public Property 股本億() As Double?
    ''' <summary>
    ''' 日期 is a nullable Integer rather than a Date, so callers must handle both conversion and
    ''' Nothing.
    ''' </summary>
    Public Property 日期() As Integer?
    ''' <summary>
    ''' 識別碼 is a plain Integer, so it reads 0 until it is assigned.
    ''' </summary>
    Public Property 識別碼() As Integer
End Class
