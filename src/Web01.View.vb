''' <summary>
''' Plain property-bag classes with no behaviour: each only carries one record of values as strings,
''' nullable doubles and a nullable integer, and nothing here reads, validates or links them.
''' View_daymergerate repeats every View_daymerge property in a different order and adds three more
''' nullable doubles. The last three classes declare an identical set of ten properties. They share
''' no base type or interface, so a property added or renamed in one class must be changed by hand
''' in its look-alikes.
''' </summary>
Public Class View_daymerge
    ''' <summary>
    ''' 自動編號 is a plain Integer, unlike the other numbers, so a new instance holds 0 here rather
    ''' than Nothing.
    ''' </summary>
    Public Property 自動編號 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    ''' <summary>
    ''' Nullable(Of Double) lets each of these stay Nothing; reading .Value on an empty one throws
    ''' InvalidOperationException, so callers need HasValue or GetValueOrDefault before arithmetic.
    ''' </summary>
    Public Property 總量 As Nullable(Of Double)
    Public Property 投信 As Nullable(Of Double)
    Public Property 外資 As Nullable(Of Double)
    Public Property 自營商 As Nullable(Of Double)
    Public Property 三大法人 As Nullable(Of Double)
    Public Property 集中度1日 As Nullable(Of Double)
    Public Property 集中度5日 As Nullable(Of Double)
    Public Property 集中度10日 As Nullable(Of Double)
    Public Property 集中度20日 As Nullable(Of Double)
    Public Property 集中度60日 As Nullable(Of Double)
    Public Property 資使用率 As Nullable(Of Double)
    Public Property 券使用率 As Nullable(Of Double)
    Public Property 券資比 As Nullable(Of Double)
    Public Property 日期 As Nullable(Of Integer)
    Public Property 成交價 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
End Class
Public Class View_daymergerate
    Public Property 自動編號 As Integer
    Public Property 名稱 As String
    Public Property 代號 As String
    Public Property 成交價 As Nullable(Of Double)
    Public Property 漲幅 As Nullable(Of Double)
    Public Property 總量 As Nullable(Of Double)
    Public Property 投信 As Nullable(Of Double)
    Public Property 外資 As Nullable(Of Double)
    Public Property 自營商 As Nullable(Of Double)
    Public Property 三大法人 As Nullable(Of Double)
    Public Property 集中度1日 As Nullable(Of Double)
    Public Property 集中度5日 As Nullable(Of Double)
    Public Property 集中度10日 As Nullable(Of Double)
    Public Property 集中度20日 As Nullable(Of Double)
    Public Property 集中度60日 As Nullable(Of Double)
    Public Property 資使用率 As Nullable(Of Double)
    Public Property 券使用率 As Nullable(Of Double)
    Public Property 券資比 As Nullable(Of Double)
    ''' <summary>
    ''' These three underscore-suffixed properties are the only content this class has beyond
    ''' View_daymerge.
    ''' </summary>
    Public Property 三大法人買賣超佔股本比_ As Nullable(Of Double)
    Public Property 主力買賣超佔股本比_ As Nullable(Of Double)
    Public Property 主力加法人比率合計_ As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 日期 As Nullable(Of Integer)

End Class
Public Class View_equitybig1000

    Public Property 自動編號 As Integer
    Public Property 名稱 As String
    Public Property 證券代號 As String
    Public Property 占集保庫存數總比例 As Nullable(Of Double)
    Public Property 成交價 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Nullable(Of Double)
    Public Property 市值億 As Nullable(Of Double)
    Public Property 資料日期 As Nullable(Of Integer)

End Class

Public Class View_equitybig400
    Public Property 自動編號 As Integer
    Public Property 名稱 As String
    Public Property 證券代號 As String
    Public Property 占集保庫存數總比例 As Nullable(Of Double)
    Public Property 成交價 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Nullable(Of Double)
    Public Property 市值億 As Nullable(Of Double)
    Public Property 資料日期 As Nullable(Of Integer)
End Class

Public Class View_equitysmall10
    Public Property 自動編號 As Integer
    Public Property 名稱 As String
    Public Property 證券代號 As String
    Public Property 占集保庫存數總比例 As Nullable(Of Double)
    Public Property 成交價 As Nullable(Of Double)
    Public Property 產業分類 As String
    Public Property 交易所分類 As String
    Public Property 股本億 As Nullable(Of Double)
    Public Property 市值億 As Nullable(Of Double)
    ''' <summary>
    ''' Nullable(Of Int32) is the same type as Nullable(Of Integer) above, so all three classes keep
    ''' one shape.
    ''' </summary>
    Public Property 資料日期 As Nullable(Of Int32)

End Class
