''' <summary>
''' Shared state and helpers for a humidity and temperature program: global arrays hold realtime and
''' recorded readings, and the settings file beside the executable is kept as text lines in iniFile.
''' ReadIni must run first, creating Humidity.ini with defaults if it is absent and loading its
''' lines. After that, iniData reads a value by key, and UpdateIni rewrites one line and saves the
''' whole file. The other functions turn numbers and dates into display text, convert temperature
''' units, split delimited strings into MultiData, wait while pumping UI messages, and pull an
''' adapter address out of ipconfig output.
''' </summary>
Module Module1
    ''' <summary>
    ''' VB array bounds are inclusive, so arrays sized with this hold indexes 0 to 300000, which is
    ''' 300001 entries.
    ''' </summary>
    Public Const maxRecord As Integer = 300000
    ''' <summary>
    ''' The realtime arrays below run from 0 to XPlot, which is 601 points.
    ''' </summary>
    Public Const XPlot As Integer = 600
    Public TempType As String
    ''' <summary>
    ''' Holds the settings file as raw "key = value" lines. The first empty entry marks the end, and
    ''' there are 21 slots.
    ''' </summary>
    Public iniFile(20) As String
    Public SavePath As String
    Public ComPortList(20) As String
    Public eHumi(XPlot) As Single 'Realtime Humidity
    Public eTemp(XPlot) As Single 'Realtime Temperature
    Public eTime(XPlot) As Date 'Realtime Data
    Public txtReceive As String
    Public MultiData(20) As String
    Public COMFunction As Boolean
    Public GTType As String
    Public EuropeType As Boolean
    Public HumiA1(maxRecord) As Single 'Original Data Channel 1
    Public TempA1(maxRecord) As Single 'Original Data Channel 1
    Public HumiEx(maxRecord) As Single 'Original Data Channel 2
    Public TempEx(maxRecord) As Single 'Original Data Channel 2
    Public aTime(maxRecord) As Date
    Public aTime2(maxRecord) As Date
    Public Humi(maxRecord) As Single
    Public Temp(maxRecord) As Single
    Public Currently As Long
    Public HumiA3(maxRecord) As Single
    Public TempA3(maxRecord) As Single
    Public LimitCounter As Boolean
    Public WorkMode As Integer
    Public Const LinkMode As Integer = 1
    Public Const Logger As Integer = 2
    Public Const LoadFile As Integer = 3
    Sub ReadIni()
        Dim objWriter As System.IO.StreamWriter
        Dim objReader As System.IO.StreamReader
        Dim i As Integer
        Dim Path As String = My.Application.Info.DirectoryPath & "\Humidity.ini"

        Dim objFile As New System.IO.FileInfo(Path)
        ' A missing file first gets six default lines, written in order up to the first empty
        ' slot, and is then read back by the shared code below.
        If My.Computer.FileSystem.FileExists(Path) = False Then
            iniFile(0) = "TempType = C"
            iniFile(1) = "SavePath = '" + My.Application.Info.DirectoryPath + "'"
            iniFile(2) = "ComPort = COM1"
            iniFile(3) = "Interval = 1"
            iniFile(4) = "TimeMode = Minute"
            iniFile(5) = "Note = Memo"
            objWriter = objFile.CreateText

            i = 0
            Do While (iniFile(i) <> "")
                objWriter.WriteLine(iniFile(i))
                objWriter.Flush()
                i = i + 1
            Loop
            objWriter.Close()
        End If

        objReader = New System.IO.StreamReader(Path)
        i = 0
buffer:
        ' Comparing a String with Nothing using = is also true for an empty string, so reading
        ' stops at the first blank line as well as at end of file.
        iniFile(i) = objReader.ReadLine()
        If (iniFile(i) = Nothing) Then GoTo over
        i = i + 1
        GoTo buffer
