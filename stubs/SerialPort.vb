' Stand-in for System.IO.Ports.SerialPort, whose Mono copy cannot carry the program's traffic:
' ReceivedBytesThreshold throws NotImplementedException, DataReceived is never raised and a
' pseudo-terminal cannot be opened. It is compiled into the program, and the compiler takes these
' types over the ones of the same name in System.dll; Parity, StopBits and SerialData stay Mono's.
' The port is its device file, read and written plainly through the C library; a reader thread
' raises DataReceived as bytes arrive, as the framework does.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Namespace Global.System.IO.Ports

    Public Delegate Sub SerialDataReceivedEventHandler(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs

        Public ReadOnly Property EventType As SerialData

        Friend Sub New(ByVal eventType As SerialData)
            Me.EventType = eventType
        End Sub
    End Class

    Public Class SerialPort
        Inherits Component

        <StructLayout(LayoutKind.Sequential)>
        Private Structure PollFd
            Public Fd As Integer
            Public Events As Short
            Public Revents As Short
        End Structure

        Private Const O_RDWR As Integer = 2
        Private Const O_NOCTTY As Integer = &H100
        Private Const POLLIN As Short = 1

        <DllImport("libc", EntryPoint:="open", SetLastError:=True)>
        Private Shared Function OpenFile(ByVal path As String, ByVal flags As Integer) As Integer
        End Function

        <DllImport("libc", EntryPoint:="close")>
        Private Shared Function CloseFile(ByVal fd As Integer) As Integer
        End Function

        <DllImport("libc", EntryPoint:="read")>
        Private Shared Function ReadFile(ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
        End Function

        <DllImport("libc", EntryPoint:="write")>
        Private Shared Function WriteFile(ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
        End Function

        <DllImport("libc", EntryPoint:="poll")>
        Private Shared Function Poll(ByRef fds As PollFd, ByVal count As UInteger, ByVal timeout As Integer) As Integer
        End Function

        Private fd As Integer = -1
        Private reading As Boolean
        Private reader As Thread
        Private ReadOnly received As New Queue(Of Byte)

        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Property PortName As String = "COM1"
        ''' <summary>
        ''' BaudRate, Parity, DataBits and StopBits are kept but never applied to the device, unlike
        ''' the real class, which sets them on the port when it opens.
        ''' </summary>
        Public Property BaudRate As Integer = 9600
        Public Property Parity As Parity = Parity.None
        Public Property DataBits As Integer = 8
        Public Property StopBits As StopBits = StopBits.One
        Public Property Encoding As Encoding = Encoding.ASCII
        Public Property ReceivedBytesThreshold As Integer = 1
        Public Property ReadBufferSize As Integer = 4096
        Public Property WriteBufferSize As Integer = 2048

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>The serial device files that a USB logger appears as.</summary>
        Public Shared Function GetPortNames() As String()
            Dim names As New List(Of String)(Directory.GetFiles("/dev", "ttyUSB*"))
            names.AddRange(Directory.GetFiles("/dev", "ttyACM*"))
            names.Sort()
            Return names.ToArray()
        End Function

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return fd >= 0
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            fd = OpenFile(PortName, O_RDWR Or O_NOCTTY)
            If fd < 0 Then Throw New IOException("The port '" & PortName & "' does not exist or cannot be opened (error " & Marshal.GetLastWin32Error() & ").")
            reading = True
            reader = New Thread(AddressOf ReadLoop) With {.IsBackground = True}
            reader.Start()
        End Sub

        ' The reader looks for bytes every 100 ms at most, so Close never waits on a read.
        Public Sub Close()
            If Not IsOpen Then Return
            reading = False
            If reader IsNot Thread.CurrentThread Then reader.Join()
            CloseFile(fd)
            fd = -1
            SyncLock received
                received.Clear()
            End SyncLock
        End Sub

        Private Sub ReadLoop()
            Dim buffer(4095) As Byte
            Dim watch As New PollFd With {.Fd = fd, .Events = POLLIN}
            Do While reading
                If Poll(watch, 1, 100) <= 0 Then Continue Do
                Dim count As Integer = ReadFile(watch.Fd, buffer, New IntPtr(buffer.Length)).ToInt32()
                If count <= 0 Then Exit Do
                SyncLock received
                    For i As Integer = 0 To count - 1
                        received.Enqueue(buffer(i))
                    Next
                    Monitor.PulseAll(received)
                    If received.Count < ReceivedBytesThreshold Then Continue Do
                End SyncLock
                RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs(SerialData.Chars))
            Loop
        End Sub

        Public Sub Write(ByVal text As String)
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
            Dim bytes As Byte() = Encoding.GetBytes(text)
            Dim done As Integer = 0
            Do While done < bytes.Length
                Dim rest(bytes.Length - done - 1) As Byte
                Array.Copy(bytes, done, rest, 0, rest.Length)
                Dim count As Integer = WriteFile(fd, rest, New IntPtr(rest.Length)).ToInt32()
                If count < 0 Then Throw New IOException("Writing to '" & PortName & "' failed.")
                done += count
            Loop
        End Sub

        ''' <summary>
        ''' On a closed port this gives whatever is still queued (nothing after Close) instead of
        ''' the InvalidOperationException the real ReadExisting throws.
        ''' </summary>
        Public Function ReadExisting() As String
            SyncLock received
                Dim text As String = Encoding.GetString(received.ToArray())
                received.Clear()
                Return text
            End SyncLock
        End Function

        ''' <summary>Waits for at least one byte, then reads up to count of them.</summary>
        Public Function Read(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer
            ' Waits without any ReadTimeout and checks none of its arguments, where the real Read
            ' throws TimeoutException once ReadTimeout passes and rejects a null buffer or a bad
            ' offset or count.
            SyncLock received
                Do While received.Count = 0
                    If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
                    Monitor.Wait(received, 100)
                Loop
                Dim n As Integer = Math.Min(count, received.Count)
                For i As Integer = 0 To n - 1
                    buffer(offset + i) = received.Dequeue()
                Next
                Return n
            End SyncLock
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
