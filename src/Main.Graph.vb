' Renders the latency history of the host selected in the grid as bitmaps for an on-screen panel
' and for a web status image. The host's samples are pulled from AvgTable into three arrays of
' current, average and deviation values, placed so the newest sits at the right end. Each output
' draws them onto a work bitmap, one or more columns per sample, and scales that bitmap to its
' target size. Threshold lines from AlertTable, average lines and scale labels are then added at
' that size. The call changes form state: it replaces GraphPanelBMP and WebMonitorBMP, sets the
' PingTableRow and AlertTableRow fields, writes ThresholdInt into AlertTable and changes the sort
' of its default view.
Imports System.Data.OleDb
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.ServiceProcess

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the selected host's latency history onto the screen panel, the web status bitmap, or
    ''' both. The screen image goes to GraphPanelBMP and the web image to WebMonitorBMP. Both stay
    ''' alive after this call, until the next call replaces and releases them.
    ''' </summary>
    Private Sub DrawGraph()

        ' A graph is drawn only when the current grid row's index is above 0 and at least one of
        ' the two outputs is on. The grid row index is also used as the PingTable row index, so
        ' the grid and PingTable must list hosts in the same order.
        If DG.CurrentRow.Index > 0 And (ShowGraph Or WebMonitorGraph) Then

            ' Everything below runs inside one Try whose Catch is empty. An exception anywhere,
            ' such as a bad array index or an unconvertible cell, ends the call quietly, and the
            ' stored bitmaps are left as they stand at that point.
            Try

                GraphPanel.Visible = True
                GraphPanel.BackColor = GetColor("normalrow")

                ' PingTableRow is a form-level field, not a local, so the selected host row stays
                ' set after this call. Its Name is the key used to pick samples from AvgTable and
                ' alerts from AlertTable.
                PingTableRow = PingTable.Rows(DG.CurrentRow.Index)

                ' Max is the top of the vertical scale. It starts at 1, so the many Height / Max
                ' divisions below never divide by zero. Only real Curr values raise it; Avg and
                ' AvgDeviation never do.
                Dim Max As Integer = 1
                ' Available is the number of rows this host has in AvgTable, found by the first
                ' pass. Samples counts the matching rows seen so far in the second pass, and
                ' CurrSum counts those with a real Curr reading.
                Dim Samples As Integer = 0
                Dim CurrSum As Integer = 0
                Dim Available As Integer = 0

                'Calculate the sample period
                Dim PeriodSamples As Integer = AvgSamplesMax * (1000 / PingInterval)

                'Reset period sample data
                Dim PeriodCurr(PeriodSamples) As Integer
                ' Each array has PeriodSamples + 1 slots, indices 0 to PeriodSamples, because a VB
                ' array bound is the last index. PeriodSamples is AvgSamplesMax * (1000 /
                ' PingInterval); for example, 60 and 500 give 120. All slots start at 0, and slots
                ' that no row fills keep 0, so they are drawn as zero readings rather than offline
                ' ones.
                Dim PeriodAvg(PeriodSamples) As Integer
                Dim PeriodAvgDev(PeriodSamples) As Integer

                ' These start as running totals and are turned into averages over CurrSum after
                ' the second pass.
                Dim AvgSum As Integer = 0
                Dim AvgDevSum As Integer = 0

                'Find totals for sample period
                For Each AvgTableRow As DataRow In AvgTable.DefaultView.Table.Rows
                    ' The first pass only counts this host's rows. DefaultView.Table is AvgTable
                    ' itself, so rows come in storage order, not in any sort set on the view.
                    If AvgTableRow("Name") = PingTableRow("Name") Then
                        Available += 1
                    End If
                Next

                ' The second pass copies each matching row into slot PeriodSamples - Available +
                ' Samples - 1, so the host's rows land right-aligned in table order and the last
                ' one ends in slot PeriodSamples - 1. With PeriodSamples 120 and Available 3, the
                ' rows go to slots 117, 118 and 119, and slots 0 to 116 stay 0. When Available
                ' exceeds PeriodSamples, the first index is negative and the outer Catch ends the
                ' call.
                For Each AvgTableRow As DataRow In AvgTable.DefaultView.Table.Rows

                    If AvgTableRow("Name") = PingTableRow("Name") Then

                        Samples += 1

                        ' 999999 marks a sample with no reading. It is copied as is, so the draw
                        ' loops paint that column in the offline color. Only real readings raise
                        ' Max and feed the totals.
                        If AvgTableRow("Curr") <> 999999 Then

                            PeriodCurr(PeriodSamples - Available + Samples - 1) = AvgTableRow("Curr")

                            If AvgTableRow("Curr") > Max Then
                                Max = AvgTableRow("Curr")
                            End If

                            ' Avg and AvgDeviation are summed only for rows whose Curr is real, so
                            ' CurrSum is the matching divisor.
                            AvgSum += AvgTableRow("Avg")
                            AvgDevSum += AvgTableRow("AvgDeviation")
                            CurrSum += 1

                        Else
                            PeriodCurr(PeriodSamples - Available + Samples - 1) = 999999
                        End If

                        ' Avg and AvgDeviation are stored independently of Curr, so a row can have
                        ' a real Curr and a 999999 Avg, or the other way round.
                        If AvgTableRow("Avg") <> 999999 Then
                            PeriodAvg(PeriodSamples - Available + Samples - 1) = AvgTableRow("Avg")
                        Else
                            PeriodAvg(PeriodSamples - Available + Samples - 1) = 999999
                        End If

                        If AvgTableRow("AvgDeviation") <> 999999 Then
                            PeriodAvgDev(PeriodSamples - Available + Samples - 1) = AvgTableRow("AvgDeviation")
                        Else
                            PeriodAvgDev(PeriodSamples - Available + Samples - 1) = 999999
                        End If

                    End If

                Next

                ' Integer assignment rounds half to even. With Avg values 20 and 31, (20 + 31) / 2 =
                ' 25.5, which becomes 26. With no real readings (CurrSum = 0), both averages
                ' become 0.
                If AvgSum <> 0 And CurrSum <> 0 Then
                    AvgSum = AvgSum / CurrSum
                Else
                    AvgSum = 0
                End If

                ' The deviation total follows the same rule with the same CurrSum divisor.
                If AvgDevSum <> 0 And CurrSum <> 0 Then
                    AvgDevSum = AvgDevSum / CurrSum
                Else
                    AvgDevSum = 0
                End If

                ' Screen output. Samples are drawn on a work bitmap at least PeriodSamples wide,
                ' which is then scaled into GraphPanelBMP at panel size.
                If ShowGraph = True Then

                    Dim bmp As Bitmap

                    ' A panel with zero width or height gets a 1 by 1 work bitmap, since Bitmap
                    ' rejects zero sizes. Otherwise the width is the larger of PeriodSamples and
                    ' the panel width. With 600 samples and a 300 pixel panel, the work bitmap is
                    ' 600 wide and is halved when scaled.
                    If GraphPanel.Height > 0 And GraphPanel.Width > 0 Then

                        If PeriodSamples > GraphPanel.Width Then
                            bmp = New Bitmap(PeriodSamples, GraphPanel.Height)
                        Else
                            bmp = New Bitmap(GraphPanel.Width, GraphPanel.Height)
                        End If

                    Else
                        bmp = New Bitmap(1, 1)
                    End If

                    Dim GraphArea As Graphics = Graphics.FromImage(bmp)

                    'r1 g1 b1 = Graph Color

                    Dim r1 As Integer = 0
                    Dim g1 As Integer = 0
                    Dim b1 As Integer = 0

                    ' Each of these three scans keeps the last ColorTable row with the given name.
                    ' With no such row, the components stay 0, which is black.
                    For Each ColorTableRow As DataRow In ColorTable.Rows
                        If ColorTableRow("Name") = "graphcolor" Then
                            r1 = ColorTableRow("Red")
                            g1 = ColorTableRow("Green")
                            b1 = ColorTableRow("Blue")
                        End If
                    Next

                    'r2 g2 b2 = Gradient Color
                    Dim r2 As Integer = 0
                    Dim g2 As Integer = 0
                    Dim b2 As Integer = 0

                    For Each ColorTableRow As DataRow In ColorTable.Rows
                        If ColorTableRow("Name") = "graphcolor2" Then
                            r2 = ColorTableRow("Red")
                            g2 = ColorTableRow("Green")
                            b2 = ColorTableRow("Blue")
                        End If
                    Next

                    'r3 g3 b3 = Offline Color
                    Dim r3 As Integer = 0
                    Dim g3 As Integer = 0
                    Dim b3 As Integer = 0

                    For Each ColorTableRow As DataRow In ColorTable.Rows
                        If ColorTableRow("Name") = "offlinerow" Then
                            r3 = ColorTableRow("Red")
                            g3 = ColorTableRow("Green")
                            b3 = ColorTableRow("Blue")
                        End If
                    Next

                    ' LineColor is later reused for threshold, average and label drawing by
                    ' changing its Color. OfflineColor draws the 999999 samples.
                    Dim LineColor As New Pen(Color.FromArgb(r1, g1, b1), 1)
                    Dim OfflineColor As New Pen(Color.FromArgb(r3, g3, b3), 1)

                    Dim BrushColor As New SolidBrush(Color.Black)
                    ' The whole work bitmap is filled black before any sample is drawn.
                    GraphArea.FillRectangle(BrushColor, 0, 0, bmp.Width, bmp.Height)

                    Dim SampleIndex As Integer

                    ' The bar pass runs for "Bar" and "Bar and Line". It walks the columns right
                    ' to left, newest first.
                    If GraphType = "Bar" Or GraphType = "Bar and Line" Then

                        'Draw loop for Bar graphs
                        For i As Integer = bmp.Width - 1 To 0 Step -1

                            ' Maps column i to a sample. Because the bitmap is at least
                            ' PeriodSamples wide, the ratio is at most 1 and the index stays below
                            ' PeriodSamples. With 120 samples on 300 columns, column 299 gives
                            ' Int(119.6) = 119 and column 0 gives 0, so each sample spans two or
                            ' three columns.
                            SampleIndex = Int(PeriodSamples / bmp.Width * i)

                            If PeriodCurr(SampleIndex) = 999999 Then

                                ' For an offline sample, Height / Max * Max equals Height, so c is
                                ' 0 and the offline column runs the full height of the bitmap.
                                Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                GraphArea.DrawLine(OfflineColor, PointA, PointB)
                            Else

                                ' Each column has its own Try. A failure is shown only in Devmode,
                                ' and the loop goes on to the next column.
                                Try

                                    ' c is the top of the bar, with y growing downward. With
                                    ' Height 100, Max 250 and a reading of 50, c = 100 - 0.4 * 50
                                    ' = 80, so the bar covers y 80 to 100. A reading equal to Max
                                    ' reaches y 0.
                                    Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodCurr(SampleIndex))

                                    ' A zero reading gives c = Height, which would make both
                                    ' gradient points equal, and LinearGradientBrush cannot build
                                    ' a gradient between two equal points. Moving c one pixel
                                    ' further keeps the points apart, and the short line then lies
                                    ' below the last pixel row.
                                    If c = bmp.Height Then
                                        c = bmp.Height + 1
                                    End If

                                    Dim PointA As New Point(i, bmp.Height)
                                    Dim PointB As New Point(i, c)

                                    ' The gradient runs from graphcolor at the bar's foot to
                                    ' graphcolor2 at its top, so each bar's gradient is stretched
                                    ' over that bar's own height rather than the full bitmap.
                                    Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(PointA, PointB, Color.FromArgb(r1, g1, b1), Color.FromArgb(r2, g2, b2))

                                    'Change the LinearGradientBrush's WrapMode to
                                    'repeat gradient by flipping.
                                    brush.WrapMode = Drawing2D.WrapMode.TileFlipX

                                    ' The brush and pen are built per column because the gradient
                                    ' endpoints differ for every bar.
                                    Dim pen As New Pen(brush, 1)

                                    pen.StartCap = Drawing2D.LineCap.Round
                                    pen.EndCap = Drawing2D.LineCap.Round

                                    GraphArea.DrawLine(pen, PointA, PointB)

                                    'Dispose of the pen and brush objects.
                                    pen.Dispose()
                                    brush.Dispose()

                                Catch ex As Exception
                                    If Devmode Then
                                        MessageBox.Show(Err.GetException.Message)
                                    End If
                                End Try
                            End If

                        Next

                    End If

                    ' The line pass steps one sample at a time instead of one column, and joins
                    ' each sample's point to the previous one on its right.
                    If GraphType = "Line" Or GraphType = "Bar and Line" Then


                        ' LastY seeds the right end of the first segment from the newest slot.
                        ' Int(PeriodSamples / Width * Width) - 1 comes to PeriodSamples - 1 when
                        ' the product is exact.
                        Dim LastY As Integer = bmp.Height - (bmp.Height / Max * PeriodCurr(Int(PeriodSamples / bmp.Width * bmp.Width) - 1))

                        ' The pen width comes from GraphLineThickness. AliceBlue is replaced at
                        ' once by the graphline color.
                        Dim linepen As New Pen(Color.AliceBlue, GraphLineThickness)
                        linepen.Color = GetColor("graphline")

                        'Draw loop for Smoothed line graph
                        For i As Double = bmp.Width - 1 To 0 Step -(bmp.Width / PeriodSamples)

                            ' The loop variable is a Double stepping by Width / PeriodSamples.
                            ' With 300 columns and 120 samples, i goes 299, 296.5, 294 and so on,
                            ' about one value per sample, and each maps to the sample under that
                            ' column.
                            SampleIndex = Int(PeriodSamples / bmp.Width * i)

                            ' An offline sample draws a full-height offline column and leaves
                            ' LastY alone, so the next real sample to its left joins the last real
                            ' point on its right, bridging the gap.
                            If PeriodCurr(SampleIndex) = 999999 Then

                                Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                GraphArea.DrawLine(OfflineColor, PointA, PointB)
                            Else

                                Try

                                    Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodCurr(SampleIndex))

                                    ' Each segment runs from one step to the right at LastY to
                                    ' column i at c + 1, one pixel below the bar top used by the
                                    ' bar pass. New Point takes Integers, so the Double x values
                                    ' are rounded.
                                    Dim PointA As New Point(i + bmp.Width / PeriodSamples, LastY)
                                    Dim PointB As New Point(i, c + 1)

                                    ' Once set, these modes stay on GraphArea, so every later draw
                                    ' on the work bitmap, offline columns and moving-average
                                    ' passes included, is antialiased. The bar pass ran earlier
                                    ' and is not.
                                    GraphArea.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                    GraphArea.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

                                    GraphArea.DrawLine(linepen, PointA, PointB)

                                    ' Keeping c + 1 chains the segments into one continuous
                                    ' polyline.
                                    LastY = c + 1

                                Catch ex As Exception
                                    If Devmode Then
                                        MessageBox.Show(Err.GetException.Message)
                                    End If
                                End Try

                            End If

                        Next

                    End If

                    ' The moving-average line of the Avg column uses the same stepping and
                    ' chaining as the Curr line. It is drawn on the same scale, with Max taken
                    ' from Curr only.
                    If GraphMachineMovingAverage Then

                        Dim LastY As Integer = bmp.Height - (bmp.Height / Max * PeriodAvg(Int(PeriodSamples / bmp.Width * bmp.Width) - 1))

                        Dim avgpen As New Pen(Color.AliceBlue, GraphLineThickness)
                        avgpen.Color = GetColor("graphmachineaverageline")

                        'Draw loop for machine moving average
                        For i As Double = bmp.Width - 1 To 0 Step -(bmp.Width / PeriodSamples)

                            SampleIndex = Int(PeriodSamples / bmp.Width * i)

                            ' Here a 999999 in PeriodAvg, not PeriodCurr, selects the offline
                            ' column, so this pass can mark a sample offline that the Curr passes
                            ' drew as real.
                            If PeriodAvg(SampleIndex) = 999999 Then

                                Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                GraphArea.DrawLine(OfflineColor, PointA, PointB)
                            Else

                                Try

                                    Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodAvg(SampleIndex))

                                    Dim PointA As New Point(i + bmp.Width / PeriodSamples, LastY)
                                    Dim PointB As New Point(i, c + 1)

                                    GraphArea.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                    GraphArea.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

                                    GraphArea.DrawLine(avgpen, PointA, PointB)

                                    LastY = c + 1

                                Catch ex As Exception
                                    If Devmode Then
                                        MessageBox.Show(Err.GetException.Message)
                                    End If
                                End Try

                            End If

                        Next

                    End If

                    ' The same pass is run for AvgDeviation in the graphdeviationaverageline
                    ' color. A 999999 deviation is drawn as an offline column.
                    If GraphDeviationMovingAverage Then

                        Dim LastY As Integer = bmp.Height - (bmp.Height / Max * PeriodAvgDev(Int(PeriodSamples / bmp.Width * bmp.Width) - 1))

                        Dim avg2pen As New Pen(Color.AliceBlue, GraphLineThickness)
                        avg2pen.Color = GetColor("graphdeviationaverageline")

                        'Draw loop for deviation moving average
                        For i As Double = bmp.Width - 1 To 0 Step -(bmp.Width / PeriodSamples)

                            SampleIndex = Int(PeriodSamples / bmp.Width * i)

                            If PeriodAvgDev(SampleIndex) = 999999 Then

                                Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                GraphArea.DrawLine(OfflineColor, PointA, PointB)
                            Else

                                Try

                                    Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodAvgDev(SampleIndex))

                                    Dim PointA As New Point(i + bmp.Width / PeriodSamples, LastY)
                                    Dim PointB As New Point(i, c + 1)

                                    GraphArea.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                    GraphArea.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

                                    GraphArea.DrawLine(avg2pen, PointA, PointB)

                                    LastY = c + 1
                                Catch ex As Exception
                                    If Devmode Then
                                        MessageBox.Show(Err.GetException.Message)
                                    End If
                                End Try

                            End If

                        Next

                    End If

                    ' Thresholds and text go onto GraphPanelBMP after the scale-down, so labels and
                    ' one-pixel lines are drawn at panel size rather than stretched with the
                    ' samples. The previous image is released first.
                    If GraphPanelBMP IsNot Nothing Then GraphPanelBMP.Dispose()
                    If GraphPanel.Height > 0 And GraphPanel.Width > 0 Then
                        GraphPanelBMP = New Bitmap(GraphPanel.Width, GraphPanel.Height)
                    Else
                        GraphPanelBMP = New Bitmap(1, 1)
                    End If

                    Dim GraphArea2 As Graphics = Graphics.FromImage(GraphPanelBMP)
                    ' DrawImage scales the work bitmap to panel size. With 600 columns in a 300
                    ' pixel panel, two columns fold into one.
                    GraphArea2.DrawImage(bmp, 0, 0, GraphPanelBMP.Width, GraphPanelBMP.Height)

                    ' Threshold lines are drawn only when GraphLatencyLimits is on. They come from
                    ' this host's alert rows whose Type is latency and whose Action is visual.
                    If GraphLatencyLimits = True Then

                        Dim ThresholdCount As Integer = 0
                        Dim AlertCount As Integer = 0

                        ' ThresholdCount is the number of such rows, counted from row index 1
                        ' onward. It is the total passed to GetGradientColor below.
                        For i As Integer = 1 To AlertTable.Rows.Count - 1

                            AlertTableRow = AlertTable.Rows(i)

                            If AlertTableRow("Name") = PingTableRow("Name") And AlertTableRow("Type") = "latency" And AlertTableRow("Action") = "visual" Then
                                ThresholdCount += 1
                            End If

                        Next

                        For i As Integer = 1 To AlertTable.Rows.Count - 1

                            AlertTableRow = AlertTable.Rows(i)

                            ' Every AlertTable row gets ThresholdInt = Int(Threshold), which gives
                            ' the view a numeric column to sort on. This writes into the shared
                            ' AlertTable. A Threshold that does not convert throws, and the outer
                            ' Catch ends the call.
                            AlertTableRow("ThresholdInt") = Int(AlertTableRow("Threshold"))

                        Next

                        With AlertTable.DefaultView

                            ' Setting Sort on AlertTable.DefaultView changes that view for all
                            ' code that reads it, not only for this loop. Here it puts the
                            ' thresholds lowest first.
                            .Sort = "ThresholdInt"

                            For i As Integer = 0 To .Count - 1

                                Dim AlertRowView As DataRowView = .Item(i)

                                If AlertRowView("Name") = PingTableRow("Name") And AlertRowView("Type") = "latency" And AlertRowView("Action") = "visual" Then

                                    ' AlertCount is this line's rank in ascending threshold order,
                                    ' so GetGradientColor receives both the rank and the total.
                                    AlertCount += 1

                                    ' Only thresholds below Max are drawn, because a higher one
                                    ' would sit above the top of the image. With Height 100, Max
                                    ' 250 and Threshold 200, the line is at y = 100 - 0.4 * 200 =
                                    ' 20.
                                    If Max > AlertRowView("Threshold") Then

                                        LineColor.Color = GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), ThresholdCount, AlertCount)

                                        Dim PointA As New Point(0, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AlertRowView("Threshold")))
                                        Dim PointB As New Point(GraphPanelBMP.Width, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AlertRowView("Threshold")))

                                        GraphArea2.DrawLine(LineColor, PointA, PointB)

                                        ' Str puts a leading space before a positive number, so
                                        ' 200 is labelled " 200ms". The label sits 13 pixels above
                                        ' its line and 50 pixels in from the right edge.
                                        GraphArea2.DrawString(Str(AlertRowView("Threshold")) & "ms", New Font("Segoe UI", 8), LineColor.Brush, GraphPanelBMP.Width - 50, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AlertRowView("Threshold")) - 13)

                                    End If


                                End If

                            Next

                        End With

                    End If

                    ' The machine average line sits at AvgSum, the mean of Avg over real readings,
                    ' and is drawn only while it is below Max. With AvgSum 26, the label reads
                    ' "Avg 26ms".
                    If GraphMachineAverage = True Then

                        If Max > AvgSum Then

                            LineColor.Color = GetColor("graphmachineaverageline")

                            Dim PointA As New Point(0, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AvgSum))
                            Dim PointB As New Point(GraphPanelBMP.Width, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AvgSum))

                            GraphArea2.DrawLine(LineColor, PointA, PointB)

                            GraphArea2.DrawString("Avg" & Str(AvgSum) & "ms", New Font("Segoe UI", 8), LineColor.Brush, GraphPanelBMP.Width - 60, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AvgSum) - 13)

                        End If

                    End If

                    ' The deviation average is drawn the same way, labelled like "DevAvg 4ms" and
                    ' placed 65 pixels in from the right.
                    If GraphDeviationAverage = True Then

                        If Max > AvgDevSum Then

                            LineColor.Color = GetColor("graphdeviationaverageline")

                            Dim PointA As New Point(0, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AvgDevSum))
                            Dim PointB As New Point(GraphPanelBMP.Width, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AvgDevSum))

                            GraphArea2.DrawLine(LineColor, PointA, PointB)

                            GraphArea2.DrawString("DevAvg" & Str(AvgDevSum) & "ms", New Font("Segoe UI", 8), LineColor.Brush, GraphPanelBMP.Width - 65, GraphPanelBMP.Height - ((GraphPanelBMP.Height / Max) * AvgDevSum) - 13)

                        End If

                    End If

                    ' The scale labels put Max at the top-left corner and 0 at the bottom, 13
                    ' pixels up so the text fits. Both use the normaltext color on the reused pen.
                    LineColor.Color = GetColor("normaltext")

                    GraphArea2.DrawString(Str(Max) & "ms", New Font("Segoe UI", 8), LineColor.Brush, 0, 0)
                    GraphArea2.DrawString("0ms", New Font("Segoe UI", 8), LineColor.Brush, 0, GraphPanelBMP.Height - 13)

                    ' Invalidate only queues a repaint of the panel. GraphPanelBMP is kept for it, while
                    ' bmp and both Graphics are no longer needed.
                    GraphPanel.Invalidate()

                    GraphArea2.Dispose()
                    GraphArea.Dispose()
                    bmp.Dispose()

                End If

                ' Web output builds the same picture at WebMonitorWidth by WebMonitorGraphHeight,
                ' with two differences from the screen path. The bar pass runs for every
                ' GraphType, and threshold lines are drawn whether or not GraphLatencyLimits is
                ' on. There is no zero-size guard, so a zero width or height throws from Bitmap
                ' and the outer Catch ends the call.
                If WebMonitorGraph Then

                    Dim bmp As Bitmap

                    ' The width is the larger of PeriodSamples and WebMonitorWidth, as on screen,
                    ' so each sample gets at least one column before scaling.
                    If PeriodSamples > WebMonitorWidth Then
                        bmp = New Bitmap(PeriodSamples, WebMonitorGraphHeight)
                    Else
                        bmp = New Bitmap(WebMonitorWidth, WebMonitorGraphHeight)
                    End If

                    Dim GraphArea As Graphics = Graphics.FromImage(bmp)

                    'r1 g1 b1 = Graph Color

                    Dim r1 As Integer = 0
                    Dim g1 As Integer = 0
                    Dim b1 As Integer = 0

                    ' These are the same three color lookups as the screen path: the last matching
                    ' ColorTable row wins, and a missing name leaves black.
                    For Each ColorTableRow As DataRow In ColorTable.Rows
                        If ColorTableRow("Name") = "graphcolor" Then
                            r1 = ColorTableRow("Red")
                            g1 = ColorTableRow("Green")
                            b1 = ColorTableRow("Blue")
                        End If
                    Next

                    'r2 g2 b2 = Gradient Color
                    Dim r2 As Integer = 0
                    Dim g2 As Integer = 0
                    Dim b2 As Integer = 0

                    For Each ColorTableRow As DataRow In ColorTable.Rows
                        If ColorTableRow("Name") = "graphcolor2" Then
                            r2 = ColorTableRow("Red")
                            g2 = ColorTableRow("Green")
                            b2 = ColorTableRow("Blue")
                        End If
                    Next

                    'r3 g3 b3 = Offline Color
                    Dim r3 As Integer = 0
                    Dim g3 As Integer = 0
                    Dim b3 As Integer = 0

                    For Each ColorTableRow As DataRow In ColorTable.Rows
                        If ColorTableRow("Name") = "offlinerow" Then
                            r3 = ColorTableRow("Red")
                            g3 = ColorTableRow("Green")
                            b3 = ColorTableRow("Blue")
                        End If
                    Next

                    Dim LineColor As New Pen(Color.FromArgb(r1, g1, b1), 1)
                    Dim OfflineColor As New Pen(Color.FromArgb(r3, g3, b3), 1)

                    Dim BrushColor As New SolidBrush(Color.Black)
                    GraphArea.FillRectangle(BrushColor, 0, 0, bmp.Width, bmp.Height)

                    Dim SampleIndex As Integer

                    'Draw loop for Bar graphs
                    For i As Integer = bmp.Width - 1 To 0 Step -1

                        ' Columns map to samples as on screen, but this bar pass is not gated by
                        ' GraphType.
                        SampleIndex = Int(PeriodSamples / bmp.Width * i)

                        If PeriodCurr(SampleIndex) = 999999 Then

                            Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                            Dim PointA As New Point(i, bmp.Height)
                            Dim PointB As New Point(i, c)

                            GraphArea.DrawLine(OfflineColor, PointA, PointB)
                        Else

                            Try

                                ' The bar top is computed as on screen, with a zero reading pushed
                                ' one pixel past the bottom so the gradient points differ.
                                Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodCurr(SampleIndex))

                                If c = bmp.Height Then
                                    c = bmp.Height + 1
                                End If

                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(PointA, PointB, Color.FromArgb(r1, g1, b1), Color.FromArgb(r2, g2, b2))

                                'Change the LinearGradientBrush's WrapMode to
                                'repeat gradient by flipping.
                                brush.WrapMode = Drawing2D.WrapMode.TileFlipX

                                Dim pen As New Pen(brush, 1)

                                pen.StartCap = Drawing2D.LineCap.Round
                                pen.EndCap = Drawing2D.LineCap.Round

                                GraphArea.DrawLine(pen, PointA, PointB)

                                'Dispose of the pen and brush objects.
                                pen.Dispose()
                                brush.Dispose()

                            Catch ex As Exception
                                If Devmode Then
                                    MessageBox.Show(Err.GetException.Message)
                                End If
                            End Try
                        End If

                    Next

                    ' The line pass uses the same stepping, offline handling and chaining through
                    ' LastY as the screen version.
                    If GraphType = "Line" Or GraphType = "Bar and Line" Then


                        Dim LastY As Integer = bmp.Height - (bmp.Height / Max * PeriodCurr(Int(PeriodSamples / bmp.Width * bmp.Width) - 1))

                        Dim linepen As New Pen(Color.AliceBlue, GraphLineThickness)
                        linepen.Color = GetColor("graphline")

                        'Draw loop for Smoothed line graph
                        For i As Double = bmp.Width - 1 To 0 Step -(bmp.Width / PeriodSamples)

                            SampleIndex = Int(PeriodSamples / bmp.Width * i)

                            If PeriodCurr(SampleIndex) = 999999 Then

                                Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                GraphArea.DrawLine(OfflineColor, PointA, PointB)
                            Else

                                Try

                                    Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodCurr(SampleIndex))

                                    Dim PointA As New Point(i + bmp.Width / PeriodSamples, LastY)
                                    Dim PointB As New Point(i, c + 1)

                                    GraphArea.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                    GraphArea.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

                                    GraphArea.DrawLine(linepen, PointA, PointB)

                                    LastY = c + 1

                                Catch ex As Exception
                                    If Devmode Then
                                        MessageBox.Show(Err.GetException.Message)
                                    End If
                                End Try

                            End If

                        Next

                    End If

                    ' The Avg moving-average line is drawn as on screen, with offline columns
                    ' chosen by PeriodAvg.
                    If GraphMachineMovingAverage Then

                        Dim LastY As Integer = bmp.Height - (bmp.Height / Max * PeriodAvg(Int(PeriodSamples / bmp.Width * bmp.Width) - 1))

                        Dim avgpen As New Pen(Color.AliceBlue, GraphLineThickness)
                        avgpen.Color = GetColor("graphmachineaverageline")

                        'Draw loop for machine moving average
                        For i As Double = bmp.Width - 1 To 0 Step -(bmp.Width / PeriodSamples)

                            SampleIndex = Int(PeriodSamples / bmp.Width * i)

                            If PeriodAvg(SampleIndex) = 999999 Then

                                Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                GraphArea.DrawLine(OfflineColor, PointA, PointB)
                            Else

                                Try

                                    Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodAvg(SampleIndex))

                                    Dim PointA As New Point(i + bmp.Width / PeriodSamples, LastY)
                                    Dim PointB As New Point(i, c + 1)

                                    GraphArea.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                    GraphArea.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

                                    GraphArea.DrawLine(avgpen, PointA, PointB)

                                    LastY = c + 1

                                Catch ex As Exception
                                    If Devmode Then
                                        MessageBox.Show(Err.GetException.Message)
                                    End If
                                End Try

                            End If

                        Next

                    End If

                    ' The AvgDeviation moving-average line is drawn as on screen, with offline
                    ' columns chosen by PeriodAvgDev.
                    If GraphDeviationMovingAverage Then

                        Dim LastY As Integer = bmp.Height - (bmp.Height / Max * PeriodAvgDev(Int(PeriodSamples / bmp.Width * bmp.Width) - 1))

                        Dim avg2pen As New Pen(Color.AliceBlue, GraphLineThickness)
                        avg2pen.Color = GetColor("graphdeviationaverageline")

                        'Draw loop for deviation moving average
                        For i As Double = bmp.Width - 1 To 0 Step -(bmp.Width / PeriodSamples)

                            SampleIndex = Int(PeriodSamples / bmp.Width * i)

                            If PeriodAvgDev(SampleIndex) = 999999 Then

                                Dim c As Integer = bmp.Height - (bmp.Height / Max * Max)
                                Dim PointA As New Point(i, bmp.Height)
                                Dim PointB As New Point(i, c)

                                GraphArea.DrawLine(OfflineColor, PointA, PointB)
                            Else

                                Try

                                    Dim c As Integer = bmp.Height - (bmp.Height / Max * PeriodAvgDev(SampleIndex))

                                    Dim PointA As New Point(i + bmp.Width / PeriodSamples, LastY)
                                    Dim PointB As New Point(i, c + 1)

                                    GraphArea.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                    GraphArea.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

                                    GraphArea.DrawLine(avg2pen, PointA, PointB)

                                    LastY = c + 1
                                Catch ex As Exception
                                    If Devmode Then
                                        MessageBox.Show(Err.GetException.Message)
                                    End If
                                End Try

                            End If

                        Next

                    End If

                    ' WebMonitorBMP is replaced on every call and kept after it. Thresholds and
                    ' text are drawn on it after scaling. The previous image is released, unless an
                    ' export thread that may still be saving it runs.
                    If WebMonitorBMP IsNot Nothing AndAlso (webmonitorExporterThread Is Nothing OrElse Not webmonitorExporterThread.IsAlive) Then WebMonitorBMP.Dispose()
                    ' The new image is always WebMonitorWidth by WebMonitorGraphHeight, whatever
                    ' the work bitmap's width, and the work bitmap is scaled into it.
                    WebMonitorBMP = New Bitmap(WebMonitorWidth, WebMonitorGraphHeight)

                    Dim GraphArea2 As Graphics = Graphics.FromImage(WebMonitorBMP)
                    GraphArea2.DrawImage(bmp, 0, 0, WebMonitorBMP.Width, WebMonitorBMP.Height)

                    ' Here the work bitmap and its Graphics are released right after scaling,
                    ' before thresholds and labels are drawn on WebMonitorBMP.
                    GraphArea.Dispose()
                    bmp.Dispose()

                    ' The threshold lines repeat the screen logic: rows are counted from index 1,
                    ' ThresholdInt is rewritten and the shared view sort is set again.
                    Dim ThresholdCount As Integer = 0
                    Dim AlertCount As Integer = 0

                    For i As Integer = 1 To AlertTable.Rows.Count - 1

                        AlertTableRow = AlertTable.Rows(i)

                        If AlertTableRow("Name") = PingTableRow("Name") And AlertTableRow("Type") = "latency" And AlertTableRow("Action") = "visual" Then
                            ThresholdCount += 1
                        End If

                    Next

                    For i As Integer = 1 To AlertTable.Rows.Count - 1

                        AlertTableRow = AlertTable.Rows(i)

                        AlertTableRow("ThresholdInt") = Int(AlertTableRow("Threshold"))

                    Next

                    With AlertTable.DefaultView

                        .Sort = "ThresholdInt"

                        For i As Integer = 0 To .Count - 1

                            Dim AlertRowView As DataRowView = .Item(i)

                            If AlertRowView("Name") = PingTableRow("Name") And AlertRowView("Type") = "latency" And AlertRowView("Action") = "visual" Then

                                AlertCount += 1

                                ' The below-Max rule and the y formula are the same as on screen,
                                ' using the web image height.
                                If Max > AlertRowView("Threshold") Then

                                    LineColor.Color = GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), ThresholdCount, AlertCount)

                                    Dim PointA As New Point(0, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AlertRowView("Threshold")))
                                    Dim PointB As New Point(WebMonitorBMP.Width, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AlertRowView("Threshold")))

                                    GraphArea2.DrawLine(LineColor, PointA, PointB)

                                    GraphArea2.DrawString(Str(AlertRowView("Threshold")) & "ms", New Font("Segoe UI", 8), LineColor.Brush, WebMonitorBMP.Width - 50, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AlertRowView("Threshold")) - 13)

                                End If


                            End If

                        Next

                    End With

                    If GraphMachineAverage = True Then

                        If Max > AvgSum Then

                            LineColor.Color = GetColor("graphmachineaverageline")

                            Dim PointA As New Point(0, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AvgSum))
                            Dim PointB As New Point(WebMonitorBMP.Width, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AvgSum))

                            GraphArea2.DrawLine(LineColor, PointA, PointB)

                            GraphArea2.DrawString("Avg" & Str(AvgSum) & "ms", New Font("Segoe UI", 8), LineColor.Brush, WebMonitorBMP.Width - 60, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AvgSum) - 13)

                        End If

                    End If

                    If GraphDeviationAverage = True Then

                        If Max > AvgDevSum Then

                            LineColor.Color = GetColor("graphdeviationaverageline")

                            Dim PointA As New Point(0, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AvgDevSum))
                            Dim PointB As New Point(WebMonitorBMP.Width, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AvgDevSum))

                            GraphArea2.DrawLine(LineColor, PointA, PointB)

                            GraphArea2.DrawString("DevAvg" & Str(AvgDevSum) & "ms", New Font("Segoe UI", 8), LineColor.Brush, WebMonitorBMP.Width - 65, WebMonitorBMP.Height - ((WebMonitorBMP.Height / Max) * AvgDevSum) - 13)

                        End If

                    End If

                    ' The scale labels use the same offsets as on screen.
                    LineColor.Color = GetColor("normaltext")

                    GraphArea2.DrawString(Str(Max) & "ms", New Font("Segoe UI", 8), LineColor.Brush, 0, 0)
                    GraphArea2.DrawString("0ms", New Font("Segoe UI", 8), LineColor.Brush, 0, WebMonitorBMP.Height - 13)

                    ' Only GraphArea2 is released here. WebMonitorBMP is kept after the call, and
                    ' no repaint is queued for it.
                    GraphArea2.Dispose()
                End If

            Catch
            End Try

        End If

    End Sub

End Class
