Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs the program's forms on one thread, as the program does, and answers the message boxes
''' and file dialogs that they open: each takes the next answer queued in Answers ("Yes", "No",
''' "OK" for a message box, a path for a file dialog); a message box with none is cancelled.
''' </summary>
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui
    Public ReadOnly Answers As New Queue(Of String)
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread
    Private Answerer As Windows.Forms.Timer

    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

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
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             If Answerer Is Nothing Then
                                 AddHandler Application.ThreadException, Sub(sender, e) failure = If(failure, e.Exception)
                                 Answerer = New Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler Answerer.Tick, AddressOf Answer
                                 Answerer.Start()
                             End If
                             action()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                                 form.Close()
                             Next
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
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
                    CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = Answers.Dequeue()
                    Dim save As Button = CType(Field(dialog, "openSaveButton"), Button)
                    form.BeginInvoke(New Action(AddressOf save.PerformClick))
            End Select
        Next
    End Sub
End Module
