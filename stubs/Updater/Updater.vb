' Stand-in for "SymeVia Monitor Update.exe", the maker's updater that UpdateInstall starts with the
' arguments "<version> program". It installs nothing: it records the version it was asked to
' install in update-requested.txt beside itself and exits.
Module Updater

    Sub Main(ByVal args As String())
        If args.Length > 0 Then
            IO.File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "update-requested.txt", args(0))
        End If
    End Sub

End Module
