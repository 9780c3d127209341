Namespace Global.myContrl

    ''' <summary>
    ''' A text column whose cells, with rowbSelect True, select their whole row on a click instead of
    ''' opening the edit box.
    ''' </summary>
    Public Class DataGridColumnTextBox
        Inherits DataGridTextBoxColumn

        Public rowbSelect As Boolean

        Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
            If rowbSelect Then
                DataGridTableStyle.DataGrid.Select(rowNum)
            Else
                MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
            End If
        End Sub
    End Class

End Namespace
