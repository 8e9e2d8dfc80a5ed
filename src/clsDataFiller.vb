Public Class clsDataFiller

    'FormPegawai creates it with its DSN; it keeps nothing, since nothing reads it back.
    Public Sub New(ByVal dsn As String)
    End Sub

End Class
