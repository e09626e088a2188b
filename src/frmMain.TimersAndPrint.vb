' Turns sensor frames from the serial receive buffer into readings, logs them on a timer, charts
' the log, and prints or exports it. TestF249 parses txtReceive, which Send2Com clears and then
' polls for a reply, and sets LastHumi and LastTemp. Timer3 appends those values to dtDispBuf and
' the DB table once per IntervalTimer and raises tUpdate. Timer2 reacts to tUpdate by sampling
' dtDispBuf into the eHumi, eTemp and eTime arrays and redrawing. The scroll bar fills the same
' arrays from a window of time-sorted rows and stops Timer2. Printing redraws form controls at
' their screen positions, and SaveAs writes dtDispBuf rows as delimited text.
Imports System.IO
Imports System.IO.Ports
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports System.Data.OleDb


Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	
	'Serial Port Function
	Private Sub TestF249()
		'----------------| COM |-------------------
		Dim xT, xH As Single
		' Holds decoded frame bytes: 31 are used for the long frame and 12 for the short one.
		Dim xDATA(200) As Byte
		Dim xAddr As Integer
		Dim C1, CX As Integer
		Dim ss, ss0, T As String
		
		lblTN.Text = lblT10.Text
		If COMFunction = False Then Exit Sub
		
		' Without an "ABAB" marker the buffer is left alone, so later data can complete it.
		CX = InStr(txtReceive, "ABAB")
		If CX = 0 Then Exit Sub
		
		txtReceive = VB.Right(txtReceive, Len(txtReceive))
		
		CX = InStr(txtReceive, "ABAB")
		' The frame type is chosen by the hex-character distance from marker to "0D0A". A distance
		' of 58 is 29 bytes before the terminator (long frame), and 18 is 9 bytes (short frame).
		xAddr = InStr(txtReceive, "0D0A")
		ss = txtReceive
		If xAddr - CX = 58 Then GoTo CP03
		If xAddr - CX = 18 Then GoTo CP02
		
		' A marker with no terminator discards the whole buffer.
		If xAddr = 0 Then
			ss = ""
		Else
			Try
				' Drops text before the marker and tests again; a partial frame is kept only while
				' it is at most 70 characters.
				ss = VB.Right(txtReceive, Len(txtReceive) - CX + 1)
			Catch
				txtReceive = ""
				Exit Sub
				
			End Try
			
			CX = InStr(ss, "ABAB")
			xAddr = InStr(ss, "0D0A")
			If xAddr - CX = 58 Then GoTo CP03
			If xAddr - CX = 18 Then GoTo CP02
			If Len(ss) > 70 Then ss = ""
		End If
		txtReceive = ss
		Exit Sub
		
