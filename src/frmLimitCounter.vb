Imports System.IO
Public Class frmLimitCounter
    Dim dcFL As DataColumn
    ''' <summary>
    ''' Backs the result grid and the CSV export: each row is one closed exceedance period holding
    ''' its start, its end and its share of the chosen span as text.
    ''' </summary>
    Dim dtFL As New DataTable("DataRA1")
    Dim dcFL1 As DataColumn
    Dim dtFLdata As New DataTable("DataRAM2")
    ''' <summary>
    ''' Gets its three columns in Load, but only its row count is read in this class; the grid and
    ''' export use dtFLdata.
    ''' </summary>
    Dim dtLimitCounter As New DataTable("DataRAM3")
    Dim dc2 As DataColumn


    ''' <summary>
    ''' Fills both time pickers from frmMain.dtDispBuf's aTime column, defaults them to the first
    ''' and last sample, selects humidity mode, and binds an empty dtFLdata to the grid.
    ''' </summary>
    Private Sub frmLimitCounter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iFL As Long
        Dim i As Long
        Dim iDspBuf As Long

        ' FLCounter
        dc2 = New DataColumn()
        With dc2
            .DataType = GetType(System.DateTime)
            .ColumnName = "Start Time"
        End With
        dtLimitCounter.Columns.Add(dc2)
        dtLimitCounter.Columns.Add(New DataColumn("End Time"))

        dc2 = New DataColumn
        With dc2
            .DataType = GetType(System.DateTime)
            .ColumnName = "Total Time"
        End With
        dtLimitCounter.Columns.Add(dc2)
        iFL = dtLimitCounter.Rows.Count
        iDspBuf = frmMain.dtDispBuf.Rows.Count

        ' user ListBox UI choose the start and end time then add counter value . 

        If iDspBuf = 0 Then
            MsgBox("No file found, Please open a file for counter.")
            Return

        ElseIf iDspBuf < 1000 Then
            For i = 0 To iDspBuf - 1
                cmbStartTime.Items.Add(frmMain.dtDispBuf.Rows(i).Item("aTime").ToString)
                cmbEndTime.Items.Add(frmMain.dtDispBuf.Rows(i).Item("aTime").ToString)
            Next
        Else
            ' maximum 1000 values
            i = 0

            ' The first and last timestamps are added before sampling, so the real ends of the
            ' data are always selectable.
            cmbStartTime.Items.Add(frmMain.dtDispBuf.Rows(0).Item("aTime").ToString)
            cmbEndTime.Items.Add(frmMain.dtDispBuf.Rows(iDspBuf - 1).Item("aTime").ToString)
            While i < iDspBuf
                cmbStartTime.Items.Add(frmMain.dtDispBuf.Rows(i).Item("aTime").ToString)
                cmbEndTime.Items.Add(frmMain.dtDispBuf.Rows(i).Item("aTime").ToString)
                i += iDspBuf / 1000
            End While

        End If
        cmbStartTime.Text = frmMain.dtDispBuf.Rows(0).Item("aTime").ToString
        cmbEndTime.Text = frmMain.dtDispBuf.Rows(iDspBuf - 1).Item("aTime").ToString


        OptHumi.Checked = True
        ' Timer1 closes this form once LimitCounter turns False again, so setting it here keeps
        ' the form open.
        LimitCounter = True

        ' FLCounter
        dcFL1 = New DataColumn()
        With dcFL1
            .DataType = GetType(System.DateTime)
            .ColumnName = "Start Time"
        End With

        ' Start Time is typed DateTime, while End Time and Percentage hold text. The grid and the
        ' export both read these column names.
        dtFLdata.Columns.Add(dcFL1)
        dtFLdata.Columns.Add(New DataColumn("End Time"))

        dcFL1 = New DataColumn
        With dcFL1
            .DataType = GetType(System.String)
            .ColumnName = "Percentage"
        End With
        dtFLdata.Columns.Add(dcFL1)

        iFL = dtFLdata.Columns.Count
        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.DataSource = dtFLdata

        With DataGridView1.Columns(0)
            .Width = 160
        End With
        With DataGridView1.Columns(1)
            .Width = 160
        End With
    End Sub

    ' ----------------------------------------------------- add limit start/end 

    Private Sub cmdGO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGO.Click
        Dim aTime1 As String
        Dim aTime2 As Date
        Dim AnyPeriod As Boolean
        Dim CheckLock As Boolean
        Dim AlarmCountOA As Double
        Dim ExceedTimeOA As Double
        Dim ExceedTime As Double
        Dim FirstExceedOA As Double
        Dim FirstExceed2 As Date
        Dim FinishExceed As Date

        ' Alarm Limit checking
        Dim i As Long
        Dim LimitValue As Single
        Dim TotalTime As Double
        Dim rText As String
        Dim rPercent As Double

        dtFLdata.Rows.Clear()               ' clear table 
        ' Counter type: Temp or RH%

        If Val(txtValue.Text) = 0 Then
            MsgBox("Value incorrect.")
            txtValue.Focus()
            Exit Sub
        End If
        ' Normalises the box to its numeric value, so later Val calls read the same number.
        txtValue.Text = Val(txtValue.Text)

        If IsDate(cmbStartTime.Text) = False Or IsDate(cmbEndTime.Text) = False Then
            MsgBox("The time value incorrect.")
            Exit Sub
        End If

        ' The span is measured in days as an OLE Automation date difference. For example, 10:00 to
        ' 16:00 on one day gives 0.25. Every percentage below is divided by this value.
        TotalTime = CDate(cmbEndTime.Text).ToOADate - CDate(cmbStartTime.Text).ToOADate
        lblTotalTime.Text = DateTime2String(TotalTime)

        ' --------------------------------          temp 
        Dim ending As Long
        ' ---------------------------------           Set total exceed time

        ending = frmMain.dtDispBuf.Rows.Count

        ' ------------------------------------------------------------------------------
        ' User counter type check
        ' ------------------------------------------------------------------------------

        If OptHumi.Checked = True Then

            ' The loop is a two-state scan driven by AnyPeriod. The first in-span row at or above
            ' the limit opens a period. The next in-span row below it closes the period, and the
            ' closing row's time is taken as the end. Rows outside the span are ignored. For
            ' example, with a limit of 60 and a span of 0.25 days, readings of 55 at 10:00, 62 at
            ' 11:00, 65 at 12:00 and 58 at 13:00 open at 11:00 and close at 13:00. That adds
            ' 0.08333 days, or 33.33333%.
            For i = 0 To ending - 1
                Debug.Print(frmMain.dtDispBuf.Rows(i)("Humi"))
                If AnyPeriod = False And CDate(cmbStartTime.Text) <= frmMain.dtDispBuf.Rows(i)("aTime") And frmMain.dtDispBuf.Rows(i)("aTime") <= CDate(cmbEndTime.Text) And (frmMain.dtDispBuf.Rows(i)("Humi") >= Val(txtValue.Text)) Then
                    AnyPeriod = True
                    CheckLock = True
                    aTime1 = frmMain.dtDispBuf.Rows(i)("aTime")
                    FirstExceedOA = CDate(aTime1).ToOADate
                    FirstExceed2 = frmMain.dtDispBuf.Rows(i)("aTime")
                End If

                ' The two tests use >= and <, so they can never both fire on the same row. A
                ' period opened on a row stays open at least until a later row.
                If AnyPeriod = True And CDate(cmbStartTime.Text) <= frmMain.dtDispBuf.Rows(i)("aTime") And frmMain.dtDispBuf.Rows(i)("aTime") <= CDate(cmbEndTime.Text) And (frmMain.dtDispBuf.Rows(i)("Humi") < Val(txtValue.Text)) Then
                    AnyPeriod = False

                    aTime1 = frmMain.dtDispBuf.Rows(i)("aTime")
                    aTime2 = CDate(aTime1)
                    AlarmCountOA = aTime2.ToOADate
                    ExceedTime = ExceedTime + AlarmCountOA - FirstExceedOA
                    ExceedTimeOA = ExceedTime / TotalTime * 100
                    lblPercent.Text = Format(ExceedTimeOA, "0.00000") + "%"
                    FinishExceed = frmMain.dtDispBuf.Rows(i)("aTime")
                    ' Each grid row's percentage covers only that period, while ExceedTime
                    ' accumulates across all periods.
                    rPercent = ((AlarmCountOA - FirstExceedOA) / TotalTime) * 100
                    '---------------------------------  add row data for limit counter
                    rText = Format((rPercent), "0.00000") + "%"
                    dtFLdata.Rows.Add(FirstExceed2, FinishExceed, rText)
                End If
                '----------------------------------
            Next i

            ' A period still open after the last row is closed at the end of the span. It adds to
            ' the total but gets no grid row.
            If AnyPeriod Then
                aTime1 = cmbEndTime.Text
                aTime2 = CDate(aTime1)
                AlarmCountOA = aTime2.ToOADate
                ExceedTime = ExceedTime + AlarmCountOA - FirstExceedOA
            End If
            ' A zero total shows a fixed 0.00% and skips the duration conversion.
            If ExceedTime = 0 Then
                lblPercent.Text = "0.00%"
                lblExceed.Text = 0
            Else
                ExceedTimeOA = ExceedTime / TotalTime * 100
                lblPercent.Text = Format(ExceedTimeOA, "0.00000") + "%"
                lblExceed.Text = DateTime2String(ExceedTime)
            End If

        End If


        ''''''''''''''''''''''''''''''''''''''''' Temp limit calc
        If OptTemp.Checked = True Then

            ' This repeats the humidity scan against the Temp column, with the same open and close
            ' rules and the same end-of-span handling.
            For i = 0 To ending - 1
                Debug.Print(frmMain.dtDispBuf.Rows(i)("Temp"))
                ' The Temp column is compared in Celsius, so a limit typed while TempType is not
                ' "C" is converted first. For example, 77 becomes 25.
                If TempType <> "C" Then        ' degree F
                    LimitValue = (Val(txtValue.Text) - 32) * 5 / 9
                Else
                    LimitValue = Val(txtValue.Text)
                End If

                If AnyPeriod = False And CDate(cmbStartTime.Text) <= frmMain.dtDispBuf.Rows(i)("aTime") And frmMain.dtDispBuf.Rows(i)("aTime") <= CDate(cmbEndTime.Text) And (frmMain.dtDispBuf.Rows(i)("Temp") >= LimitValue) Then
                    AnyPeriod = True
                    CheckLock = True
                    aTime1 = frmMain.dtDispBuf.Rows(i)("aTime")

                    FirstExceedOA = CDate(aTime1).ToOADate
                    Debug.Print(frmMain.dtDispBuf.Rows(i)("aTime"))
                    FirstExceed2 = frmMain.dtDispBuf.Rows(i)("aTime")

                End If
                If AnyPeriod = True And CDate(cmbStartTime.Text) <= frmMain.dtDispBuf.Rows(i)("aTime") And frmMain.dtDispBuf.Rows(i)("aTime") <= CDate(cmbEndTime.Text) And (frmMain.dtDispBuf.Rows(i)("Temp") < LimitValue) Then
                    AnyPeriod = False
                    Debug.Print(frmMain.dtDispBuf.Rows(i)("aTime"))
                    aTime1 = frmMain.dtDispBuf.Rows(i)("aTime")
                    aTime2 = CDate(aTime1)
                    AlarmCountOA = aTime2.ToOADate
                    ExceedTime = ExceedTime + AlarmCountOA - FirstExceedOA
                    ExceedTimeOA = ExceedTime / TotalTime * 100
                    lblPercent.Text = Format(ExceedTimeOA, "0.00000") + "%"
                    FinishExceed = frmMain.dtDispBuf.Rows(i)("aTime")
                    rPercent = ((AlarmCountOA - FirstExceedOA) / TotalTime) * 100
                    rText = Format((rPercent), "0.00000") + "%"

                    dtFLdata.Rows.Add(FirstExceed2, FinishExceed, rText)
                End If
            Next i
            If AnyPeriod Then
                aTime1 = cmbEndTime.Text
                aTime2 = CDate(aTime1)
                AlarmCountOA = aTime2.ToOADate
                ExceedTime = ExceedTime + AlarmCountOA - FirstExceedOA
            End If

            If ExceedTime = 0 Then
                lblPercent.Text = "0.00%"
                lblExceed.Text = 0
            Else
                ExceedTimeOA = ExceedTime / TotalTime * 100
                lblPercent.Text = Format(ExceedTimeOA, "0.00000") + "%"
                lblExceed.Text = DateTime2String(ExceedTime)
            End If
        End If
        ' Mono's grid misses rows added to the table it is bound to, so it shows a copy.
        DataGridView1.DataSource = dtFLdata.Copy()
        ' Assigning a new DataSource rebuilds the grid's columns, so the widths set in Load must
        ' be applied again.
        DataGridView1.Columns(0).Width = 160
        DataGridView1.Columns(1).Width = 160

    End Sub

    ''' <summary>
    ''' Keeps the unit label in line with the selected mode and with frmMain's C/F symbol. It also
    ''' closes the form once another part of the program sets LimitCounter to False.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If OptHumi.Checked = True Then
            Label12.Text = "%RH"
        End If
        If OptTemp.Checked = True Then
            Label12.Text = frmMain.lblT10.Text                ' show symbol C/F
        End If
        If LimitCounter = False Then
            Me.Close()  ' Unload setLimit
        End If

    End Sub

    Private Sub Dg1Format()

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Shows frmMain's current temperature unit beside the limit box when temperature mode is
    ''' chosen.
    ''' </summary>
    Private Sub OptTemp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptTemp.CheckedChanged
        If OptTemp.Checked = True Then
            Label12.Text = frmMain.lblT10.Text              ' show symbol C/F
        End If
    End Sub

    Private Sub OptHumi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptHumi.CheckedChanged
        If OptHumi.Checked = True Then
            Label12.Text = "%Rh"
        End If
    End Sub

    ''' <summary>
    ''' Writes dtFLdata to a comma-separated file. It writes a title line and a header line, then
    ''' one line per period in grid order, flushing after each line.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim iTxt As Integer
        Dim sFile As String
        Dim myFile As FileInfo
        Dim mySR As StreamWriter
        Dim sfd1 As New SaveFileDialog()
        sfd1.Filter = "Excel File|*.CSV"
        sfd1.Title = "Save to Excel .CSV File"
        ' The suggested name is the current time, so repeated saves do not collide by default.
        sfd1.FileName = Format(Now(), "yyMMddHHmmss")
        If sfd1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If sfd1.FileName <> "" Then
            sFile = sfd1.FileName
            myFile = New FileInfo(sFile)
            ' CreateText creates the file, or overwrites one that already exists, before anything
            ' is written.
            mySR = myFile.CreateText
            If My.Computer.FileSystem.FileExists(sFile) Then
                mySR.WriteLine("Floor Life Counte ")
                mySR.WriteLine("Stare Time,End Time,Percentage(%)")
                mySR.Flush()
            End If
            ' ---------------------------------------- limit counter txt
            If My.Computer.FileSystem.FileExists(sFile) Then
                For iTxt = 0 To dtFLdata.Rows.Count - 1
                    ' sFile is reused here to hold each output line once the path is no longer
                    ' needed. The three fields are joined with commas in the column order of the
                    ' header.
                    sFile = dtFLdata.Rows(iTxt).Item("Start Time") + "," + dtFLdata.Rows(iTxt).Item("End Time") _
                        + "," + dtFLdata.Rows(iTxt).Item("Percentage")
                    mySR.WriteLine(sFile)
                    mySR.Flush()
                Next
                mySR.Close()
            End If
        End If
    End Sub

End Class