over:
        objReader.Close()
    End Sub
    Sub UpdateIni(ByVal S1 As String, ByVal S2 As String)

        Dim objWriter As System.IO.StreamWriter
        Dim i As Integer
        Dim Path As String = My.Application.Info.DirectoryPath & "\Humidity.ini"
        Dim objFile As New System.IO.FileInfo(Path)
        ' An empty first slot means ReadIni has not loaded anything, so nothing is written.
        If (iniFile(0) = Nothing) Then Exit Sub
        i = 0
        Do While i <= 20
            ' InStr matches S1 anywhere in the line, so the first line containing it is replaced;
            ' for example, UpdateIni("ComPort", "COM3") stores "ComPort = COM3". A key not found
            ' before the first empty slot changes no line.
            If (InStr(iniFile(i), S1) <> 0) Then
                iniFile(i) = S1 + " = " + S2
                Exit Do
            ElseIf iniFile(i) = "" Then
                Exit Do
            End If
            i = i + 1
        Loop
        ' The whole file is rewritten from iniFile, keeping every loaded line in its current
        ' order.
        objWriter = objFile.CreateText
        i = 0
        Do While iniFile(i) <> ""
            objWriter.WriteLine(iniFile(i))
            objWriter.Flush()
            i = i + 1
        Loop
        objWriter.Close()
    End Sub
    Function iniData(ByVal S1 As String) As String
        Dim i As Integer, temps As String, sti As Integer
        Dim Path As String = My.Application.Info.DirectoryPath & "\Humidity.ini"
        Dim objFile As New System.IO.FileInfo(Path)

        i = 0
        Do While i <= 20
            ' This uses the same substring lookup as UpdateIni. The value is the trimmed text
            ' after the first "=", so "Interval = 1" gives "1", and an unknown key gives "".
            If (InStr(iniFile(i), S1) <> 0) Then
                temps = iniFile(i)
                sti = InStr(iniFile(i), "=")
                temps = Trim(Microsoft.VisualBasic.Right(iniFile(i), Len(iniFile(i)) - sti))
                Return temps
            ElseIf iniFile(i) = "" Then
                Exit Do
            End If
            i = i + 1
        Loop
        Return ""
    End Function
    Function GetMac() As String
        Dim filestr As String
        Dim Path As String = My.Application.Info.DirectoryPath & "\a.bat"
        Dim objFile As New System.IO.FileInfo(Path)
        Dim objWriter As System.IO.StreamWriter
        Dim objReader As System.IO.StreamReader
        Dim Buffer As String
        Dim Macs As String, mp As Integer
        mp = 0
        ' ipconfig /all runs through a temporary batch file with its output sent to ipmac.tmp, and
        ' the code then waits a fixed three seconds, pumping messages, before reading that file.
        Buffer = "ipconfig.exe /all > ipmac.tmp"
        objWriter = objFile.CreateText
        objWriter.WriteLine(Buffer)
        objWriter.Flush()
        objWriter.Close()
        Dim startTime As DateTime
        Dim temp1 As Integer
        temp1 = Shell(Path, AppWinStyle.Hide, False)
        startTime = Now.AddSeconds(3)
        While Now <= startTime
            System.Windows.Forms.Application.DoEvents()
        End While
        objReader = New System.IO.StreamReader("ipmac.tmp")
        Do
            Buffer = objReader.ReadLine()
            If Buffer Is Nothing Then
                Buffer = ""
                Exit Do
            End If

            If InStr(Buffer, "-") <> 0 Then
                mp = InStr(Buffer, "-")
                If mp = 0 Then
                    GoTo NxtCheck
                End If
                ' The candidate starts two characters before the first dash on the line. It must
                ' be 17 characters long and not all zeros, like "0A-1B-2C-3D-4E-5F".
                Macs = Trim(Microsoft.VisualBasic.Right(Buffer, Len(Buffer) - mp + 3))
                If Macs = "00-00-00-00-00-00" Or Len(Macs) <> 17 Then GoTo NxtCheck
                Buffer = ""
                mp = InStr(Macs, "-")
                If mp = 0 And mp <> 3 Then GoTo NxtCheck
                ' Each step appends the text before the next dash and drops it, so
                ' "0A-1B-2C-3D-4E-5F" becomes "0A1B2C3D4E5F". A line that fails a check moves on
                ' to the next line.
                Buffer = Buffer + Microsoft.VisualBasic.Left(Macs, mp - 1)
                Macs = Microsoft.VisualBasic.Right(Macs, Len(Macs) - mp)
                mp = InStr(Macs, "-")
                If mp = 0 And mp <> 3 Then GoTo NxtCheck
                Buffer = Buffer + Microsoft.VisualBasic.Left(Macs, mp - 1)
                Macs = Microsoft.VisualBasic.Right(Macs, Len(Macs) - mp)
                mp = InStr(Macs, "-")
                If mp = 0 And mp <> 3 Then GoTo NxtCheck
                Buffer = Buffer + Microsoft.VisualBasic.Left(Macs, mp - 1)
                Macs = Microsoft.VisualBasic.Right(Macs, Len(Macs) - mp)
                mp = InStr(Macs, "-")
                If mp = 0 And mp <> 3 Then GoTo NxtCheck
                Buffer = Buffer + Microsoft.VisualBasic.Left(Macs, mp - 1)
                Macs = Microsoft.VisualBasic.Right(Macs, Len(Macs) - mp)
                mp = InStr(Macs, "-")
                If mp = 0 And mp <> 3 Then GoTo NxtCheck
                Buffer = Buffer + Microsoft.VisualBasic.Left(Macs, mp - 1)
                Macs = Microsoft.VisualBasic.Right(Macs, Len(Macs) - mp)
                mp = InStr(Macs, "-")
                If mp <> 0 Then GoTo NxtCheck
                Buffer = Buffer + Macs
                Exit Do
