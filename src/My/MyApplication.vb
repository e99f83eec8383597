Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Supplies envForm's default instance as the form the application opens at startup.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.env.envForm
        End Sub
    End Class
End Namespace
