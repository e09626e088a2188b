' Maintains local password-protected Access databases and a serial link to a measuring device for
' the main form. DataBaseinit2, DataBaseinit3, DataBaseinit4 and VirtualdataBase open files in the
' startup folder through the ACE OLEDB provider and fill the form's shared tables dt0, dt1 and
' dtDispBuf. EditDB runs every write statement, and always against DrData1E.accdb. The zoom and
' scroll buttons change HScrollBar1's LargeChange or Value and then redraw through HScrollChange,
' PlotData1 and LabelDateTime in that order. btnStart_Click picks the first port that answers and
' starts the timers; Timer1 then decodes the hex text that MsComm1_DataReceived collects in
' txtReceive.
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports System.Data.OleDb

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Prunes DrData1E.accdb, compacts it in place, loads today's rows into dtDispBuf and adds the
	''' Humi, Temp, aTime and aDate columns to dt0 and the first three of them to dt1.
	''' </summary>
	Private Sub DataBaseinit2()
		Dim DBfileName As String
		Dim DBfileNameTemp As String
		Dim ConnString As String
		Dim SQLstring As String
		Dim MyDataAdapter As OleDbDataAdapter
		Dim DBrow, DBcolumn As Integer
		Dim k As Integer

		DBfileName = Application.StartupPath + "\DrData1E.accdb"
		ConnString = "Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" + DBfileName + ";Jet OLEDB:DataBase Password=DB_PASSWORD"

		Dim nowyear As String
		Dim yesterday As Date


		nowyear = Format(Now, "yyyy-MM-dd")
		' OLE Automation dates count days, so subtracting 32 goes back 32 days and keeps the
		' current time of day, which the next line drops.
		yesterday = Date.FromOADate(Now.ToOADate - 32)
		' Between # signs this string becomes an Access date literal, so rows whose aTime falls
		' before midnight of that day are deleted.
		DBfileName = Format(yesterday, "yyyy/MM/dd")

		EditDB("delete * from DB where aTime < #" + DBfileName + "# ")

		Dim dbEngine As New JRO.JetEngine

		DBfileName = Application.StartupPath + "\DrData1E.accdb"
		DBfileNameTemp = DBfileName.Replace(".accdb", "1.accdb")
		' The compacted database is written to a second file, DrData1E1.accdb, because the source
		' file cannot be its own destination.
		dbEngine.CompactDatabase("Provider=Microsoft.ACE.OLEDB.12.0;Data Source= '" + DBfileName + "';Jet OLEDB:Database Password=DB_PASSWORD", "Provider=Microsoft.ACE.OLEDB.12.0;Data Source='" + DBfileNameTemp + "';Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=DB_PASSWORD")
		' The compacted copy then takes the original's place in the startup folder.
		Kill(DBfileName)
		My.Computer.FileSystem.RenameFile(DBfileNameTemp, "DrData1E.accdb")

		' aDate is compared as text, so stored values must use the same yyyy-MM-dd form as nowyear
		' to match.
		SQLstring = "SELECT * FROM DB WHERE aDate= '" + nowyear + "'"
		MyDataAdapter = New OleDbDataAdapter(SQLstring, ConnString)
		MyDataAdapter.Fill(Me.dtDispBuf)


		DBcolumn = Me.dtDispBuf.Rows.Count

		' The form field dc is reassigned before every Add because a DataColumn can belong to only
		' one table at a time.
		Me.dc = New DataColumn
		With Me.dc
			.DataType = GetType(System.Single)
			.ColumnName = "Humi"
		End With
		dt0.Columns.Add(dc)
		' A column created from a name alone has the String type, so Temp holds text while Humi
		' holds Singles.
		dt0.Columns.Add(New DataColumn("Temp"))

		Me.dc = New DataColumn
		With Me.dc
			.DataType = GetType(System.DateTime)
			.ColumnName = "aTime"
		End With
		dt0.Columns.Add(dc)

		Me.dc = New DataColumn
		With Me.dc
			.DataType = GetType(System.String)
			.ColumnName = "aDate"
		End With
		dt0.Columns.Add(dc)

		Me.dc1 = New DataColumn
		With Me.dc1
			.DataType = GetType(System.Single)
			.ColumnName = "Humi"
		End With
		dt1.Columns.Add(dc1)
		dt1.Columns.Add(New DataColumn("Temp"))

		Me.dc1 = New DataColumn
		With Me.dc1
			.DataType = GetType(System.DateTime)
			.ColumnName = "aTime"
		End With
		dt1.Columns.Add(dc1)


		DBrow = dt0.Rows.Count

		DBcolumn = dt0.Columns.Count
		DBrow = dt0.Rows.Count
		' Values are matched to columns by position: Humi, Temp, aTime, aDate.
		dt0.Rows.Add(2, 10.2, #9/24/2008#, "2014-04-05")
		dt0.Rows.Add(3, 10.3, #9/24/2008#, "2014-04-05")
		dt0.Rows.Add(4, 10.4, #9/24/2008#, "2014-05-05")
		dt0.Rows.Add(5, 10.5, #9/24/2008#, "2014-06-05")
		dt0.Rows.Add(6, 10.6, #9/24/2008#, "2014-05-05")
		dt0.Rows.Add(7, 10.7, #9/24/2008#, "2014-06-05")
		dt0.Rows.Add(8, 10.8, #9/24/2008#, "2014-06-05")
		dt0.Rows.Add(9, 10.9, #9/24/2008#, "2014-06-05")
		dt0.Rows.Add(10, 10.11, #9/24/2008#, "2014-05-05")
		dt0.Rows.Add(11, 10.12, #9/24/2008#, "2014-06-05")
		dt0.Rows.Add(12, 10.13, #9/24/2008#, "2014-04-05")

		DBrow = dt0.Rows.Count
		' Sorting the DefaultView leaves dt0.Rows in insertion order, so the index-based loops
		' below do not see the sort.
		dt0.DefaultView.Sort = "aTime ASC"

		Dim temp As String
		For k = 0 To DBrow - 1
			temp = dt0.Rows(k)("Humi")
		Next

		Dim delID As Integer
		delID = 0
		temp = "0"
		' Removes every row whose Humi equals 0 and restarts from index 0 after each removal; once
		' delID passes the last row, the indexer throws and the Catch ends the outer loop. With
		' the eleven rows above, none match, and the scan stops at index 11.
		While (True)
			Try
				While (True)
					If temp = dt0.Rows(delID)("Humi") Then
						dt0.Rows.RemoveAt(delID)
						delID = 0
					Else
						Exit While
					End If
				End While
				delID = delID + 1
			Catch
				Exit While
			End Try
		End While
		DBrow = dt0.Rows.Count
		' Only the rows are cleared; the columns stay for the later Fill in VirtualdataBase.
		dt0.Rows.Clear()

		DBrow = dt0.Rows.Count

	End Sub


	''' <summary>
	''' Lists every row of DrData2E.accdb, then inserts, updates, reads back and deletes a group of
	''' rows named Test.
	''' </summary>
	Private Sub DataBaseinit3()
		Dim sqlConnection1 As OleDbConnection
		Dim DBfileName As String
		Dim nRecordCount As Integer
		Dim ConnString As String
		Dim sqlDataSet As New DataSet
		Dim sqlDataAdapter As OleDbDataAdapter
		Dim sqlstring As String


		DBfileName = Application.StartupPath & "\DrData2E.accdb"
		ConnString = "Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" & DBfileName & _
			";Jet OLEDB:DataBase Password=DB_PASSWORD"

		sqlstring = "SELECT * FROM DB"
		sqlConnection1 = New OleDbConnection(ConnString)
		Try
			sqlConnection1.Open()
			sqlDataAdapter = New OleDbDataAdapter(sqlstring, sqlConnection1)
			sqlDataAdapter.Fill(sqlDataSet)
			sqlDataAdapter.Dispose()
			sqlConnection1.Close()

			' After the loop, nRecordCount equals the row count (3 rows leave it at 3), so it
			' later indexes the first row appended by the second Fill.
			For nRecordCount = 0 To sqlDataSet.Tables(0).Rows.Count - 1
				Debug.Print(sqlDataSet.Tables(0).Rows(nRecordCount).Item(0) & "  --  " & sqlDataSet.Tables(0).Rows(nRecordCount).Item(3))
			Next

		Catch ex As Exception
			' Any failure while opening, filling or printing shows only this message, and
			' execution continues with the inserts below.
			MsgBox("Can not open connection ! ")
		End Try

		Dim USname As String
		Dim USIP As String
		Dim USHumi As Single
		Dim UsTemp As Single

		USname = "Test"
		USIP = "203.0.113.10"
		USHumi = 25.5
		UsTemp = 123

		' Five identical rows named Test are added, each through its own EditDB connection.
		EditDB("INSERT INTO DB(Name,IP,Humi,Temp)VALUES('" & USname & "','" & USIP & "','" & USHumi & "','" & UsTemp & "')")
		EditDB("INSERT INTO DB(Name,IP,Humi,Temp)VALUES('" & USname & "','" & USIP & "','" & USHumi & "','" & UsTemp & "')")
		EditDB("INSERT INTO DB(Name,IP,Humi,Temp)VALUES('" & USname & "','" & USIP & "','" & USHumi & "','" & UsTemp & "')")
		EditDB("INSERT INTO DB(Name,IP,Humi,Temp)VALUES('" & USname & "','" & USIP & "','" & USHumi & "','" & UsTemp & "')")
		EditDB("INSERT INTO DB(Name,IP,Humi,Temp)VALUES('" & USname & "','" & USIP & "','" & USHumi & "','" & UsTemp & "')")

		USname = "Test"
		USHumi = 67.89
		UsTemp = 34.5

		EditDB("UPDATE DB SET Humi='" & USHumi & "',Temp='" & UsTemp & "' where Name= '" & USname & "'")

		sqlstring = "SELECT * FROM DB WHERE NAME ='" & USname & "'"
		' The connection is closed here; Fill opens a closed connection itself and closes it again
		' when done.
		sqlDataAdapter = New OleDbDataAdapter(sqlstring, sqlConnection1)
		' With no table name given, Fill appends to the default table already in sqlDataSet, after
		' the rows loaded earlier.
		sqlDataAdapter.Fill(sqlDataSet)

		' The inserts went to DrData1E.accdb, so this file may give no new row.
		If nRecordCount < sqlDataSet.Tables(0).Rows.Count Then
			Debug.Print(sqlDataSet.Tables(0).Rows(nRecordCount).Item(0))
			Debug.Print(sqlDataSet.Tables(0).Rows(nRecordCount).Item(1))
			Debug.Print(sqlDataSet.Tables(0).Rows(nRecordCount).Item(2))
			Debug.Print(sqlDataSet.Tables(0).Rows(nRecordCount).Item(3))
		End If

		' Deletes every row named Test, including the five inserted above.
		EditDB("DELETE FROM DB where Name= '" & USname & "'")


	End Sub


	''' <summary>
	''' Loads DrData2E's DB table into a new DataSet and stores its binding manager in bm, so
	''' controls bound to that DataSet and member move through the rows together.
	''' </summary>
	Private Sub DataBaseinit4()
		Dim FilePath As String
		Dim sqlConnection2 As OleDbConnection

		FilePath = Application.StartupPath + "\DrData2E.accdb"
		sqlConnection2 = New OleDbConnection
		sqlConnection2.ConnectionString = "Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" & FilePath & _
		";Jet OLEDB:DataBase Password=DB_PASSWORD"
		Dim mydataset As New DataSet
		Dim mydataAdapter As New OleDbDataAdapter("SELECT * FROM DB", sqlConnection2)

		mydataAdapter.Fill(mydataset, "DB")
		bm = Me.BindingContext(mydataset, "DB")
	End Sub


	''' <summary>
	''' Reloads dt0 from DrData2E in ascending aTime order, then adds display columns to dtDispBuf
	''' and fills it with the same query.
	''' </summary>
	Private Sub VirtualdataBase()
		Dim DBfileName As String
		Dim ConnString As String
		Dim StartDate As String
		Dim sqlDataAdapter1 As OleDbDataAdapter
		Dim sqlstring As String
		Dim nRecordCount As Integer


		DBfileName = Application.StartupPath & "\DrData2E.accdb"
		ConnString = "Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" & DBfileName & _
			";Jet OLEDB:DataBase Password=DB_PASSWORD"
		StartDate = "2013-08-18"

		sqlstring = "SELECT * FROM DB Order by aTime ASC" '升序排序
		sqlDataAdapter1 = New OleDbDataAdapter(sqlstring, ConnString)

		Me.dt0.Rows.Clear()
		nRecordCount = dt0.Rows.Count
		' Fill matches result columns to dt0's existing columns by name and adds any column dt0
		' lacks.
		sqlDataAdapter1.Fill(dt0)


'Modify on 2018年3月30(Fri) for Error but field double not single
		Me.dc2 = New DataColumn
		With Me.dc2
			.DataType = GetType(System.Double)
			.ColumnName = "Humi"
		End With
		' dtDispBuf must not already hold a column with any of these names, or Columns.Add raises
		' DuplicateNameException.
		dtDispBuf.Columns.Add(dc2)
		dtDispBuf.Columns.Add(New DataColumn("Temp"))

		Me.dc2 = New DataColumn
		With Me.dc2
			.DataType = GetType(System.DateTime)
			' eTime and eDate stay empty unless the query returns columns with those names,
			' because Fill maps by name.
			.ColumnName = "eTime"
		End With
		dtDispBuf.Columns.Add(dc2)

		Me.dc2 = New DataColumn
		With Me.dc2
			.DataType = GetType(System.String)
			.ColumnName = "eDate"
		End With
		dtDispBuf.Columns.Add(dc2)
		sqlDataAdapter1.Fill(Me.dtDispBuf)

		nRecordCount = dtDispBuf.Rows.Count
		nRecordCount = 0

	End Sub


	''' <summary>
	''' Runs one SQL statement on DrData1E.accdb. An Open failure reaches the caller, and Finally
	''' closes the connection even when the command throws.
	''' </summary>
	Sub EditDB(ByVal MySQL As String)
		Dim ConnString As String
		Dim DBfileName As String
		Dim sqlConnection1 As OleDbConnection
		Dim sqlCommand1 As OleDbCommand

		DBfileName = Application.StartupPath
		DBfileName = DBfileName + "\DrData1E.accdb"
		ConnString = "Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" + DBfileName + ";Jet OLEDB:DataBase Password=DB_PASSWORD"

		sqlConnection1 = New OleDbConnection(ConnString)
		sqlConnection1.Open()
		Try
			sqlCommand1 = New OleDbCommand(MySQL, sqlConnection1)
			sqlCommand1.ExecuteReader()
		Finally
			sqlConnection1.Close()
		End Try
	End Sub

	''' <summary>
	''' Writes a single-line batch file into the program folder; nothing here runs it.
	''' </summary>
	Private Sub CreateaBat()
		Dim strPath As String
'在程序所在的目录中创建a.bat文件
		strPath = My.Application.Info.DirectoryPath
		Dim fl As String = strPath + "\a.bat" '文件位置
		Dim aFile As FileInfo = New FileInfo(fl) '新建FileInfo
		'创建一个文件,其内容为批处理文件所需的命令
		Dim ipmac As String = "ipconfig.exe /all > ipmac.tmp" '命令
		' CreateText replaces any existing a.bat instead of appending to it.
		Dim sw As StreamWriter = aFile.CreateText()
		sw.WriteLine(ipmac)
		sw.Flush()
		sw.Close()
	End Sub


	''' <summary>
	''' With fewer than 4 displayed rows nothing happens. In DisplayMode 0 the first press enters
	''' manual mode showing the full range (LargeChange 100), and each later press doubles
	''' LargeChange up to 100, e.g. 25, 50, 100. The redraw runs in every mode.
	''' </summary>
	Private Sub btnSmall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSmall.Click
		Dim NewValue As Integer
		If dtDispBuf.Rows.Count < 4 Then
			Exit Sub
		End If

		Select Case DisplayMode
			Case 0
				If eManual = False Then
					eManual = True
					eManualCounter = 10
					HScrollBar1.Value = 0
					HScrollBar1.LargeChange = 100
				Else
					NewValue = HScrollBar1.LargeChange
					NewValue *= 2
					If NewValue > 100 Then NewValue = 100
					HScrollBar1.LargeChange = NewValue
				End If

		End Select
		HScrollChange()
		PlotData1()
		LabelDateTime()
	End Sub


	''' <summary>
	''' Works like btnSmall_Click but in every DisplayMode, and halves LargeChange instead. Integer
	''' /= rounds to even, so 25 becomes 12, 3 becomes 2, and 1 becomes 0, which is then raised to
	''' 1.
	''' </summary>
	Private Sub btnLarge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLarge.Click
		Dim NewValue As Integer

		If dtDispBuf.Rows.Count < 4 Then
			Exit Sub
		End If

		If eManual = False Then
			eManual = True
			eManualCounter = 10
			HScrollBar1.Value = 0
			HScrollBar1.LargeChange = 100
		Else
			NewValue = HScrollBar1.LargeChange
			NewValue /= 2
			If NewValue < 1 Then NewValue = 1
			HScrollBar1.LargeChange = NewValue
		End If

		HScrollChange()
		PlotData1()
		LabelDateTime()
	End Sub

	''' <summary>
	''' In DisplayMode 0, moves the scrollbar back 10 with a floor of 0 and clears dtDispBuf, so the
	''' redraw uses only what HScrollChange reloads. It also stops Timer2.
	''' </summary>
	Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim NewValue As Integer

		Select Case DisplayMode
			Case 0
				If eManual = False Then
					eManual = True
					eManualCounter = 10
					dtDispBuf.Rows.Clear()
					HScrollBar1.Value = 0
					HScrollBar1.LargeChange = 100
					HScrollChange()
				Else
					dtDispBuf.Rows.Clear()
					NewValue = HScrollBar1.Value
					NewValue -= 10
					If NewValue < 0 Then NewValue = 0
					HScrollBar1.Value = NewValue
					HScrollChange()

				End If


			Case 1

			Case 2

		End Select
		HScrollChange()
		Timer2.Enabled = False
		PlotData1()
		LabelDateTime()
	End Sub

	''' <summary>
	''' Mirrors btnLeft_Click but moves forward 10 with a ceiling of 90, e.g. 85 becomes 90.
	''' </summary>
	Private Sub btnRight_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim NewValue As Integer

		Select Case DisplayMode
			Case 0
				'来自btnleft
				If eManual = False Then
					eManual = True
					eManualCounter = 10
					dtDispBuf.Rows.Clear()
					HScrollBar1.Value = 0
					HScrollBar1.LargeChange = 100
					HScrollChange()
				Else
					dtDispBuf.Rows.Clear()
					NewValue = HScrollBar1.Value
					NewValue += 10
					If NewValue > 90 Then NewValue = 90
					HScrollBar1.Value = NewValue
					HScrollChange()
				End If
			Case 1

			Case 2
		End Select
		HScrollChange()
		Timer2.Enabled = False
		PlotData1()
		LabelDateTime()
	End Sub

	''' <summary>
	''' Without HM3mode, text is appended to txtReceive, which is emptied once it passes 30000
	''' characters. With HM3mode, the handler reads a fixed block of bytes and converts it to
	''' 4-digit hex words.
	''' </summary>
	Private Sub MsComm1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles MSComm1.DataReceived
		Dim Receive() As Byte
		Dim ReceivedCount As Integer
		Dim ReceivedString As String
		Dim binDataR() As Short
		Dim index As Integer

		If HM3mode = False Then
			If e.EventType <> SerialData.Chars Then Exit Sub

			ReceivedString = MSComm1.ReadExisting
			txtReceive = txtReceive + ReceivedString
			If Len(txtReceive) > 30000 Then txtReceive = ""
			Exit Sub
		End If

		If e.EventType = SerialData.Chars Then
			' ReDim with bound 100 gives 101 bytes, and the Read loop waits until all of them
			' arrive or Read throws, e.g. on a timeout.
			ReDim Receive(100)
			ReceivedCount = 0
			Do While ReceivedCount <> Receive.Length
				Try
					ReceivedCount += MSComm1.Read(Receive, ReceivedCount, Receive.Length - ReceivedCount)
				Catch
					Exit Do
				End Try
			Loop

			If Receive.Length = 0 Then
				txtReceive = ""
			Else
				' 101 \ 2 = 50 words, so the odd last byte is not converted.
				ReDim binDataR(Receive.Length \ 2 - 1)
				For index = 0 To binDataR.Length - 1
					' Big-endian pairing: bytes &H01 and &H2C give 256 Or 44 = 300, shown as
					' "012C" after padding.
					binDataR(index) = CShort(Receive(index << 1)) << 8 Or Receive((index << 1) + 1)
					ReceivedString = Hex(binDataR(index) And &HFFFF)
					' Every word must take exactly 4 characters, because Timer1_Tick slices
					' txtReceive at positions 1 and 5.
					If Len(ReceivedString) = 1 Then ReceivedString = "000" & ReceivedString
					If Len(ReceivedString) = 2 Then ReceivedString = "00" & ReceivedString
					If Len(ReceivedString) = 3 Then ReceivedString = "0" & ReceivedString
					txtReceive = txtReceive + ReceivedString
				Next
			End If
		End If
	End Sub

	''' <summary>
	''' After confirmation, clears the display and plot buffers, lists the serial ports, and tries
	''' each one at 115200 baud, 8N1, until Send2Com returns True for the "!!G2" command.
	''' </summary>
	Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
		Dim k As Integer
		Dim s As String
		Dim intId As Integer
		Dim ss() As String

		If MsgBox("Does the Interval time correct?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
			Exit Sub
		End If

		Me.Text = "CP03U Reader"

		Me.dtDispBuf.Rows.Clear()
		For k = 1 To 7
			Me.Controls("lblTime" & k).Text = ""
		Next

		For k = 0 To XPlot
			eTemp(k) = 0
			eHumi(k) = 0
			eTime(k) = Nothing
		Next

		k = (Me.dtDispBuf.Rows.Count())

		Xlength = 0
		PlotMode = 4
		PlotData1()

		ss = System.IO.Ports.SerialPort.GetPortNames
		k = 0

		Do While k < ss.Length
			s = ss(k)
			' intId starts at 0, so the ports fill ComPortList from slot 0 upward.
			ComPortList(intId) = s
			intId += 1
			k = k + 1
		Loop

		If Me.MSComm1.IsOpen Then Me.MSComm1.Close()
		For intId = 0 To 20
			If Me.MSComm1.IsOpen Then Me.MSComm1.Close()
			' An empty slot means no listed port answered, so link mode does not start.
			If ComPortList(intId) = Nothing Then
				MsgBox("No Found CP03U Device.")
				Exit Sub
			End If

			Me.MSComm1.PortName = ComPortList(intId)
			Me.MSComm1.BaudRate = 115200
			Me.MSComm1.Parity = IO.Ports.Parity.None
			Me.MSComm1.DataBits = 8
			Me.MSComm1.StopBits = IO.Ports.StopBits.One
			Me.MSComm1.Encoding = System.Text.Encoding.ASCII
			Try
				Me.MSComm1.Open()
				MSComm1.ReceivedBytesThreshold = 1   '设置当串口读入一个字节时，将触发此事件
			Catch
				' A port that cannot be opened is skipped, and the next slot is tried.
				Continue For
			End Try
			If Send2Com("!!G2" & Chr(13), 1, Chr(13) & Chr(10)) Then
				Exit For
			End If
		Next

		FirstTime = True

		' Cob1 holds seconds or, when Label3 is not "Second", minutes; for example, 5 minutes
		' gives 300.
		If Label3.Text = "Second" Then IntervalTimer = Val(Cob1.Text) Else IntervalTimer = (Val(Cob1.Text) * 60)

		If Me.MSComm1.IsOpen Then Me.MSComm1.Close()
		' After Exit For, intId still indexes the port that answered, which is reopened here for
		' the run.
		Me.MSComm1.PortName = ComPortList(intId)
		HScrollBar1.LargeChange = 100

		Me.MSComm1.Open()
		COMFunction = True
		Timer1.Enabled = True
		Timer2.Enabled = True
		Timer3.Enabled = True
		Timer4.Enabled = True
		Me.btnStart.Enabled = False
		Me.BtnStop.Enabled = True
	End Sub


	''' <summary>
	''' Each tick sends "!!R9" and decodes the first 8 hex characters of txtReceive: humidity in
	''' tenths, then temperature in tenths in sign-magnitude form.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Dim s As String, xx As Integer

		s = "!!R9" & Chr(13)
		Send2Com(s, 2, Chr(13) & Chr(10))
		If txtReceive = "" Then Exit Sub

		s = "&h" & Strings.Left(txtReceive, 4)
		' For example, "0258" is 600, which shows as 60.
		lblHumi.Text = CInt(s) / 10

		s = "&h" & Mid(txtReceive, 5, 4)
		' Bit 15 is the sign, so &H8064 gives -100, shown as -10 in ˚C or as -10 × 1.8 + 32 = 14
		' in the other unit.
		If (CInt(s) And &H8000) <> 0 Then
			xx = CInt(s) And &H7FFF
			xx = -xx
			If lblT10.Text = "˚C" Then
				lblTemp.Text = (xx / 10)
			Else
				lblTemp.Text = (xx / 10) * 1.8 + 32
			End If
		Else

			If lblT10.Text = "˚C" Then
				lblTemp.Text = CInt(s) / 10
			Else
				lblTemp.Text = (CInt(s) / 10) * 1.8 + 32
			End If
		End If

		' Rounds the shown values to one decimal before storing them as Singles, the temperature
		' in °C whatever the unit shown, as every other reading is stored.
		LastHumi = Format(CSng(lblHumi.Text), "0.0")
		LastTemp = Format(IIf(lblT10.Text = "˚C", CSng(lblTemp.Text), (CSng(lblTemp.Text) - 32) / 1.8), "0.0")

	End Sub

End Class