CP03:
		' 62 hex characters are 31 bytes: 29 frame bytes plus the 0D0A terminator.
		T = Mid(ss, CX, 62)
		ss = T
		ss0 = T
		
		ss = "0123456789ABCDEF"
		' Each hex pair becomes a byte by its position in the digit string, so "3C" gives 3*16+12
		' = 60.
		For xAddr = 0 To 30
			T = Mid(ss0, xAddr * 2 + 1, 2)
			C1 = InStr(ss, VB.Left(T, 1)) - 1
			CX = InStr(ss, VB.Right(T, 1)) - 1
			CX = C1 * 16 + CX
			xDATA(xAddr) = CX
		Next 
		
		C1 = 0
		CX = 0
		' Checksum: the low 8 bits of the sum of bytes 0 to 27 must equal byte 28, where CX ends.
		' A sum of &H1F3 must match &HF3.
		For xAddr = 0 To 27
			C1 = C1 + xDATA(CX)
			CX = CX + 1
		Next 
		C1 = C1 And &HFF
		
		If xDATA(CX) <> C1 Then
			txtReceive = ""
			Exit Sub
		End If
		
		' Big-endian tenths: bytes &H02,&H1C give 540, which is 54.0.
		xT = xDATA(2) * 256 + xDATA(3)
		xT = xT / 10
		xH = xDATA(5) * 256 + xDATA(6)
		' When bit 0 of byte 7 is set, the raw value is below zero, 65536 less than itself. For
		' example, 65436 becomes -100, which is -10.0.
		If (xDATA(7) And 1) = 1 Then xH = -(65535 - xH + 1)
		xH = xH / 10
		
		' Out-of-range readings leave the last values unchanged, and the frame is still consumed.
		txtReceive = ""
		' A value from bytes 2-3 above 100 or below 0, or from bytes 5-6 above 100, is dropped.
		If xT > 100 Or xT < 0 Then
			Exit Sub
		End If
		If xH > 100 Then Exit Sub
		
		' The value from bytes 2-3 goes to LastHumi and lblHumi, and the signed value from bytes
		' 5-6 goes to LastTemp and lblTemp.
		LastHumi = xT
		LastTemp = xH
		
		C1 = xDATA(8) * 256 + xDATA(9)
		T = Mid(ss0, 31, 2)
		ss = IIf(T = "FF", "Open", "Close")
		
		T = Mid(ss0, 11, 2)
		
		' The long frame picks the shown unit from lblT10's text, the short frame from TempType.
		' In both, 25.0 °C shows as 77.
		If lblT10.Text = "˚C" Then
			lblTemp.Text = LastTemp
		Else
			lblTemp.Text = LastTemp * 9 / 5 + 32
		End If
		lblHumi.Text = LastHumi
		
		txtReceive = ""
		Exit Sub 
		
