''' <summary>
''' Prints a DataGridView: its visible columns and rows under an optional title, one page for each
''' DrawDataGridView call, as the report forms' PrintPage handlers drive it.
''' </summary>
Public Class DataGridViewPrinter
    Private ReadOnly dgv As DataGridView
    Private ReadOnly printDocument As System.Drawing.Printing.PrintDocument
    Private ReadOnly centerOnPage, withTitle, withPaging As Boolean
    Private ReadOnly titleText As String
    Private ReadOnly titleFont As Font
    Private ReadOnly titleColor As Color
    Private rowIndex, pageNo As Integer
    ' Unclipped, so a printer's Graphics that measures text taller than the row still draws it.
    Private Shared ReadOnly NoClip As New StringFormat(StringFormatFlags.NoClip)

    Public Sub New(ByVal dgv As DataGridView, ByVal printDocument As System.Drawing.Printing.PrintDocument, ByVal centerOnPage As Boolean, ByVal withTitle As Boolean, ByVal titleText As String, ByVal titleFont As Font, ByVal titleColor As Color, ByVal withPaging As Boolean)
        Me.dgv = dgv
        Me.printDocument = printDocument
        Me.centerOnPage = centerOnPage
        Me.withTitle = withTitle
        Me.titleText = titleText
        Me.titleFont = titleFont
        Me.titleColor = titleColor
        Me.withPaging = withPaging
    End Sub

    ''' <summary>
    ''' Draws the next page and returns True while rows remain for another page. After the last
    ''' page it starts over, so the same document can be previewed and then printed.
    ''' </summary>
    Public Function DrawDataGridView(ByVal g As Graphics) As Boolean
        Dim page As Rectangle = printDocument.DefaultPageSettings.Bounds
        Dim margins As System.Drawing.Printing.Margins = printDocument.DefaultPageSettings.Margins
        Dim cols = dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        Dim rowCount As Integer = dgv.Rows.Count - If(dgv.AllowUserToAddRows, 1, 0)
        Dim rowHeight As Single = dgv.Font.GetHeight(g) + 4
        Dim left As Single = margins.Left
        If centerOnPage Then left = Math.Max(0, (page.Width - cols.Sum(Function(c) c.Width)) / 2)
        Dim bottom As Single = page.Height - margins.Bottom - If(withPaging, rowHeight, 0)
        Dim y As Single = margins.Top
        pageNo += 1

        If withTitle Then
            Using brush As New SolidBrush(titleColor)
                g.DrawString(titleText, titleFont, brush, left, y)
            End Using
            y += g.MeasureString(titleText, titleFont).Height + 4
        End If
        DrawRow(g, cols.Select(Function(c) c.HeaderText).ToList(), cols, left, y, rowHeight, True)
        y += rowHeight
        While rowIndex < rowCount AndAlso y + rowHeight <= bottom
            Dim row As DataGridViewRow = dgv.Rows(rowIndex)
            DrawRow(g, cols.Select(Function(c) Convert.ToString(row.Cells(c.Index).FormattedValue)).ToList(), cols, left, y, rowHeight, False)
            y += rowHeight
            rowIndex += 1
        End While
        If withPaging Then g.DrawString("Sayfa " & pageNo, dgv.Font, Brushes.Black, left, bottom)

        If rowIndex < rowCount Then Return True
        rowIndex = 0
        pageNo = 0
        Return False
    End Function

    Private Sub DrawRow(ByVal g As Graphics, ByVal texts As List(Of String), ByVal cols As List(Of DataGridViewColumn), ByVal x As Single, ByVal y As Single, ByVal height As Single, ByVal header As Boolean)
        For i As Integer = 0 To cols.Count - 1
            If header Then g.FillRectangle(Brushes.LightGray, x, y, cols(i).Width, height)
            g.DrawRectangle(Pens.Black, x, y, cols(i).Width, height)
            g.DrawString(texts(i), dgv.Font, Brushes.Black, New RectangleF(x + 2, y + 2, cols(i).Width - 4, height - 2), NoClip)
            x += cols(i).Width
        Next
    End Sub
End Class
