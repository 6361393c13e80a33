''' <summary>
''' Edits the filter settings kept in Log: on load it lists Log.FilterNameList in the machine-name
''' box, and choosing a name or date range stores it in Log, then calls UpdateLog and DrawDataGrid.
''' </summary>
Public Class LogOptions

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Close()
    End Sub

    Private Sub LogOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MachineNameFilter.Text = ""
        MachineNameFilter.Items.Clear()
        For i As Integer = 0 To Log.FilterNameList.Length - 1
            ' Entries that are Nothing or empty strings are skipped.
            If Not (Log.FilterNameList(i) = Nothing) Then
                MachineNameFilter.Items.Add(Log.FilterNameList(i))
            End If
        Next
    End Sub

    Private Sub MachineNameFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MachineNameFilter.SelectedIndexChanged
        ' The filter is stored before UpdateLog runs so the refresh sees it.
        Log.FilterName = MachineNameFilter.Text
        Log.UpdateLog()
        Log.DrawDataGrid()
    End Sub

    Private Sub FilterDate_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles FilterDate.DateChanged
        ' A single clicked day gives equal start and end.
        Log.FilterDateStart = FilterDate.SelectionRange.Start
        Log.FilterDateEnd = FilterDate.SelectionRange.End
        Log.UpdateLog()
        Log.DrawDataGrid()
    End Sub
End Class
