Public Class clsDataFiller

    Private ReadOnly mDSN As String

    Public Sub New(ByVal dsn As String)
        mDSN = dsn
    End Sub

End Class
