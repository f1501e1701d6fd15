''' <summary>
''' Holds one row as 28 auto-implemented properties with no behaviour; every Double is nullable, so
''' a missing figure stays Nothing instead of 0.
''' </summary>
Public Class financesum
    Public Property 自動編號 As Integer
    Public Property K線 As String
    ''' <summary>
    ''' A String here, unlike the Integer? 代號 in the incomechar classes, so values need converting
    ''' between them.
    ''' </summary>
    Public Property 代號 As String
    Public Property 名稱 As String
    Public Property 買進 As Double?
    Public Property 賣出 As Double?
    Public Property 成交價 As Double?
    Public Property 漲跌 As Double?
    Public Property 漲幅 As Double?
    Public Property K棒 As String
    Public Property 單量 As Double?
    Public Property 總量 As Double?
    Public Property 最高 As Double?
    Public Property 最低 As Double?
    Public Property EPS累計 As Double?
    Public Property 毛利率 As Double?
    Public Property 營業利益率 As Double?
    Public Property 稅後純益 As Double?
    Public Property 負債比率 As Double?
    Public Property EPS As Double?
    Public Property ROE As Double?
    Public Property ROA As Double?
    Public Property EPS累計上季 As Double?
    Public Property 毛利率上季 As Double?
    Public Property 營業利益率上季 As Double?
    Public Property 稅後純益率上季 As Double?
    Public Property 負債比率上季 As Double?
    ''' <summary>
    ''' Integer?, not a date type.
    ''' </summary>
    Public Property 日期 As Integer?
End Class
