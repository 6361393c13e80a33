''' <summary>
''' Shows the shared color table in a grid, lets the three numeric columns be edited, and writes
''' each edit back to the machines XML file. Load binds the grid to Main.ColorTable, then
''' DrawDataGrid sets the layout and paints each row's swatch from Main.GetColor of its first cell.
''' Every value change runs a range check, then SaveChanges, then a redraw, so the swatches follow
''' the edited values.
''' </summary>
Public Class OptionsColors

    Private Sub ColorDataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ColorDataGrid.CellContentClick

    End Sub

    Private Sub OptionsColors_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ColorDataGrid.DataSource = Main.ColorTable
        ColorDataGrid.DefaultCellStyle.Padding = New Padding(0, -3, 0, -3) 'Mono draws no text taller than its cell; .NET takes a negative padding as 0
        DrawDataGrid()
    End Sub

    Sub DrawDataGrid()
        Dim C As Integer

        ColorDataGrid.GridColor = Color.Gray

        ' Columns are addressed by position, so the column order of Main.ColorTable decides which
        ' one gets each width and alignment; column 4 only shows a swatch.
        ColorDataGrid.Columns(0).Width = 160
        ColorDataGrid.Columns(0).ReadOnly = True
        ColorDataGrid.Columns(1).Width = 30
        ColorDataGrid.Columns(2).Width = 30
        ColorDataGrid.Columns(3).Width = 30

        ColorDataGrid.Columns(4).Width = 100 : ColorDataGrid.Columns(4).ReadOnly = True

        ColorDataGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ColorDataGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ColorDataGrid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        For C = 0 To ColorDataGrid.RowCount - 1
            ColorDataGrid.Rows(C).Height = 18
            ColorDataGrid.Rows(C).DefaultCellStyle.ForeColor = Color.Yellow
        Next
        ' The first row is white, set after the loop that makes the others yellow.
        ColorDataGrid.Rows(0).DefaultCellStyle.ForeColor = Color.White

        Dim RowColor As DataGridViewCellStyle

        For Each Row As DataGridViewRow In ColorDataGrid.Rows
            ' A fresh style for each row keeps one row's swatch color from being shared with the
            ' other rows.
            RowColor = New DataGridViewCellStyle
            RowColor.BackColor = Main.GetColor(Row.Cells(0).Value)
            Row.Cells(4).Style = RowColor
        Next

    End Sub

    Private Sub SaveChanges()
        'save xml
        Dim ColorPath As String

        Dim document As System.Xml.XmlDocument = New System.Xml.XmlDocument
        ' The whole file is loaded and saved on each edit, rewriting every matching color, not
        ' only the changed one.
        document.Load(Main.machinesXMLPath)

        For Each cRow As DataRow In Main.ColorTable.Rows
            ' Selects the color element whose colorname child equals the row's Name; a row with no
            ' such element leaves the file unchanged.
            ColorPath = "/clients/color[colorname='" & cRow("Name") & "']"

            Dim ColorNode As System.Xml.XmlNode = document.SelectSingleNode(ColorPath)

            If Not ColorNode Is Nothing Then
                Dim xRed As System.Xml.XmlNode = document.SelectSingleNode(ColorPath & "/colorred")
                ' Str puts a space before a non-negative number, so 200 is written as " 200".
                xRed.InnerText = Str(cRow("Red"))

                Dim xGreen As System.Xml.XmlNode = document.SelectSingleNode(ColorPath & "/colorgreen")
                xGreen.InnerText = Str(cRow("Green"))

                Dim xBlue As System.Xml.XmlNode = document.SelectSingleNode(ColorPath & "/colorblue")
                xBlue.InnerText = Str(cRow("Blue"))
            End If
        Next


        document.Save(Main.machinesXMLPath)
        ' end save xml
    End Sub

    Private Sub ColorDataGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ColorDataGrid.CellValueChanged
        Try
            ' A value of 300 is reset to 0, which raises this handler again; that pass sees 0,
            ' saves it and redraws. A value that cannot be compared with a number throws into the
            ' outer Catch, which also resets it to 0.
            If ColorDataGrid.CurrentCell.Value > 255 Or ColorDataGrid.CurrentCell.Value < 0 Then
                ColorDataGrid.CurrentCell.Value = 0
                MessageBox.Show("Error: RGB color values must be between 0 and 255")
            Else
                ' A save that fails keeps the valid edit and tells why, apart from the range check.
                Try
                    SaveChanges()
                Catch SaveEx As Exception
                    MessageBox.Show("Error: the colors could not be saved. " & SaveEx.Message)
                End Try
            End If

            ' Runs after a failed save as well, so the swatch shows the edited value.
            DrawDataGrid()
        Catch ex As Exception
            ColorDataGrid.CurrentCell.Value = 0
            MessageBox.Show("Error: RGB color values must be between 0 and 255")
        End Try
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Close()
    End Sub
End Class
