' Drives the main form's chart of logged temperature and humidity, held as 600-sample arrays
' eTemp, eHumi and eTime. Form load reads saved settings, fills the interval and axis combo boxes
' and draws the first plot. Each axis has an upper and a lower combo box, and choosing one
' rebuilds the other's list so the upper choices stay above the lower ones. After that,
' cobChangeValue relabels the gridlines and PlotData1 redraws. With tracing on, moving the mouse
' over the chart reads one sample and shows it in a tooltip. The rest checks a license against the
' Setup table of the local Access database, and empties and compacts that database.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.ComponentModel
Partial Public Class frmMain
   Inherits System.Windows.Forms.Form

   '顯示TT數據點時間值
   Sub LabelDateTime()
      ' Modes 0 and 1 label seven evenly spaced samples, indices 0, 99, 199 … 599, one per label
      ' from left to right. A sample equal to Nothing gives a blank label. Mode 0 shows seconds
      ' and mode 1 drops them.
      If lblDateTimeMode = 0 Then          '顯示完整時間值
         If eTime(0) = Nothing Then
            lblTime1.Text = ""
         Else
            lblTime1.Text = Format(eTime(0), "HH:mm:ss")
         End If
         If eTime(99) = Nothing Then
            lblTime2.Text = ""
         Else
            lblTime2.Text = Format(eTime(99), "HH:mm:ss")
         End If
         If eTime(199) = Nothing Then
            lblTime3.Text = ""
         Else
            lblTime3.Text = Format(eTime(199), "HH:mm:ss")
         End If
         If eTime(299) = Nothing Then
            lblTime4.Text = ""
         Else
            lblTime4.Text = Format(eTime(299), "HH:mm:ss")
         End If
         If eTime(399) = Nothing Then
            lblTime5.Text = ""
         Else
            lblTime5.Text = Format(eTime(399), "HH:mm:ss")
         End If
         If eTime(499) = Nothing Then
            lblTime6.Text = ""
         Else
            lblTime6.Text = Format(eTime(499), "HH:mm:ss")
         End If
         If eTime(599) = Nothing Then
            lblTime7.Text = ""
         Else
            lblTime7.Text = Format(eTime(599), "HH:mm:ss")
         End If
      ElseIf lblDateTimeMode = 1 Then
         If eTime(0) = Nothing Then
            lblTime1.Text = ""
         Else
            lblTime1.Text = Format(eTime(0), "HH:mm")
         End If
         If eTime(99) = Nothing Then
            lblTime2.Text = ""
         Else
            lblTime2.Text = Format(eTime(99), "HH:mm")
         End If
         If eTime(199) = Nothing Then
            lblTime3.Text = ""
         Else
            lblTime3.Text = Format(eTime(199), "HH:mm")
         End If
         If eTime(299) = Nothing Then
            lblTime4.Text = ""
         Else
            lblTime4.Text = Format(eTime(299), "HH:mm")
         End If
         If eTime(399) = Nothing Then
            lblTime5.Text = ""
         Else
            lblTime5.Text = Format(eTime(399), "HH:mm")
         End If
         If eTime(499) = Nothing Then
            lblTime6.Text = ""
         Else
            lblTime6.Text = Format(eTime(499), "HH:mm")
         End If
         If eTime(599) = Nothing Then
            lblTime7.Text = ""
         Else
            lblTime7.Text = Format(eTime(599), "HH:mm")
         End If
      ElseIf lblDateTimeMode = 2 Then
         ' Mode 2 hides a label whose sample is Nothing instead of blanking it, and shows date and
         ' time on two lines. Modes 0, 1 and 3 never set Visible, so a label hidden here stays
         ' hidden until mode 2 finds a sample for it again.
         If eTime(0) = Nothing Then
            lblTime1.Visible = False
         Else
            lblTime1.Visible = True
            lblTime1.Text = Format(eTime(0), "yyyy-MM-dd") & vbCrLf & Format(eTime(0), "HH:mm")
         End If
         If eTime(99) = Nothing Then
            lblTime2.Visible = False
         Else
            lblTime2.Visible = True
            lblTime2.Text = Format(eTime(99), "yyyy-MM-dd") & vbCrLf & Format(eTime(99), "HH:mm")
         End If
         If eTime(199) = Nothing Then
            lblTime3.Visible = False
         Else
            lblTime3.Visible = True
            lblTime3.Text = Format(eTime(199), "yyyy-MM-dd") & vbCrLf & Format(eTime(199), "HH:mm")
         End If
         If eTime(299) = Nothing Then
            lblTime4.Visible = False
         Else
            lblTime4.Visible = True
            lblTime4.Text = Format(eTime(299), "yyyy-MM-dd") & vbCrLf & Format(eTime(299), "HH:mm")
         End If
         If eTime(399) = Nothing Then
            lblTime5.Visible = False
         Else
            lblTime5.Visible = True
            lblTime5.Text = Format(eTime(399), "yyyy-MM-dd") & vbCrLf & Format(eTime(399), "HH:mm")
         End If
         If eTime(499) = Nothing Then
            lblTime6.Visible = False
         Else
            lblTime6.Visible = True
            lblTime6.Text = Format(eTime(499), "yyyy-MM-dd") & vbCrLf & Format(eTime(499), "HH:mm")
         End If
         If eTime(599) = Nothing Then
            lblTime7.Visible = False
         Else
            lblTime7.Visible = True
            lblTime7.Text = Format(eTime(599), "yyyy-MM-dd") & vbCrLf & Format(eTime(599), "HH:mm")
         End If
      ElseIf lblDateTimeMode = 3 Then
         ' Mode 3 ignores the samples and prints fixed clock marks for a whole day, four hours
         ' apart, ending at 23:59 rather than 24:00.
         lblTime1.Text = "0:00"
         lblTime2.Text = "4:00"
         lblTime3.Text = "8:00"
         lblTime4.Text = "12:00"
         lblTime5.Text = "16:00"
         lblTime6.Text = "20:00"
         lblTime7.Text = "23:59"
      End If
   End Sub
   Private Sub GraphPiCLine()
      Dim I As Integer

      Dim g As Graphics
      Dim bm As Bitmap
      Dim pen1 As New Pen(Color.Red)
      Dim pen2 As New Pen(Color.Blue)
      Dim pen3 As New Pen(Color.Green)
      Dim point(1) As PointF
      Dim w, h As Int32

      w = picBox1.ClientSize.Width
      h = picBox1.ClientSize.Height
      bm = New Bitmap(w, h)
      g = Graphics.FromImage(bm)
      g.Dispose()
      bm.Dispose()
      pen1.Dispose()
      pen2.Dispose()
      pen3.Dispose()
   End Sub
   Private Sub picBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBox1.MouseMove
      ' Runs only while tracing is on; otherwise mouse movement changes neither the marker nor the
      ' readouts.
      If TraceOn = False Then Exit Sub
      Dim n As Integer
      Dim strA As String
      Dim strB() As String
      MarkerX = e.X
      MarkerY = e.Y

      ' Maps the cursor x position onto the 600-sample range. The division is floating point and
      ' the Integer assignment rounds it. For example, with a width of 500 and X = 250, 0.5 × 600
      ' gives sample 300. A drag past an edge stays on the first or last sample.
      n = (MarkerX / picBox1.Width) * XPlot
      If n < 0 Then n = 0
      If n > 599 Then n = 599
      lblTemp.Text = eTemp(n)
      lblHumi.Text = eHumi(n)
      lblTime.Text = eTime(n)
      ' In Celsius mode the stored temperature is shown unchanged, and lblT10, which holds the
      ' unit sign, is appended to the tooltip text.
      If TempType = "C" Then
         ReDim strB(5)
         strB(0) = eTime(n).ToString
         strB(1) = ",  H: "
         strB(2) = eHumi(n)
         strB(3) = ", T: "
         strB(4) = eTemp(n)
         strB(5) = lblT10.Text
         strA = strB(0) & strB(1) & strB(2) & strB(3) & strB(4) & strB(5)

      Else
         ReDim strB(5)
         strB(0) = eTime(n).ToString
         strB(1) = ",  H: "
         strB(2) = eHumi(n)
         strB(3) = ", T: "
         ' Fahrenheit is derived for display only: a stored 25 gives 25 × 1.8 + 32 = 77.0. lblTemp
         ' is overwritten with that value, replacing the Celsius value set above, and the array
         ' itself is left as it is.
         strB(4) = Format(eTemp(n) * 1.8 + 32, "0.0")
         lblTemp.Text = strB(4)
         strB(5) = lblT10.Text
         strA = strB(0) & strB(1) & strB(2) & strB(3) & strB(4) & strB(5)

      End If

      ' The tooltip shows the sample under the cursor, and TraceX takes the cursor position before
      ' PlotData1 redraws the chart.
      ToolTip1.Show(strA, picBox1)
      TraceX = MarkerX
      PlotData1()
   End Sub
   Private Sub picBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picBox1.Paint


   End Sub

   Private Sub btnDrawCurve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

   End Sub
   Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Dim i As Integer = 0
      Dim d As Single
      Dim c As String = ""
      ' Detects a comma decimal separator. Converting 5/3 to a String uses the current culture, so
      ' a culture with a comma separator puts a comma in the text and EuropeType becomes True.
      d = 5 / 3
      c = d
      i = InStr(c, ",")
      EuropeType = IIf(i <> 0, True, False)
      ' The interval choices are 1 to 10; the TimeMode setting read below decides whether they
      ' count seconds or minutes.
      Cob1.Items.Add("1")
      Cob1.Items.Add("2")
      Cob1.Items.Add("3")
      Cob1.Items.Add("4")
      Cob1.Items.Add("5")
      Cob1.Items.Add("6")
      Cob1.Items.Add("7")
      Cob1.Items.Add("8")
      Cob1.Items.Add("9")
      Cob1.Items.Add("10")

      OldDate = Format(Now(), "yyyy-MM-dd")
      GraphPiCLine()
      DateTime2String(31.00586)
      ' ReadIni runs first so that the iniData lookups below see the stored settings.
      ReadIni()
      TempType = iniData("TempType")
      Cob1.Text = iniData("Interval")
      Label3.Text = iniData("TimeMode")
      SavePath = iniData("SavePath")
      txtNote.Text = iniData("Note")
      MSComm1.PortName = iniData("ComPort")
      ' IntervalTimer is kept in seconds. With an interval of 5, "Second" mode gives 5 and any
      ' other mode gives 5 × 60 = 300.
      If Label3.Text = "Second" Then
         IntervalTimer = Val(Cob1.Text)
      Else : IntervalTimer = Val(Cob1.Text) * 60
      End If

      ' Port names fill ComPortList from index 0. The array must hold every port the system
      ' reports, or the assignment throws.
      i = 0
      For Each sPort As String In SerialPort.GetPortNames()
         ComPortList(i) = sPort
         i = i + 1
      Next
      ' ValueType builds the axis lists for the loaded TempType before the first plot is drawn
      ' with Xlength 0 and PlotMode 4.
      ValueType()
      DataBaseinit2()

      Xlength = 0
      PlotMode = 4
      PlotData1()

      lblLicense.Visible = False
      lblTN.Text = lblT10.Text
      tUpdate = True
      HM3mode = False
      ' All three print dialogs share one PrintDocument, so settings chosen in page setup carry
      ' over to preview and printing.
      PrintPreviewDialog1.Document = PrintDocument1
      PageSetupDialog1.Document = PrintDocument1
      PrintDialog1.Document = PrintDocument1
      txtNote.BackColor = Color.LightYellow
   End Sub


   ''' <summary>
   ''' End stops the whole process at once, without raising the form's closing events.
   ''' </summary>
   Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      End
   End Sub

   ''' <summary>
   ''' Rebuilds the lower-bound list as every tenth value below the chosen upper bound, down to -20.
   ''' For example, an upper bound of 50 gives 40, 30 … -20. Both unit branches do the same here.
   ''' </summary>
   Private Sub CobT1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CobT1.SelectedIndexChanged
      Dim i As Integer
      If TempType = "C" Then
         CobT2.Items.Clear()
         i = Val(CobT1.Text) - 10
         Do Until i < -20
            CobT2.Items.Add(i)
            i = i - 10
         Loop
      Else
         CobT2.Items.Clear()
         i = Val(CobT1.Text) - 10
         Do Until i < -20
            CobT2.Items.Add(i)
            i = i - 10
         Loop

      End If
      cobChangeValue()
      PlotData1()

   End Sub

   ''' <summary>
   ''' Rebuilds the upper-bound list downward in tens from the unit's maximum, 100 for Celsius or
   ''' 180 for Fahrenheit, stopping above the chosen lower bound. A lower bound of 20 in Celsius
   ''' gives 100, 90 … 30.
   ''' </summary>
   Private Sub CobT2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CobT2.SelectedIndexChanged
      Dim i As Integer
      If TempType = "C" Then
         CobT1.Items.Clear()
         i = 100
         Do Until i <= Val(CobT2.Text)
            CobT1.Items.Add(i)
            i = i - 10
         Loop

      Else
         CobT1.Items.Clear()
         i = 180
         Do Until i <= Val(CobT2.Text)
            CobT1.Items.Add(i)
            i = i - 10
         Loop

      End If
      cobChangeValue()
      PlotData1()
   End Sub

   ''' <summary>
   ''' The humidity lower list steps down in fives from just below the upper bound to 0, so an upper
   ''' bound of 60 gives 55, 50 … 0.
   ''' </summary>
   Private Sub CobH1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CobH1.SelectedIndexChanged
      Dim i As Integer
      cobH2.Items.Clear()
      i = Val(CobH1.Text) - 5
      Do Until i < 0
         cobH2.Items.Add(i)
         i = i - 5
      Loop
      cobChangeValue()
      PlotData1()
   End Sub

   ''' <summary>
   ''' The humidity upper list steps down in fives from 100 and stops above the chosen lower bound,
   ''' so a lower bound of 40 gives 100 … 45.
   ''' </summary>
   Private Sub cobH2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobH2.SelectedIndexChanged
      Dim i As Integer
      i = 100
      CobH1.Items.Clear()
      Do Until i <= Val(cobH2.Text)
         CobH1.Items.Add(i)
         i = i - 5
      Loop
      If cobH2.Text = "0" Then CobH1.Items.Add(5)
      cobChangeValue()
      PlotData1()
   End Sub
   Private Sub cobChangeValue()
      Dim i As Integer
      Dim j As Single
      ' Splits each axis span into ten steps and writes the nine inner gridline labels lblT0 to
      ' lblT8, counting up from the lower bound. Upper 100 and lower 0 give j = 10 and labels 10,
      ' 20 … 90. Me.Controls searches only the form's own children, so each label must sit
      ' directly on the form.
      j = (Val(CobT1.Text) - Val(CobT2.Text)) / 10
      For i = 0 To 8
         Me.Controls("lblT" & i).Text = ((i + 1) * j) + Val(CobT2.Text)
      Next
      ' Humidity labels keep one decimal, so a span from 0 to 25 gives 2.5, 5.0 … 22.5.
      j = (Val(CobH1.Text) - Val(cobH2.Text)) / 10
      For i = 0 To 8
         Me.Controls("lblH" & i).Text = Format(((i + 1) * j) + Val(cobH2.Text), "0.0")
      Next

   End Sub

   Private Sub btnUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnit.Click
      ' Switching the unit resets the temperature axis to the full default range for the new unit:
      ' 0 to 180 for Fahrenheit or 0 to 100 for Celsius. The choice is saved to the ini store.
      If TempType = "C" Then
         TempType = "F"
         lblT10.Text = "˚F"
         CobT1.Text = 180
         CobT2.Text = 0
      Else
         TempType = "C"
         lblT10.Text = "˚C"
         CobT1.Text = 100
         CobT2.Text = 0
      End If
      lblTN.Text = lblT10.Text
      UpdateIni("TempType", TempType)
      ' ValueType then rebuilds both temperature lists around the new bounds before the axis is
      ' relabelled.
      ValueType()
      cobChangeValue()

   End Sub
   ''' <summary>
   ''' Rebuilds all four axis lists from the current bounds. Upper lists step down from the maximum,
   ''' and lower lists start just under the upper bound. The Fahrenheit branch first forces the
   ''' range to 0 to 180, while the Celsius branch keeps whatever bounds the combo boxes hold.
   ''' </summary>
   Private Sub ValueType()
      Dim i As Integer
      If TempType = "C" Then
         lblT10.Text = "˚C"
         CobT1.Items.Clear()
         i = 100
         Do Until i <= Val(CobT2.Text)
            CobT1.Items.Add(i)
            i = i - 10
         Loop
         CobT2.Items.Clear()
         i = Val(CobT1.Text) - 10
         Do Until i < -20
            CobT2.Items.Add(i)
            i = i - 10
         Loop
      Else
         lblT10.Text = "˚F"
         CobT2.Text = "0"
         CobT1.Text = "180"
         CobT1.Items.Clear()
         i = 180
         Do Until i <= Val(CobT2.Text)
            CobT1.Items.Add(i)
            i = i - 10
         Loop
         CobT2.Items.Clear()
         i = Val(CobT1.Text) - 10
         Do Until i < -20
            CobT2.Items.Add(i)
            i = i - 10
         Loop
      End If
      cobChangeValue()
      ' The humidity lists are rebuilt after cobChangeValue has run, so the labels it wrote use
      ' the humidity bounds as they stood on entry.
      CobH1.Items.Clear()
      i = 100
      Do Until i <= Val(cobH2.Text)
         CobH1.Items.Add(i)
         i = i - 5
      Loop
      cobH2.Items.Clear()
      i = Val(CobH1.Text) - 5
      Do Until i < 0
         cobH2.Items.Add(i)
         i = i - 5
      Loop
   End Sub
   ''' <summary>
   ''' Reads the first row of the Setup table, where No2 holds the saved license number and No3 the
   ''' demo expiry date. It then loops. A saved number is compared with a code built from the fixed
   ''' serial and the device identifier MAC. On a mismatch, or when no number is saved, the user is
   ''' asked for a number, which is stored and checked on the next pass. An empty answer leaves the
   ''' loop for the 31-day demo check.
   ''' </summary>
   Private Function LicenseVerifycation(ByVal MAC As String) As Boolean
      Dim Strserial, strlicense, strDbSerial As String
      Dim No1, No2, No3, No4 As String
      Dim ProductName As Integer
      Dim DBFileName As String
      Dim strData As String
      Dim dsData As DataSet
      Dim cntData As Integer
      Dim strSQL As String
      Dim SerialCode As String
      Dim oleDBsetup, strTemp As String
      Dim DateA As Date
      DBFileName = Application.StartupPath & "\DrData2E.accdb"
      Dim cn1 = New OleDb.OleDbConnection("Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" & DBFileName & ";Jet OLEDB:DataBase Password=<password>")
      Dim cmT As OleDbCommand
      Do
         cmT = New OleDb.OleDbCommand("Select * from Setup", cn1)
         Dim da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(cmT)
         dsData = New DataSet
         da.Fill(dsData, "Setup")
         No1 = dsData.Tables("Setup").Rows(0).Item("No1")
         strDbSerial = dsData.Tables("Setup").Rows(0).Item("No2")
         strlicense = dsData.Tables("Setup").Rows(0).Item("No3")
         No4 = dsData.Tables("Setup").Rows(0).Item("No4")
         ' Without a device identifier no code can be built, so verification fails at once.
         If MAC = "" Then
            MsgBox("No found Network device. Please check hardware.")
            Return False
         End If
         DemoFunction = False
         Strserial = "123456789012"
         SerialCode = strDbSerial
         If SerialCode = "" Then

         Else
            strSQL = Strserial
            strData = MAC
            ' The fixed serial is reordered as its first four, last four and middle four
            ' characters, so 123456789012 becomes 123490125678.
            No2 = Strings.Left(strSQL, 4)
            No3 = Strings.Mid(strSQL, 5, 4)
            No4 = Strings.Right(strSQL, 4)
            strSQL = No2 & No4 & No3
            No2 = "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            No3 = "WOFVB9U0CPEJ85MQD2KZ0R1T3I4X6LSYG7AH"
            No4 = ""
            ProductName = 0
            ' Each output character is taken from a running sum of the two input characters'
            ' positions in the two character strings, with 36 subtracted once when the sum passes
            ' 36. A character that is absent from its string adds 0.
            For cntData = 1 To Len(strSQL)
               ProductName = ProductName + InStr(No3, Mid(strSQL, cntData, 1)) + InStr(No2, Mid(strData, cntData, 1))
               If ProductName > 36 Then ProductName = ProductName - 36
               No4 = No4 & Mid(No3, ProductName, 1)
            Next
            If No4 = "" Or No4 <> SerialCode Then
               cntData = MsgBox("The license number is not correct, please try again or contact MelreVex.", vbExclamation)
            Else
               Return True
            End If

         End If
         ' An answer equal to the fixed master code is accepted without being stored. Any other
         ' answer is upper-cased and saved as No2, with single quotes doubled for the SQL literal,
         ' and is checked on the next pass.
         SerialCode = InputBox("Please input license number. Select 'Cancel' for 31 days demo.", "License verify (" & MAC & ")")
         If SerialCode = "<master-code>" Then Return True
         SerialCode = UCase(SerialCode)
         If SerialCode = "" Then Exit Do
         No2 = "UPDATE Setup SET No2= '" & SerialCode.Replace("'", "''") & "' "
         Call EditDB(No2)
      Loop

      ' On first use the demo expiry is set 31 days ahead and stored as yyyy-MM-dd. Later runs
      ' reuse the stored date, so restarting the program does not extend it. Once that date has
      ' passed, DemoFunction is set and the label reports the end of the demo, yet the function
      ' still returns True.
      DateA = Now()
      If strlicense = "" Then
         DateA = DateTime.Now.AddDays(31)
         strlicense = Format(DateA, "yyyy-MM-dd")
         No2 = "UPDATE Setup SET No3 ='" & CStr(strlicense) & "' "
         Call EditDB(No2)
      End If
      If CDate(strlicense) < Now() Then
         lblLicense.Text = "Demo is over"""
         DemoFunction = True
      End If
      Return True
   End Function
   ''' <summary>
   ''' Opens the database, counts the rows of DB, and copies the Name, Humi, Temp and IP columns of
   ''' the first row into locals. It then reads through every record before closing the readers and
   ''' the connection. Rows(0) throws if DB has no rows.
   ''' </summary>
   Private Sub DataBaseInit()
      Dim CMm As OleDbCommand
      Dim cn1 As OleDbConnection
      Dim DBFileName As String
      DBFileName = Application.StartupPath & "\DrData2E.accdb"
      cn1 = New OleDb.OleDbConnection("Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" & DBFileName & ";Jet OLEDB:DataBase Password=<password>")
      cn1.Open()

      Dim reader As OleDbDataReader
      Dim rsnum As System.Data.OleDb.OleDbDataAdapter
      Dim strData, strdata1 As String
      Dim cmland As Integer
      Dim ds As DataSet
      Dim cm As OleDbCommand
      Dim tempT, TempH, TempIP As String

      CMm = New OleDb.OleDbCommand("SELECT count(*) FROM DB", cn1)
      drData = CMm.ExecuteReader
      CMm = New OleDb.OleDbCommand("SELECT count(*) FROM Setup", cn1)
      rsSetupA = CMm.ExecuteReader
      cmland = drData.FieldCount
      drData.Read()
      cmland = drData(0)
      CMm = New OleDb.OleDbCommand("SELECT * FROM DB", cn1)
      drData = CMm.ExecuteReader
      cm = New OleDb.OleDbCommand("Select * from DB", cn1)
      rsnum = New OleDb.OleDbDataAdapter(cm)

      ds = New DataSet
      rsnum.Fill(ds, "DB")
      DBFileName = ds.Tables("DB").Rows(0).Item("Name")
      TempH = ds.Tables("DB").Rows(0).Item("Humi")
      tempT = ds.Tables("DB").Rows(0).Item("Temp")
      TempIP = ds.Tables("DB").Rows(0).Item("IP")
      cmland = 0
      Do While drData.Read
      Loop
      drData.Close()
      rsSetupA.Close()
      cn1.Close()

   End Sub
   ''' <summary>
   ''' Empties the DB table, then compacts the database into a copy whose name adds a 1 before the
   ''' extension. It deletes the original and renames the copy back, which reclaims the space freed
   ''' by the deleted rows.
   ''' </summary>
   Private Sub DataBaseInit1()
      Dim sql, MdbFilename As String
      Dim reader As OleDbDataReader
      Dim cmd As OleDbCommand
      Dim cmland As Integer
      Dim jetObj As JRO.JetEngine
      Dim cn1 As OleDbConnection
      Dim AccessConnection As String
      MdbFilename = Application.StartupPath & "\DrData2E.accdb"
      AccessConnection = "Provider = Microsoft.ACE.OLEDB.12.0; Data Source=" & MdbFilename & ";Jet OLEDB:DataBase Password=<password>"
      cn1 = New OleDb.OleDbConnection(AccessConnection)
      cn1.Open()
      cmd = New OleDb.OleDbCommand("SELECT count(*) FROM DB", cn1)
      reader = cmd.ExecuteReader
      cmd = New OleDb.OleDbCommand("SELECT count(*) FROM Setup", cn1)
      rsSetupA = cmd.ExecuteReader
      cmland = reader.FieldCount
      reader.Read()
      cmland = reader(0)
      reader.Close()
      ' DELETE removes every row of DB, so the count read afterwards is 0 when it succeeds.
      cmd = New OleDb.OleDbCommand("DELETE * FROM DB", cn1)
      reader = cmd.ExecuteReader
      cmd = New OleDb.OleDbCommand("SELECT count(*) FROM DB", cn1)
      reader = cmd.ExecuteReader
      cmland = reader.FieldCount
      reader.Read()

      cmland = reader(0)
      reader.Close()
      cn1.Close()
      ' The connection is closed before compacting, because CompactDatabase needs the file not to
      ' be held open.
      jetObj = New JRO.JetEngine()
      MdbFilename = Application.StartupPath & "\DrData2E.accdb"
      Try
         If MdbFilename <> "" Then
            jetObj.CompactDatabase("Provider=Microsoft.ACE.OLEDB.12.0;Data Source= '" & MdbFilename & "'" + ";Jet OLEDB:Database Password=<password>",
            "Provider=Microsoft.ACE.OLEDB.12.0;Data Source='" & MdbFilename.Replace(".accdb", "1.accdb") & "';Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=<password>")
            Kill(MdbFilename)
         Else
            MsgBox("Please makesure database file name correct.")
         End If
      Catch
         ' A failure in either the compaction or the deletion of the original lands here and
         ' returns before the rename.
         MsgBox("The DataBase Drdata1E can not open.")
         Exit Sub
      End Try
      ' Runs only when compaction did not fail, so the original file is kept otherwise.
      My.Computer.FileSystem.RenameFile(MdbFilename.Replace(".accdb", "1.accdb"), "DrData2E.accdb")
   End Sub
End Class
