''' <summary>
''' A grid column whose cells hold dates and show them in the column's DefaultCellStyle.Format.
''' It has no editing control: the grids that use it are read-only.
''' </summary>
Public Class DataGridViewCalendarColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New DataGridViewTextBoxCell)
        ValueType = GetType(Date)
    End Sub

End Class
