Imports System.IO
Imports Xunit
Imports CP03UReader

Public Class LoggerWindowTests
    ''' <summary>
    ''' Goes through My.Forms on each call, so once the window has been closed and disposed, the
    ''' next call gives a fresh frmAdapter. That is why the tests reopen by calling again instead of
    ''' keeping the old reference.
    ''' </summary>
    Private Shared Function Adapter() As frmAdapter
        Return CP03UReader.My.MyProject.Forms.frmAdapter
    End Function

    ' The Logger button of the main window, and the window it opens once it has read the logger.
    Private Shared Function OpenLoggerWindow() As frmAdapter
        If Not Main.Visible Then Main.Show()
        ' PerformClick runs the handler on the UI thread before it returns, so any window the
        ' click opens already exists when Adapter is read.
        Main.Logger.PerformClick()
        Return Adapter()
    End Function

    <Fact>
    Public Sub OpeningShowsTheLoggersSettingsAndStatus()
        ' The ini says Interval = 5, yet Cob1 must read 1 once the logger has been read, so the
        ' value shown comes from the logger and not from the ini.
        NewStart({"TempType = C", "SavePath = ''", "ComPort = COM1", "Interval = 5", "TimeMode = Minute", "Note = Memo"})
        ' Battery 0250 lies between 024E and 025C, the band that TheBatteryBandsChangeAtTheirEdges
        ' maps to "60", hence Label7. The first reading fills lblH and lblT, and the two lines
        ' give lblRecorded "2".
        Using New LoggerStandIn("0250", "45.5,21.5", "50.0,-25.0")
            Run(Sub()
                    Dim window As frmAdapter = OpenLoggerWindow()
                    Assert.True(window.Visible)
                    Assert.Equal("1", Main.Cob1.Text)
                    Assert.True(window.optC.Checked)
                    Assert.True(window.chklogger.Checked)
                    Assert.Equal("60", window.Label7.Text)
                    Assert.Equal("45.5", window.lblH.Text)
                    Assert.Equal("21.5", window.lblT.Text)
                    Assert.Equal("2", window.lblRecorded.Text)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningRefusesWhileLinkModeRunsAndClosesWithoutALogger()
        NewStart(Nothing)
        Using New LoggerStandIn("0250", "45.5,21.5")
            Run(Sub()
                    ' The interval question takes the queued Yes. With link mode running, the
                    ' Logger click must only show the refusal box and leave the adapter window
                    ' hidden.
                    StartLinkMode()
                    Main.Logger.PerformClick()
                    Assert.False(Adapter().Visible)
                    ' Stopping asks whether to save, and with Answers empty the Ui timer cancels
                    ' that box.
                    Main.BtnStop.PerformClick()
                End Sub)
        End Using
        ' By now the LoggerStandIn has been disposed and /dev/ttyUSB0 deleted, so opening finds no
        ' device and the window stays hidden.
        Run(Sub()
                Assert.False(OpenLoggerWindow().Visible)
            End Sub)
        ' Every message box text is recorded in order, trailing spaces included, so this list pins
        ' down both which boxes appeared and their sequence.
        Assert.Equal({"Does the Interval time correct?", "Please Stop the Link modem ", "Does Save to File?", "No Found CP03U Device."}, Messages)
    End Sub

    <Fact>
    Public Sub SetupWritesTheSettingsAndEraseAllDataClearsTheRecords()
        ' One DB row dated today is in dtDispBuf after the start, and it is what the first Setup
        ' without Erase must keep.
        NewStart(Nothing, {45.5, 21.5, Now, Format(Now, "yyyy-MM-dd")})
        Using New LoggerStandIn("0250", "45.5,21.5", "50.0,-25.0")
            Run(Sub()
                    Dim window As frmAdapter = OpenLoggerWindow()
                    ' Setup with °F, logging off and erase off, which the reopen below must read
                    ' back from the logger.
                    window.optF.Checked = True
                    window.chklogger.Checked = False
                    window.chkErase.Checked = False
                    window.cmdSetup.PerformClick()
                    window.Close()
                    window = OpenLoggerWindow()
                    Assert.True(window.optF.Checked)
                    Assert.Equal("°F", window.lblTv2.Text)
                    Assert.False(window.chklogger.Checked)
                    ' -13 is -25 °C converted: -25 × 9 / 5 + 32 = -45 + 32. The first reading,
                    ' 21.5 °C, would show 70.7.
                    Assert.Equal("-13", window.lblT.Text)
                    Assert.Equal("2", window.lblRecorded.Text)
                    ' Without Erase the logger keeps its two records and the DB row stays in
                    ' dtDispBuf.
                    Assert.Equal(1, Main.dtDispBuf.Rows.Count)

                    ' With Erase checked, the same click empties dtDispBuf at once and the logger
                    ' then reports no records, while °F survives.
                    window.chkErase.Checked = True
                    window.cmdSetup.PerformClick()
                    Assert.Equal(0, Main.dtDispBuf.Rows.Count)
                    window.Close()
                    window = OpenLoggerWindow()
                    Assert.True(window.optF.Checked)
                    Assert.Equal("0", window.lblRecorded.Text)
                End Sub)
        End Using

        ' A logger other than an SHT31 one keeps the interval as a code, and reads it back.
        Using New LoggerStandIn("0250 CP03U", "45.5,21.5")
            Run(Sub()
                    Dim window As frmAdapter = OpenLoggerWindow()
                    ' Setup on this model must keep "9" as typed and pass it on to the main
                    ' window's Cob1.
                    window.cob1.Text = "9"
                    window.optF.Checked = True
                    window.cmdSetup.PerformClick()
                    window.Close()
                    Assert.Equal("9", OpenLoggerWindow().cob1.Text)
                    Assert.Equal("9", Main.Cob1.Text)
                End Sub)
        End Using
        ' One "Done!" for each of the three Setup clicks; opening the window shows no box.
        Assert.Equal({"Done!", "Done!", "Done!"}, Messages)
    End Sub

    <Fact>
    Public Sub LoadDownloadsTheRecordsSavesAndChartsThem()
        NewStart(Nothing)
        Dim saved As String = Path.Combine(Folder, "download.rec")
        Using New LoggerStandIn("0250", "45.5,21.5", "50.0,-25.0", "55.2,0.5")
            Run(Sub()
                    Dim window As frmAdapter = OpenLoggerWindow()
                    ' Queue order matters: Yes answers the save question, then the path fills the
                    ' save dialog.
                    Answers.Enqueue("Yes")
                    Answers.Enqueue(saved)
                    window.ReadEEP.PerformClick()
                    ' Loading closes the adapter window, so this reference is disposed.
                    Assert.True(window.IsDisposed)
                    Assert.Equal(3, Main.dtDispBuf.Rows.Count)
                    Assert.Equal(-25.0, CDbl(Main.dtDispBuf.Rows(1)("Temp")))
                    ' With Interval=1 minute, the newest record is stamped one minute before now
                    ' and the earlier ones further back.
                    Assert.Equal(Format(Now.AddMinutes(-1), "yyyy-MM-dd HH:mm"), Format(Main.dtDispBuf.Rows(2)("aTime"), "yyyy-MM-dd HH:mm"))
                    ' The chart buffer must hold the first reading at slot 0 and the newest at
                    ' slot 599.
                    Assert.Equal(CSng(45.5), eHumi(0))
                    Assert.Equal(CSng(55.2), eHumi(599))

                    ' Clearing first proves that the three rows come back from the saved file.
                    Main.dtDispBuf.Clear()
                    Answers.Enqueue(saved)
                    Main.OpenFile.PerformClick()
                    Assert.Equal(3, Main.dtDispBuf.Rows.Count)
                    Assert.Equal(55.2, CDbl(Main.dtDispBuf.Rows(2)("Humi")), 3)
                End Sub)
        End Using
        ' The saved file holds the header, the interval line, then one humi,temp,time line per
        ' record. Cutting at the last comma drops the time, which depends on when the run
        ' happened.
        Dim lines As String() = File.ReadAllLines(saved)
        Assert.Equal("***HUMI,TEMP,TIME***", lines(0))
        Assert.Equal("Interval=1 minute", lines(1))
        Assert.Equal({"45.5,21.5", "50.0,-25.0", "55.2,0.5"}, lines.Skip(2).Select(Function(line) line.Substring(0, line.LastIndexOf(","c))))
    End Sub

    <Fact>
    Public Sub TheBatteryBandsChangeAtTheirEdges()
        ' Each edge appears as a pair, e.g. 022D gives "<10" and 022E gives "20", so a comparison
        ' that is off by one on either side fails.
        Dim bands As New Dictionary(Of String, String) From {
            {"022D", "<10"}, {"022E", "20"}, {"0240", "20"}, {"0241", "40"}, {"024D", "40"},
            {"024E", "60"}, {"025C", "60"}, {"025D", "80"}, {"026C", "80"}, {"026D", ">90"}}
        NewStart(Nothing)
        ' Each band gets its own LoggerStandIn, and Run closes every form afterwards, so each
        ' opening reads the battery anew.
        For Each band As KeyValuePair(Of String, String) In bands
            Using New LoggerStandIn(band.Key, "45.5,21.5")
                Run(Sub() Assert.Equal(band.Value, OpenLoggerWindow().Label7.Text))
            End Using
        Next
    End Sub

    ' 900 records end inside the second block; 4096 fill five blocks to their last byte.
    <Fact>
    Public Sub LoadStopsAtUnwrittenMemory()
        NewStart(Nothing)
        ' For 900 the last index is 899: 899 mod 100 = 99 and 899 mod 40 = 19, giving 99.5 and
        ' -19.5. For 4096 it is 4095, giving 95.5 and -15.5.
        For Each count As Integer In {900, 4096}
            Dim readings As String() = Enumerable.Range(0, count).Select(Function(i) (i Mod 100) & ".5,-" & (i Mod 40) & ".5").ToArray()
            Using New LoggerStandIn("0250", readings)
                Run(Sub()
                        ' No declines saving, so no file dialog follows.
                        Answers.Enqueue("No")
                        OpenLoggerWindow().ReadEEP.PerformClick()
                        ' The row count must equal the number of records written, no more and no
                        ' fewer.
                        Assert.Equal(count, Main.dtDispBuf.Rows.Count)
                        Assert.Equal((count - 1) Mod 100 + 0.5, CDbl(Main.dtDispBuf.Rows(count - 1)("Humi")))
                        Assert.Equal(-((count - 1) Mod 40 + 0.5), CDbl(Main.dtDispBuf.Rows(count - 1)("Temp")))
                    End Sub)
            End Using
        Next
    End Sub
End Class
