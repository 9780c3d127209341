Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Opens the card window for the signed-in user; the OS user name stands in for the larger
        ''' program's sign-in. The argument /query opens it for lookup only.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Dim form As New 储值卡充值
            form.userName = Environment.UserName
            form.bCZ = Not CommandLineArgs.Contains("/query")
            Me.MainForm = form
        End Sub

    End Class

End Namespace
