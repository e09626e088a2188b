' Stand-in for the temperature and humidity logger, a device. It speaks the logger's protocol on
' standard input and output, which socat joins to a pseudo-terminal linked as /dev/ttyUSB0:
'   socat pty,link=/dev/ttyUSB0,raw,echo=0 EXEC:"mono Logger.exe readings.txt [battery [model]]"
' Each "humidity,temperature" line of the readings file is a stored record at start, and each R9
' answers the next line in turn. The battery's raw value is given in hex (0250 if left out), and
' the model's name is what G2 answers (CP03U SHT31 if left out).
' A command is "!!", a code and CR (a stray LF is skipped); each answer ends in CR LF.
Imports System.IO
Imports System.Text

Module Program
    ' The settings memory, page 1A (interval, WDTC, unit, record flag, power erase, corrections)
    ' and 1F (record count); erased memory reads FF.
    Private ReadOnly Settings(&H1FFF) As Byte
    Private ReadOnly Records As New List(Of Byte())
    Private ReadOnly Readings As New List(Of Byte())
    Private NextReading As Integer
    Private Battery As Integer
    Private Model As String

    Sub Main(ByVal args As String())
        For Each line As String In File.ReadAllLines(args(0))
            If line.Trim() = "" Then Continue For
            Dim fields As String() = line.Split(","c)
            Dim record As Byte() = {0, 0, 0, 0, 0}
            PutTenths(record, 0, Double.Parse(fields(0), Globalization.CultureInfo.InvariantCulture))
            PutTenths(record, 2, Double.Parse(fields(1), Globalization.CultureInfo.InvariantCulture))
            Readings.Add(record)
            Records.Add(record)
        Next
        Battery = If(args.Length > 1, Convert.ToInt32(args(1), 16), &H250)
        Model = If(args.Length > 2, args(2), "CP03U SHT31")
        For i As Integer = 0 To Settings.Length - 1
            Settings(i) = &HFF
        Next
        Array.Copy(New Byte() {1, 0, 0, 1, 0, 0, 0, 0, 0}, 0, Settings, &H1A00, 9)
        SetCount(Records.Count)

        Dim input As Stream = Console.OpenStandardInput()
        Dim output As Stream = Console.OpenStandardOutput()
        Dim command As New StringBuilder
        Do
            Dim b As Integer = input.ReadByte()
            If b < 0 Then Exit Do
            If b = 10 Then Continue Do
            If b <> 13 Then
                command.Append(ChrW(b))
                Continue Do
            End If
            Dim text As String = command.ToString()
            command.Clear()
            If Not text.StartsWith("!!") Then Continue Do
            Dim reply As Byte() = Encoding.ASCII.GetBytes(Answer(text.Substring(2)) & vbCrLf)
            output.Write(reply, 0, reply.Length)
            output.Flush()
        Loop
    End Sub

    ' Tenths as two bytes, big-endian; a value below zero sets bit 15 over its size.
    Private Sub PutTenths(ByVal record As Byte(), ByVal at As Integer, ByVal value As Double)
        Dim tenths As Integer = CInt(Math.Round(Math.Abs(value) * 10)) Or If(value < 0, &H8000, 0)
        record(at) = CByte(tenths >> 8)
        record(at + 1) = CByte(tenths And &HFF)
    End Sub

    Private Sub SetCount(ByVal count As Integer)
        Settings(&H1F00) = CByte((count >> 16) And &HFF)
        Settings(&H1F01) = CByte((count >> 8) And &HFF)
        Settings(&H1F02) = CByte(count And &HFF)
    End Sub

    Private Function HexOf(ByVal bytes As IEnumerable(Of Byte)) As String
        Dim text As New StringBuilder
        For Each b As Byte In bytes
            text.Append(b.ToString("X2"))
        Next
        Return text.ToString()
    End Function

    Private Function Answer(ByVal command As String) As String
        Dim code As String = If(command.Length >= 2, command.Substring(0, 2), command)
        Dim arg As String = command.Substring(code.Length)
        Select Case code
            Case "G2"
                Return Model
            Case "G3"
                Return If(Settings(&H1A03) = 1, "01", "00")
            Case "R9"
                If Readings.Count = 0 Then Return "00000000"
                Dim reading As Byte() = Readings(NextReading)
                NextReading = (NextReading + 1) Mod Readings.Count
                Return HexOf(reading.Take(4))
            Case "R8"
                Return Battery.ToString("X4")
            Case "R3"
                Return HexOf(Settings.Skip(&H1F00).Take(3))
            Case "R1"
                Return HexOf(Settings.Skip(Convert.ToInt32(arg, 16)).Take(16))
            Case "R2"
                Dim address As Integer = Convert.ToInt32(arg, 16)
                Dim block(4095) As Byte
                For i As Integer = 0 To block.Length - 1
                    Dim index As Integer = (address + i) \ 5
                    block(i) = If(index < Records.Count, Records(index)((address + i) Mod 5), CByte(&HFF))
                Next
                Return HexOf(block)
            Case "W2"
                Settings(Convert.ToInt32(arg.Substring(0, 4), 16)) = Convert.ToByte(arg.Substring(4, 2), 16)
            Case "E2"
                Dim page As Integer = Convert.ToInt32(arg, 16) << 8
                For i As Integer = page To page + &HFF
                    Settings(i) = &HFF
                Next
            Case "E1"
                Records.Clear()
                SetCount(0)
            Case "E0"
            Case Else
                Return "ER"
        End Select
        Return "OK"
    End Function
End Module
