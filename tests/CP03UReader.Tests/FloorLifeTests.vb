Imports System.IO
Imports Xunit
Imports CP03UReader

Public Class FloorLifeTests
    ''' <summary>
    ''' Every reading is placed a whole number of hours after this base time, so each expected time
    ''' is built with AddHours.
    ''' </summary>
    Private Shared ReadOnly Midnight As Date = #12/14/2026#

    ' Shows readings an hour apart from midnight on, as Open File does, and opens the counter.
    Private Shared Function OpenCounter(ByVal humidity As Double(), ByVal temperature As Double()) As frmLimitCounter
        ' Writes a .rec file with a header line, an Interval line and one
        ' humidity,temperature,time line per reading, and clicks Open File only when there are
        ' readings, so an empty call opens the counter with nothing loaded.
        Dim lines As New List(Of String) From {"***HUMI,TEMP,TIME***", "Interval=60 minute"}
        For i As Integer = 0 To humidity.Length - 1
            lines.Add(humidity(i) & "," & temperature(i) & "," & Format(Midnight.AddHours(i), "yyyy/MM/dd HH:mm:ss"))
        Next
        File.WriteAllLines(Path.Combine(Folder, "floor.rec"), lines)
        Main.Show()
        If humidity.Length > 0 Then
            Answers.Enqueue(Path.Combine(Folder, "floor.rec"))
            Main.OpenFile.PerformClick()
        End If
        Main.btnFloor.PerformClick()
        Return CP03UReader.My.MyProject.Forms.frmLimitCounter
    End Function

    ' The periods as the grid shows them: start, end and share of the span.
    Private Shared Function Periods(ByVal counter As frmLimitCounter) As String()()
        ' Reads each cell as text and skips the grid's empty new-row line, so each period comes
        ' back as start, end and share.
        Dim grid As Windows.Forms.DataGridView = counter.GroupBox2.Controls.OfType(Of Windows.Forms.DataGridView)().Single()
        Return grid.Rows.Cast(Of Windows.Forms.DataGridViewRow).Where(Function(row) Not row.IsNewRow).Select(
            Function(row) row.Cells.Cast(Of Windows.Forms.DataGridViewCell).Select(Function(cell) Convert.ToString(cell.Value)).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub FromAndToHoldTheReadingsTimesForFewAndManyReadings()
        NewStart(Nothing)
        Run(Sub()
                Dim counter As frmLimitCounter = OpenCounter({50, 60, 70}, {20, 21, 22})
                Assert.Equal(3, counter.cmbStartTime.Items.Count)
                Assert.Equal(Midnight.ToString(), counter.cmbStartTime.Text)
                Assert.Equal(Midnight.AddHours(2).ToString(), counter.cmbEndTime.Text)
                Assert.Equal(Midnight.AddHours(1).ToString(), counter.cmbEndTime.Items(1))
                counter.Close()

                Dim many As Double() = Enumerable.Repeat(50.0, 1500).ToArray()
                counter = OpenCounter(many, many)
                ' With 1500 readings, the first item of To is the last reading, while From still
                ' begins with the first reading.
                Assert.Equal(Midnight.ToString(), counter.cmbStartTime.Items(0))
                Assert.Equal(Midnight.AddHours(1499).ToString(), counter.cmbEndTime.Items(0))
                Assert.Equal(Midnight.AddHours(2).ToString(), counter.cmbStartTime.Items(2))
                Assert.Equal(Midnight.AddHours(1499).ToString(), counter.cmbEndTime.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub GoListsEachPeriodAtOrAboveTheHumidityLimitAndItsShareOfTheSpan()
        NewStart(Nothing)
        Dim saved As String = Path.Combine(Folder, "floor.CSV")
        Run(Sub()
                ' Humidity is at or above 60 from hour 1 to 2 and from hour 5 to 6, and each
                ' period ends at the first reading below the limit (hours 3 and 7), so each one is
                ' 2 h of the 9 h span, 22.22222%.
                Dim counter As frmLimitCounter = OpenCounter({50, 65, 70, 55, 40, 60, 61, 45, 66, 68}, Enumerable.Repeat(20.0, 10).ToArray())
                counter.OptHumi.Checked = True
                counter.txtValue.Text = "60"
                counter.cmdGO.PerformClick()
                Dim found As String()() = Periods(counter)
                Assert.Equal(2, found.Length)
                Assert.Equal({Midnight.AddHours(1).ToString(), Midnight.AddHours(3).ToString(), "22.22222%"}, found(0))
                Assert.Equal({Midnight.AddHours(5).ToString(), Midnight.AddHours(7).ToString(), "22.22222%"}, found(1))
                ' The run from hour 8 to 9 is still at or above 60 at To: its hour counts toward
                ' the 5 h exceeded (55.55556% of 9 h), but it gets no row in the grid.
                Assert.Equal("0 Day, 09:00:00", counter.lblTotalTime.Text)
                Assert.Equal("0 Day, 05:00:00", counter.lblExceed.Text)
                Assert.Equal("55.55556%", counter.lblPercent.Text)

                Answers.Enqueue(saved)
                counter.btnSave.PerformClick()

                ' A period still above the limit at To ends there.
                counter.cmbEndTime.Text = Midnight.AddHours(6).ToString()
                counter.cmdGO.PerformClick()
                ' With To at hour 6 the span is 6 h, and 2 h from the first period plus 1 h from
                ' hour 5 to 6 make 3 h, 50%.
                Assert.Equal("0 Day, 03:00:00", counter.lblExceed.Text)
                Assert.Equal("50.00000%", counter.lblPercent.Text)
            End Sub)
        ' The saved CSV holds two heading lines as they stand, then one line per period listed in
        ' the grid.
        Assert.Equal({"Floor Life Counte ", "Stare Time,End Time,Percentage(%)",
                      Midnight.AddHours(1).ToString() & "," & Midnight.AddHours(3).ToString() & ",22.22222%",
                      Midnight.AddHours(5).ToString() & "," & Midnight.AddHours(7).ToString() & ",22.22222%"}, File.ReadAllLines(saved))
    End Sub

    <Fact>
    Public Sub GoComparesALimitInDegreesFInDegreesCWithinFromAndTo()
        NewStart(Nothing)
        Run(Sub()
                Main.Show()
                Main.btnUnit.PerformClick()
                Dim counter As frmLimitCounter = OpenCounter(Enumerable.Repeat(50.0, 6).ToArray(), {30, 20, 26, 24, 25, 20})
                counter.OptTemp.Checked = True
                ' The unit was switched before the counter opened, so 77 is read in degrees F,
                ' which is 25 °C; From at hour 1 leaves out the 30 at hour 0, and 26 at hour 2 and
                ' 25 at hour 4 each last 1 h, making 2 h of the 4 h span, 50%.
                counter.txtValue.Text = "77"
                counter.cmbStartTime.Text = Midnight.AddHours(1).ToString()
                counter.cmdGO.PerformClick()
                Dim found As String()() = Periods(counter)
                Assert.Equal(2, found.Length)
                Assert.Equal(Midnight.AddHours(2).ToString(), found(0)(0))
                Assert.Equal(Midnight.AddHours(4).ToString(), found(1)(0))
                Assert.Equal("0 Day, 04:00:00", counter.lblTotalTime.Text)
                Assert.Equal("50.00000%", counter.lblPercent.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpeningWithoutReadingsAndGoWithABadLimitOrTimeSaySo()
        NewStart(Nothing)
        Run(Sub()
                OpenCounter({}, {}).Close()
                Dim counter As frmLimitCounter = OpenCounter({50, 65}, {20, 21})
                ' A limit of 0 is refused just as text that is not a number is, and each refusal
                ' adds its own message.
                For Each limit As String In {"0", "abc"}
                    counter.txtValue.Text = limit
                    counter.cmdGO.PerformClick()
                Next
                counter.txtValue.Text = "60"
                counter.cmbEndTime.Text = "later"
                counter.cmdGO.PerformClick()
                Assert.Empty(Periods(counter))
            End Sub)
        ' The first message comes from opening the counter with no readings loaded.
        Assert.Equal({"No file found, Please open a file for counter.", "Value incorrect.", "Value incorrect.", "The time value incorrect."}, Messages)
    End Sub
End Class
