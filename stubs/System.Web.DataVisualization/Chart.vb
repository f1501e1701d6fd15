' Stand-in for the System.Web.DataVisualization chart control (System.Web.UI.DataVisualization.Charting.Chart).
' Mono has no such assembly. This Chart draws no image: it renders a plain HTML table of each series'
' points (series name, X, Y), so what the page computed is visible in the HTML.

Imports System.ComponentModel
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace System.Web.UI.DataVisualization.Charting

    <ParseChildren(True), PersistChildren(False)>
    Public Class Chart
        Inherits DataBoundControl

        Private ReadOnly _series As New SeriesCollection
        Private ReadOnly _chartAreas As New ChartAreaCollection
        Private ReadOnly _titles As New TitleCollection
        Private ReadOnly _legends As New LegendCollection
        Private _bound As Boolean

        <PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Series As SeriesCollection
            Get
                Return _series
            End Get
        End Property

        <PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ChartAreas As ChartAreaCollection
            Get
                Return _chartAreas
            End Get
        End Property

        <PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Titles As TitleCollection
            Get
                Return _titles
            End Get
        End Property

        <PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Legends As LegendCollection
            Get
                Return _legends
            End Get
        End Property

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        ' Each bind replaces the points: X from XValueMember (the row number when empty),
        ' one Y per comma-separated name in YValueMembers. A series with no YValueMembers gets none.
        Protected Overrides Sub PerformDataBinding(data As IEnumerable)
            MyBase.PerformDataBinding(data)
            _bound = True
            Dim rows As New List(Of Object)
            If data IsNot Nothing Then
                For Each row As Object In data
                    rows.Add(row)
                Next
            End If
            For Each s As Series In _series
                s.Points.Clear()
                If String.IsNullOrEmpty(s.YValueMembers) Then Continue For
                Dim yNames As String() = s.YValueMembers.Split(","c)
                For i As Integer = 0 To rows.Count - 1
                    Dim x As Object = i + 1
                    If Not String.IsNullOrEmpty(s.XValueMember) Then x = DataBinder.GetPropertyValue(rows(i), s.XValueMember.Trim())
                    Dim ys(yNames.Length - 1) As Double
                    For j As Integer = 0 To yNames.Length - 1
                        Dim y As Object = DataBinder.GetPropertyValue(rows(i), yNames(j).Trim())
                        ys(j) = If(y Is Nothing OrElse TypeOf y Is DBNull, Double.NaN, Convert.ToDouble(y, CultureInfo.InvariantCulture))
                    Next
                    s.Points.Add(New DataPoint(x, ys))
                Next
            Next
        End Sub

        ' Points are not kept in view state: a chart bound through DataSourceID binds again on every request.
        Protected Overrides Sub OnPreRender(e As EventArgs)
            If IsBoundUsingDataSourceID AndAlso Not _bound Then RequiresDataBinding = True
            MyBase.OnPreRender(e)
        End Sub

        ''' <summary>
        ''' The library's Chart writes an img element pointing at a generated picture; this stub
        ''' instead writes a p element per title and one table per series. The table's caption is
        ''' the name plus any LegendText, with one row per point and an empty cell for each NaN Y
        ''' value. It ignores chart areas, legends, ChartType and IsValueShownAsLabel.
        ''' </summary>
        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For Each t As Title In _titles
                writer.Write("<p class=""charttitle"">" & HttpUtility.HtmlEncode(t.Text) & "</p>")
            Next
            For Each s As Series In _series
                Dim caption As String = s.Name
                If Not String.IsNullOrEmpty(s.LegendText) Then caption &= " " & s.LegendText
                writer.Write("<table class=""chartseries""><caption>" & HttpUtility.HtmlEncode(caption) & "</caption>")
                For Each p As DataPoint In s.Points
                    writer.Write("<tr><td>" & HttpUtility.HtmlEncode(s.Name) & "</td><td>" &
                                 HttpUtility.HtmlEncode(Convert.ToString(p.XValue, CultureInfo.InvariantCulture)) & "</td>")
                    For Each y As Double In p.YValues
                        writer.Write("<td>" & If(Double.IsNaN(y), "", y.ToString(CultureInfo.InvariantCulture)) & "</td>")
                    Next
                    writer.Write("</tr>")
                Next
                writer.Write("</table>")
            Next
        End Sub

    End Class

End Namespace
