''' <summary>
''' The value a grid cell shows, for the watch-list inserts that read it back from a grid row: a
''' cell's Text is the rendered, HTML-encoded text, so it is decoded, and an empty cell, which
''' renders as "&nbsp;", gives an empty string.
''' </summary>
Public Module GridText
    Public Function CellValue(cell As System.Web.UI.WebControls.TableCell) As String
        Return If(cell.Text = "&nbsp;", "", System.Web.HttpUtility.HtmlDecode(cell.Text))
    End Function
End Module
