Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            ' Initialize runs before the main form is assigned, so the options table exists before
            ' the form reads it.
            ConfigOpt.Initialize(IO.Path.Combine(My.Application.Info.DirectoryPath, "Color-Clicker.xml"))
            Me.MainForm = Global.Color_Clicker.ConfigForm
        End Sub

    End Class

End Namespace
