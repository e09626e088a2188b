Imports System.IO
Imports Xunit
Imports CP03UReader

Public Class LinkModeTests
    Private Shared ReadOnly SecondsIni As String() = {"TempType = C", "SavePath = ''", "ComPort = COM1", "Interval = 2", "TimeMode = Second", "Note = Memo"}

    <Fact>
    Public Sub StartLogsTheLoggersReadingsStopSavesThemAndARestartLoadsThem()
        NewStart(SecondsIni)
        Dim saved As String = Path.Combine(Folder, "link.rec")
        Dim shown As DataTable = Nothing
        Using New LoggerStandIn("0250", "45.5,21.5", "50.0,-25.0")
            Run(Sub()
                    StartLinkMode()
                    Assert.Equal("/dev/ttyUSB0", Main.MSComm1.PortName)
                    ' A row with Humi 50 means the second reading has been logged as well as the
                    ' first.
                    WaitFor(Function() Main.dtDispBuf.Select("Humi = 50").Length > 0)
                    WaitFor(Function() Main.lblTime1.Text = Format(CDate(Main.dtDispBuf.Rows(0)("aTime")), "HH:mm:ss"))
                    ' A zoom keeps its manual mode over the next ticks, so a second press zooms further.
                    WaitFor(Function() Main.dtDispBuf.Rows.Count >= 4)
                    Main.btnLarge.PerformClick()
                    Dim shownTime As String = Main.lblTime.Text
                    WaitFor(Function() Main.lblTime.Text <> shownTime)
                    Main.btnLarge.PerformClick()
                    Assert.Equal(50, Main.HScrollBar1.LargeChange)
                    Answers.Enqueue("Yes")
                    Answers.Enqueue(saved)
                    Main.BtnStop.PerformClick()
                    shown = Main.dtDispBuf.Copy()
                End Sub)
        End Using
        Assert.Equal(45.5, CDbl(shown.Rows(0)("Humi")))
        Assert.Equal(21.5, CDbl(shown.Rows(0)("Temp")))
        Dim logged As DataTable = Table("DrData1E.accdb")
        Assert.Equal(shown.Rows.Count, logged.Rows.Count)
        For i As Integer = 0 To logged.Rows.Count - 1
            Assert.Equal(CDbl(shown.Rows(i)("Humi")), CDbl(logged.Rows(i)("Humi")))
            Assert.Equal(CDbl(shown.Rows(i)("Temp")), CDbl(logged.Rows(i)("Temp")))
            ' Every logged time falls within the last minute, so rows are stamped with the test
            ' machine's clock as they are logged.
            Assert.InRange(CDate(logged.Rows(i)("aTime")), Now.AddMinutes(-1), Now)
        Next
        Dim lines As String() = File.ReadAllLines(saved)
        ' The saved header gives the interval in minutes, even though the settings use TimeMode =
        ' Second.
        Assert.Equal({"***HUMI,TEMP,TIME***", "Interval=2 minute"}, lines.Take(2))
        ' After the two header lines comes one line per row shown, the first starting with
        ' 45.5,21.5 and today's date.
        Assert.Equal(shown.Rows.Count + 2, lines.Length)
        Assert.StartsWith("45.5,21.5," & Format(Now, "yyyy/MM/dd"), lines(2))
        Assert.Contains(lines, Function(line) line.StartsWith("50.0,-25.0,"))

        Run(Sub()
                Main.Show()
                ' Showing Main again after the run loads as many rows as the database holds.
                Assert.Equal(logged.Rows.Count, Main.dtDispBuf.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheLiveReadingShowsATemperatureBelowZeroInDegreesCAndF()
        NewStart(SecondsIni)
        Using New LoggerStandIn("0250", "40.0,-25.0")
            Dim files As Integer = Directory.GetFiles(Folder).Length
            Run(Sub()
                    StartLinkMode()
                    ' -25 °C shows as -25, and after the unit switch as -13, since -25 × 9/5 + 32
                    ' = -13.
                    WaitFor(Function() Main.lblTemp.Text = "-25")
                    Assert.Equal("40", Main.lblHumi.Text)
                    Main.btnUnit.PerformClick()
                    WaitFor(Function() Main.lblTemp.Text = "-13")
                    ' Shown in degrees F, logged in degrees C as every other reading.
                    Dim logged As Integer = Main.dtDispBuf.Rows.Count
                    WaitFor(Function() Main.dtDispBuf.Rows.Count > logged)
                    Assert.Equal(-25.0, CDbl(Main.dtDispBuf.Rows(logged)("Temp")))
                    Answers.Enqueue("Yes")
                    Answers.Enqueue("Cancel")
                    Main.BtnStop.PerformClick()
                End Sub)
            ' With Cancel given at the save, Stop writes no new file into the folder.
            Assert.Equal(files, Directory.GetFiles(Folder).Length)
        End Using

        ' Without a logger, Start says so and leaves link mode off.
        Run(Sub()
                StartLinkMode()
                Assert.True(Main.btnStart.Enabled)
            End Sub)
        Assert.Equal("No Found CP03U Device.", Messages.Last())
    End Sub
End Class
