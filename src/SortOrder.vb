''' <summary>
''' The ORDER BY list that the screens build from their three sort lists (mysort1 to mysort3):
''' each column once, in the order chosen, descending. SQL Server refuses a column that stands
''' twice in an ORDER BY, and a user may pick the same column in two lists.
''' </summary>
Public Module SortOrder
    Public Function DescendingOnce(ParamArray columns As String()) As String
        Return String.Join(", ", columns.Distinct(StringComparer.OrdinalIgnoreCase).Select(Function(c) c & " desc"))
    End Function
End Module
