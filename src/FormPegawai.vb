' Lists active employee rows (isdisabled = 0) in a grid, opens a clicked row into bound input
' controls, and writes inserts, updates and deletes as SQL text, adding each change as a row in
' tblPegawai_log. FormPegawai_Retrieve fills tblPegawai, which backs dgvPegawai. A cell click goes
' through FormPegawai_OpenRow and FormPegawai_OpenRowHeader, which load the matching row into
' tblPegawai_Temp and rebind the controls to it. Insert and update first pass
' FormPegawai_FormError, then build SQL, and a successful save raises FormAfterSave, whose handler
' unbinds, blanks the controls and refills the grid. Printing needs SetupThePrinting to build
' MydgvPrinter before PrintDocument1 fires PrintPage.
Imports System.Data.Sql
Imports System.Data.OleDb

Public Class FormPegawai

    'Form Layout Constant
    Private Const mUiName As String = "Form Pegawai"

    Private mDataFiller As clsDataFiller

    ''' <summary>
    ''' Marks the input control that failed validation; FormPegawai_FormError sets a message on the
    ''' failing field and clears the marks on the fields before it that passed.
    ''' </summary>
    Private objFormError As New ErrorProvider

    '------------------------------------------------------------------------------------------------------------------------
    'Form Variables
    '------------------------------------------------------------------------------------------------------------------------
    Private FILTER_QUERY_MODE As Boolean
    Private DATA_ISLOCKED As Boolean

    '------------------------------------------------------------------------------------------------------------------------
    'Loaded Data Declaration
    '------------------------------------------------------------------------------------------------------------------------
    Private Event FormBeforeOpenRow(ByRef id As Object)
    ''' <summary>
    ''' These events are private and handled inside this form, so raising them runs the matching
    ''' FormPegawai_Form* handler further down.
    ''' </summary>
    Private Event FormAfterOpenRow(ByRef id As Object)


    '------------------------------------------------------------------------------------------------------------------------
    'Save Data Declaration
    '------------------------------------------------------------------------------------------------------------------------
    Private Event FormBeforeSave(ByRef id As Object)
    ''' <summary>
    ''' The id passed on save is the derived code from EncryptKodePegawai, not the plain
    ''' kode_pegawai.
    ''' </summary>
    Private Event FormAfterSave(ByRef id As Object, ByVal result As clsBase.FormSaveResult)

    '------------------------------------------------------------------------------------------------------------------------
    'Editing Data Declaration
    '------------------------------------------------------------------------------------------------------------------------
    Private Event FormBeforeNew()
    Private Event FormBeforeEdit()

    '------------------------------------------------------------------------------------------------------------------------
    'Deleting Data Declaration
    '------------------------------------------------------------------------------------------------------------------------
    Private Event FormBeforeDelete(ByRef id As Object)
    Private Event FormAfterDelete(ByRef id As Object)

    Private strFormat As StringFormat
    Private arrColumnLefts As New ArrayList
    Private arrColumnWidths As New ArrayList
    Private iCellHeight As Integer = 0
    Private iTotalWidth As Integer = 0
    Private iRow As Integer = 0
    Private bFirstPage As Boolean = False
    Private bNewPage As Boolean = False
    Private iHeaderHeight As Integer = 0


    '------------------------------------------------------------------------------------------------------------------------
    'Data Table for Insert/Update/Delete
    '------------------------------------------------------------------------------------------------------------------------
    Private tblPegawai As DataTable = clsDataset.CreateTblPegawai
    ''' <summary>
    ''' Holds the row opened for editing or the blank row added for a new entry; BindingStart binds
    ''' the input controls to it, while tblPegawai backs the grid.
    ''' </summary>
    Private tblPegawai_Temp As DataTable = clsDataset.CreateTblPegawai
    Private tblPegawai_Log As DataTable = clsDataset.CreateTblPegawai_Log
    ''' <summary>
    ''' Built by SetupThePrinting and read by the PrintPage handler, so printing must go through
    ''' SetupThePrinting first.
    ''' </summary>
    Dim MydgvPrinter As DataGridViewPrinter

    ''' <summary>
    ''' Compared with clsBase.FormModes values; a successful insert or update sets it to
    ''' ModeEditing.
    ''' </summary>
    Public _FORMMODE As Integer

    Public _STATUSFORM As String

    Private mDSN As String

    Public ReadOnly Property DSN As String
        Get
            Return mDSN
        End Get
    End Property

    '------------------------------------------------------------------------------------------------------------------------
    'General Function: Used by many functions within the current form class
    '------------------------------------------------------------------------------------------------------------------------

    Private Function SqlText(ByVal value As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
        ' becomes O''Neil.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Clears and rebuilds the grid's four columns, each bound by name to a table field, then makes
    ''' the grid read-only, full-row select and sortable by header click; it always returns True.
    ''' </summary>
    Private Function FormatDgvMain(ByRef objDgv As DataGridView) _
    As Boolean
        With objDgv
            'Create blank frame
            .Columns.Clear()

            'Create some columns and add them to the DataGridView columns collection
            .Columns.AddRange(New DataGridViewColumn() {clsBase.CreateDataGridViewColumn(New DataGridViewTextBoxColumn, _
                "kode_pegawai", "Kode Pegawai", "kode_pegawai", 150), clsBase.CreateDataGridViewColumn(New DataGridViewTextBoxColumn, _
                "nama_pegawai", "Nama Pegawai", "nama_pegawai", 250), clsBase.CreateDataGridViewColumn(New DataGridViewCalendarColumn, _
                "tanggal_lahir", "Tanggal Lahir", "tanggal_lahir", 100), clsBase.CreateDataGridViewColumn(New DataGridViewTextBoxColumn, _
                "kota_lahir", "Kota Lahir", "kota_lahir", 150)})

            'Let the user sort the columns by clicking the column header
            With objDgv
                .Columns("kode_pegawai").SortMode = DataGridViewColumnSortMode.Automatic
                .Columns("nama_pegawai").SortMode = DataGridViewColumnSortMode.Automatic
                .Columns("tanggal_lahir").SortMode = DataGridViewColumnSortMode.Automatic
                ' Display format only; the bound value stays a date, so sorting remains by date
                ' and not by text.
                .Columns("tanggal_lahir").DefaultCellStyle.Format = "yyyy-MM-dd"
                .Columns("kota_lahir").SortMode = DataGridViewColumnSortMode.Automatic

            End With

            'Finally, disable the user's ability to add rows to the DataGridView programatically
            .AllowUserToAddRows = False

            'Disable Row Delete
            .AllowUserToDeleteRows = False

            'Disable Row Resize
            .AllowUserToResizeRows = False

            ' With auto-generation off, binding a table that has more fields still shows only the
            ' four columns defined above.
            .AutoGenerateColumns = False
            ' Editing happens in the separate input controls, never in grid cells.
            .ReadOnly = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        Return True

    End Function

    ''' <summary>
    ''' Columns are built before DataSource is set so their bound names map onto tblPegawai's
    ''' fields.
    ''' </summary>
    Private Function InitLayoutUI() As Boolean
        dgvPegawai.Dock = DockStyle.None

        Call FormatDgvMain(dgvPegawai)

        dgvPegawai.DataSource = tblPegawai

        Return True
    End Function

    ''' <summary>
    ''' Only safe after BindingStop: while bound, clearing the text would be written back into the
    ''' row in tblPegawai_Temp. It also re-enables the key box that FormPegawai_FormAfterOpenRow
    ''' disables.
    ''' </summary>
    Private Function BindingBlank() As Boolean

        'kode_pegawai,nama_pegawai,tanggal_lahir,kota_lahir

        Kode_Pegawai.Text = ""
        Nama_Pegawai.Text = ""
        Tanggal_Lahir.Text = ""
        Kota_Lahir.Text = ""

        Kode_Pegawai.Enabled = True

        Return True
    End Function
    Private Function BindingStop() As Boolean
        ' Bindings must be removed before BindingStart runs again, because Windows Forms refuses a
        ' second binding to the same control property.
        Kode_Pegawai.DataBindings.Clear()
        Nama_Pegawai.DataBindings.Clear()
        Tanggal_Lahir.DataBindings.Clear()
        Kota_Lahir.DataBindings.Clear()

        Return True
    End Function

    ''' <summary>
    ''' Binds each control to the current row of tblPegawai_Temp and pushes every property change
    ''' straight back into that row; the last argument is the value shown when the field is DBNull,
    ''' so a missing birth date appears as 1900-01-01.
    ''' </summary>
    Private Function BindingStart() As Boolean
        'kode_pegawai,nama_pegawai,tanggal_lahir,kota_lahir

        Kode_Pegawai.DataBindings.Add(New Binding("Text", tblPegawai_Temp, "Kode_Pegawai", True, DataSourceUpdateMode.OnPropertyChanged, ""))
        Nama_Pegawai.DataBindings.Add(New Binding("Text", tblPegawai_Temp, "Nama_Pegawai", True, DataSourceUpdateMode.OnPropertyChanged, ""))
        Tanggal_Lahir.DataBindings.Add(New Binding("Value", tblPegawai_Temp, "Tanggal_Lahir", True, DataSourceUpdateMode.OnPropertyChanged, "1900-01-01"))
        Kota_Lahir.DataBindings.Add(New Binding("Text", tblPegawai_Temp, "Kota_Lahir", True, DataSourceUpdateMode.OnPropertyChanged, ""))

        Return (True)
    End Function
    ''' <summary>
    ''' Calls the BeforeNew handler directly rather than through RaiseEvent; on failure only the
    ''' exception's source is shown, and the result is always True.
    ''' </summary>
    Private Function FormPegawai_NewData() As Boolean

        Try
            Call FormPegawai_FormBeforeNew()

        Catch ex As Exception
            MessageBox.Show(ex.Source)

        Finally

        End Try

        If _FORMMODE = clsBase.FormModes.ModeNew Then

        End If

        Return (True)

    End Function


    '------------------------------------------------------------------------------------------------------------------------
    'Retrieving: Search, Retrieve
    '------------------------------------------------------------------------------------------------------------------------
    Private Function FormPegawai_Search() As String
        ' The filter starts empty, so the first branch always runs and the result is "isdisabled =
        ' 0". This method also fills tblPegawai and resets the grid's DataSource before returning
        ' that filter.
        Dim mFilter_Primary As String = ""
        Dim mSortString As String = ""

        If mFilter_Primary = "" Then
            mFilter_Primary = "isdisabled = 0"
        Else
            mFilter_Primary += "AND isdisabled = 0"
        End If

        ' kode_pegawai is sorted as text, so "9" comes before "10" in descending order.
        mSortString = "kode_pegawai DESC"

        Call clsBase.DataFill(tblPegawai, "SELECT * FROM tblPegawai", mFilter_Primary, mSortString)
        dgvPegawai.DataSource = tblPegawai

        Return mFilter_Primary

    End Function

    ''' <summary>
    ''' Returns True when the fill succeeds; errors are shown in a message box and not rethrown.
    ''' </summary>
    Private Function FormPegawai_Retrieve() As Boolean
        Dim mFilter As String = "isdisabled = 0"

        Dim strorderby As String = ""
        Dim ret As Boolean = False

        ' The table is emptied before the fill, so a failed fill leaves the grid empty rather than
        ' showing old rows.
        tblPegawai.Clear()

        Try

            'Panggil prosedur cari jika status FILTER_QUERY_MODE = TRUE
            'Selain itu ambil data biasa berdasarkan kriteria
            strorderby = "kode_pegawai DESC"

            ' FILTER_QUERY_MODE chooses the search path; in that path the FormPegawai_Search
            ' argument is evaluated first, which fills tblPegawai once, and DataFill then runs
            ' again with its filter and no sort string.
            If FILTER_QUERY_MODE = True Then
                clsBase.DataFill(tblPegawai, "SELECT * FROM tblPegawai", FormPegawai_Search, "")
            Else
                clsBase.DataFill(tblPegawai, "SELECT * FROM tblPegawai", mFilter, strorderby)

            End If

            ret = True
        Catch ex As Exception
            MsgBox(ex.Message)
            ret = False

        Finally
        End Try

        ' Runs after both success and failure, so after a failed fill the count shows whatever
        ' rows the fill left, usually 0.
        TotalPegawai.Text = tblPegawai.Rows.Count

        Return ret
    End Function

    ''' <summary>
    ''' rowIndex is a grid row index; the key is read from that grid row. A new connection is opened
    ''' for this lookup and closed in Finally, even when the load fails. FormAfterOpenRow is raised
    ''' whether or not the load succeeded, so the key box gets disabled either way; the result is
    ''' always True.
    ''' </summary>
    Private Function FormPegawai_OpenRow(ByVal rowIndex As Integer) _
    As Boolean

        Dim conn As New OleDbConnection(clsBase.DSN)
        Dim id As String


        ' The cell value is an Object and is converted to String on assignment.
        id = dgvPegawai.Rows(rowIndex).Cells("kode_pegawai").Value

        Cursor = Cursors.WaitCursor

        'Send some data to whoever handles the event
        RaiseEvent FormBeforeOpenRow(clsBase.UserName)

        Try
            conn.Open()

            Call FormPegawai_OpenRowHeader(id, conn)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Form Pegawai: FormPegawai_OpenRow()", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Closing in Finally releases the connection even when FormPegawai_OpenRowHeader
            ' throws.
            conn.Close()
        End Try

        'Send some data to whoever handles the event
        RaiseEvent FormAfterOpenRow(id)

        Cursor = Cursors.Arrow

        Return True
    End Function

    ''' <summary>
    ''' Expects an open connection from the caller. Fills tblPegawai_Temp with the matching active
    ''' row and rebinds the controls to it; any error is wrapped with this method's name and
    ''' rethrown to FormPegawai_OpenRow, which shows it.
    ''' </summary>
    Private Function FormPegawai_OpenRowHeader(ByVal id As String, ByVal dbConn As OleDbConnection) _
    As Boolean
        Dim ret As Boolean = False
        ' OleDb placeholders are positional, so parameter order matters and the name given below
        ' is only a label.
        Dim dbcmd As New OleDbCommand("SELECT * FROM tblPegawai WHERE kode_pegawai = ? AND isdisabled = 0", dbConn)


        With dbcmd
            .CommandType = CommandType.Text
            ' A Nothing id is sent as an empty string, which matches no normal key.
            .Parameters.AddWithValue("@kode_pegawai", If(id, ""))
        End With
        Dim dbadapter As New OleDbDataAdapter(dbcmd)

        tblPegawai_Temp.Clear()

        Try

            ' Bindings are dropped before the fill so the controls do not follow the table while
            ' its rows change, then restored to show the first loaded row.
            Call BindingStop()

            dbadapter.Fill(tblPegawai_Temp)

            'Data yang sudah tersimpan di tabel temp
            'ditampilkan ke layar via bindingstart


            Call BindingStart()

            ' When no row matches, the temp table stays empty yet ret is still True.
            ret = True
        Catch ex As Exception
            Throw New Exception("Form Pegawai: FormPegawai_OpenRowHeader()" & vbCrLf &
                ex.Message)
        Finally

        End Try

        Return ret

    End Function


    '------------------------------------------------------------------------------------------------------------------------
    'Form Validation: Dilakukan sebelum saving atau deleting data
    '------------------------------------------------------------------------------------------------------------------------

    Private Function FormPegawai_FormError() As Boolean
        ' Inverse sense: returns True when validation fails. Fields are checked in order, code,
        ' name and city, and the first empty one throws to the Catch, so later fields keep their
        ' previous error marks. The birth date is not checked.
        Dim strerror As String = ""
        Dim ret As Boolean = False

        Try
            'Kode Pegawai
            If Kode_Pegawai.Text.Trim = "" Then
                strerror = "Kode Pegawai harus diisi!!"

                objFormError.SetError(Kode_Pegawai, strerror)

                Throw New Exception(strerror)
            Else
                objFormError.SetError(Kode_Pegawai, "")
            End If

            'Nama Pegawai
            If Nama_Pegawai.Text.Trim = "" Then
                strerror = "Nama Pegawai harus diisi!!"

                objFormError.SetError(Nama_Pegawai, strerror)

                Throw New Exception(strerror)
            Else
                objFormError.SetError(Nama_Pegawai, "")
            End If

            'kota Lahir
            If Kota_Lahir.Text.Trim = "" Then
                strerror = "Kota Lahir harus diisi!!"

                objFormError.SetError(Kota_Lahir, strerror)

                Throw New Exception(strerror)
            Else
                objFormError.SetError(Kota_Lahir, "")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, mUiName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' True here tells the button handlers to stop before saving.
            ret = True

        Finally

        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Builds the derived code by turning each character's code into code*2+3 and joining the
    ''' decimal results without separators. Example: "A1" gives 65*2+3 = 133 and 49*2+3 = 101, so
    ''' "133101". An empty id returns an empty string.
    ''' </summary>
    Private Function EncryptKodePegawai(ByVal id As String) As String

        'kode_pegawai, kode_pegawai_en

        Dim i As Integer
        Dim res As String = ""
        Dim tmp As String = ""

        For i = 0 To Len(id) - 1
            ' The Integer result is converted to its decimal text because tmp is a String; each
            ' character adds two or three digits.
            tmp = Asc(id.Chars(i)) * 2 + 3

            res = res + tmp
        Next

        Return res

    End Function

    ''' <summary>
    ''' Inserts a new employee and its "Insert" log row. If an active row with the same code already
    ''' exists, it shows a message and returns False without inserting or raising FormAfterSave.
    ''' </summary>
    Private Function FormPegawai_Save() As Boolean
        Dim ret As Boolean = False

        Dim save_result As clsBase.FormSaveResult


        Dim idEncrypt As String
        Dim exist As String
        Dim strsql As String = ""


        Try

            ' Commits any pending edit in the bound temp row; the SQL below still reads the
            ' control values directly.
            Me.BindingContext(tblPegawai_Temp).EndCurrentEdit()

            idEncrypt = EncryptKodePegawai(Kode_Pegawai.Text.Trim)

            ' Any non-empty result is taken as an existing active row with this code.
            exist = clsBase.GetString("SELECT kode_pegawai FROM tblPegawai WHERE kode_pegawai = '" & SqlText(Kode_Pegawai.Text.Trim) & "' AND isdisabled = 0", "", "")

            If exist <> "" Then

                MessageBox.Show("Data sudah ada" & vbCrLf &
                               "Data hanya bisa diupdate",
               mUiName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                ' The date goes in as yyyy-MM-dd text, and text values pass through SqlText;
                ' idEncrypt is made only of digits and needs no escaping.
                strsql = " INSERT INTO tblPegawai  " & _
             "(kode_pegawai,kode_pegawai_en,nama_pegawai,tanggal_lahir,kota_lahir,isdisabled)  " & _
                         "VALUES('" & SqlText(Kode_Pegawai.Text.Trim()) & "','" & idEncrypt & "','" & _
                                  SqlText(Nama_Pegawai.Text.Trim) & "','" & Format(Tanggal_Lahir.Value, "yyyy-MM-dd") & "','" & SqlText(Kota_Lahir.Text.Trim()) & "', 0)"
                clsBase.Insert_Update_Delete_Data(strsql)

                '-------------------- simpan log -------------------------
                strsql = " INSERT INTO tblPegawai_log  " & _
             "(kode_pegawai,kode_pegawai_en,nama_pegawai,tanggal_lahir,kota_lahir,keterangan,created_modified_date,isdisabled)  " & _
                         "VALUES('" & SqlText(Kode_Pegawai.Text.Trim()) & "','" & idEncrypt & "','" & _
                                  SqlText(Nama_Pegawai.Text.Trim) & "','" & Format(Tanggal_Lahir.Value, "yyyy-MM-dd") & "','" & SqlText(Kota_Lahir.Text.Trim()) & "','Insert','" & _
                                  Now & "', 0)"
                clsBase.Insert_Update_Delete_Data(strsql)
                '-------------------- simpan log -------------------------

                save_result = clsBase.FormSaveResult.SaveSuccess
                ret = True
                MessageBox.Show("Data telah disimpan", mUiName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                'Send some data to whoever handles the event
                RaiseEvent FormAfterSave(idEncrypt, save_result)

                ' Set after the FormAfterSave handler has already blanked the controls and
                ' refilled the grid.
                _FORMMODE = clsBase.FormModes.ModeEditing

            End If

        Catch ex As Exception
            save_result = clsBase.FormSaveResult.SaveError
            ret = False

            MessageBox.Show("Data tidak bisa disimpan!!" & vbCrLf & ex.Message, mUiName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Updates the row whose code is shown in Kode_Pegawai; the code itself cannot change here
    ''' because it is the WHERE key, and the key box is disabled once a row is opened. Unlike
    ''' FormPegawai_Save, there is no EndCurrentEdit call, since only the control values are used.
    ''' </summary>
    Private Function FormPegawai_SaveEdit() As Boolean
        Dim ret As Boolean = False

        Dim save_result As clsBase.FormSaveResult


        Dim idEncrypt As String
        Dim strsql As String = ""


        Try

            ' The derived code is recomputed from the code so kode_pegawai_en stays consistent
            ' with it.
            idEncrypt = EncryptKodePegawai(Kode_Pegawai.Text.Trim)

            ' Name, birth date, city and the derived code are changed. kode_pegawai is the lookup
            ' key; a code that matches no active row is refused, and no log row is written.
            strsql = "UPDATE tblPegawai SET kode_pegawai_en = '" & idEncrypt & _
                      "', nama_pegawai = '" & SqlText(Nama_Pegawai.Text.Trim) & _
                      "', tanggal_lahir = '" & Format(Tanggal_Lahir.Value, "yyyy-MM-dd") & _
                      "', kota_lahir = '" & SqlText(Kota_Lahir.Text.Trim) & _
                      "' WHERE kode_pegawai = '" & SqlText(Kode_Pegawai.Text.Trim) & "' AND isdisabled = 0"
            ' A False return throws to the Catch, skipping the log row, the success message and
            ' FormAfterSave.
            If Not clsBase.Insert_Update_Delete_Data(strsql) Then Throw New Exception("Kode Pegawai tidak ditemukan")

            '-------------------- simpan log -------------------------
            strsql = " INSERT INTO tblPegawai_log  " & _
         "(kode_pegawai,kode_pegawai_en,nama_pegawai,tanggal_lahir,kota_lahir,keterangan,created_modified_date,isdisabled)  " & _
                     "VALUES('" & SqlText(Kode_Pegawai.Text.Trim()) & "','" & idEncrypt & "','" & _
                              SqlText(Nama_Pegawai.Text.Trim) & "','" & Format(Tanggal_Lahir.Value, "yyyy-MM-dd") & "','" & SqlText(Kota_Lahir.Text.Trim()) & "','Update','" & _
                              Now & "', 0)"
            ' The log row records the new values with the action word "Update" and Now, which is
            ' concatenated as text in the current culture's date format.
            clsBase.Insert_Update_Delete_Data(strsql)
            '-------------------- simpan log -------------------------

            save_result = clsBase.FormSaveResult.SaveSuccess
            ret = True
            MessageBox.Show("Data telah diupdate", mUiName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            'Send some data to whoever handles the event
            RaiseEvent FormAfterSave(idEncrypt, save_result)

            _FORMMODE = clsBase.FormModes.ModeEditing

        Catch ex As Exception
            save_result = clsBase.FormSaveResult.SaveError
            ret = False

            MessageBox.Show("Data tidak bisa diupdate!!" & vbCrLf & ex.Message, mUiName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Acts only when the grid has a current row and the code box is not empty, and deletes only
    ''' after the user answers Yes; it always returns True.
    ''' </summary>
    Private Function FormPegawai_Delete() As Boolean
        Dim result As DialogResult

        Cursor = Cursors.WaitCursor

        If Not dgvPegawai.CurrentRow Is Nothing And Kode_Pegawai.Text.Trim() <> "" Then
            result = MessageBox.Show("Are you sure want to delete data ?", mUiName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = Windows.Forms.DialogResult.Yes Then
                Call FormPegawai_DeleteRow(dgvPegawai.CurrentRow.Index)
            End If
        End If

        Cursor = Cursors.Arrow

        Return True
    End Function


    ''' <summary>
    ''' Removes the row from the database with DELETE, not by setting isdisabled, writes a "Delete"
    ''' log row, then removes the row from tblPegawai and opens a neighbouring row.
    ''' </summary>
    Private Function FormPegawai_DeleteRow(ByVal rowIndex As Integer) As Boolean
        Dim id As String = ""
        Dim ret As Boolean = False
        Dim nextrowIndex As Integer
        Dim strsql As String = ""

        ' The key for the DELETE comes from the grid row, while the log row takes name, date and
        ' city from the input controls, so both describe the same employee only when that grid row
        ' is the one opened.
        id = dgvPegawai.Rows(rowIndex).Cells("kode_pegawai").Value

        Try
            strsql = "DELETE FROM tblPegawai WHERE kode_pegawai = '" & SqlText(id) & "' AND isdisabled = 0"
            clsBase.Insert_Update_Delete_Data(strsql)

            '-------------------- simpan log -------------------------
            strsql = " INSERT INTO tblPegawai_log  " & _
         "(kode_pegawai,kode_pegawai_en,nama_pegawai,tanggal_lahir,kota_lahir,keterangan,created_modified_date,isdisabled)  " & _
                     "VALUES('" & SqlText(Kode_Pegawai.Text.Trim()) & "','" & EncryptKodePegawai(id) & "','" & _
                              SqlText(Nama_Pegawai.Text.Trim) & "','" & Format(Tanggal_Lahir.Value, "yyyy-MM-dd") & "','" & SqlText(Kota_Lahir.Text.Trim()) & "','Delete','" & _
                              Now & "', 0)"
            clsBase.Insert_Update_Delete_Data(strsql)
            '-------------------- simpan log -------------------------

            'Ini buat ngatur rownya, kalau rowsnya lebih dari 1 maka di next,prev ,last, etc
            'jika row hanya 1 maka....
            If dgvPegawai.Rows.Count > 1 Then
                ' Picks the row to show next. Deleting the first row opens row 1 before removing
                ' row 0; deleting the last row opens the one before it.
                If rowIndex = 0 Then
                    nextrowIndex = rowIndex + 1

                    Call FormPegawai_OpenRow(nextrowIndex)

                    tblPegawai.Rows.RemoveAt(rowIndex)

                Else

                    If rowIndex = dgvPegawai.Rows.Count - 1 Then
                        nextrowIndex = rowIndex - 1

                        Call FormPegawai_OpenRow(nextrowIndex)

                        tblPegawai.Rows.RemoveAt(rowIndex)

                    Else

                        ' For a middle row the removal comes first, so the same index then holds
                        ' the next row. Example: with 3 rows, deleting index 1 removes it and
                        ' reopens index 1, which was index 2.
                        tblPegawai.Rows.RemoveAt(rowIndex)

                        Call FormPegawai_OpenRow(rowIndex)

                    End If

                End If
            Else    'Jika jumlah row = 1
                ' With only one row there is nothing to show next, so the temp table is emptied.
                tblPegawai_Temp.Clear()

                tblPegawai.Rows.RemoveAt(rowIndex)

            End If

            ret = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ret = False

        Finally

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Ignores its argument and always returns True.
    ''' </summary>
    Private Function FormPegawai_SetReadOnly(ByVal readonlystate As Boolean) As Boolean

        Return True
    End Function


    ''' <summary>
    ''' Returns False when the print dialog is cancelled, and callers then skip printing. Otherwise
    ''' it configures PrintDocument1 and builds MydgvPrinter.
    ''' </summary>
    Private Function SetupThePrinting() As Boolean
        Dim MyPrinterSettingsDialog As PrintDialog = New PrintDialog()

        MyPrinterSettingsDialog.AllowCurrentPage = False
        MyPrinterSettingsDialog.AllowPrintToFile = False
        MyPrinterSettingsDialog.AllowSelection = False
        MyPrinterSettingsDialog.AllowSomePages = False
        MyPrinterSettingsDialog.PrintToFile = False
        MyPrinterSettingsDialog.ShowHelp = False
        MyPrinterSettingsDialog.ShowNetwork = False


        If MyPrinterSettingsDialog.ShowDialog() <> DialogResult.OK Then
            Return (False)

        End If

        'Setup the print job.
        PrintDocument1.DocumentName = "Pegawai"
        PrintDocument1.PrinterSettings = MyPrinterSettingsDialog.PrinterSettings
        PrintDocument1.DefaultPageSettings = MyPrinterSettingsDialog.PrinterSettings.DefaultPageSettings
        ' Margins are in hundredths of an inch, here 0.4 inch per side, and are set after
        ' DefaultPageSettings is replaced, which would otherwise overwrite them.
        PrintDocument1.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)

        Dim MyReportTitle = "Pegawai"

        'Ask the user if he/she wants to center the data grid view control on the page to be printed.
        If MessageBox.Show("Do you want the report to be centered on the page", "Pegawai - Center on Page", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Yes and No build the printer the same way except for the third argument, True or
            ' False.
            MydgvPrinter = New DataGridViewPrinter(dgvPegawai, PrintDocument1, True, True, MyReportTitle, New Font("Tahoma", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, True)
        Else
            MydgvPrinter = New DataGridViewPrinter(dgvPegawai, PrintDocument1, False, True, MyReportTitle, New Font("Tahoma", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, True)
        End If

        Return True
    End Function

    ''' <summary>
    ''' clsBase_Load runs before any use of clsBase. InitLayoutUI sits outside the Try, so the grid
    ''' is formatted even when loading the data fails.
    ''' </summary>
    Private Sub FormPegawai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        clsBase.clsBase_Load()

        mDataFiller = New clsDataFiller(DSN)


        'kode_pegawai,nama_pegawai,tanggal_lahir,kota_lahir

        Try
            'Isi Label Developer disini 

            lblNamaDev.Text = clsBase.mUserName
            lblHPDev.Text = clsBase.mHP
            lbleMailDev.Text = clsBase.meMail

            ' Format gives text such as "2000-05-17", which converts back to a Date at midnight,
            ' dropping the time of day.
            Tanggal_Lahir.Value = Format(Tanggal_Lahir.Value, "yyyy-MM-dd")

            FormPegawai_Retrieve()

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

        InitLayoutUI()
    End Sub

    ''' <summary>
    ''' Locks the key once a row is opened, because FormPegawai_SaveEdit uses it as the WHERE key;
    ''' BindingBlank unlocks it.
    ''' </summary>
    Private Sub FormPegawai_FormAfterOpenRow(ByRef id As Object) Handles Me.FormAfterOpenRow
        Kode_Pegawai.Enabled = False
    End Sub

    Private Sub FormPegawai_FormBeforeOpenRow(ByRef id As Object) Handles Me.FormBeforeOpenRow

    End Sub

    ''' <summary>
    ''' Unbinds, empties the temp table, adds one blank row as the current row and rebinds, so the
    ''' controls edit that new row.
    ''' </summary>
    Private Sub FormPegawai_FormBeforeNew() Handles Me.FormBeforeNew
        Call BindingStop()
        tblPegawai_Temp.Clear()      'temp table

        ' AddNew on the currency manager adds the row to tblPegawai_Temp and makes it current.
        Me.BindingContext(tblPegawai_Temp).AddNew()

        Call BindingStart()

        Call FormPegawai_SetReadOnly(False)

    End Sub

    Private Sub FormPegawai_FormBeforeEdit() Handles Me.FormBeforeEdit

    End Sub


    ''' <summary>
    ''' The id argument and the save result are not read; every successful save is followed by the
    ''' same reset.
    ''' </summary>
    Private Sub FormPegawai_FormAfterSave(ByRef id As Object, ByVal result As clsBase.FormSaveResult) Handles Me.FormAfterSave
        'disini logika setelah terjadi editing

        Call BindingStop()
        ' Unbinding comes first so the blanked text is not written into the temp row.
        Call BindingBlank()

        'Retrieve lagi datanya dan tampilkan hasil update-nya
        Call FormPegawai_Retrieve()

    End Sub


    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsert.Click

        ' FormPegawai_FormError returns True when a field is missing, so nothing is saved.
        If FormPegawai_FormError() Then

            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        FormPegawai_Save()
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Same validation gate as insert, followed by an update of the row keyed by the code box.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        If FormPegawai_FormError() Then

            Exit Sub
        End If


        Cursor = Cursors.WaitCursor
        FormPegawai_SaveEdit()
        Cursor = Cursors.Arrow
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Cursor = Cursors.WaitCursor
        FormPegawai_Delete()

        ' Runs whether or not the user confirmed the delete, so the controls are always cleared
        ' and the grid refilled.
        Call BindingStop()
        Call BindingBlank()

        Call FormPegawai_Retrieve()

        Cursor = Cursors.Arrow
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Cursor = Cursors.WaitCursor
        ' Print raises PrintPage once per page until HasMorePages stays False.
        If SetupThePrinting() Then PrintDocument1.Print()
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The preview renders through the same PrintPage handler, so it needs SetupThePrinting to
    ''' succeed first.
    ''' </summary>
    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SetupThePrinting() = False Then Return
        Dim MyPrintPreviewDialog As PrintPreviewDialog = New PrintPreviewDialog()
        MyPrintPreviewDialog.Document = PrintDocument1
        MyPrintPreviewDialog.ShowDialog()
    End Sub
    Private Sub Kode_Pegawai_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Kode_Pegawai.KeyPress
        Dim Key_Trap As Char = e.KeyChar

        ' Lets through only ASCII letters, digits, space, hyphen and Backspace; e.Handled = True
        ' drops any other typed character, including the single quote.
        If Not ((Key_Trap >= "a" And Key_Trap <= "z") Or (Key_Trap >= "A" And Key_Trap <= "Z") Or (Key_Trap >= "0" And Key_Trap <= "9") Or (Key_Trap = " "c) Or (Key_Trap = "-"c) Or (Key_Trap = Chr(Keys.Back))) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same typed-character filter as the code box.
    ''' </summary>
    Private Sub Nama_Pegawai_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Nama_Pegawai.KeyPress
        Dim Key_Trap As Char = e.KeyChar

        If Not ((Key_Trap >= "a" And Key_Trap <= "z") Or (Key_Trap >= "A" And Key_Trap <= "Z") Or (Key_Trap >= "0" And Key_Trap <= "9") Or (Key_Trap = " "c) Or (Key_Trap = "-"c) Or (Key_Trap = Chr(Keys.Back))) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same typed-character filter; the text is also proper-cased when the field is left.
    ''' </summary>
    Private Sub Kota_Lahir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Kota_Lahir.KeyPress
        Dim Key_Trap As Char = e.KeyChar

        If Not ((Key_Trap >= "a" And Key_Trap <= "z") Or (Key_Trap >= "A" And Key_Trap <= "Z") Or (Key_Trap >= "0" And Key_Trap <= "9") Or (Key_Trap = " "c) Or (Key_Trap = "-"c) Or (Key_Trap = Chr(Keys.Back))) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the current row's data into the input controls.
    ''' </summary>
    Private Sub dgvPegawai_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPegawai.CellClick

        'Clicking on Header should not do anything
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then
            Exit Sub
        Else

            ' Header clicks carry index -1 and are ignored above; the open uses CurrentRow, which
            ' the click has already moved.
            If Not dgvPegawai.CurrentRow Is Nothing Then
                Call FormPegawai_OpenRow(dgvPegawai.CurrentRow.Index)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Having a handler, even an empty one, stops the grid from showing its default error dialog
    ''' for bad cell values.
    ''' </summary>
    Private Sub dgvPegawai_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvPegawai.DataError

    End Sub

    Private Sub dgvPegawai_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPegawai.CellContentClick

    End Sub

    Private Sub Nama_Pegawai_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nama_Pegawai.TextChanged
    End Sub

    ''' <summary>
    ''' Runs after focus leaves the field: trims both ends and capitalises each word, e.g. "  aNdI
    ''' sAPutra " becomes "Andi Saputra"; the binding pushes the new text into the temp row.
    ''' </summary>
    Private Sub Nama_Pegawai_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nama_Pegawai.Validated
        Nama_Pegawai.Text = StrConv(Nama_Pegawai.Text.Trim, vbProperCase)
    End Sub

    Private Sub Kota_Lahir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Kota_Lahir.TextChanged

    End Sub

    ''' <summary>
    ''' Same trimming and proper-casing as the name field, e.g. "jAKARTA" becomes "Jakarta".
    ''' </summary>
    Private Sub Kota_Lahir_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Kota_Lahir.Validated
        Kota_Lahir.Text = StrConv(Kota_Lahir.Text.Trim, vbProperCase)
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' DrawDataGridView returning True requests another page; when it returns False, printing
        ' ends after this page.
        If MydgvPrinter.DrawDataGridView(e.Graphics) Then e.HasMorePages = True
    End Sub


End Class
