''' <summary>
''' Drives FormPegawai through ShownForm against the test database, checking the tables with Rows,
''' the grid with Codes and the dialog texts in shown.Messages. xUnit builds a new instance per
''' Fact, so the constructor empties tblPegawai and tblPegawai_log before each test, which then
''' seeds its own rows with Exec. shown.Click queues answers for the dialogs a click opens and fails
''' if any is left unused; key presses are raised on the boxes directly.
''' </summary>
Public Class FormPegawaiTests

    ''' <summary>
    ''' Leaves out created_modified_date, which differs on each run, and puts keterangan before
    ''' isdisabled, so a log row reads as its table row with the action before the flag.
    ''' </summary>
    Private Const LogColumns As String = "SELECT kode_pegawai, kode_pegawai_en, nama_pegawai, tanggal_lahir, kota_lahir, keterangan, isdisabled FROM tblPegawai_log"

    Public Sub New()
        Exec("DELETE FROM tblPegawai")
        Exec("DELETE FROM tblPegawai_log")
    End Sub

    ''' <summary>
    ''' Codes in the grid's display order, so the assertions check the sort as well as the content.
    ''' </summary>
    Private Shared Function Codes(ByVal form As FormPegawai) As Object()
        Return form.dgvPegawai.Rows.Cast(Of DataGridViewRow).Select(Function(row) row.Cells("kode_pegawai").Value).ToArray
    End Function

    <Fact>
    Public Sub Start_ListsTheActiveEmployeesNewestCodeFirst()
        ' C3 has isdisabled 1, so the expected grid leaves it out, and B2 comes first though it
        ' was inserted last.
        Exec("INSERT INTO tblPegawai VALUES ('A1', '133101', 'Budi', '1990-05-17', 'Jakarta', 0), " & _
             "('C3', '137105', 'Citra', '1970-01-01', 'Solo', 1), ('B2', '135103', 'Siti', '1985-01-02', 'Bandung', 0)")

        Using shown As New ShownForm
            With shown.Form
                Assert.Equal({"B2", "A1"}, Codes(shown.Form))
                Assert.Equal({"Kode Pegawai", "Nama Pegawai", "Tanggal Lahir", "Kota Lahir"}, _
                    .dgvPegawai.Columns.Cast(Of DataGridViewColumn).Select(Function(column) column.HeaderText))
                Assert.Equal("1985-01-02", .dgvPegawai.Rows(0).Cells("tanggal_lahir").FormattedValue)
                ' The count follows the shown rows, so the disabled C3 is not counted.
                Assert.Equal("2", .TotalPegawai.Text)
                Assert.Equal({ConfigurationManager.AppSettings("UserName"), ConfigurationManager.AppSettings("HP"), _
                    ConfigurationManager.AppSettings("eMail")}, {.lblNamaDev.Text, .lblHPDev.Text, .lbleMailDev.Text})
            End With
            Assert.Empty(shown.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Insert_SavesTheRowAndItsLogRowThenBlanksTheInputs()
        Using shown As New ShownForm
            With shown.Form
                .Kode_Pegawai.Text = "A1"
                .Nama_Pegawai.Text = "Budi Santoso"
                .Tanggal_Lahir.Value = #5/17/1990#
                .Kota_Lahir.Text = "Jakarta"
                shown.Click(.btnInsert, DialogResult.OK)

                Assert.Equal({"Data telah disimpan"}, shown.Messages)
                ' kode_pegawai_en is never typed: the form fills it, here 133101 for code A1, and
                ' a new row gets isdisabled 0.
                Assert.Equal({"A1|133101|Budi Santoso|1990-05-17|Jakarta|0"}, Rows("SELECT * FROM tblPegawai"))
                Assert.Equal({"A1|133101|Budi Santoso|1990-05-17|Jakarta|Insert|0"}, Rows(LogColumns))
                Assert.Equal({"A1"}, Codes(shown.Form))
                Assert.Equal("1", .TotalPegawai.Text)
                ' The three text inputs are cleared after the save; the date picker is not
                ' checked.
                Assert.Equal({"", "", ""}, {.Kode_Pegawai.Text, .Nama_Pegawai.Text, .Kota_Lahir.Text})
            End With
        End Using
    End Sub

    <Fact>
    Public Sub Insert_RefusesAnEmptyFieldOrAnActiveCode_ButNotADisabledOne()
        Exec("INSERT INTO tblPegawai VALUES ('A1', '133101', 'Budi', '1990-05-17', 'Jakarta', 0), " & _
             "('C3', '137105', 'Citra', '1970-01-01', 'Solo', 1)")

        Using shown As New ShownForm
            With shown.Form
                ' objFormError is private, so the test reads it by reflection to see the mark
                ' beside each input.
                Dim marks As ErrorProvider = GetType(FormPegawai).GetField("objFormError", _
                    BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(shown.Form)

                ' With only the code filled, one click marks only the first empty field,
                ' Nama_Pegawai; Kota_Lahir, empty too, stays unmarked until the name is given.
                .Kode_Pegawai.Text = "B2"
                shown.Click(.btnInsert, DialogResult.OK)
                Assert.Equal("Nama Pegawai harus diisi!!", marks.GetError(.Nama_Pegawai))
                Assert.Equal("", marks.GetError(.Kota_Lahir))

                .Nama_Pegawai.Text = "Siti"
                shown.Click(.btnInsert, DialogResult.OK)
                Assert.Equal("", marks.GetError(.Nama_Pegawai))
                Assert.Equal("Kota Lahir harus diisi!!", marks.GetError(.Kota_Lahir))

                ' A1 exists and is active, so the insert is refused: no row is written and no log
                ' row either.
                .Kode_Pegawai.Text = "A1"
                .Kota_Lahir.Text = "Bandung"
                shown.Click(.btnInsert, DialogResult.OK)

                Assert.Equal({"A1|Budi", "C3|Citra"}, Rows("SELECT kode_pegawai, nama_pegawai FROM tblPegawai ORDER BY 1"))
                Assert.Empty(Rows(LogColumns))

                ' C3 exists but is disabled, so a second C3 row is written, with the name Siti
                ' left from the refused attempt.
                .Kode_Pegawai.Text = "C3"
                shown.Click(.btnInsert, DialogResult.OK)

                ' One dialog per click, in click order: two missing fields, the refused active
                ' code, then the saved disabled one.
                Assert.Equal({"Nama Pegawai harus diisi!!", "Kota Lahir harus diisi!!", "Data sudah ada" & vbCrLf & _
                    "Data hanya bisa diupdate", "Data telah disimpan"}, shown.Messages)
                Assert.Equal({"C3|Citra", "C3|Siti"}, Rows("SELECT kode_pegawai, nama_pegawai FROM tblPegawai WHERE kode_pegawai = 'C3' ORDER BY 2"))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub Open_FillsTheInputsFromTheClickedRowAndLocksTheCode()
        Exec("INSERT INTO tblPegawai VALUES ('A1', '133101', 'Budi', '1990-05-17', 'Jakarta', 0), " & _
             "('B2', '135103', 'Siti', '1985-01-02', 'Bandung', 0)")

        Using shown As New ShownForm
            With shown.Form
                ' The grid lists B2 first, so row 1 is A1.
                shown.ClickRow(1)

                Assert.Equal({"A1", "Budi", "Jakarta"}, {.Kode_Pegawai.Text, .Nama_Pegawai.Text, .Kota_Lahir.Text})
                Assert.Equal(#5/17/1990#, .Tanggal_Lahir.Value)
                ' Opening a row disables the code box; the update test shows a successful update
                ' enables it again.
                Assert.False(.Kode_Pegawai.Enabled)
            End With
            Assert.Empty(shown.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Update_WritesNameDateCityAndCodeAndLogsIt_RefusesAnUnknownCode()
        ' kode_pegawai_en starts empty, so the 133101 expected after the update shows the update
        ' writes it too.
        Exec("INSERT INTO tblPegawai VALUES ('A1', '', 'Budi', '1990-05-17', 'Jakarta', 0)")

        Using shown As New ShownForm
            With shown.Form
                shown.ClickRow(0)
                .Nama_Pegawai.Text = "Budi Baru"
                .Tanggal_Lahir.Value = #6/18/1991#
                .Kota_Lahir.Text = "Bogor"
                shown.Click(.btnUpdate, DialogResult.OK)

                Assert.Equal({"A1|133101|Budi Baru|1991-06-18|Bogor|0"}, Rows("SELECT * FROM tblPegawai"))
                Assert.Equal({"A1|133101|Budi Baru|1991-06-18|Bogor|Update|0"}, Rows(LogColumns))
                Assert.Equal("Budi Baru", .dgvPegawai.Rows(0).Cells("nama_pegawai").Value)
                Assert.Equal({"", "", ""}, {.Kode_Pegawai.Text, .Nama_Pegawai.Text, .Kota_Lahir.Text})
                Assert.True(.Kode_Pegawai.Enabled)

                ' Z9 has no row, so the update is refused: the table keeps A1 only and the log
                ' still holds just the first update.
                .Kode_Pegawai.Text = "Z9"
                .Nama_Pegawai.Text = "Zed"
                .Kota_Lahir.Text = "Solo"
                shown.Click(.btnUpdate, DialogResult.OK)

                Assert.Equal({"A1|Budi Baru"}, Rows("SELECT kode_pegawai, nama_pegawai FROM tblPegawai"))
                Assert.Single(Rows(LogColumns))
            End With
            Assert.Equal({"Data telah diupdate", "Data tidak bisa diupdate!!" & vbCrLf & "Kode Pegawai tidak ditemukan"}, shown.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Delete_YesDeletesAndLogsTheRow_NoDeletesNothing()
        Exec("INSERT INTO tblPegawai VALUES ('A1', '133101', 'Budi', '1990-05-17', 'Jakarta', 0), " & _
             "('B2', '135103', 'Siti', '1985-01-02', 'Bandung', 0), ('C3', '137105', 'Citra', '1970-01-01', 'Solo', 0)")

        Using shown As New ShownForm
            With shown.Form
                ' The grid lists C3, B2, A1, so row 1 opens B2.
                shown.ClickRow(1)
                ' Yes confirms the delete, which removes B2 and logs its last values with Delete.
                shown.Click(.btnDelete, DialogResult.Yes)

                Assert.Equal({"A1", "C3"}, Rows("SELECT kode_pegawai FROM tblPegawai ORDER BY 1"))
                Assert.Equal({"B2|135103|Siti|1985-01-02|Bandung|Delete|0"}, Rows(LogColumns))
                Assert.Equal({"C3", "A1"}, Codes(shown.Form))
                Assert.Equal("2", .TotalPegawai.Text)

                shown.ClickRow(0)
                ' No leaves the table and log as they were, yet the inputs are still cleared.
                shown.Click(.btnDelete, DialogResult.No)

                Assert.Equal({"A1", "C3"}, Rows("SELECT kode_pegawai FROM tblPegawai ORDER BY 1"))
                Assert.Single(Rows(LogColumns))
                Assert.Equal({"", "", ""}, {.Kode_Pegawai.Text, .Nama_Pegawai.Text, .Kota_Lahir.Text})
            End With
            ' Both clicks ask the same question and neither outcome opens another dialog.
            Assert.Equal({"Are you sure want to delete data ?", "Are you sure want to delete data ?"}, shown.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CodeNameAndCity_TakeOnlyLettersDigitsSpaceHyphenAndBackspace()
        Using shown As New ShownForm
            With shown.Form
                For Each box As TextBox In {.Kode_Pegawai, .Nama_Pegawai, .Kota_Lahir}
                    ' Letters, a digit, space, hyphen and backspace are let through; the five
                    ' punctuation marks after them must come back Handled, which drops the key.
                    For Each key As Char In "aZ5 -" & ChrW(Keys.Back) & "!'.@_"
                        Dim e As New KeyPressEventArgs(key)
                        ShownForm.Raise(box, "OnKeyPress", e)
                        Assert.Equal("!'.@_".Contains(key), e.Handled)
                    Next
                Next
            End With
        End Using
    End Sub

    <Fact>
    Public Sub NameAndCity_BecomeProperCaseWhenFocusLeaves()
        Using shown As New ShownForm
            With shown.Form
                ' Moving focus from name to city to code leaves each box in turn; leaving turns
                ' its text to proper case and drops the trailing space, as "budi SANTOSO " to
                ' "Budi Santoso".
                .Nama_Pegawai.Focus()
                .Nama_Pegawai.Text = "budi SANTOSO "
                .Kota_Lahir.Focus()
                .Kota_Lahir.Text = "jakarta selatan"
                .Kode_Pegawai.Focus()

                Assert.Equal({"Budi Santoso", "Jakarta Selatan"}, {.Nama_Pegawai.Text, .Kota_Lahir.Text})
            End With
        End Using
    End Sub

End Class
