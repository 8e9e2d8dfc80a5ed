''' <summary>
''' Empty DataTables with the columns of the database tables that the forms fill and bind.
''' </summary>
Public Class clsDataset

    ''' <summary>
    ''' A new, empty table per call, columns in the order SELECT * FROM tblPegawai gives.
    ''' </summary>
    Public Shared Function CreateTblPegawai() As DataTable
        Dim table As New DataTable("tblPegawai")

        With table.Columns
            .Add("kode_pegawai", GetType(String))
            .Add("kode_pegawai_en", GetType(String))
            .Add("nama_pegawai", GetType(String))
            .Add("tanggal_lahir", GetType(Date))
            .Add("kota_lahir", GetType(String))
            ' An Integer flag; the tests use 0 for active, 1 for disabled.
            .Add("isdisabled", GetType(Integer))
        End With

        Return table
    End Function

    Public Shared Function CreateTblPegawai_Log() As DataTable
        ' Reuses CreateTblPegawai, so the log starts with the same six columns.
        Dim table As DataTable = CreateTblPegawai()

        table.TableName = "tblPegawai_log"
        table.Columns.Add("keterangan", GetType(String))
        table.Columns.Add("created_modified_date", GetType(Date))

        Return table
    End Function

End Class
