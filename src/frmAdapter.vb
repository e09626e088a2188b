''' <summary>
''' Finds a CP03U humidity and temperature logger on a serial port, reads and rewrites its settings,
''' shows live readings, and downloads its stored records for saving and plotting. Load scans the
''' COM ports with !!G2 and keeps the first port that answers open on frmMain.MSComm1. It then reads
''' the settings with !!R11A00 into the CP03_ fields and controls, and calls Timer2_Tick once.
''' cmdSetup_Click writes those fields and the control choices back byte by byte, so it relies on
''' Load having filled them. ReadEEP_Click reads record memory in 4096-address blocks, decodes the
''' records, dates them backward from now and hands them to frmMain's display buffer. Every exchange
''' goes through frmMain.Send2Com, and the reply is read from txtReceive.
''' </summary>
Public Class frmAdapter
    ''' <summary>
    ''' Holds downloaded records in Humi (Double), Temp (no type given, so String) and aTime
    ''' (DateTime) columns, in that order. ReadEEP_Click fills it, and its rows are copied into
    ''' frmMain.dtDispBuf.
    ''' </summary>
    Dim dtLogger As New DataTable("DataRAM")
    Dim dcLogger As DataColumn
    ''' <summary>
    ''' True when the !!G3 reply in Load contains no "0" character.
    ''' </summary>
    Dim BlankChange As Boolean
    Dim CP03Parameter As String
    ''' <summary>
    ''' Fields cut from the !!R11A00 reply in Load, two hex characters per settings byte.
    ''' </summary>
    Dim CP03_Interval As String
    Dim CP03_WDTC As String
    Dim CP03_TempMode As String
    Dim CP03_EERecord As String
    Dim CP03_PowerErase As String
    ''' <summary>
    ''' The two correction values are four characters each. They are split back into bytes 05/06 and
    ''' 07/08 when cmdSetup_Click writes them.
    ''' </summary>
    Dim CP03_HCorrect As String
    Dim CP03_TCorrect As String
    ''' <summary>
    ''' Holds the !!G2 reply from the port that answered. Text containing SHT31 makes the interval
    ''' plain minutes instead of the 04/08/0C/10 codes.
    ''' </summary>
    Dim CP03Model As String

    Private Sub frmAdapter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Icom As Integer
        ' The columns must exist before ReadEEP_Click adds rows. This runs once, because adding
        ' the same column names again would throw.
        AdapterDatabaseInit()
        '****Find ComPort
        frmMessage.Show()
        frmMessage.Label1.Text = "CP03U Searching..."
        Dim Theport, ComN As String
        Dim ComP() As String
        ' All 21 slots are cleared because the search loop stops at the first Nothing entry, which
        ' marks the end of the found ports.
        For Icom = 0 To 20    '0 to max COM port
            ComPortList(Icom) = Nothing
        Next
        Icom = 0
        ComP = IO.Ports.SerialPort.GetPortNames
        For Each Theport In ComP
            ComPortList(Icom) = Theport
            Icom += 1
        Next
        Icom = 0
        ' Each pass closes any open port, opens the next candidate at 115200 8N1 and sends !!G2 up
        ' to twice. A True result exits with that port left open. A failure to open jumps straight
        ' to NextFind.
        Do
            If frmMain.MSComm1.IsOpen Then
                frmMain.MSComm1.Close()
            End If
            ' An empty slot means every listed port was tried without an answer, so the form
            ' closes.
            If ComPortList(Icom) = Nothing Then
                frmMessage.Close()
                MsgBox("No Found CP03U Device.")
                Me.Close()
                Exit Sub
            End If
            frmMain.MSComm1.PortName = ComPortList(Icom)
            frmMain.MSComm1.BaudRate = 115200
            frmMain.MSComm1.Parity = IO.Ports.Parity.None
            frmMain.MSComm1.DataBits = 8
            frmMain.MSComm1.StopBits = IO.Ports.StopBits.One
            frmMain.MSComm1.Encoding = System.Text.Encoding.ASCII
            Try
                frmMain.MSComm1.Open()
                frmMain.MSComm1.ReceivedBytesThreshold = 1
            Catch
                GoTo NextFind
            End Try
            If frmMain.Send2Com("!!G2" & vbCr, 1, vbCrLf) = True Then Exit Do
            If frmMain.Send2Com("!!G2" & vbCr, 1, vbCrLf) = True Then Exit Do
NextFind:
            frmMain.MSComm1.Close()

            Icom += 1
        Loop While Icom <= 20    '20 = max COM port
        ' txtReceive still holds the !!G2 reply from the successful probe.
        CP03Model = txtReceive
        frmMain.Send2Com("!!G3" & vbCr, 2, vbCrLf)
        If InStr(txtReceive, "0") = 0 Then
            BlankChange = True
        Else
            BlankChange = False
        End If
        Dim tmpstring As String
        ' The reply is the settings block, two hex characters per byte: 00 interval, 01 WDTC, 02
        ' temperature mode, 03 record enable, 04 power erase, 05-06 humidity correction, 07-08
        ' temperature correction.
        tmpstring = "!!R11A00" & vbCr
        frmMain.Send2Com(tmpstring, 2, vbCrLf)
        CP03_Interval = Microsoft.VisualBasic.Left(txtReceive, 2)
        ' Val reads an SHT31's minutes and stops at a hex code's letter; codes are mapped below.
        frmMain.Cob1.Text = Val(CP03_Interval)
        frmMain.Label3.Text = "Minute"
        CP03_WDTC = Mid(txtReceive, 3, 2)
        CP03_TempMode = Mid(txtReceive, 5, 2)
        CP03_EERecord = Mid(txtReceive, 7, 2)
        CP03_PowerErase = Mid(txtReceive, 9, 2)
        CP03_HCorrect = Mid(txtReceive, 11, 4)
        CP03_TCorrect = Mid(txtReceive, 15, 4)
        ' For SHT31 models the byte is decimal minutes, so "05" gives 5. Other models use codes,
        ' so "0C" shows 9 minutes, and an unlisted code leaves cob1 as it was.
        tmpstring = Microsoft.VisualBasic.Left(txtReceive, 2)
        If InStr(CP03Model, "SHT31") <> 0 Then
            cob1.Text = CInt(tmpstring)
        Else
            Select Case tmpstring
                Case "04"
                    cob1.Text = 3
                    frmMain.Cob1.Text = 3
                Case "08"
                    cob1.Text = 6
                    frmMain.Cob1.Text = 6
                Case "0C"
                    cob1.Text = 9
                    frmMain.Cob1.Text = 9
                Case "10"
                    cob1.Text = 12
                    frmMain.Cob1.Text = 12
            End Select
        End If

        ' Any mode byte other than "00" is treated as Fahrenheit. Timer2_Tick reads lblTv2 to
        ' choose its conversion, so this must be set before it is called.
        If CP03_TempMode = "00" Then
            lblTv2.Text = "°C"
            optC.Checked = True
            optF.Checked = False
        Else
            lblTv2.Text = "°F"
            optC.Checked = False
            optF.Checked = True
        End If
        If CP03_EERecord = "01" Then
            chklogger.Checked = True
        Else
            chklogger.Checked = False
        End If
        ' Called directly to fill the live readings once.
        Timer2_Tick()
        frmMessage.Close()
    End Sub

    ''' <summary>
    ''' Polls three values: a raw !!R8 reading shown as a band, the current humidity and temperature
    ''' from !!R9, and the stored record count from !!R11F00.
    ''' </summary>
    Private Sub Timer2_Tick()

        Dim tmpstr As String
        Dim Data As Long
        tmpstr = "!!R8" & vbCr
        frmMain.Send2Com(tmpstr, 2, vbCrLf)
        ' Drops the reply's last two characters before parsing the rest as hex.
        tmpstr = Microsoft.VisualBasic.Left(txtReceive, Len(txtReceive) - 2)
        Data = CInt("&H" & tmpstr)
        ' Each band includes its upper bound, so 576 shows "20" and 577 shows "40".
        If Data <= 557 Then
            tmpstr = "<10"
        ElseIf 557 < Data And Data <= 576 Then
            tmpstr = "20"
        ElseIf 576 < Data And Data <= 589 Then
            tmpstr = "40"
        ElseIf 589 < Data And Data <= 604 Then
            tmpstr = "60"
        ElseIf 604 < Data And Data <= 620 Then
            tmpstr = "80"
        ElseIf Data > 620 Then
            tmpstr = ">90"
        End If
        Label7.Text = tmpstr

        tmpstr = "!!R9" & vbCr
        frmMain.Send2Com(tmpstr, 2, vbCrLf)
        ' The first four hex characters are humidity in tenths, so "0203" is 515, shown as 51.5.
        tmpstr = "&h" & Microsoft.VisualBasic.Left(txtReceive, 4)
        lblH.Text = CInt(tmpstr) / 10

        tmpstr = "&h" & Mid(txtReceive, 5, 4)
        ' Temperature uses sign and magnitude. Bit 15 marks a negative value and the low 15 bits
        ' hold tenths, so "80FA" gives -25.0 °C, or -25 × 1.8 + 32 = -13 °F.
        If CInt(tmpstr) And (&H8000) Then
            If lblTv2.Text = "°C" Then
                lblT.Text = -(CInt(tmpstr) And (&H7FFF)) / 10
            Else
                lblT.Text = -(CInt(tmpstr) And (&H7FFF)) / 10 * 1.8 + 32
            End If
        Else
            If lblTv2.Text = "°C" Then
                lblT.Text = CInt(tmpstr) / 10
            Else
                lblT.Text = CInt(tmpstr) / 10 * 1.8 + 32
            End If

        End If

        '--------------------------------
        tmpstr = "!!R11F00" & vbCr
        frmMain.Send2Com(tmpstr, 2, vbCrLf)
        ' Six hex characters give the number of stored records.
        tmpstr = "&h" & txtReceive.Substring(0, 6)
        If CLng(tmpstr) < 1 Then
            lblRecorded.Text = 0
        Else
            lblRecorded.Text = CLng(tmpstr)
        End If
    End Sub

    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        ' The button and Timer2 are both turned off during the write and turned back on at either
        ' exit, Done or Errorhand.
        cmdSetup.Enabled = False
        Timer2.Enabled = False
        Dim tmpstr, IntervalCode, mode, LogOn, PowerErase As String

        ' SHT31 models take decimal minutes padded to two characters, so "5" becomes "05". Other
        ' models get the code for 3, 6, 9 or 12 minutes, and any other entry falls back to "04".
        If InStr(CP03Model, "SHT31") <> 0 Then
            tmpstr = cob1.Text
            If Len(tmpstr) = 1 Then
                IntervalCode = "0" & tmpstr
            Else
                IntervalCode = tmpstr
            End If
        Else
            Select Case cob1.Text
                Case "3"
                    IntervalCode = "04"
                Case "6"
                    IntervalCode = "08"
                Case "9"
                    IntervalCode = "0C"
                Case "12"
                    IntervalCode = "10"
                Case Else
                    IntervalCode = "04"
            End Select
        End If
        If optC.Checked = True Then
            mode = "00"
        Else
            mode = "01"
        End If
        If chklogger.Checked = False Then
            LogOn = "00"
        Else
            LogOn = "01"
        End If
        If chkPowerErase.Checked = False Then
            PowerErase = "00"
        Else
            PowerErase = "01"
        End If



        ' !!E21A is sent before the byte writes. Each W21A0k line then writes settings byte k in
        ' the same order Load read them, and the first False reply skips the rest and goes to
        ' Errorhand.
        tmpstr = "!!E21A" & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand

        tmpstr = "!!W21A00" & IntervalCode & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand

        ' WDTC and both corrections are written back exactly as Load read them, so this must not
        ' run before Load has filled those fields.
        tmpstr = "!!W21A01" & CP03_WDTC & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand

        tmpstr = "!!W21A02" & mode & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand


        tmpstr = "!!W21A03" & LogOn & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand

        tmpstr = "!!W21A04" & PowerErase & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand


        tmpstr = "!!W21A05" & Microsoft.VisualBasic.Left(CP03_HCorrect, 2) & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand

        tmpstr = "!!W21A06" & Microsoft.VisualBasic.Right(CP03_HCorrect, 2) & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand

        tmpstr = "!!W21A07" & Microsoft.VisualBasic.Left(CP03_TCorrect, 2) & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand

        tmpstr = "!!W21A08" & Microsoft.VisualBasic.Right(CP03_TCorrect, 2) & vbCr
        If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand
        ' With chkErase checked, the chart is cleared first. The device then gets !!E1, bytes F00
        ' to F04 are written as 00 00 00 12 34, and !!E0 ends the sequence.
        If chkErase.Checked Then
            frmMain.dtDispBuf.Clear()
            frmMain.HScrollBar1.LargeChange = 100
            frmMain.HScrollChange()
            frmMain.Xlength = XPlot
            frmMain.PlotMode = 1
            frmMain.PlotData1()
            frmMain.lblDateTimeMode = 2
            frmMain.LabelDateTime()
            frmMain.lblTime.Text = ""

            tmpstr = "!!E1" & vbCr
            If frmMain.Send2Com(tmpstr, 10, vbCrLf) = False Then GoTo Errorhand
            ' Bytes F00 to F02 are the six characters Timer2_Tick reads as the record count, so
            ' zeroing them is why the label is set to 0.
            tmpstr = "!!W21F0000" & vbCr
            If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand
            lblRecorded.Text = "0"
            tmpstr = "!!W21F0100" & vbCrLf
            If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand
            tmpstr = "!!W21F0200" & vbCrLf
            If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand
            tmpstr = "!!W21F0312" & vbCrLf
            If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand
            tmpstr = "!!W21F0434" & vbCrLf
            If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand
            tmpstr = "!!E0" & vbCr
            If frmMain.Send2Com(tmpstr, 2, vbCrLf) = False Then GoTo Errorhand
        End If
        Me.Focus()
        MsgBox("Done!")
        cmdSetup.Enabled = True
        Timer2.Enabled = True
        Exit Sub
' Reached on the first failed exchange. Later writes are skipped, so the device may hold only part
' of the new settings.
Errorhand:
        Timer2.Enabled = True
        cmdSetup.Enabled = True
        MsgBox("Communication error, Please re-start program.")
    End Sub

    Private Sub ReadEEP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadEEP.Click
        Dim tmpstr As String
        Dim AdapterDatas(23) As String
        Dim Tempdata As Single
        Dim CP03EEP As String = ""
        Dim HumiData As Single
        Dim TempData1 As String
        Dim I, J As Long
        Dim thTime As DateTime
        ' Opens the port if it is closed. If opening fails, the method returns without a message
        ' and before any control is changed.
        If frmMain.MSComm1.IsOpen = False Then
            Try
                frmMain.MSComm1.Open()
                frmMain.MSComm1.ReceivedBytesThreshold = 1
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        Timer2.Enabled = False
        ReadEEP.Enabled = False

        Dim cmd As String
        cmd = "!!R3" & vbCr
        frmMain.Send2Com(cmd, 2, vbCrLf)
        Debug.Print(txtReceive)
        If txtReceive = "" Then
            ReadEEP.Enabled = True
            Timer2.Enabled = True
            Exit Sub
        End If
        ' !!R3 returns the expected record count in its first six hex characters. That count
        ' scales the progress bar and caps J.
        Currently = CLng("&h" & Microsoft.VisualBasic.Left(txtReceive, 6))

        I = 0
        J = 0

        dtLogger.Rows.Clear()
        Dim ComTime As String = ""
        Do
            ' Builds a six-digit hex address, so I = 8192 gives "2000", padded to "002000".
            cmd = Hex(I)
            If Len(cmd) = 1 Then
                cmd = "00000" & cmd
            End If
            If Len(cmd) = 2 Then
                cmd = "0000" & cmd
            End If
            If Len(cmd) = 3 Then
                cmd = "000" & cmd
            End If
            If Len(cmd) = 4 Then
                cmd = "00" & cmd
            End If
            If Len(cmd) = 5 Then
                cmd = "0" & cmd
            End If

            tmpstr = "!!R2" & cmd & vbCr

            ' A failed read closes the port and ends the whole application with End, not just this
            ' download.
            If frmMain.Send2Com(tmpstr, 5, vbCrLf) = False Then
                MsgBox("Comunication failure.")
                frmMain.MSComm1.Close()
                End
            End If
            ' A reply starting with ten F characters ends the reading. Otherwise the reply, minus
            ' its last two characters, is appended.
            If InStr(txtReceive, "FFFFFFFFFF") = 1 Then
                Exit Do
            Else
                ComTime &= Microsoft.VisualBasic.Left(txtReceive, Len(txtReceive) - 2)
            End If
            ' J counts the records read so far, ten hex characters each.
            J = Len(ComTime) / 10
            If J > Currently Then J = Currently
            I += 4096
            ProgressBar1.Value = J / Currently * 100
            lblPre.Text = Format(J / Currently * 100, "0") & " %"
            System.Windows.Forms.Application.DoEvents()

        Loop

        ProgressBar1.Value = 100
        lblPre.Text = "100%"

        J = 0
        If ComTime = "" Then
            MsgBox("No data")
            ReadEEP.Enabled = True
            Exit Sub
        End If
        ProgressBar1.Value = 0
        Do
            ' Each record is ten hex characters: humidity tenths, temperature tenths in sign and
            ' magnitude, then two characters that are not decoded. "020380FA00" gives 51.5 and
            ' -25.0.
            tmpstr = Mid(ComTime, J * 10 + 1, 10)
            ' Blocks full to their last record end without an FF record.
            If tmpstr = "FFFFFFFFFF" Or tmpstr = "" Then
                Exit Do
            End If
            HumiData = CInt("&H" & Microsoft.VisualBasic.Left(tmpstr, 4)) / 10

            'humi

            HumiA1(J) = HumiData

            TempData1 = tmpstr.Substring(4, 4)
            If TempData1 = "" Then
                CP03EEP = ""
                Exit Do
            End If
            If CInt("&H" & TempData1) And (&H8000) Then
                Try
                    Tempdata = (CInt("&H" & TempData1) And (&H7FFF)) / 10

                    TempA1(J) = -Tempdata
                Catch ex As Exception
                    TempA1(J) = Tempdata
                End Try
            Else
                Tempdata = CInt("&H" & TempData1) / 10

                TempA1(J) = Tempdata
            End If


            lblPre.Text = Format(J / Currently * 100, "0") & " %"
            If J >= Currently Then
                ProgressBar1.Value = 100
                lblPre.Text = "100%"
            Else
                ProgressBar1.Value = J / Currently * 100
            End If
            J += 1
            System.Windows.Forms.Application.DoEvents()
        Loop
        lblPre.Text = "100%"
        ' From here Currently is the number of records actually decoded, which can differ from the
        ' !!R3 count.
        Currently = J 'save fix index to checking the new data

        Timer2.Enabled = True
        Dim tmp2 As Double
        Dim Valuestring As String
        ' tmp2 is the interval as a fraction of a day, so 3 minutes gives 180 / 86400 = 0.0020833.
        ' cob1 must hold whole minutes for CInt.
        tmp2 = CInt(cob1.Text) * 60 / 86400  '1 second = 1.1574074074074E-05
        thTime = Now
        ' The first record is dated interval × count before now, so 100 records at 3 minutes start
        ' 300 minutes ago. Each later record is one interval after the one before.
        thTime = DateTime.FromOADate(thTime.ToOADate - tmp2 * Currently)
        Dim TempOA As Double
        TempOA = thTime.ToOADate
        dtLogger.Rows.Clear()
        For I = 0 To Currently - 1
            ' Seconds are dropped to whole minutes before the time is stored in aTime2 and in the
            ' row.
            Valuestring = Format(DateTime.FromOADate(TempOA), "yyyy-MM-dd HH:mm") & ":00"
            thTime = CDate(Valuestring)
            aTime2(I) = thTime
            TempOA += tmp2
            J = dtLogger.Columns.Count

            dtLogger.Rows.Add(HumiA1(I), TempA1(I), CDate(Valuestring))

        Next
        I = dtLogger.Rows.Count
        If I = 0 Then
            MsgBox(" No Data Recorded")
            Exit Sub
        End If

        Dim FD As Single
        FD = CSng(dtLogger.Rows(0).Item("Humi"))
        FD = CSng(dtLogger.Rows(0).Item("Temp"))

        thTime = CDate(dtLogger.Rows(0).Item("aTime"))
        Timer2.Enabled = False
        GTType = "GT-34"

        ProgressBar1.Value = 100
        lblPre.Text = "100%"

        J -= 1
        Dim Lastvalue As String
        Lastvalue = "Minutes"
        If MsgBox("Download completed, save to file?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


            Dim SaveFileDialog1 As SaveFileDialog
            Dim MyHTM As String
            Dim fsi As IO.FileInfo
            Dim sw As IO.StreamWriter

            SaveFileDialog1 = New SaveFileDialog
            SaveFileDialog1.Filter = "ACE File|*.rec|Excel File|*.CSV"
            SaveFileDialog1.Title = "Save an Record File"
            ' The default file name is the current time. Cancelling blanks the name, so no file is
            ' written, but the data is still plotted.
            SaveFileDialog1.FileName = Format(Now, "yyMMddHHmmss")
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                SaveFileDialog1.FileName = ""
            End If

            If SaveFileDialog1.FileName <> "" Then
                MyHTM = SaveFileDialog1.FileName
                frmMain.Text = MyHTM
                fsi = New System.IO.FileInfo(MyHTM)
                sw = fsi.CreateText
                If My.Computer.FileSystem.FileExists(MyHTM) Then
                    sw.WriteLine("***HUMI,TEMP,TIME***")
                    sw.WriteLine("Interval=" & cob1.Text & " minute")
                    sw.Flush()
                End If


                Dim tmp0, tmp1, tmp3 As String
                Dim dateformat As String

                Dim closecoma As String
                ' When EuropeType is set, ";" separates the fields and each value passes through
                ' ToUSFormat. Otherwise commas are used.
                closecoma = IIf(EuropeType, ";", ",")


                If My.Computer.FileSystem.FileExists(MyHTM) Then

                    For I = 0 To dtLogger.Rows.Count - 1
                        ' After the two header lines, each line holds humidity and temperature to
                        ' one decimal, then the time as yyyy/MM/dd HH:mm:00.
                        dateformat = Format((dtLogger.Rows(I).Item("aTime")), "yyyy/MM/dd HH:mm") & ":00"
                        tmp1 = dtLogger.Rows(I).Item("Humi").ToString
                        tmp1 = Format(CType(tmp1, Single), "0.0")
                        If EuropeType Then
                            tmp1 = ToUSFormat(tmp1)
                        End If
                        tmp3 = dtLogger.Rows(I).Item("Temp").ToString
                        tmp3 = Format(CType(tmp3, Single), "0.0")
                        If EuropeType Then
                            tmp3 = ToUSFormat(tmp3)
                        End If

                        tmp0 = tmp1 & closecoma & tmp3 & closecoma & dateformat
                        sw.WriteLine(tmp0)
                        sw.Flush()
                    Next
                    sw.Close()
                End If

            End If
        End If


        ' The display buffer is replaced with the downloaded rows. The same replot calls as
        ' cmdSetup_Click's erase path then run before the form closes.
        frmMain.dtDispBuf.Clear()


        For J = 0 To dtLogger.Rows.Count - 1
            frmMain.dtDispBuf.Rows.Add(dtLogger.Rows(J).Item("Humi"), dtLogger.Rows(J).Item("Temp"), dtLogger.Rows(J).Item("aTime"))
        Next J


        frmMain.HScrollBar1.LargeChange = 100
        frmMain.HScrollChange()
        frmMain.Xlength = XPlot
        frmMain.PlotMode = 1
        frmMain.PlotData1()
        frmMain.lblDateTimeMode = 2
        frmMain.LabelDateTime()
        frmMain.lblTime.Text = ""

        Me.Close()

    End Sub

    ''' <summary>
    ''' Temp is added without a type, so it stores its values as strings. The sample row is cleared
    ''' before any download is stored.
    ''' </summary>
    Private Sub AdapterDatabaseInit()

        dcLogger = New DataColumn
        dcLogger = New DataColumn
        With (dcLogger)
            .DataType = GetType(System.Double)
            .ColumnName = "Humi"
        End With
        dtLogger.Columns.Add((dcLogger))

        dtLogger.Columns.Add(New DataColumn("Temp"))
        dcLogger = New DataColumn
        With (dcLogger)
            .DataType = GetType(System.DateTime)
            .ColumnName = "aTime"
        End With
        dtLogger.Columns.Add((dcLogger))

        dtLogger.Rows.Add(123.1, 234.2, Now)

    End Sub


    ''' <summary>
    ''' Changing a setting re-enables cmdSetup so the settings can be sent again.
    ''' </summary>
    Private Sub optF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optF.CheckedChanged
        cmdSetup.Enabled = True
    End Sub

    Private Sub optC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optC.CheckedChanged
        cmdSetup.Enabled = True
    End Sub

    Private Sub chkErase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkErase.CheckedChanged
        cmdSetup.Enabled = True
    End Sub
End Class
