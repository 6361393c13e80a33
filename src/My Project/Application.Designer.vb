Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The running window is Main's default instance, the one that Options, Log, OptionsColors
        ''' and Add reach through Main.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SymeVia.Main
        End Sub

    End Class

End Namespace
