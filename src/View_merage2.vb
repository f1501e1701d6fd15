''' <summary>
''' Holds one flat record with no logic of its own. It shares View_merage1's leading name, code and
''' numeric properties up to d9, and its trailing category, capital and date fields. In place of
''' View_merage1's six period-change fields it carries eighteen nullable Doubles, and its key is
''' named 自動編號. Nothing links the two classes, so a change to a shared property must be made in
''' both.
''' </summary>
Public Class View_merage2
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
    ''' <summary>
    ''' From here to 合計預設 the eighteen values come in groups of three, one group per period suffix.
    ''' The first group's names differ from the pattern the later groups follow.
    ''' </summary>
    Public Property 三大法人佔股本比_一天() As Double?
    Public Property 主力佔股本比_一天() As Double?
    Public Property 合計一天() As Double?
    Public Property 法人三天() As Double?
    Public Property 主力三天() As Double?
    Public Property 合計三天() As Double?
    Public Property 法人五天() As Double?
    Public Property 主力五天() As Double?
    Public Property 合計五天() As Double?
    Public Property 法人十天() As Double?
    Public Property 主力十天() As Double?
    Public Property 合計十天() As Double?
    Public Property 法人二十天() As Double?
    Public Property 主力二十天() As Double?
    Public Property 合計二十天() As Double?
    Public Property 法人預設() As Double?
    Public Property 主力預設() As Double?
    Public Property 合計預設() As Double?
    Public Property 產業分類() As String
    Public Property 交易所分類() As String
    Public Property 股本億() As Double?
    Public Property 日期() As Integer?
    ''' <summary>
    ''' 自動編號 is non-nullable, so it holds 0 until it is set.
    ''' </summary>
    Public Property 自動編號() As Integer

End Class
