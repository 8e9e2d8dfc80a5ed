Public Class PrintTests

    Public Sub New()
        Exec("DELETE FROM tblPegawai")
        Exec("INSERT INTO tblPegawai SELECT 'P' || lpad(i::text, 3, '0'), '', 'Pegawai ' || i, date '1980-01-01' + i, 'Kota ' || i, 0 " & _
             "FROM generate_series(1, 60) i")
    End Sub

    Private Shared Function Dark(ByVal page As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return page.GetPixel(x, y).GetBrightness() < 0.5
    End Function

    ''' <summary>
    ''' Where each dark run starts, going down the page at pixel x. Down the first column, right of
    ''' its text, these are the table's lines: its top, and the bottom of the header and of each row.
    ''' </summary>
    Private Shared Function Lines(ByVal page As Bitmap, ByVal x As Integer) As List(Of Integer)
        Return Enumerable.Range(1, page.Height - 1).Where(Function(y) Dark(page, x, y) And Not Dark(page, x, y - 1)).ToList
    End Function

    Private Shared Function Inked(ByVal page As Bitmap, ByVal top As Integer, ByVal bottom As Integer) As Boolean
        Return Enumerable.Range(top, bottom - top).Any(Function(y) Enumerable.Range(0, page.Width).Any(Function(x) Dark(page, x, y)))
    End Function

    <Fact>
    Public Sub Print_PrintsTitleHeadersAndAllRowsOverAsManyPagesAsNeeded()
        Using shown As New ShownForm
            With shown.Form
                Dim printed As Integer = 0
                AddHandler .PrintDocument1.PrintPage, Sub() printed += 1

                shown.Click(.btnPrint, DialogResult.Cancel)
                Assert.Equal(0, printed)

                Dim preview As New PreviewPrintController
                .PrintDocument1.PrintController = preview
                shown.Click(.btnPrint, DialogResult.OK, DialogResult.No)

                Dim pages As Bitmap() = preview.GetPreviewPageInfo().Select(Function(page) CType(page.Image, Bitmap)).ToArray
                Dim tables As List(Of Integer)() = pages.Select(Function(page) Lines(page, 150)).ToArray

                Assert.Equal(2, pages.Length)
                Assert.Equal(60, tables.Sum(Function(table) table.Count - 2))
                'The title stands above the table on the first page only
                Assert.True(Inked(pages(0), 0, tables(0).First - 1))
                Assert.False(Inked(pages(1), 0, tables(1).First - 1))
                'and the page number below it on each page
                For i As Integer = 0 To pages.Length - 1
                    Assert.True(Inked(pages(i), tables(i).Last + 2, pages(i).Height))
                Next
            End With
            Assert.Equal({"Print", "Print", "Do you want the report to be centered on the page"}, shown.Messages)
        End Using
    End Sub

End Class
