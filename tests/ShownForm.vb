<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's FormPegawai, shown as a user sees it, against the database of tests/App.config.
''' A timer on the form's thread answers the dialogs that it opens, in order, and keeps their
''' messages; a dialog with no answer left is closed and its message kept all the same.
''' </summary>
Friend Class ShownForm
    Implements IDisposable

    Public ReadOnly Form As New FormPegawai
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly mAnswers As New Queue(Of DialogResult)
    Private WithEvents mTimer As New Timer With {.Interval = 50}

    Public Sub New()
        Form.Show()
        Application.DoEvents()
        mTimer.Start()
    End Sub

    Public Sub Click(ByVal button As Button, ByVal ParamArray answers As DialogResult())
        Array.ForEach(answers, AddressOf mAnswers.Enqueue)
        button.PerformClick()
        Application.DoEvents()
        Assert.Empty(mAnswers)
    End Sub

    ''' <summary>A click on the first cell of the grid's row.</summary>
    Public Sub ClickRow(ByVal index As Integer)
        Form.dgvPegawai.CurrentCell = Form.dgvPegawai.Rows(index).Cells(0)
        Raise(Form.dgvPegawai, "OnCellClick", New DataGridViewCellEventArgs(0, index))
    End Sub

    Public Shared Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        control.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot Form And f.Visible)
        If dialog Is Nothing Then Return

        ' Mono's message box paints its text itself, from this field.
        Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Messages.Add(If(text Is Nothing, dialog.Text, CStr(text.GetValue(dialog))))

        If mAnswers.Count = 0 Then
            dialog.Close()
        Else
            Dim answer As String = mAnswers.Dequeue().ToString
            dialog.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = answer).PerformClick()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
        Form.Dispose()
    End Sub

End Class

''' <summary>The database, through the program's own data access.</summary>
Friend Module Db

    Public Sub Exec(ByVal sql As String)
        clsBase.clsBase_Load()
        clsBase.Insert_Update_Delete_Data(sql)
    End Sub

    ''' <summary>Each row of sql as its values joined by "|", dates as yyyy-MM-dd.</summary>
    Public Function Rows(ByVal sql As String) As String()
        Dim table As New DataTable
        clsBase.DataFill(table, sql, "", "")
        Return table.Rows.Cast(Of DataRow).Select(Function(row) String.Join("|", row.ItemArray.Select( _
            Function(value) If(TypeOf value Is Date, Format(value, "yyyy-MM-dd"), value.ToString)))).ToArray
    End Function

End Module
