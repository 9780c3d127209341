Namespace Global.myDataGrid

    ''' <summary>
    ''' The form's grid: a DataGrid under its own name.
    ''' </summary>
    Public Class myDataGrid
        Inherits DataGrid
    End Class

End Namespace
