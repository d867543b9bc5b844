''' <summary>
''' A DataGridView subclass that adds no members of its own.
''' </summary>
Public Class MyDataGridView
    Inherits DataGridView
End Class
