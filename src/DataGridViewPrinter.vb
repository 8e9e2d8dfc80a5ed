''' <summary>
''' Prints a DataGridView, one page on each call of DrawDataGridView from the document's
''' PrintPage: the title on the first page, the column headers, as many rows as fit inside the
''' margins, and the page number. Sizes on the grid, in pixels, are drawn as hundredths of an
''' inch. It returns True while rows remain; after the last page a new print job starts again
''' from the first row.
''' </summary>
Public Class DataGridViewPrinter

    Private ReadOnly mGrid As DataGridView
    Private ReadOnly mDocument As PrintDocument
    Private ReadOnly mCenterOnPage As Boolean
    Private ReadOnly mWithTitle As Boolean
    Private ReadOnly mTitle As String
    Private ReadOnly mTitleFont As Font
    Private ReadOnly mTitleColor As Color
    Private ReadOnly mWithPaging As Boolean

    Private ReadOnly mCellFormat As New StringFormat(StringFormatFlags.NoWrap) With { _
        .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}

    'The next row to print and the number of the page printed last
    Private mRow As Integer = 0
    Private mPage As Integer = 0

    Public Sub New(ByVal grid As DataGridView, ByVal document As PrintDocument, ByVal centerOnPage As Boolean, _
        ByVal withTitle As Boolean, ByVal title As String, ByVal titleFont As Font, ByVal titleColor As Color, _
        ByVal withPaging As Boolean)

        mGrid = grid
        mDocument = document
        mCenterOnPage = centerOnPage
        mWithTitle = withTitle
        mTitle = title
        mTitleFont = titleFont
        mTitleColor = titleColor
        mWithPaging = withPaging
    End Sub

    Public Function DrawDataGridView(ByVal g As Graphics) As Boolean
        Dim page As Rectangle = mDocument.DefaultPageSettings.Bounds
        Dim margins As Margins = mDocument.DefaultPageSettings.Margins
        Dim rowHeight As Integer = mGrid.RowTemplate.Height
        Dim columns As New List(Of DataGridViewColumn)
        Dim width As Integer = 0

        'Hundredths of an inch, the unit of the page settings, as points scaled by 72/100: Mono's
        'printing draws text in points whatever the page unit is, and shapes in the page unit. Mono
        'hands the same Graphics to every page, so its state is restored at the end.
        Dim state As Drawing2D.GraphicsState = g.Save()
        g.PageUnit = GraphicsUnit.Point
        g.ScaleTransform(0.72F, 0.72F)

        For Each column As DataGridViewColumn In mGrid.Columns
            If column.Visible Then
                columns.Add(column)
                width += column.Width
            End If
        Next

        Dim left As Single = margins.Left
        If mCenterOnPage Then left += (page.Width - margins.Left - margins.Right - width) / 2

        Dim top As Single = margins.Top
        'The last line inside the margins is kept for the page number
        Dim bottom As Single = page.Height - margins.Bottom
        If mWithPaging Then bottom -= rowHeight

        mPage += 1

        If mWithTitle And mPage = 1 Then
            Dim titleSize As SizeF = g.MeasureString(mTitle, mTitleFont)

            Using titleBrush As New SolidBrush(mTitleColor)
                g.DrawString(mTitle, mTitleFont, titleBrush, left + (width - titleSize.Width) / 2, top)
            End Using
            top += titleSize.Height + rowHeight / 2
        End If

        Dim x As Single = left
        For Each column As DataGridViewColumn In columns
            DrawCell(g, column.HeaderText, x, top, column.Width, mGrid.ColumnHeadersHeight, Brushes.LightGray)
            x += column.Width
        Next
        top += mGrid.ColumnHeadersHeight

        Do While mRow < mGrid.Rows.Count And top + rowHeight <= bottom
            x = left
            For Each column As DataGridViewColumn In columns
                DrawCell(g, CStr(mGrid.Rows(mRow).Cells(column.Index).FormattedValue), x, top, column.Width, rowHeight, Brushes.White)
                x += column.Width
            Next
            top += rowHeight
            mRow += 1
        Loop

        If mWithPaging Then
            g.DrawString("Page " & mPage, mGrid.Font, Brushes.Black, left, bottom)
        End If
        g.Restore(state)

        If mRow < mGrid.Rows.Count Then Return True

        mRow = 0
        mPage = 0
        Return False
    End Function

    Private Sub DrawCell(ByVal g As Graphics, ByVal text As String, ByVal x As Single, ByVal y As Single, _
        ByVal width As Single, ByVal height As Single, ByVal background As Brush)

        g.FillRectangle(background, x, y, width, height)
        g.DrawRectangle(Pens.Black, x, y, width, height)
        g.DrawString(text, mGrid.Font, Brushes.Black, New RectangleF(x + 2, y, width - 4, height), mCellFormat)
    End Sub

End Class