NxtCheck:
            End If
        Loop
        objReader.Close()
        ' If no line qualifies, Buffer was set to "" at end of file, so the result is empty. Both
        ' temporary files are deleted afterwards.
        filestr = Buffer
        Kill(Path)
        Kill("ipmac.tmp")
        Return filestr
    End Function
    ''' <summary>
    ''' Busy-waits for DT milliseconds measured with Environment.TickCount, calling DoEvents on each
    ''' pass so the UI keeps responding.
    ''' </summary>
    Sub TimeDelay(ByVal DT As Integer)
        Dim OldCount As Integer = Environment.TickCount
tm:
        If (Environment.TickCount - OldCount < DT) Then
            Application.DoEvents()
            GoTo tm
        End If
    End Sub
    ''' <summary>
    ''' Only the first "." is swapped for ",", so "12.5" becomes "12,5". Text without a dot is
    ''' returned unchanged.
    ''' </summary>
    Function EuropeFormat(ByVal ss As String) As String
        EuropeFormat = ss
        Dim dots As Integer = InStr(ss, ".")
        If dots = 0 Then Exit Function
        Dim Before As String = Microsoft.VisualBasic.Left(ss, dots - 1)
        Dim After As String = Microsoft.VisualBasic.Right(ss, Len(ss) - dots)
        EuropeFormat = Before + "," + After
    End Function
    ''' <summary>
    ''' This is the reverse swap: the first "," becomes ".", so "12,5" becomes "12.5".
    ''' </summary>
    Function ToUSFormat(ByVal ss As String) As String
        ToUSFormat = ss
        Dim dots As Integer = InStr(ss, ",")
        If dots = 0 Then Exit Function
        Dim Before As String = Microsoft.VisualBasic.Left(ss, dots - 1)
        Dim After As String = Microsoft.VisualBasic.Right(ss, Len(ss) - dots)
        ToUSFormat = Before + "." + After
    End Function
    ''' <summary>
    ''' cc is a span in days in OLE Automation date form. For 1.5 the day part is "1" and FromOADate
    ''' gives the time 12:00:00, so the result is "1 Day, 12:00:00".
    ''' </summary>
    Function DateTime2String(ByVal cc As Double) As String
        Dim splitchar As String
        ' The separator must match the one the number-to-string conversion produces.
        splitchar = IIf(EuropeType, ",", ".")

        Dim Body As String
        Dim xx As Integer
        Dim xyz As String = cc
        Dim abc As String = Fix(cc)
        ' In exponent form, or with no separator, the day part stays the whole days of cc, so 2
        ' gives "2 Days, 00:00:00".
        If InStr(xyz, "E-") <> 0 Then GoTo lp
        If EuropeType Then
            If InStr(xyz, splitchar) <> 0 Then
                xx = InStr(xyz, splitchar)
                abc = Microsoft.VisualBasic.Left(xyz, xx - 1)
            End If
        Else
            If InStr(xyz, splitchar) <> 0 Then
                xx = InStr(xyz, splitchar)
                abc = Microsoft.VisualBasic.Left(xyz, xx - 1)
            End If
        End If
lp:
        ' Only "0" and "1" take the singular "Day".
        Body = IIf(abc = "1" Or abc = "0", abc + " Day, ", abc + " Days, ")
        abc = Format(DateTime.FromOADate(cc), "HH:mm:ss")
        Body = Body + abc
        DateTime2String = Body
    End Function


    Function TransTemp(ByVal sig As Single) As Single
        ' Celsius input comes back rounded to one decimal by Format. Anything else is converted to
        ' Fahrenheit and rounded the same way, so 25 gives 77.0.
        If TempType = "C" Then

            Return Format(sig, "0.0")
        End If
        TransTemp = sig * 9 / 5 + 32
        TransTemp = Format(TransTemp, "0.0")
    End Function
    ''' <summary>
    ''' Splits ss at each s1 into trimmed pieces in MultiData, clearing all 21 slots first, and
    ''' returns the count. For example, "a, b,c" split at "," gives three pieces, and an empty ss
    ''' gives 0.
    ''' </summary>
    Function MultiString(ByVal ss As String, ByVal s1 As String) As Integer
        Dim i As Integer, flt As Integer
        For i = 0 To 20
            MultiData(i) = ""
        Next
        i = 0
        Do While Len(ss) <> 0
            flt = InStr(ss, s1)
            If flt = 0 Then
                MultiData(i) = Trim(ss)
                ss = ""
            Else
                MultiData(i) = Trim(Microsoft.VisualBasic.Left(ss, flt - 1))
                ' Trimming the remainder means a trailing delimiter adds no empty piece, so "a,"
                ' yields a single piece.
                ss = Trim(Microsoft.VisualBasic.Right(ss, Len(ss) - flt))
            End If
            i = i + 1
        Loop
        MultiString = i
    End Function

End Module
