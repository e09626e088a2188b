' Loads saved humidity and temperature records from a text file into the dtDispBuf table and plots
' them. It also stops the serial link and can save the buffer, and on the first timer tick of each
' new day it saves the buffer and then clears it. Both writers emit the "***HUMI,TEMP,TIME***"
' header and an Interval line, which OpenFile_Click reads back. Every path shares dtDispBuf,
' EuropeType, which picks the field separator, and Cob1.Text, which holds the interval. A disabled
' btnStart marks a running link: the load and logger commands refuse to work until BtnStop_Click
' enables it again.
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub OpenFile_Click(sender As System.Object, e As System.EventArgs) Handles OpenFile.Click
        Dim T0 As String
        Dim Dpoint As String
        Dim stmp As String

        Dim Humidity, Temperature As Single
        Dim startindex As Integer
        Dim fd As OpenFileDialog = New OpenFileDialog()

        If btnStart.Enabled = False Then
            MsgBox("Please Stop the Link mode ")
            Exit Sub
        End If

        fd.Filter = "Quellion File|*.rec"
        fd.Title = "Open .rec File"
        fd.ShowDialog()

        ' A cancelled dialog leaves FileName empty.
        If fd.FileName = "" Then
            Exit Sub
        End If


        Me.Text = fd.FileName

        Dpoint = IIf(EuropeType, ";", ",")

        ' The buffer is cleared before the header check, so a rejected file still leaves it empty.
        dtDispBuf.Rows.Clear()

        Dim sr As New StreamReader(fd.FileName)

        stmp = sr.ReadLine
        ' The five-column header jumps to label 200, whose data loop takes the time from column 4
        ' instead of column 2.
        If stmp = "***Humidity,Temperature,Humidity2,Temperature2,TIME***" Then
            GoTo 200
        End If

        If stmp <> "***HUMI,TEMP,TIME***" Then
            MsgBox("The file not acceptable.")
            Me.Text = "CP03U Reader"
            sr.Close()
            Exit Sub
        End If


        ' Reads key=value lines until one has no "="; that line stays in stmp as the first data
        ' row. For "Interval=5 minute", InStr gives 9 and startindex 8, Substring gives
        ' "Interval", and Right takes 17-8-1=8 characters, "5 minute". That splits into Cob1 "5"
        ' and Label3 "minute".
        Do

            stmp = sr.ReadLine

            ' Search the line  Interval= xx min.
            ' InStr takes the end of the file as a line without "=".
            startindex = InStr(stmp, "=") - 1

            If startindex = -1 Then Exit Do

            T0 = stmp.Substring(0, startindex)

            If T0 = "Interval" Then
                T0 = Microsoft.VisualBasic.Right(stmp, Microsoft.VisualBasic.Len(stmp) - startindex - 1)
                Call MultiString(T0, " ")
                Cob1.Text = MultiData(0)
                Label3.Text = MultiData(1)
            End If
        Loop


        ' Each row is split on Dpoint: field 0 is humidity, 1 is temperature and 2 is the time. An
        ' empty first field ends loading.
        Do

            Call MultiString(stmp, Dpoint)

            'Reading Data
            T0 = MultiData(0)
            If T0 = "" Then Exit Do  '小于长度的数据

            If EuropeType Then T0 = EuropeFormat(T0)
            ' This assignment converts the string to Single implicitly, so a field that is not
            ' numeric raises an exception here.
            Humidity = T0
            T0 = MultiData(1)
            If EuropeType Then T0 = EuropeFormat(T0)
            Temperature = T0

            dtDispBuf.Rows.Add(Humidity, Temperature, CDate(MultiData(2)))
            Debug.Print(dtDispBuf.Rows.Count)

            stmp = sr.ReadLine
            ' ReadLine returns Nothing at end of file, and a VB string compare also treats an
            ' empty line as equal to Nothing, so a blank line stops the loop too.
            If stmp = Nothing Then Exit Do
        Loop While True
        sr.Close()


        HScrollBar1.LargeChange = 100
        Call HScrollChange()

        Xlength = XPlot
        PlotMode = 1
        Call PlotData1() '将数据集中的值画在图背景上
        lblDateTimeMode = 2
        Call LabelDateTime()
        lblTime.Text = ""

        ' Needed so the first format does not fall through into the label 200 code.
        Exit Sub


        '处理CSV文件 
