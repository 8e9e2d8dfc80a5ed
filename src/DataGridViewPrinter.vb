''' <summary>
''' Prints a DataGridView, one page on each call of DrawDataGridView from the document's
''' PrintPage: the title on the first page, the column headers, as many rows as fit inside the
''' margins, and the page number. Sizes on the grid, in pixels, are drawn as hundredths of an
''' inch, the page unit of a printer. It returns True while rows remain; after the last page a
''' new print job starts again from the first row.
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
        Dim settings As PageSettings = mDocument.DefaultPageSettings
        Dim margins As Margins = settings.Margins
        'The paper, turned for landscape (Mono's PageSettings.Bounds leaves out the margins)
        Dim page As New Size(settings.PaperSize.Width, settings.PaperSize.Height)
        If settings.Landscape Then page = New Size(page.Height, page.Width)
        Dim rowHeight As Integer = mGrid.RowTemplate.Height
        Dim columns As New List(Of DataGridViewColumn)
        Dim width As Integer = 0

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
            Dim titleHeight As Single = mTitleFont.GetHeight(100)

            Using titleBrush As New SolidBrush(mTitleColor), titleFormat As New StringFormat With {.Alignment = StringAlignment.Center}
                DrawText(g, mTitle, mTitleFont, titleBrush, New RectangleF(left, top, width, titleHeight), titleFormat)
            End Using
            top += titleHeight + rowHeight / 2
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
            DrawText(g, "Page " & mPage, mGrid.Font, Brushes.Black, New RectangleF(left, bottom, width, rowHeight), mCellFormat)
        End If

        If mRow < mGrid.Rows.Count Then Return True

        mRow = 0
        mPage = 0
        Return False
    End Function

    Private Sub DrawCell(ByVal g As Graphics, ByVal text As String, ByVal x As Single, ByVal y As Single, _
        ByVal width As Single, ByVal height As Single, ByVal background As Brush)

        g.FillRectangle(background, x, y, width, height)
        g.DrawRectangle(Pens.Black, x, y, width, height)
        DrawText(g, text, mGrid.Font, Brushes.Black, New RectangleF(x + 2, y, width - 4, height), mCellFormat)
    End Sub

    ''' <summary>
    ''' Draws text as a path, in hundredths of an inch like the lines: Mono's printing draws a
    ''' string in points whatever the page unit is, but a path in the page unit.
    ''' </summary>
    Private Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal brush As Brush, _
        ByVal layout As RectangleF, ByVal format As StringFormat)

        Using path As New Drawing2D.GraphicsPath
            path.AddString(text, font.FontFamily, font.Style, font.SizeInPoints * 100 / 72, layout, format)
            g.FillPath(brush, path)
        End Using
    End Sub

End Class
