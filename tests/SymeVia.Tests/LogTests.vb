''' <summary>The alert log viewer and its filters.</summary>
Public Class LogTests

    ''' <summary>Starts the program with three log entries, written as LogAdd writes them.</summary>
    Private Shared Sub StartWithEntries()
        ' Three entries for two machines over two days: one machine twice, and the last entry on a
        ' later day than the other two.
        StartProgram()
        Forms.Main.LogAdd(New Date(2026, 3, 1, 10, 0, 0), "Alpha", "alpha.invalid", "Offline")
        Forms.Main.LogAdd(New Date(2026, 3, 1, 10, 5, 0), "Beta", "beta.invalid", "Offline")
        Forms.Main.LogAdd(New Date(2026, 3, 2, 9, 0, 0), "Alpha", "alpha.invalid", "Online")
    End Sub

    ''' <summary>Opens the log from Options, as its View Alert Log button does, for Use.</summary>
    Private Shared Sub InLog(ByVal Use As Action(Of Global.SymeVia.Log))
        ' The log handler is set up before the button that opens the log is clicked; it runs Use
        ' and then closes the log so the Options pass can finish.
        Answer("Alert Log", Sub(Window)
                                Use(Window)
                                Window.Close()
                            End Sub)
        ' The View Alert Log button sits on the MainOptions tab.
        InOptions(Function(Dialog) Dialog.MainOptions, Sub(Dialog) Dialog.ViewLog.PerformClick())
    End Sub

    <Fact>
    Public Sub OptionsAndTheLogOpenWhollyOnTheScreen()
        OnUI(Sub()
                 StartProgram()
                 Dim Placed As New List(Of Rectangle)
                 Answer("Alert Log", Sub(Window)
                                         Placed.Add(Window.Bounds)
                                         ' The log's Close button must end inside the client area,
                                         ' so it is fully visible.
                                         Assert.InRange(CType(Window, Global.SymeVia.Log).LogClose.Right, 0, Window.ClientSize.Width)
                                         Window.Close()
                                     End Sub)
                 InOptions(Function(Dialog) Dialog.MainOptions, Sub(Dialog)
                                                                    Placed.Add(Dialog.Bounds)
                                                                    Dialog.ViewLog.PerformClick()
                                                                End Sub)
                 ' Both the Options window and the log must have opened for the bounds check to
                 ' mean anything.
                 Assert.Equal(2, Placed.Count)
                 ' Each window must lie inside the primary screen's working area; the bounds are
                 ' given as the failure message.
                 Assert.All(Placed, Sub(Bounds) Assert.True(Screen.PrimaryScreen.WorkingArea.Contains(Bounds), Bounds.ToString()))
             End Sub)
    End Sub

    Private Shared Function Entries(ByVal Viewer As Global.SymeVia.Log) As String()
        ' Cell 1 holds the machine name and cell 3 the status.
        Return Viewer.DG.Rows.Cast(Of DataGridViewRow).Select(Function(Entry) CStr(Entry.Cells(1).Value) & " " & CStr(Entry.Cells(3).Value)).ToArray()
    End Function

    <Fact>
    Public Sub TheLogShowsItsEntriesFilteredByMachineAndDate()
        OnUI(Sub()
                 StartWithEntries()
                 InLog(Sub(Viewer)
                           Assert.Equal({"Alpha Offline", "Beta Offline", "Alpha Online"}, Entries(Viewer))
                           Answer("Log Filters", Sub(Window)
                                                     Dim Filters As Global.SymeVia.LogOptions = Window
                                                     ' The machine filter lists each name once, though
                                                     ' Alpha has two entries.
                                                     Assert.Equal({"Alpha", "Beta"}, Filters.MachineNameFilter.Items.Cast(Of String))
                                                     Filters.MachineNameFilter.SelectedItem = "Alpha"
                                                     ' Choosing a machine filters the log at once, while
                                                     ' the filters window is still open.
                                                     Assert.Equal({"Alpha Offline", "Alpha Online"}, Entries(Viewer))
                                                     ' The date filter is applied only after the filters
                                                     ' window closes; picking the later day leaves just
                                                     ' Alpha's Online entry.
                                                     Filters.FilterDate.SetDate(New Date(2026, 3, 2))
                                                     Window.Close()
                                                 End Sub)
                           Viewer.LogFilters.PerformClick()
                           Assert.Equal({"Alpha Online"}, Entries(Viewer))
                       End Sub)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheLogIsCleared()
        OnUI(Sub()
                 StartWithEntries()
                 InLog(Sub(Viewer)
                           Viewer.LogClear.PerformClick()
                           Assert.Empty(Entries(Viewer))
                       End Sub)
                 ' Clearing asks for confirmation first.
                 Assert.Contains("Are you sure you want reset the log?", Shown)
                 ' The stored log events are emptied as well as the grid.
                 Assert.Empty(LogEvents())
             End Sub)
    End Sub

    <Fact>
    Public Sub TheLogIsExportedToATextFile()
        ' A unique temporary path keeps separate runs from overwriting each other's export.
        Dim Export As String = Path.Combine(Path.GetTempPath(), "symevia-log-" & Guid.NewGuid().ToString("N") & ".txt")
        OnUI(Sub()
                 StartWithEntries()
                 InLog(Sub(Viewer)
                           ' ChooseFile answers the file dialog with the export path.
                           Answer("Please Select a File", ChooseFile(Export))
                           Viewer.ButtonExport.PerformClick()
                       End Sub)
             End Sub)
        ' The file is read after OnUI returns, once the log and Options have closed.
        Dim Lines As String() = File.ReadAllLines(Export)
        ' The export holds a header line plus one line for each of the three entries.
        Assert.Equal(4, Lines.Length)
        Assert.Equal("        Date          Time              MachineName           MachineAddress                             Status", Lines(0))
        ' Columns are right-aligned in fixed widths; the date shows the day and month name without
        ' the year, and the time is in 12-hour form.
        Assert.Equal("    01 March   10:00:00 AM                    Alpha            alpha.invalid                            Offline", Lines(1))
    End Sub

End Class
