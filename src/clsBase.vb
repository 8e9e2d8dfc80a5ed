Imports System.Data.OleDb

''' <summary>
''' Settings and data access shared by the forms. clsBase_Load reads the settings (App.config)
''' before any data access. Errors are not caught here: the callers catch and show them.
''' </summary>
Public Class clsBase

    Public Enum FormSaveResult
        SaveSuccess
        SaveError
    End Enum

    Public Enum FormModes
        ModeNew
        ModeEditing
    End Enum

    'OLE DB connection string
    Public Shared DSN As String

    'Developer panel
    Public Shared mUserName As String
    Public Shared mHP As String
    Public Shared meMail As String

    Public Shared ReadOnly Property UserName As String
        Get
            Return mUserName
        End Get
    End Property

    Public Shared Sub clsBase_Load()
        DSN = ConfigurationManager.AppSettings("DSN")
        mUserName = ConfigurationManager.AppSettings("UserName")
        mHP = ConfigurationManager.AppSettings("HP")
        meMail = ConfigurationManager.AppSettings("eMail")
    End Sub

    Public Shared Function CreateDataGridViewColumn(ByVal column As DataGridViewColumn, ByVal name As String, _
        ByVal headerText As String, ByVal dataPropertyName As String, ByVal width As Integer) As DataGridViewColumn

        column.Name = name
        column.HeaderText = headerText
        column.DataPropertyName = dataPropertyName
        column.Width = width

        Return column
    End Function

    ''' <summary>
    ''' Adds the rows of sql, with WHERE filter and ORDER BY sort where those are not empty, to
    ''' table. The adapter opens and closes the connection itself.
    ''' </summary>
    Public Shared Function DataFill(ByVal table As DataTable, ByVal sql As String, ByVal filter As String, ByVal sort As String) As Boolean
        If filter <> "" Then sql &= " WHERE " & filter
        If sort <> "" Then sql &= " ORDER BY " & sort

        Dim dbadapter As New OleDbDataAdapter(New OleDbCommand(sql, New OleDbConnection(DSN)))
        dbadapter.Fill(table)

        Return True
    End Function

    ''' <summary>
    ''' The first value of the first row as text, or "" where there is none.
    ''' </summary>
    Public Shared Function GetString(ByVal sql As String, ByVal filter As String, ByVal sort As String) As String
        Dim table As New DataTable

        DataFill(table, sql, filter, sort)
        If table.Rows.Count = 0 Then Return ""

        Return table.Rows(0)(0).ToString
    End Function

    ''' <summary>
    ''' Runs the statement. True when it touched a row.
    ''' </summary>
    Public Shared Function Insert_Update_Delete_Data(ByVal sql As String) As Boolean
        Dim conn As New OleDbConnection(DSN)

        Try
            conn.Open()
            Return New OleDbCommand(sql, conn).ExecuteNonQuery() > 0
        Finally
            conn.Close()
        End Try
    End Function

End Class
