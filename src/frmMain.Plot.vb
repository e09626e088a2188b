' Draws temperature and humidity history into a new bitmap and shows it in picBox1. Both methods
' map the class-level eTemp, eHumi and eTime arrays into TPointArray and HPointArray, which are
' resized to PointArray's bounds. Values are scaled between limits read from the CobT1/CobT2 and
' CobH1/cobH2 combo boxes, drawn as two polylines over a dashed grid, and the finished bitmap
' replaces the control's old image. PlotData takes its sample count and modes as arguments and
' also fills the seven time-axis labels. PlotData1 reads Xlength and PlotMode from the class,
' passes temperatures through TransTemp and adds a vertical marker line.
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the point arrays for the mode in DispMode, draws them, and then labels the time axis
    ''' according to DateType. Every loop writes up to index XPlot, and the labels read eTime up to
    ''' index 599, so those arrays must be at least that long.
    ''' </summary>
    Public Function PlotData(ByVal Xlength As Integer, ByVal DispMode As Integer, ByVal DateType As Integer) As Boolean

            'Declare a bunch of vars- first ten for outer grids
            Dim i As Integer
            ' Declared as Integer, so each stored x is rounded. The padded tail points therefore
            ' sit on whole pixels, while the curve points keep their fractional x.
            Dim LastX As Integer
            ' Red draws the temperature curve, green the humidity curve, and blue the dash-dot
            ' grid.
            Dim TgridLines As Pen = New Pen(Color.Red)
            Dim HgridLines As Pen = New Pen(Color.Blue)
            Dim PlotLines As Pen = New Pen(Color.Green)
            ' A two-point buffer that is reused for every grid segment. Each DrawLines call reads
            ' it at once, so overwriting it in the next iteration is harmless.
            Dim dashedT(1) As PointF
            Dim iX As Integer
            Dim img As System.Drawing.Bitmap
            Dim gr As Graphics
            Dim sngCompress As Single
            Dim iY As Integer
            Dim IsPlotted As Boolean

            Dim sngxScale As Single
            Dim sngyScale As Single
            Dim sngRange As Single
            Dim LastY As Single

            'Set height and width of image/control window and assign image to control

            iX = picBox1.ClientSize.Width
            iY = picBox1.ClientSize.Height
            ' The bitmap takes the client size, but the curves and grid below are scaled to
            ' picBox1.Width and Height.
            img = New System.Drawing.Bitmap(iX, iY)
            gr = System.Drawing.Graphics.FromImage(img)


            'Determine the scale for X axis.
            sngCompress = Xlength / XPlot
            ' ReDim without Preserve resets every point to (0,0). The upper bound must be at least
            ' XPlot, because the loops below write index XPlot.
            ReDim TPointArray(PointArray.GetUpperBound(0))
            ReDim HPointArray(PointArray.GetUpperBound(0))
            Dim DayFraction As Double
            Dim TimeX As Integer
            Dim ClockTime As Date

            ' 0 plots raw samples one per step, 1 compresses Xlength samples into XPlot+1 points,
            ' and 2 places each sample by its time of day.
            Select Case DispMode

                'When user select Temp/Hum to plot
                Case 0
                    ' The first combo box gives the upper limit and the second the lower. Their
                    ' difference divides the height, so the two limits must differ.
                    sngRange = Val(CobT1.Text) - Val(CobT2.Text)
                    ' XPlot steps span the full width. For example, a width of 600 and an XPlot of
                    ' 300 put sample i at x = 2i.
                    sngxScale = picBox1.Width / XPlot
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To Xlength - 1
                        TPointArray(i).X = i * sngxScale
                        ' The upper limit lands at the top and the lower limit at the bottom. For
                        ' limits 50 and -10 and a height of 300, the scale is 5 and 20 maps to
                        ' (60 - 30) * 5 = 150.
                        TPointArray(i).Y = (sngRange - (eTemp(i) - Val(CobT2.Text))) * sngyScale
                        ' Holds the most recent point so the padding below can repeat it.
                        LastY = (sngRange - (eTemp(i) - Val(CobT2.Text))) * sngyScale
                        LastX = i * sngxScale
                    Next i
                    ' With fewer samples than XPlot, the unused points would stay at (0,0), and
                    ' DrawLines would pull a line back to the top-left corner. Repeating the last
                    ' point makes the tail collapse onto it instead.
                    If Xlength > XPlot Then
                    Else
                        ' The range starts at Xlength-1, so the last real sample is rewritten with
                        ' its rounded x. Points up to index XPlot all get the same value.
                        For i = Xlength - 1 To XPlot
                            TPointArray(i).Y = LastY
                            TPointArray(i).X = LastX
                        Next i

                    End If
                    ' Humidity gets its own vertical range from CobH1 and cobH2 but shares the x
                    ' scale computed for temperature.
                    sngRange = Val(CobH1.Text) - Val(cobH2.Text)
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To Xlength - 1
                        HPointArray(i).X = i * sngxScale
                        HPointArray(i).Y = (sngRange - (eHumi(i) - Val(cobH2.Text))) * sngyScale
                        LastY = (sngRange - (eHumi(i) - Val(cobH2.Text))) * sngyScale
                        LastX = i * sngxScale
                    Next i
                    If Xlength > XPlot Then
                    Else
                        For i = Xlength - 1 To XPlot
                            HPointArray(i).Y = LastY
                            HPointArray(i).X = LastX
                        Next i
                    End If


                ' Samples are compressed so that Xlength of them fit into XPlot+1 points across
                ' the width.
                Case 1
                    'When user select function curves to plot
                    sngRange = Val(CobT1.Text) - Val(CobT2.Text)
                    sngxScale = picBox1.Width / XPlot
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To XPlot     'Xlength Just for compare curves

                        TPointArray(i).X = i * sngxScale
                        ' The Single index i * sngCompress is rounded to the nearest element. For
                        ' example, with Xlength 1200 and XPlot 600 the compress factor is 2, so
                        ' point i reads sample 2i and point 600 reads sample 1200.
                        TPointArray(i).Y = (sngRange - (eTemp(i * sngCompress) - Val(CobT2.Text))) * sngyScale
                        LastY = (sngRange - (eTemp(i * sngCompress) - Val(CobT2.Text))) * sngyScale
                        LastX = i * sngxScale
                    Next i
                    sngRange = Val(CobH1.Text) - Val(cobH2.Text)
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To XPlot     'Xlength Just for compare curves

                        HPointArray(i).X = i * sngxScale
                        HPointArray(i).Y = (sngRange - (eHumi(i * sngCompress) - Val(cobH2.Text))) * sngyScale
                        LastY = (sngRange - (eHumi(i * sngCompress) - Val(cobH2.Text))) * sngyScale
                        LastX = i * sngxScale
                    Next i
                    ' After the loop, i holds XPlot+1.
                    Debug.Print(i)
                ' Each sample is placed horizontally by its time of day, so one day spans the full
                ' width.
                Case 2
                    'When user select time curves to plot
                    sngRange = Val(CobT1.Text) - Val(CobT2.Text)
                    sngxScale = picBox1.Width / XPlot
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To XPlot

                        ' Formatting to a time-only string and converting it back drops the date
                        ' part. ToOADate then returns only the fraction of the day, for example
                        ' 0.5 for 12:00:00.
                        ClockTime = Format(eTime(i), "HH:mm:ss")
                        DayFraction = ClockTime.ToOADate
                        ' The day fraction times the width gives a whole-pixel x. For example,
                        ' 18:00:00 (0.75) on a width of 600 gives 450.
                        TimeX = DayFraction * picBox1.Width
                        ' A zero x is taken as an empty sample and repeats the previous point.
                        ' This also catches times within about half a pixel of midnight. Before
                        ' the first real sample, LastX and LastY are still 0.
                        If TimeX = 0 Then
                            TPointArray(i).X = LastX
                            TPointArray(i).Y = LastY
                            Debug.Print(TimeX)
                        Else
                            TPointArray(i).X = TimeX
                            TPointArray(i).Y = (sngRange - (eTemp(i) - Val(CobT2.Text))) * sngyScale
                            LastY = (sngRange - (eTemp(i) - Val(CobT2.Text))) * sngyScale
                            LastX = TimeX
                        End If
                    Next i
                    sngRange = Val(CobH1.Text) - Val(cobH2.Text)
                    sngyScale = picBox1.Height / sngRange
                    ' Reset so that the first humidity sample cannot inherit the last temperature
                    ' point when its time is zero.
                    LastX = 0
                    LastY = 0
                    For i = 0 To XPlot

                        ClockTime = Format(eTime(i), "HH:mm:ss")
                        DayFraction = ClockTime.ToOADate
                        TimeX = DayFraction * picBox1.Width
                        If TimeX = 0 Then
                            HPointArray(i).X = LastX
                            HPointArray(i).Y = LastY
                            Debug.Print(TimeX)
                        Else
                            HPointArray(i).X = TimeX
                            HPointArray(i).Y = (sngRange - (eHumi(i) - Val(cobH2.Text))) * sngyScale
                            LastY = (sngRange - (eHumi(i) - Val(cobH2.Text))) * sngyScale
                            LastX = TimeX
                        End If
                    Next i

            End Select

            'Plot the data for 2 curves
            gr.DrawLines(TgridLines, TPointArray)
            ' Humidity is drawn after temperature, so where the two curves overlap the green line
            ' is on top.
            gr.DrawLines(PlotLines, HPointArray)
            ' The dash style only affects the grid, because both curves have already been drawn.
            HgridLines.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            ' Ten horizontal lines at tenths of the height, from the top edge down to 9/10. For
            ' example, a height of 300 gives lines at 0, 30, …, 270.
            For i = 0 To 9
                dashedT(0).X = 0
                dashedT(1).X = picBox1.Width
                dashedT(0).Y = picBox1.Height / 10 * i
                dashedT(1).Y = picBox1.Height / 10 * i
                gr.DrawLines(HgridLines, dashedT)
            Next i
            dashedT(0).X = 0
            dashedT(1).X = picBox1.Width
            ' A line at the full height would fall outside the bitmap, so the bottom border is
            ' drawn 5 pixels up.
            dashedT(0).Y = picBox1.Height - 5
            dashedT(1).Y = picBox1.Height - 5
            gr.DrawLines(HgridLines, dashedT)

            ' Six vertical divisions. On the time-of-day axis each one spans 4 hours, which
            ' matches the fixed labels for DateType 2.
            For i = 0 To 5
                dashedT(0).X = picBox1.Width / 6 * i
                dashedT(1).X = picBox1.Width / 6 * i
                dashedT(0).Y = 0
                dashedT(1).Y = picBox1.Height
                gr.DrawLines(HgridLines, dashedT)
            Next i
            ' The right border is likewise drawn 5 pixels in from the edge.
            dashedT(0).X = picBox1.Width - 5
            dashedT(1).X = picBox1.Width - 5
            dashedT(0).Y = 0
            dashedT(1).Y = picBox1.Height
            gr.DrawLines(HgridLines, dashedT)

            ' The previous image is kept and disposed only after the new one is assigned, so the
            ' control never holds a disposed bitmap.
            Dim OldImage As Image = picBox1.Image
            picBox1.Image = img
            picBox1.Refresh()

            'Clean up.
            gr.Dispose()
            If OldImage IsNot Nothing Then OldImage.Dispose()
            TgridLines.Dispose()
            HgridLines.Dispose()
            PlotLines.Dispose()

            ' Nothing above sets this to False, so the method always returns True.
            IsPlotted = True

            'Plot time axis instructions
            If DateType = 0 Then
                ' An unset Date equals #12:00:00 AM#, so entries that were never filled show a
                ' blank label instead of 00:00:00. Labels sit at samples 0, 99, 199, … 599, one
                ' per hundred samples.
                If eTime(0) = #12:00:00 AM# Then
                    lblTime1.Text = ""
                Else
                    lblTime1.Text = Format(eTime(0), "HH:mm:ss")
                End If

                If eTime(99) = #12:00:00 AM# Then
                    lblTime2.Text = ""
                Else
                    lblTime2.Text = Format(eTime(99), "HH:mm:ss")
                End If

                If eTime(199) = #12:00:00 AM# Then
                    lblTime3.Text = ""
                Else
                    lblTime3.Text = Format(eTime(199), "HH:mm:ss")
                End If

                If eTime(299) = #12:00:00 AM# Then
                    lblTime4.Text = ""
                Else
                    lblTime4.Text = Format(eTime(299), "HH:mm:ss")
                End If

                If eTime(399) = #12:00:00 AM# Then
                    lblTime5.Text = ""
                Else
                    lblTime5.Text = Format(eTime(399), "HH:mm:ss")
                End If

                If eTime(499) = #12:00:00 AM# Then
                    lblTime6.Text = ""
                Else
                    lblTime6.Text = Format(eTime(499), "HH:mm:ss")
                End If

                If eTime(599) = #12:00:00 AM# Then
                    lblTime7.Text = ""
                Else
                    lblTime7.Text = Format(eTime(599), "HH:mm:ss")
                End If
            ElseIf DateType = 1 Then
                ' Date on the first line and time on the second, with no blank check, so unset
                ' entries show their default date and midnight.
                lblTime1.Text = Format(eTime(0), "yyyy-MM-dd") & vbNewLine & Format(eTime(0), "HH:mm:ss")
                lblTime2.Text = Format(eTime(99), "yyyy-MM-dd") & vbNewLine & Format(eTime(99), "HH:mm:ss")
                lblTime3.Text = Format(eTime(199), "yyyy-MM-dd") & vbNewLine & Format(eTime(199), "HH:mm:ss")
                lblTime4.Text = Format(eTime(299), "yyyy-MM-dd") & vbNewLine & Format(eTime(299), "HH:mm:ss")
                lblTime5.Text = Format(eTime(399), "yyyy-MM-dd") & vbNewLine & Format(eTime(399), "HH:mm:ss")
                lblTime6.Text = Format(eTime(499), "yyyy-MM-dd") & vbNewLine & Format(eTime(499), "HH:mm:ss")
                lblTime7.Text = Format(eTime(599), "yyyy-MM-dd") & vbNewLine & Format(eTime(599), "HH:mm:ss")
            ElseIf DateType = 2 Then
                ' Fixed labels for the time-of-day axis, where the seven labels mark the six
                ' 4-hour divisions across one day.
                lblTime1.Text = "0:00"
                lblTime2.Text = "4:00"
                lblTime3.Text = "8:00"
                lblTime4.Text = "12:00"
                lblTime5.Text = "16:00"
                lblTime6.Text = "20:00"
                lblTime7.Text = "23:59"
            End If
            ' Always True here.
            Return IsPlotted
    End Function
    ''' <summary>
    ''' Same drawing flow as PlotData, but the sample count Xlength and the mode PlotMode come from
    ''' the class. This version also draws a vertical marker and leaves the time labels unchanged.
    ''' </summary>
    Public Function PlotData1() As Boolean

            'Declare a bunch of vars- first ten for outer grids
            Dim i As Integer
            Dim LastX As Integer
            Dim TgridLines As Pen = New Pen(Color.Red)
            Dim HgridLines As Pen = New Pen(Color.Blue)
            Dim PlotLines As Pen = New Pen(Color.Green)
            Dim dashedT(1) As PointF
            Dim iX As Integer
            Dim img As System.Drawing.Bitmap
            Dim gr As Graphics
            Dim sngCompress As Double
            Dim iY As Integer

            Dim sngxScale As Single
            Dim sngyScale As Single
            Dim sngRange As Single
            Dim LastY As Single

            'Set height and width of image/control window and assign image to control

            iX = picBox1.ClientSize.Width
            iY = picBox1.ClientSize.Height
            img = New System.Drawing.Bitmap(iX, iY)
            gr = System.Drawing.Graphics.FromImage(img)

            'Determine the scale for X axis.
            sngCompress = Xlength / XPlot
            ReDim TPointArray(PointArray.GetUpperBound(0))
            ReDim HPointArray(PointArray.GetUpperBound(0))
            ' Both curves are drawn 2 pixels wide. The grid pen stays at width 1, which is set
            ' again before the grid is drawn.
            TgridLines.Width = 2
            PlotLines.Width = 2
            Dim DayFraction As Double
            Dim TimeX As Integer
            Dim ClockTime As Date

            ' PlotMode 1 to 3 select cases 0 to 2. PlotMode 4 matches no case, so both arrays keep
            ' only their zeroed points. Temperatures, kept in °C, are drawn in the unit shown.
            Select Case PlotMode - 1
                'Draw Temp/Humi curve
                Case 0

                    sngRange = Val(CobT1.Text) - Val(CobT2.Text)
                    sngxScale = picBox1.Width / XPlot
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To Xlength - 1
                        TPointArray(i).X = i * sngxScale
                        ' Measured up from the bottom, the same mapping as in PlotData. For
                        ' example, with limits 50 and -10 and a height of 300, a shown value of 50
                        ' lands at y = 300 - 60*5 = 0, the top edge.
                        TPointArray(i).Y = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                        LastY = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                        LastX = i * sngxScale
                    Next i
                    ' Pads from the last sample to index XPlot so that no (0,0) points remain in
                    ' the polyline.
                    If Xlength > XPlot Then
                    Else
                        For i = Xlength - 1 To XPlot
                            TPointArray(i).Y = LastY
                            TPointArray(i).X = LastX
                        Next i

                    End If

                    sngRange = Val(CobH1.Text) - Val(cobH2.Text)
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To Xlength - 1
                        HPointArray(i).X = i * sngxScale
                        HPointArray(i).Y = (picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale)
                        LastY = picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale
                        LastX = i * sngxScale
                    Next i
                    If Xlength > XPlot Then
                    Else
                        For i = Xlength - 1 To XPlot
                            HPointArray(i).Y = LastY
                            HPointArray(i).X = LastX
                        Next i
                    End If
                'Draw curve
                Case 1
                    ' When all samples fit, each is drawn one per step and the tail is padded.
                    ' Otherwise only the first XPlot+1 samples are drawn.
                    If Xlength <= XPlot Then
                        sngRange = Val(CobT1.Text) - Val(CobT2.Text)
                        sngxScale = picBox1.Width / XPlot
                        sngyScale = picBox1.Height / sngRange
                        For i = 0 To Xlength - 1
                            TPointArray(i).X = i * sngxScale
                            TPointArray(i).Y = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                            LastY = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                            LastX = i * sngxScale
                        Next i
                        ' Starts at Xlength, so the last real point keeps its fractional x and
                        ' only the unused points are overwritten.
                        For i = Xlength To XPlot
                            TPointArray(i).X = LastX
                            TPointArray(i).Y = LastY
                        Next i

                        sngRange = Val(CobH1.Text) - Val(cobH2.Text)
                        sngyScale = picBox1.Height / sngRange
                        For i = 0 To Xlength - 1
                            HPointArray(i).X = i * sngxScale
                            HPointArray(i).Y = picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale
                            LastY = picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale
                            LastX = i * sngxScale
                        Next i
                        For i = Xlength To XPlot
                            HPointArray(i).X = LastX
                            HPointArray(i).Y = LastY
                        Next i
                    Else
                        sngRange = Val(CobT1.Text) - Val(CobT2.Text)
                        sngxScale = picBox1.Width / XPlot
                        sngyScale = picBox1.Height / sngRange
                        ' These loops read eTemp(i) and eHumi(i) directly, so samples beyond index
                        ' XPlot are not shown.
                        For i = 0 To XPlot     'Xlength Just for compare curves

                            TPointArray(i).X = i * sngxScale
                            TPointArray(i).Y = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                            LastY = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                            LastX = i * sngxScale
                        Next i
                        sngRange = Val(CobH1.Text) - Val(cobH2.Text)
                        sngyScale = picBox1.Height / sngRange
                        For i = 0 To XPlot     'Xlength Just for compare curves

                            HPointArray(i).X = i * sngxScale
                            HPointArray(i).Y = picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale
                            LastY = picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale
                            LastX = i * sngxScale
                        Next i
                        Debug.Print(i)
                    End If
                'Draw time curve
                Case 2
                    sngRange = Val(CobT1.Text) - Val(CobT2.Text)
                    sngxScale = picBox1.Width / XPlot
                    sngyScale = picBox1.Height / sngRange
                    For i = 0 To XPlot

                        ' The date is dropped here too, so ToOADate yields the fraction of the day
                        ' and x runs from 0 to the width over 24 hours.
                        ClockTime = Format(eTime(i), "HH:mm:ss")
                        DayFraction = ClockTime.ToOADate
                        TimeX = DayFraction * picBox1.Width
                        If TimeX = 0 Then
                            TPointArray(i).X = LastX
                            TPointArray(i).Y = LastY
                            Debug.Print(TimeX)
                        Else
                            TPointArray(i).X = TimeX
                            TPointArray(i).Y = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                            LastY = picBox1.Height - (TransTemp(eTemp(i)) - Val(CobT2.Text)) * sngyScale
                            LastX = TimeX
                        End If
                    Next i
                    sngRange = Val(CobH1.Text) - Val(cobH2.Text)
                    sngyScale = picBox1.Height / sngRange
                    ' Clears the temperature pass's last point so that a leading zero time in
                    ' humidity repeats (0,0).
                    LastX = 0
                    LastY = 0
                    For i = 0 To XPlot

                        ClockTime = Format(eTime(i), "HH:mm:ss")
                        DayFraction = ClockTime.ToOADate
                        TimeX = DayFraction * picBox1.Width
                        If TimeX = 0 Then
                            HPointArray(i).X = LastX
                            HPointArray(i).Y = LastY
                            Debug.Print(TimeX)
                        Else
                            HPointArray(i).X = TimeX
                            HPointArray(i).Y = picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale
                            LastY = picBox1.Height - (eHumi(i) - Val(cobH2.Text)) * sngyScale
                            LastX = TimeX
                        End If
                    Next i

            End Select

            'Plot the data for 2 curves
            gr.DrawLines(TgridLines, TPointArray)
            gr.DrawLines(PlotLines, HPointArray)
            'related backgroud
            HgridLines.Width = 1
            ' Grid lines are dash-dot, like in PlotData.
            HgridLines.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            For i = 0 To 9
                dashedT(0).X = 0
                dashedT(1).X = picBox1.Width
                dashedT(0).Y = picBox1.Height / 10 * i
                dashedT(1).Y = picBox1.Height / 10 * i
                gr.DrawLines(HgridLines, dashedT)
            Next i
            dashedT(0).X = 0
            dashedT(1).X = picBox1.Width
            dashedT(0).Y = picBox1.Height - 5
            dashedT(1).Y = picBox1.Height - 5
            gr.DrawLines(HgridLines, dashedT)

            For i = 0 To 5
                dashedT(0).X = picBox1.Width / 6 * i
                dashedT(1).X = picBox1.Width / 6 * i
                dashedT(0).Y = 0
                dashedT(1).Y = picBox1.Height
                gr.DrawLines(HgridLines, dashedT)
            Next i
            dashedT(0).X = picBox1.Width - 5
            dashedT(1).X = picBox1.Width - 5
            dashedT(0).Y = 0
            dashedT(1).Y = picBox1.Height
            gr.DrawLines(HgridLines, dashedT)
            ' In PlotMode 4 no case runs and LastX stays 0, so the marker is skipped rather than
            ' drawn at the left edge.
            If PlotMode = 4 Then
            Else
                HgridLines.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                TgridLines.Width = 1
                ' When tracing is on, the marker follows TraceX. Otherwise it marks the last
                ' plotted x, taken from the humidity pass.
                If TraceOn Then
                    dashedT(0).X = TraceX
                    dashedT(1).X = TraceX
                    dashedT(0).Y = 0
                    dashedT(1).Y = picBox1.Height
                    gr.DrawLines(TgridLines, dashedT)
                Else
                    ' LastX is an Integer, so the marker falls on a whole pixel.
                    dashedT(0).X = LastX
                    dashedT(1).X = LastX
                    dashedT(0).Y = 0
                    dashedT(1).Y = picBox1.Height
                    gr.DrawLines(TgridLines, dashedT)
                End If
            End If
            ' Swap in the new bitmap before disposing the old one, as in PlotData.
            Dim OldImage As Image = picBox1.Image
            picBox1.Image = img
            picBox1.Refresh()

            'Clean up.
            gr.Dispose()
            If OldImage IsNot Nothing Then OldImage.Dispose()
            TgridLines.Dispose()
            HgridLines.Dispose()
            PlotLines.Dispose()

            ' There is no failure path, so the result is always True.
            Return True
    End Function


End Class