CP02:
		' Short frame: 11 bytes, with a checksum over bytes 0 to 7 checked against byte 8.
		T = Mid(ss, CX, 22)
		ss0 = T
		C1 = 0
		ss = "0123456789ABCDEF"
		For xAddr = 0 To 11
			T = Mid(ss0, xAddr * 2 + 1, 2)
			C1 = InStr(ss, VB.Left(T, 1)) - 1
			CX = InStr(ss, VB.Right(T, 1)) - 1
			CX = C1 * 16 + CX
			xDATA(xAddr) = CX
		Next 
		C1 = 0
		CX = 0
		For xAddr = 0 To 7
			C1 = C1 + xDATA(CX)
			CX = CX + 1
		Next 
		
		C1 = C1 And &HFF
		If xDATA(CX) <> C1 Then
			txtReceive = ""
			Exit Sub
		End If
		
		xT = xDATA(2) * 256 + xDATA(3)
		xT = xT / 10
		xH = xDATA(5) * 256 + xDATA(6)
		If (xDATA(7) And 1) = 1 Then xH = -(65535 - xH + 1)
		
		xH = xH / 10
		txtReceive = ""
		
		
		If xT > 100 Or xT < 0 Then
			Exit Sub
		End If
		If xH > 100 Then
			Exit Sub
		End If
		
		' Unlike the long frame, the labels here are formatted to one decimal.
		lblHumi.Text = VB.Format(xT, "0.0")
		If TempType = "C" Then
			lblTemp.Text = VB.Format(xH, "0.0")
		Else
			lblTemp.Text = VB.Format(xH * 9 / 5 + 32, "0.0")
		End If
		' The stored values are rounded to one decimal. LastTemp stays in °C whatever the unit
		' shown, as in the long frame.
		LastHumi = VB.Format(xT, "0.0")
		LastTemp = VB.Format(xH, "0.0")
		
		Err.Clear()
	End Sub
	
	Private Sub IntervalT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		If e.KeyChar < "0" Or e.KeyChar > "9' then" Then
			e.Handled = True
			sender = Nothing
		Else
		End If
	End Sub
	
	Private Sub cmbTimeMode_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
	End Sub
	''' <summary>
	''' Saves Cob1's text, whichever control raised the event.
	''' </summary>
	Private Sub cmbTimeMode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim st1 As String
		
		st1 = Cob1.Text
		UpdateIni("TimeMode", st1)
	End Sub
	
	Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
		Dim DispCount As Long
		Dim DispCount2 As Integer
		Dim DecreaseMode As Single
		
		lblTime.Text = Now
		lblTN.Text = lblT10.Text
		
		' The manual countdown runs on every tick, even when there is nothing to redraw.
		If eManual Then
			eManualCounter = eManualCounter - 1
			If eManualCounter <= 0 Then eManual = False
		End If
		
		' Redraws only after Timer3 has added a row, and clears the flag so each new row is drawn
		' once.
		If tUpdate = False Then Exit Sub
		tUpdate = False
		
		DispCount = dtDispBuf.Rows.Count
		If DispCount = 0 Then Exit Sub
		' Up to XPlot rows are copied one to one. A row that cannot be read stops the copy,
		' leaving later slots unchanged.
		If DispCount <= XPlot Then
			For DispCount2 = 0 To DispCount - 1
				Try
					eHumi(DispCount2) = dtDispBuf.Rows(DispCount2)("Humi")
					eTemp(DispCount2) = dtDispBuf.Rows(DispCount2)("Temp")
					eTime(DispCount2) = dtDispBuf.Rows(DispCount2)("aTime")
				Catch
					Exit For
				End Try
			Next 
		Else
			' With more rows than points, rows are sampled at a fractional step. For 1500 rows and
			' XPlot 600 the step is 2.5, and rounding to Integer picks rows 0, 2, 5, 8, 10.
			DecreaseMode = (DispCount / XPlot)
			DispCount2 = 0
			DispCount = XPlot
			For index = 0 To 599
				Try
					eHumi(index) = dtDispBuf.Rows(DispCount2)("Humi")
					eTemp(index) = dtDispBuf.Rows(DispCount2)("Temp")
					eTime(index) = dtDispBuf.Rows(DispCount2)("aTime")
				Catch
					Exit For
				End Try
				DispCount2 = (index + 1) * DecreaseMode
			Next 
		End If
		' The plot uses Xlength as the number of valid points.
		Xlength = DispCount
		
		PlotMode = 2
		PlotData1()
		lblDateTimeMode = 0
		LabelDateTime()
	End Sub
	
	Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
		For index = 0 To 599
			eTemp(index) = 0
			eHumi(index) = 0
			eTime(index) = Nothing
		Next 
		HScrollChange()
		' Stops the live redraw so it cannot replace the scrolled view; nothing here restarts it.
		Timer2.Enabled = False
		PlotData1()
		LabelDateTime()
	End Sub
	
	Sub HScrollChange()
		Dim ScrollBar_Begin As Integer
		Dim ScrollBar_End As Integer
		Dim dtTemp As DataView
		Dim Delta As Double
		Dim StartRow As Integer
		dtTemp = New Data.DataView(dtDispBuf)
		dtTemp.Sort = "aTime ASC"
		
		' Value is treated as a percentage starting at 1, so values below 1 become 1.
		If HScrollBar1.Value <= 0 Then HScrollBar1.Value = 1
		' For 1000 rows, Value 21 and LargeChange 10, the window is rows 200 to 300.
		ScrollBar_Begin = (HScrollBar1.Value - 1) / 100 * dtTemp.Count
		StartRow = HScrollBar1.LargeChange / 100 * dtTemp.Count
		ScrollBar_End = ScrollBar_Begin + StartRow
		If ScrollBar_End > dtTemp.Count Then ScrollBar_End = dtTemp.Count
		
		For index = 0 To 599
			eTemp(index) = 0
			eHumi(index) = 0
			eTime(index) = Nothing
		Next
		
		If dtTemp.Count = 0 Then Exit Sub
		
		' Spreads the window over XPlot points; a window smaller than XPlot repeats rows. Indexes
		' past the end are clamped to the last row.
		Delta = (ScrollBar_End - ScrollBar_Begin) / XPlot
		For index = 0 To 599
			StartRow = ScrollBar_Begin + (index * Delta)
			If StartRow >= dtTemp.Count Then
				StartRow = dtTemp.Count - 1
			End If
			eTemp(index) = dtTemp(StartRow)("Temp")
			eHumi(index) = dtTemp(StartRow)("Humi")
			eTime(index) = dtTemp(StartRow)("aTime")
		Next 
		dtTemp.Dispose()
	End Sub
	
	Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
		Dim DISPCount As Integer
		' Logs only while the start button is disabled.
		If btnStart.Enabled Then Exit Sub
		DISPCount = dt0.Rows.Count
		' The first row waits for a nonzero reading, is stamped with the current time and
		' schedules the next row.
		If FirstTime And (LastHumi <> 0 Or LastTemp <> 0) Then
			Dim st1 As String
			st1 = VB.Format(Now, "yyyy-MM-dd")
			dtDispBuf.Rows.Add(New Object() {LastHumi, LastTemp, Now, st1})
			EditDB("INSERT INTO DB(Humi,Temp,aTime,aDate)VALUES('" & LastHumi & "','" & LastTemp & "','" & Now & "','" & st1 & "' )")
			Debug.Print(dtDispBuf.Rows.Count)
			NextTime = Date.Now.AddSeconds(IntervalTimer)
			FirstTime = False
			tUpdate = True
		ElseIf Now <= NextTime Or FirstTime Then
		Else
			Dim st1 As String
			st1 = VB.Format(Now, "yyyy-MM-dd")
			' Later rows are stamped with the scheduled time, not the tick time. The schedule
			' advances from itself, so after a delay each tick adds one row until it catches up.
			dtDispBuf.Rows.Add(New Object() {LastHumi, LastTemp, NextTime, st1})
			EditDB("INSERT INTO DB(Humi,Temp,aTime,aDate)VALUES('" & LastHumi & "','" & LastTemp & "','" & NextTime & "','" & st1 & "' )")
			Debug.Print(dtDispBuf.Rows.Count)
			NextTime = NextTime.AddSeconds(IntervalTimer)
			tUpdate = True
		End If
	End Sub
	
	Public Function Send2Com(ByVal ss As String, ByVal TT As Integer, ByVal ACK As String) As Boolean
		Dim EndTime As Date
		Send2Com = False
		
		' Clears the buffer first, so only the reply to this write can match ACK.
		txtReceive = ""
		If MSComm1.IsOpen = False Then
			Try
				MSComm1.Open()
				MSComm1.ReceivedBytesThreshold = 1
			Catch
				Send2Com = False
				Exit Function
			End Try
		End If
		MSComm1.Write(ss)
		' The timeout TT is in seconds, added as a fraction of a day: 2 seconds is 2/86400.
		EndTime = Date.FromOADate(Now.ToOADate + TT / 86400)
		Do While Now <= EndTime
			If InStr(txtReceive, ACK) <> 0 Then
				Send2Com = True
				Send2Com = True
				Exit Function
			End If
			' Lets other events run while polling. If ACK never arrives before the deadline, the
			' result stays False.
			Application.DoEvents()
		Loop 
		
	End Function
	
	
	Private Sub btnFloor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFloor.Click
		frmLimitCounter.Show()
	End Sub
	
	Private Sub mnuPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		PageSetupDialog1.Document = PrintDocument1
		PrintDialog1.Document = PrintDocument1
		PageSetupDialog1.ShowDialog()
		PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
	End Sub
	
	Private Sub mnuSetup_Click_(ByVal sender As System.Object, ByVal e As System.EventArgs)
		PageSetupDialog1.ShowDialog()
		PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
	End Sub
	
	Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			PrintDocument1.Print()
		End If
	End Sub
	
	Private Sub PrintFormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		PageSetupDialog1.ShowDialog()
		PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
	End Sub
	
	Private Sub PreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewToolStripMenuItem.Click
		Dim Controller As Printing.PrintController = PrintDocument1.PrintController
		PrintDocument1.DefaultPageSettings.Landscape = True
		PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
		PrintPreviewDialog1.ShowDialog()
		' Mono's preview leaves its own controller on the document, and Print would draw into it.
		PrintDocument1.PrintController = Controller
	End Sub
	
	Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
		If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
			PrintDocument1.Print()
		End If
	End Sub
	
	
	Private Sub printDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
		
		Dim AB As SolidBrush
		Dim PrintFont As Font
       
		Dim g As Graphics = e.Graphics
		Dim X0, Y0 As Single
		Dim i As Integer
		' Every item is drawn at its form position shifted by the page margins.
		X0 = PrintDocument1.DefaultPageSettings.Margins.Left
		Y0 = PrintDocument1.DefaultPageSettings.Margins.Top
        
		PrintFont = New Font(lblT10.Font.Name, lblT10.Font.Size, lblT10.Font.Style)
		AB = New SolidBrush(lblT10.ForeColor)
		g.DrawImage(picBox1.Image, picBox1.Left + X0, picBox1.Top + Y0, picBox1.Width, picBox1.Height)
		
		PrintFont = New Font(lblT10.Font.Name, lblT10.Font.Size, lblT10.Font.Style)
		AB = New SolidBrush(lblT10.ForeColor)
		g.DrawString(lblT10.Text, PrintFont, AB, lblT10.Left + X0, lblT10.Top + Y0)
		PrintFont = New Font(CobT1.Font.Name, CobT1.Font.Size, CobT1.Font.Style)
		AB = New SolidBrush(CobT1.ForeColor)
		g.DrawString(CobT1.Text, PrintFont, AB, CobT1.Left + X0, CobT1.Top + Y0)
		
		PrintFont = New Font(lblT8.Font.Name, lblT8.Font.Size, lblT8.Font.Style)
		' Controls are looked up by name from the form's own collection, so lblT0 to lblT8 must be
		' direct children of it. All nine use lblT8's font.
		For i = 0 To 8
			AB = New SolidBrush(Controls("lblT" & i).ForeColor)
			g.DrawString(Controls("lblT" & i).Text, PrintFont, AB, Controls("lblT" & i).Left + X0, Controls("lblT" & i).Top + Y0)
		Next
		
		AB = New SolidBrush(CobT2.ForeColor)
		PrintFont = New Font(CobT2.Font.Name, CobT2.Font.Size, CobT2.Font.Style)
		' CobT2 is aligned horizontally with lblT0.
		g.DrawString(CobT2.Text, PrintFont, AB, lblT0.Left + X0, CobT2.Top + Y0)
		
		AB = New SolidBrush(lblH10.ForeColor)
		PrintFont = New Font(lblH10.Font.Name, lblH10.Font.Size, lblH10.Font.Style)
		g.DrawString(lblH10.Text, PrintFont, AB, lblH10.Left + X0, lblH10.Top + Y0)
		AB = New SolidBrush(CobH1.ForeColor)
		PrintFont = New Font(CobH1.Font.Name, CobH1.Font.Size, CobH1.Font.Style)
		g.DrawString(CobH1.Text, PrintFont, AB, CobH1.Left + X0, CobH1.Top + Y0)
		
		PrintFont = New Font(lblH8.Font.Name, lblH8.Font.Size, lblH8.Font.Style)
		For i = 0 To 8
			AB = New SolidBrush(Controls("lblH" & i).ForeColor)
			g.DrawString(Controls("lblH" & i).Text, PrintFont, AB, Controls("lblH" & i).Left + X0, Controls("lblH" & i).Top + Y0)
		Next
		AB = New SolidBrush(cobH2.ForeColor)
		PrintFont = New Font(cobH2.Font.Name, cobH2.Font.Size, cobH2.Font.Style)
		g.DrawString(cobH2.Text, PrintFont, AB, cobH2.Left + X0, cobH2.Top + Y0)
		
		AB = New SolidBrush(Label2.ForeColor)
		PrintFont = New Font(Label2.Font.Name, Label2.Font.Size, Label2.Font.Style)
		g.DrawString(Label2.Text, PrintFont, AB, Label2.Left + X0, Label2.Top + Y0)
		AB = New SolidBrush(Label3.ForeColor)
		PrintFont = New Font(Label3.Font.Name, Label3.Font.Size, Label3.Font.Style)
		g.DrawString(Label3.Text, PrintFont, AB, Label3.Left + X0, Label3.Top + Y0)
		AB = New SolidBrush(Cob1.ForeColor)
		PrintFont = New Font(Cob1.Font.Name, Cob1.Font.Size, Cob1.Font.Style)
		' Cob1 is drawn on Label3's line.
		g.DrawString(Cob1.Text, PrintFont, AB, Cob1.Left + X0, Label3.Top + Y0)
		
		PrintFont = New Font(lblTime1.Font.Name, lblTime1.Font.Size, lblTime1.Font.Style)
		AB = New SolidBrush(lblTime1.ForeColor)
		For i = 1 To 7
			g.DrawString(Controls("lblTime" & i).Text, PrintFont, AB, Controls("lblTime" & i).Left + X0, Controls("lblTime" & i).Top + Y0)
		Next
		
	End Sub
	
	
	Private Sub txtNote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged
		' Pink marks a note that has not yet been saved.
		txtNote.BackColor = System.Drawing.Color.LightPink
	End Sub
	
	Private Sub btnEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.Click
		Dim st1 As String
		st1 = txtNote.Text
		UpdateIni("Note", st1)
		' Yellow marks a note that has been saved.
		txtNote.BackColor = System.Drawing.Color.LightYellow
	End Sub
	
	Private Sub SaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAs.Click
		Dim i As Integer
		Dim st1, st2, T, T2 As String
		Dim MyFile0 As IO.StreamWriter
		Dim myfile1 As System.IO.FileInfo
		Dim dlgSave As New SaveFileDialog
		dlgSave.Filter = "ACE File|*.rec|Excel File|*.CSV"
		dlgSave.Title = "Save an Record File"
		' hh is the 12-hour clock, so morning and evening times can give the same default name.
		dlgSave.FileName = VB.Format(Now, "yyMMddhhmm")
		If dlgSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		If dlgSave.FileName = "" Then
			Exit Sub
		End If
		
		T = dlgSave.FileName
		myfile1 = New FileInfo(T)
		' CreateText creates or overwrites the file, so the FileExists checks that follow succeed
		' once it is open.
		MyFile0 = myfile1.CreateText
		If My.Computer.FileSystem.FileExists(T) Then
			'Write Head
			MyFile0.WriteLine("***HUMI,TEMP,TIME***")
			MyFile0.WriteLine("Interval=" & Cob1.Text & " " & Label3.Text)
			MyFile0.Flush()
		End If
		
		' With EuropeType the fields are separated by ";" and each number is passed through
		' ToUSFormat. Both file types get the same text, with lines ordered humidity, temperature,
		' time.
		T2 = IIf(EuropeType, ";", ",")
		If My.Computer.FileSystem.FileExists(T) Then
			For i = 0 To dtDispBuf.Rows.Count - 1
				
				' Seconds are always written as ":00".
				st1 = VB.Format(dtDispBuf.Rows(i)("aTime"), "yyyy/MM/dd HH:mm") & ":00"
				st2 = VB.Format(dtDispBuf.Rows(i)("Humi"), "0.0")
				If EuropeType Then st2 = ToUSFormat(st2)
				Dim st3 As String
				st3 = VB.Format(dtDispBuf.Rows(i)("Temp"), "0.0")
				If EuropeType Then st3 = ToUSFormat(st3)
				T = st2 + T2 + st3 + T2 + st1
				MyFile0.WriteLine(T)
				MyFile0.Flush()
			Next 
			MyFile0.Close()
		End If
		
	End Sub
	
	

End Class
