' Stand-in for System.Data.OleDb, which Mono does not implement ("OleDb is not implemented").
' It holds only the members that the program calls, and hands each call on to Mono's
' System.Data.Odbc, with the connection string less its Provider= part. The project compiles it
' in only where the OS is not Windows; a type in the program's own sources wins over the one of
' the same name in System.Data.

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Inner As Odbc.OdbcConnection

        Public Sub New(ByVal connectionString As String)
            Inner = New Odbc.OdbcConnection(Text.RegularExpressions.Regex.Replace(connectionString, _
                "Provider=[^;]*;?", "", Text.RegularExpressions.RegexOptions.IgnoreCase))
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Inner As Odbc.OdbcCommand

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Inner = New Odbc.OdbcCommand(commandText, connection.Inner)
        End Sub

        Public Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(ByVal value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        ' ODBC, like OLE DB, matches parameters to "?" by position.
        Public ReadOnly Property Parameters As Odbc.OdbcParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly mOdbc As Odbc.OdbcDataAdapter

        Public Sub New(ByVal selectCommand As OleDbCommand)
            mOdbc = New Odbc.OdbcDataAdapter(selectCommand.Inner)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return mOdbc.Fill(dataTable)
        End Function
    End Class

End Namespace
