Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one thread, as the program does, and answers the message boxes
''' and dialogs that they open: each takes the next answer queued in Answers ("Yes", "No", "OK"
''' for a message box or a print dialog, a path or "Cancel" for a file dialog); a message box
''' with none is cancelled.
''' </summary>
Public Module Ui
    Public ReadOnly Answers As New Queue(Of String)
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread
    Private Answerer As Windows.Forms.Timer
    Private Failure As Exception

    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>The main window, as My.Forms makes it.</summary>
    Public Function Main() As CP03UReader.frmMain
        Return CP03UReader.My.MyProject.Forms.frmMain
    End Function

    ''' <summary>Start on the main window, answering that the interval is right.</summary>
    Public Sub StartLinkMode()
        If Not Main.Visible Then Main.Show()
        Answers.Enqueue("Yes")
        Main.btnStart.PerformClick()
    End Sub

    Public Sub Run(ByVal action As Action)
        SyncLock Work
            If UiThread Is Nothing Then
                UiThread = New Thread(Sub()
                                          For Each item As Action In Work.GetConsumingEnumerable()
                                              item()
                                          Next
                                      End Sub)
                UiThread.IsBackground = True
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.Start()
            End If
        End SyncLock
        Failure = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             If Answerer Is Nothing Then
                                 AddHandler Application.ThreadException, Sub(sender, e) Failure = If(Failure, e.Exception)
                                 Answerer = New Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler Answerer.Tick, AddressOf Answer
                                 Answerer.Start()
                             End If
                             action()
                         Catch ex As Exception
                             Failure = ex
                         Finally
                             For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                                 form.Close()
                             Next
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>Lets the forms run until the condition holds; fails after the given seconds.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > limit Then Throw New TimeoutException("The program did not get there in time.")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>A fresh start: no files that tests write, Humidity.ini with these lines, and table DB holding the given rows.</summary>
    Public Sub NewStart(ByVal ini As String(), ParamArray rows As Object()())
        Environment.CurrentDirectory = Folder
        Answers.Clear()
        Messages.Clear()
        For Each written As String In Directory.GetFiles(Folder, "*.rec").Concat(Directory.GetFiles(Folder, "*.CSV")).Concat({Path.Combine(Folder, "Humidity.ini")})
            File.Delete(written)
        Next
        If ini IsNot Nothing Then File.WriteAllLines(Path.Combine(Folder, "Humidity.ini"), ini)
        Dim data As New DataSet("DrData1E")
        Dim table As DataTable = data.Tables.Add("DB")
        table.Columns.Add("Humi", GetType(Double))
        table.Columns.Add("Temp", GetType(Double))
        table.Columns.Add("aTime", GetType(Date))
        table.Columns.Add("aDate", GetType(String))
        For Each row As Object() In rows
            table.Rows.Add(row)
        Next
        data.WriteXml(Path.Combine(Folder, "DrData1E.accdb"), XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>Runs xdotool with these arguments and gives what it prints.</summary>
    Public Function Xdotool(ByVal arguments As String) As String
        Dim run As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using xdo As Process = Process.Start(run)
            Dim output As String = xdo.StandardOutput.ReadToEnd()
            xdo.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>Moves the pointer to a point of the control and clicks there if asked, as the user would.</summary>
    Public Sub Pointer(ByVal control As Control, ByVal x As Integer, ByVal y As Integer, Optional ByVal click As Boolean = False)
        Xdotool("mousemove --window " & control.Handle.ToInt64() & " -- " & x & " " & y & If(click, " click 1", ""))
    End Sub

    Public Function Table(ByVal fileName As String) As DataTable
        Dim data As New DataSet
        data.ReadXml(Path.Combine(Folder, fileName), XmlReadMode.ReadSchema)
        Return data.Tables("DB")
    End Function

    Private Function Field(ByVal owner As Object, ByVal name As String) As Object
        Dim type As Type = owner.GetType()
        Do Until type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not form.Visible Then Continue For
            Select Case form.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(CStr(Field(form, "msgbox_text")))
                    form.DialogResult = If(Answers.Count = 0, DialogResult.Cancel, CType([Enum].Parse(GetType(DialogResult), Answers.Dequeue()), DialogResult))
                Case "DialogForm"
                    ' Clicked after this tick, so that a dialog it opens is answered too.
                    Dim dialog As Object = Field(form, "owner")
                    Dim button As Button
                    Dim answer As String = Answers.Dequeue()
                    If TypeOf dialog Is FileDialog AndAlso answer <> "Cancel" Then
                        CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = answer
                        button = CType(Field(dialog, "openSaveButton"), Button)
                    Else
                        button = CType(If(answer = "OK", form.AcceptButton, form.CancelButton), Button)
                    End If
                    form.BeginInvoke(New Action(AddressOf button.PerformClick))
                Case "PrintPreviewDialog"
                    ' Closed once it has drawn its pages.
                    Dim pages As Array = CType(Field(CType(form, PrintPreviewDialog).PrintPreviewControl, "page_infos"), Array)
                    If pages Is Nothing Then Continue For
                    Messages.Add("Preview of " & pages.Length & " page")
                    form.Close()
            End Select
        Next
    End Sub
End Module
