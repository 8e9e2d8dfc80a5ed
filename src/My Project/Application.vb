Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Startup makes FormPegawai the main form, the program's first window.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PelteRex.FormPegawai
        End Sub

    End Class

End Namespace