200:
        Do

 
            stmp = sr.ReadLine


            ' Search the line  Interval= xx min.
            startindex = InStr(stmp, "=")
            If startindex = 0 Then Exit Do

            T0 = Microsoft.VisualBasic.Left(stmp, startindex - 1)
            If T0 = "Interval" Then
                T0 = Microsoft.VisualBasic.Right(stmp, Microsoft.VisualBasic.Len(stmp) - startindex)
                Call MultiString(T0, " ")
                Cob1.Text = MultiData(0)
                Label3.Text = MultiData(1)
            End If
        Loop

        Do


            Call MultiString(stmp, Dpoint)

            'Reading Data
            T0 = MultiData(0)
            If T0 = "" Then Exit Do  '小于长度的数据

            If EuropeType Then T0 = EuropeFormat(T0)
            Humidity = T0
            T0 = MultiData(1)
            If EuropeType Then T0 = EuropeFormat(T0)
            Temperature = T0

            ' Columns 2 and 3 are skipped; only the first pair of readings is kept.
            dtDispBuf.Rows.Add(Humidity, Temperature, CDate(MultiData(4)))
            Debug.Print(dtDispBuf.Rows.Count)

            stmp = sr.ReadLine
            If stmp = Nothing Then Exit Do
        Loop While True


        sr.Close()


        HScrollBar1.LargeChange = 100
        Call HScrollChange()

        Xlength = XPlot
        PlotMode = 1
        Call PlotData1() '将数据集中的值画在图背景上
        lblDateTimeMode = 2
        Call LabelDateTime()
        lblTime.Text = ""

    End Sub

    Private Sub btnTrace_Click(sender As System.Object, e As System.EventArgs) Handles btnTrace.Click
        ' The button colour shows the current TraceOn state.
        TraceOn = Not TraceOn
        If TraceOn Then
            btnTrace.BackColor = Color.DarkOrchid
        Else
            btnTrace.BackColor = Color.LightGray
        End If
    End Sub


    Private Sub BtnStop_Click(sender As System.Object, e As System.EventArgs) Handles BtnStop.Click

        ' Stopping the timers and closing the port before enabling btnStart ends the link, which
        ' lets Open and Logger work again.
        COMFunction = False
        Timer1.Enabled = False

        Timer2.Enabled = False
        Timer3.Enabled = False

        btnStart.Enabled = True
        BtnStop.Enabled = False

        MSComm1.Close()


        If MsgBox("Does Save to File?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        Dim Data0, Data1 As String
        Dim SaveIndex As Long
        ' The row count is taken before the dialogs, and the loop below writes that many rows.
        SaveIndex = dtDispBuf.Rows.Count

        Dim T1 As String
        Dim stmp As String

        Dim sfd As New SaveFileDialog()


        sfd.Filter = "Quellion File|*.rec|Excel File|*.CSV"
        sfd.Title = "Save an Record File"
        sfd.FileName = Format(Now, "yyMMddHHmmss")
        If sfd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        If sfd.FileName = "" Then Exit Sub

        ' No file is created when the buffer is empty.
        If dtDispBuf.Rows.Count = 0 Then Exit Sub

        Dim fn As String = sfd.FileName


        Dim finfo As FileInfo = New FileInfo(fn)
        Dim nffile As StreamWriter


        ' CreateText creates or overwrites the file, so the FileExists checks after it pass once
        ' it succeeds.
        nffile = finfo.CreateText()


        If My.Computer.FileSystem.FileExists(fn) Then
            ' The three-column header is written even when the CSV filter is chosen, so the result
            ' loads through the first branch of OpenFile_Click.
            nffile.WriteLine("***HUMI,TEMP,TIME***")
            nffile.WriteLine("Interval=" & Cob1.Text & " minute")
            nffile.Flush()
        End If

        Dim dpoint As String
        dpoint = IIf(EuropeType, ";", ",")


        If My.Computer.FileSystem.FileExists(fn) Then

            For I As Long = 0 To SaveIndex - 1
                ' The seconds are always written as ":00"; each value is rounded to one decimal,
                ' so 45.678 becomes "45.7".
                T1 = Format(dtDispBuf.Rows(I)("aTime"), "yyyy/MM/dd HH:mm") & ":00"

                Data0 = dtDispBuf.Rows(I)("Humi").ToString
                Data0 = Format(CSng(Data0), "0.0")
                If EuropeType Then Data0 = ToUSFormat(Data0)

                Data1 = dtDispBuf.Rows(I)("Temp").ToString
                Data1 = Format(CSng(Data1), "0.0")
                If EuropeType Then Data1 = ToUSFormat(Data1)
                stmp = Data0 & dpoint & Data1 & dpoint & T1
                nffile.WriteLine(stmp)
                nffile.Flush()
            Next

            nffile.Close()

        End If

    End Sub

    Private Sub ExitEToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitEToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' Runs only when the date string differs from OldDate and the link is stopped. OldDate is
    ''' updated only at the end, so a skipped tick is retried on later ticks until it completes.
    ''' </summary>
    Private Sub Timer4_Tick(sender As System.Object, e As System.EventArgs) Handles Timer4.Tick
        Dim T0, S1, S2 As String
        Dim NowDate As String

        Dim Dpoint As String

        Dim T1 As String

        NowDate = Format(Now, "yyyy-MM-dd")

        If NowDate = OldDate Or btnStart.Enabled = False Then
            Exit Sub
        End If


        ' The name has no folder, so the file is created in the current working directory.
        T0 = Format(Now, "yyMMddHHmmss.rec")


        Dim finfo As FileInfo = New FileInfo(T0)
        Dim nffile As StreamWriter


        nffile = finfo.CreateText()


        If My.Computer.FileSystem.FileExists(T0) Then
            nffile.WriteLine("***HUMI,TEMP,TIME***")
            nffile.WriteLine("Interval=" & Cob1.Text & " minute")
            nffile.Flush()
        End If

        Dpoint = IIf(EuropeType, ";", ",")

        Debug.Print(dt0.Rows.Count)

        If My.Computer.FileSystem.FileExists(T0) Then

            Dim ir As Integer
            For ir = 0 To dtDispBuf.Rows.Count - 1
                T1 = Format(dtDispBuf.Rows(ir)("aTime"), "yyyy/MM/dd HH:mm") & ":00"

                S1 = dtDispBuf.Rows(ir)("Humi").ToString
                S1 = Format(CSng(S1), "0.0")
                If EuropeType Then S1 = ToUSFormat(S1)

                S2 = dtDispBuf.Rows(ir)("Temp").ToString
                S2 = Format(CSng(S2), "0.0")
                If EuropeType Then S2 = ToUSFormat(S2)

                NowDate = S1 & Dpoint & S2 & Dpoint & T1

                nffile.WriteLine(NowDate)
                nffile.Flush()

            Next

            nffile.Close()

        End If

        ' Both tables and the DB table are emptied only after the rows have been written. The new
        ' day then starts with an empty buffer.
        dt0.Rows.Clear()
        dtDispBuf.Rows.Clear()


        Call EditDB("DELETE * FROM DB")
        tUpdate = True

        ' Recording today's date stops this handler from running again until the date changes.
        OldDate = Format(Now, "yyyy-MM-dd")

    End Sub

    Private Sub Logger_Click(sender As System.Object, e As System.EventArgs) Handles Logger.Click
        If btnStart.Enabled = False Then
            MsgBox("Please Stop the Link modem ")
        Else
            ' The adapter form opens only while the link is stopped, and it is not opened a second
            ' time if already visible.
            If frmAdapter.Visible = False Then
                frmAdapter.Show()
            End If
        End If
    End Sub

    Private Sub Version_Click(sender As System.Object, e As System.EventArgs) Handles Version.Click
        MsgBox("Copy Right @ Quellion. 2017 V1.00")
    End Sub

    ''' <summary>
    ''' End stops the process at once, without running the normal form closing sequence.
    ''' </summary>
    Private Sub Exitb_Click(sender As System.Object, e As System.EventArgs) Handles Exitb.Click
        End
    End Sub
End Class
