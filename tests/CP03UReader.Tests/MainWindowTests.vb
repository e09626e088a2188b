Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports CP03UReader

Public Class MainWindowTests
    ''' <summary>
    ''' Header of the three-field format. RecFile also compares against it to decide whether to add
    ''' the Humidity2 and Temperature2 fields.
    ''' </summary>
    Private Const HumiTempTime As String = "***HUMI,TEMP,TIME***"
    ''' <summary>
    ''' A fixed start for the readings, so times and chart labels can be compared as text.
    ''' </summary>
    Private Shared ReadOnly Afternoon As Date = #12/14/2026 1:00:00 PM#

    ' A readings file of the given header with one reading a minute from the afternoon on.
    Private Shared Function RecFile(ByVal name As String, ByVal header As String, ByVal count As Integer) As String
        ' OpenFile reads the Interval line back into Cob1 ("5") and Label3 ("minute").
        Dim lines As New List(Of String) From {header, "Interval=5 minute"}
        For i As Integer = 0 To count - 1
            Dim time As String = Format(Afternoon.AddMinutes(i), "yyyy/MM/dd HH:mm:ss")
            ' Row i holds humidity 40 + i mod 50 and temperature 20 + i mod 30, each plus .5. Row
            ' 0 is 40.5,20.5 and row 51 is 41.5,41.5; the five-field header also gets 0,0 for the
            ' second pair.
            lines.Add((40 + i Mod 50) & ".5," & (20 + i Mod 30) & ".5," & If(header = HumiTempTime, time, "0,0," & time))
        Next
        File.WriteAllLines(Path.Combine(Folder, name), lines)
        Return Path.Combine(Folder, name)
    End Function

    Private Shared Sub OpenFile(ByVal file As String)
        If Not Main.Visible Then Main.Show()
        ' The path is queued before the click, because the Ui timer fills the open dialog from
        ' Answers while the click is still running.
        Answers.Enqueue(file)
        Main.OpenFile.PerformClick()
    End Sub

    <Fact>
    Public Sub OpenFileReadsBothHeaderFormsAndChartsTheReadings()
        NewStart(Nothing)
        Dim first As String = RecFile("humi.rec", HumiTempTime, 3)
        Dim second As String = RecFile("humidity.rec", "***Humidity,Temperature,Humidity2,Temperature2,TIME***", 2)
        Run(Sub()
                OpenFile(first)
                ' A loaded file's path becomes the window title, while a refused file leaves
                ' "CP03U Reader".
                Assert.Equal(first, Main.Text)
                Assert.Equal("5", Main.Cob1.Text)
                Assert.Equal("minute", Main.Label3.Text)
                Assert.Equal(3, Main.dtDispBuf.Rows.Count)
                ' Row 2 is the third line, one minute per line after Afternoon.
                Assert.Equal(Afternoon.AddMinutes(2), CDate(Main.dtDispBuf.Rows(2)("aTime")))
                Assert.Equal(CSng(40.5), eHumi(0))
                ' lblTime1 and lblTime7 are the chart's first and last time labels, here spanning
                ' the three readings from 13:00 to 13:02.
                Assert.Equal("2026-12-14" & vbCrLf & "13:00", Main.lblTime1.Text)
                Assert.Equal("2026-12-14" & vbCrLf & "13:02", Main.lblTime7.Text)

                OpenFile(second)
                ' Opening a second file replaces the rows instead of adding to them.
                Assert.Equal(2, Main.dtDispBuf.Rows.Count)
                Assert.Equal(Afternoon.AddMinutes(1), CDate(Main.dtDispBuf.Rows(1)("aTime")))
                ' The five-field file still maps its first field to Humi: 40 + 1 + .5 for row 1.
                Assert.Equal(41.5, CDbl(Main.dtDispBuf.Rows(1)("Humi")))

                ' The daily file of a day without readings holds the header alone.
                OpenFile(RecFile("empty.rec", HumiTempTime, 0))
                Assert.Equal(0, Main.dtDispBuf.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenFileReadsTheFilesWrittenWithTheEuropeanNumberSetting()
        NewStart(Nothing)
        Dim european As String = Path.Combine(Folder, "europe.rec")
        Run(Sub()
                ' The culture is set on the UI thread, where the program parses, and restored in
                ' Finally so later tests on the same thread keep the old one.
                Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                Try
                    For Each header As String In {HumiTempTime, "***Humidity,Temperature,Humidity2,Temperature2,TIME***"}
                        ' Fields are separated by semicolons, with dots in the numbers and in the
                        ' date. Both header forms must still parse to 40.5 and 20.5.
                        File.WriteAllLines(european, {header, "Interval=5 minute", "40.5;20.5;" & If(header = HumiTempTime, "", "0.0;0.0;") & "2026.12.14 13:00:00"})
                        OpenFile(european)
                        Assert.Equal(40.5, CDbl(Main.dtDispBuf.Rows(0)("Humi")), 3)
                        Assert.Equal(20.5, CDbl(Main.dtDispBuf.Rows(0)("Temp")), 3)
                    Next
                Finally
                    Threading.Thread.CurrentThread.CurrentCulture = culture
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenFileRefusesAnotherHeaderAndLinkMode()
        NewStart(Nothing)
        ' A header that is neither of the two accepted forms.
        Dim other As String = RecFile("other.rec", "***TIME,HUMI***", 2)
        Using New LoggerStandIn("0250", "45.5,21.5")
            Run(Sub()
                    ' The refusal shows "The file not acceptable." and loads nothing.
                    OpenFile(other)
                    Assert.Equal("CP03U Reader", Main.Text)
                    Assert.Equal(0, Main.dtDispBuf.Rows.Count)
                    StartLinkMode()
                    ' No path is queued, because in link mode the click must stop at the refusal
                    ' box without opening a file dialog.
                    Main.OpenFile.PerformClick()
                    ' Stopping asks about saving, and with nothing queued the box is cancelled.
                    Main.BtnStop.PerformClick()
                End Sub)
        End Using
        Assert.Equal({"The file not acceptable.", "Does the Interval time correct?", "Please Stop the Link mode ", "Does Save to File?"}, Messages)
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheShownReadingsThatOpenFileReadsBack()
        NewStart(Nothing)
        Dim saved As String = Path.Combine(Folder, "saved.rec")
        Run(Sub()
                OpenFile(RecFile("humi.rec", HumiTempTime, 2))
                Answers.Enqueue(saved)
                Main.SaveAs.PerformClick()
                ' SaveAs keeps the header and the interval line and writes each shown reading with
                ' its time as yyyy/MM/dd HH:mm:ss.
                Assert.Equal({HumiTempTime, "Interval=5 minute", "40.5,20.5,2026/12/14 13:00:00", "41.5,21.5,2026/12/14 13:01:00"}, File.ReadAllLines(saved))
                Main.dtDispBuf.Clear()
                OpenFile(saved)
                ' Reading back gives the same times, so the written format is one that OpenFile
                ' accepts.
                Assert.Equal(Afternoon.AddMinutes(1), CDate(Main.dtDispBuf.Rows(1)("aTime")))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDailyFileHoldsTheReadingsThatItClears()
        ' An interval of 1 with TimeMode Second, while the LoggerStandIn serves 45.5,21.5.
        NewStart({"TempType = C", "SavePath = ''", "ComPort = COM1", "Interval = 1", "TimeMode = Second", "Note = Memo"})
        Using New LoggerStandIn("0250", "45.5,21.5")
            Run(Sub()
                    StartLinkMode()
                    WaitFor(Function() Main.dtDispBuf.Rows.Count >= 2)
                    ' No answers the save question on stop, so the only .rec file that appears is
                    ' the daily one.
                    Answers.Enqueue("No")
                    Main.BtnStop.PerformClick()
                    Dim count As Integer = Main.dtDispBuf.Rows.Count
                    ' Setting the non-public OldDate to yesterday makes the day look changed. The
                    ' daily .rec file is then expected to be written and dtDispBuf cleared.
                    GetType(frmMain).GetField("OldDate", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, Format(Now.AddDays(-1), "yyyy-MM-dd"))
                    WaitFor(Function() Directory.GetFiles(Folder, "*.rec").Length > 0)
                    Dim lines As String() = File.ReadAllLines(Directory.GetFiles(Folder, "*.rec")(0))
                    ' Two header lines plus one line for each row held at stop.
                    Assert.Equal(count + 2, lines.Length)
                    Assert.StartsWith("45.5,21.5," & Format(Now, "yyyy/MM/dd"), lines(2))
                    Assert.Equal(0, Main.dtDispBuf.Rows.Count)
                End Sub)
        End Using
        ' The DB table is empty afterwards: the readings went to the file, not to the database.
        Assert.Equal(0, Table("DrData1E.accdb").Rows.Count)
    End Sub

    <Fact>
    Public Sub TheRangeListsZoomAndScrollBarSetWhatTheChartShows()
        NewStart(Nothing)
        Run(Sub()
                ' 100 readings: humidity runs from 40.5 to 89.5 and temperature from 20.5 to 49.5,
                ' one a minute from 13:00 to 14:39.
                OpenFile(RecFile("hundred.rec", HumiTempTime, 100))
                Dim chart As Image = Main.picBox1.Image
                ' Picking 20 as the lower temperature limit narrows the upper list so its last
                ' choice is 30, and redraws the chart as a new Image.
                Main.CobT2.SelectedIndex = Main.CobT2.Items.IndexOf(20)
                Assert.Equal(30, Main.CobT1.Items(Main.CobT1.Items.Count - 1))
                Assert.Equal("28", Main.lblT0.Text)
                Assert.Equal("92", Main.lblT8.Text)
                Assert.NotSame(chart, Main.picBox1.Image)
                ' Raising the upper limit to 80 makes 70 the lower list's first choice.
                Main.CobT1.SelectedIndex = Main.CobT1.Items.IndexOf(80)
                Assert.Equal(70, Main.CobT2.Items(0))
                Assert.Equal("74", Main.lblT8.Text)
                ' The humidity lists pair up the same way: 75 comes first below an upper 80, and
                ' 25 comes last above a lower 20.
                Main.CobH1.SelectedIndex = Main.CobH1.Items.IndexOf(80)
                Assert.Equal(75, Main.cobH2.Items(0))
                Assert.Equal("72.0", Main.lblH8.Text)
                Main.cobH2.SelectedIndex = Main.cobH2.Items.IndexOf(20)
                Assert.Equal(25, Main.CobH1.Items(Main.CobH1.Items.Count - 1))
                Assert.Equal("74.0", Main.lblH8.Text)

                ' Two zoom-in clicks narrow the view to 50 minutes, 13:00 to 13:50.
                Main.btnLarge.PerformClick()
                Main.btnLarge.PerformClick()
                Assert.Equal("2026-12-14" & vbCrLf & "13:00", Main.lblTime1.Text)
                Assert.Equal("2026-12-14" & vbCrLf & "13:50", Main.lblTime7.Text)
                ' A real click near the scrollbar's right end goes through the window's message
                ' loop, hence the wait until the view has moved five minutes.
                Pointer(Main.HScrollBar1, Main.HScrollBar1.Width - 4, 5, True)
                WaitFor(Function() Main.lblTime1.Text.EndsWith("13:05"))
                ' Zooming out shows up to the last reading, 99 minutes after 13:00.
                Main.btnSmall.PerformClick()
                Assert.Equal("2026-12-14" & vbCrLf & "14:39", Main.lblTime7.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub TraceShowsTheReadingUnderTheCursorInTheUnitShown()
        NewStart(Nothing)
        Run(Sub()
                OpenFile(RecFile("four.rec", HumiTempTime, 4))
                ' Parks the pointer off the chart before tracing starts.
                Pointer(Main.lblTime, 1, 1)
                Windows.Forms.Application.DoEvents()
                Main.btnTrace.PerformClick()
                ' DarkOrchid marks tracing on and LightGray marks it off.
                Assert.Equal(Color.DarkOrchid, Main.btnTrace.BackColor)
                ' The pointer passes over the chart and leaves it straight up before the window takes
                ' the moves, as the tooltip shown under it would keep it busy.
                Dim x As Integer = Main.picBox1.Width * 3 \ 4
                Pointer(Main.picBox1, x, 100)
                Pointer(Main.picBox1, x, -10)
                ' Three quarters across four readings lands on the fourth: humidity 40 + 3 + .5,
                ' temperature 20 + 3 + .5, and the time Afternoon plus 3 minutes.
                WaitFor(Function() Main.lblHumi.Text = "43.5")
                Assert.Equal("23.5", Main.lblTemp.Text)
                Assert.Equal(Afternoon.AddMinutes(3).ToString(), Main.lblTime.Text)
                ' The trace is drawn in red at the cursor's x.
                Assert.Equal(Color.Red.ToArgb(), CType(Main.picBox1.Image, Bitmap).GetPixel(x, 20).ToArgb())

                Main.btnUnit.PerformClick()
                Pointer(Main.picBox1, x, 200)
                Pointer(Main.picBox1, x, -10)
                ' After btnUnit the temperature shows in °F: 23.5 × 9 / 5 + 32 = 74.3.
                WaitFor(Function() Main.lblTemp.Text = "74.3")
                ' The curve is drawn in the unit shown: 22.5 degrees C at 72.5 on the scale of 0 to 180.
                Dim y As Integer = Main.picBox1.Height - 72.5 * Main.picBox1.Height / 180
                Assert.Equal(Color.Red.ToArgb(), CType(Main.picBox1.Image, Bitmap).GetPixel(Main.picBox1.Width \ 2 + 10, y).ToArgb())
                Main.btnTrace.PerformClick()
                Assert.Equal(Color.LightGray, Main.btnTrace.BackColor)
                Pointer(Main.picBox1, 10, 100)
                Pointer(Main.picBox1, 10, -10)
                Windows.Forms.Application.DoEvents()
                ' With tracing off, moves over the chart leave the labels at the last traced
                ' reading.
                Assert.Equal("43.5", Main.lblHumi.Text)

                ' Dragged past the chart's left edge, the trace stays on the first reading.
                Main.btnTrace.PerformClick()
                Pointer(Main.picBox1, 10, 100)
                ' A drag with button 1 held down, ending 30 pixels left of the chart.
                Xdotool("mousedown 1")
                Pointer(Main.picBox1, -30, 100)
                Xdotool("mouseup 1")
                ' The trace clamps to the first reading, 40.5.
                WaitFor(Function() Main.lblHumi.Text = "40.5")
            End Sub)
    End Sub

    <Fact>
    Public Sub TheUnitAndTheNoteAreKeptForTheNextStart()
        NewStart(Nothing)
        Run(Sub()
                Main.Show()
                ' Switching to °F sets the unit label and moves the upper temperature limit and
                ' its list to start at 180.
                Main.btnUnit.PerformClick()
                Assert.Equal("˚F", Main.lblT10.Text)
                Assert.Equal("180", Main.CobT1.Text)
                Assert.Equal(180, Main.CobT1.Items(0))
                Main.txtNote.Text = "Room 2"
                ' The note box turns LightPink while an edit is not yet entered, and LightYellow
                ' once Enter takes it.
                Assert.Equal(Color.LightPink, Main.txtNote.BackColor)
                Main.btnEnter.PerformClick()
                Assert.Equal(Color.LightYellow, Main.txtNote.BackColor)
                ' Closing disposes the form, so the next Main call gets a new one that must load
                ' the unit and the note back.
                Main.Close()

                Main.Show()
                Assert.Equal("˚F", Main.lblT10.Text)
                Assert.Equal("180", Main.CobT1.Text)
                Assert.Equal("Room 2", Main.txtNote.Text)
                Main.btnUnit.PerformClick()
                Assert.Equal("˚C", Main.lblT10.Text)
                ' Back in °C, the upper limit returns to 100.
                Assert.Equal("100", Main.CobT1.Text)
            End Sub)
        ' Read after Run, the ini holds the last state, °C, and the entered note.
        Assert.Contains("TempType = C", File.ReadAllLines(Path.Combine(Folder, "Humidity.ini")))
        Assert.Contains("Note = Room 2", File.ReadAllLines(Path.Combine(Folder, "Humidity.ini")))
    End Sub

    <Fact>
    Public Sub PreviewShowsThePageAndPrintPrintsItAsAPdf()
        NewStart(Nothing)
        ' The printed PDF is expected in a PDF folder under the home directory. Counting its files
        ' first lets the new one be spotted.
        Dim printed As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before As Integer = If(Directory.Exists(printed), Directory.GetFiles(printed, "*.pdf").Length, 0)
        Run(Sub()
                OpenFile(RecFile("humi.rec", HumiTempTime, 2))
                Main.PreviewToolStripMenuItem.PerformClick()
                ' OK answers the print dialog. The Ui timer records the preview's page count and
                ' then closes the preview.
                Answers.Enqueue("OK")
                Main.PrintToolStripMenuItem.PerformClick()
                ' Printing finishes outside the program, so this allows up to 60 seconds.
                WaitFor(Function() Directory.Exists(printed) AndAlso Directory.GetFiles(printed, "*.pdf").Length > before, 60)
            End Sub)
        ' The two readings fit on one preview page.
        Assert.Equal({"Preview of 1 page"}, Messages)
        ' The newest file by write time is the one just printed.
        Dim pdf As String = Directory.GetFiles(printed, "*.pdf").OrderBy(Function(f) File.GetLastWriteTime(f)).Last()
        Threading.Thread.Sleep(1000)
        ' Given - as its output, pdftotext writes the page text to standard output.
        Dim text As String = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Assert.Contains("˚C", text)
        ' The printed text must hold the °C sign and 90.
        Assert.Contains("90", text)
    End Sub

    <Fact>
    Public Sub VersionShowsItsMessage()
        NewStart(Nothing)
        Run(Sub()
                Main.Show()
                Main.Version.PerformClick()
            End Sub)
        ' Version shows exactly one message box, with this text.
        Assert.Equal({"Copy Right @ Quellion. 2017 V1.00"}, Messages)
    End Sub

    <Fact>
    Public Sub ExitFromTheMenuOrTheToolbarEndsTheProgram()
        NewStart(Nothing)
        ' Two xdotool click scripts, both run relative to the program's window. %1 becomes the
        ' window id, so the second script can move relative to the window again after its
        ' one-second sleep.
        For Each clicks As String In {"284 25 click 1", "40 25 click 1 sleep 1 mousemove --window %1 80 143 click 1"}
            ' The program runs as its own process, so ending it shows up as that process exiting.
            Dim start As New ProcessStartInfo("mono", "CP03UReader.exe") With {.UseShellExecute = False, .WorkingDirectory = Folder}
            ' MONO_IOMAP=all lets Mono resolve file paths without regard to case or backslashes.
            start.EnvironmentVariables("MONO_IOMAP") = "all"
            Using program As Process = Process.Start(start)
                Dim window As String = ""
                ' Polls every half second until a visible window titled exactly CP03U Reader is
                ' found, and gives up if the program exits first.
                Do While window = "" AndAlso Not program.WaitForExit(500)
                    window = Xdotool("search --onlyvisible --name ""^CP03U Reader$""")
                Loop
                Xdotool("mousemove --window " & window & " " & clicks.Replace("%1", window))
                ' Exit must end the process within 20 seconds.
                Assert.True(program.WaitForExit(20000))
            End Using
        Next
    End Sub
End Class
