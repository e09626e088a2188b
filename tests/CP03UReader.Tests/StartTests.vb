Imports System.IO
Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub LoadKeepsTodaysReadingsAndWritesTheDefaults()
        ' One row from five minutes ago and one from 40 days back.
        NewStart(Nothing, {45.5, 21.5, Now.AddMinutes(-5), Format(Now, "yyyy-MM-dd")},
                 {50.0, 22.0, Now.AddDays(-40), Format(Now.AddDays(-40), "yyyy-MM-dd")})
        ' Started from another folder: the database and Humidity.ini stay beside the program.
        Environment.CurrentDirectory = Path.GetTempPath()
        Run(Sub()
                Main.Show()
                ' Only today's row is shown.
                Assert.Equal(1, Main.dtDispBuf.Rows.Count)
                Assert.Equal(45.5, CDbl(Main.dtDispBuf.Rows(0)("Humi")))
                Assert.NotNull(Main.picBox1.Image)
            End Sub)
        ' The older row is gone from the database.
        Assert.Equal(1, Table("DrData1E.accdb").Rows.Count)
        ' Without an ini, the program writes the defaults, with SavePath set to the program's
        ' folder minus its trailing slash.
        Assert.Equal({"TempType = C", "SavePath = '" & Folder.TrimEnd("/"c) & "'", "ComPort = COM1", "Interval = 1", "TimeMode = Minute", "Note = Memo"},
                     File.ReadAllLines(Path.Combine(Folder, "Humidity.ini")))
    End Sub
End Class
