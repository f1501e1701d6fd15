' Stand-in for the System.Web.DataVisualization chart control: the parts a Chart holds (series,
' chart areas, titles, legends) and their collections, indexable by name and by number.
' Only what the pages and their markup use; nothing here draws (the Chart renders a plain HTML table).

Imports System.Collections.ObjectModel

Namespace System.Web.UI.DataVisualization.Charting

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each e As T In Me
                    If e.Name = name Then Return e
                Next
                Throw New ArgumentException("No chart element is named '" & name & "'.")
            End Get
        End Property
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property IsValueShownAsLabel As Boolean
        Public Property LegendText As String = ""
        Public ReadOnly Property Points As New List(Of DataPoint)
    End Class

    Public Class DataPoint
        Public Sub New(xValue As Object, yValues As Double())
            Me.XValue = xValue
            Me.YValues = yValues
        End Sub
        Public Property XValue As Object
        Public Property YValues As Double()
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
    End Class

    ' The chart types markup may name; the stand-in draws none of them.
    Public Enum SeriesChartType
        Point
        FastPoint
        Bubble
        Line
        Spline
        StepLine
        FastLine
        Bar
        StackedBar
        StackedBar100
        Column
        StackedColumn
        StackedColumn100
        Area
        SplineArea
        StackedArea
        StackedArea100
        Pie
        Doughnut
    End Enum

End Namespace
