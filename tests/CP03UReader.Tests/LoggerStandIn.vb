Imports System.IO

''' <summary>
''' The logger's stand-in attached at /dev/ttyUSB0 by socat, as the README's start command
''' attaches it, holding the given "humidity,temperature" lines. The battery's raw value in hex
''' may be followed by a space and the model's name, for a logger other than an SHT31 one.
''' </summary>
Public Class LoggerStandIn
    Implements IDisposable
    Private ReadOnly socat As Process

    Public Sub New(ByVal battery As String, ParamArray readings As String())
        Dim file As String = Path.Combine(Folder, "readings.txt")
        IO.File.WriteAllLines(file, readings)
        socat = Process.Start("socat", "pty,link=/dev/ttyUSB0,raw,echo=0 ""EXEC:mono " & Path.Combine(Folder, "Logger.exe") & " " & file & " " & battery & """")
        Dim limit As Date = Now.AddSeconds(10)
        Do Until IO.File.Exists("/dev/ttyUSB0") OrElse Now > limit
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", socat.Id.ToString()).WaitForExit()
        socat.WaitForExit()
        IO.File.Delete("/dev/ttyUSB0")
    End Sub
End Class
