' Runs the tests' form work on one UI thread, answers the program's modal dialogs (message boxes
' and the open-file dialog) from the test, and makes model workbooks with the stand-in's code.
Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Harness
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartUi()
    ''' <summary>Texts of the message boxes shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Answers in order: a DialogResult for a message box, a path (or Nothing for Cancel) for a file dialog.</summary>
    Public ReadOnly Answers As New Queue(Of Object)

    Private Function StartUi() As Thread
        Dim t As New Thread(
            Sub()
                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 40}
                AddHandler timer.Tick, AddressOf AnswerDialogs
                timer.Start()
                For Each action In Work.GetConsumingEnumerable()
                    action()
                Next
            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>Runs the action on the UI thread and waits for it.</summary>
    Public Sub OnUi(action As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            If Not done.Wait(TimeSpan.FromSeconds(120)) Then Throw New TimeoutException("UI action did not finish")
        End Using
        If failure IsNot Nothing Then Throw New Exception("UI action failed", failure)
    End Sub

    ''' <summary>Pumps the UI thread's messages until the condition holds (on the UI thread).</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        While Date.Now < deadline
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        End While
        Return False
    End Function

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            Dim kind = f.GetType().Name
            If Not f.Visible Then Continue For
            If kind = "MessageBoxForm" Then
                Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                f.DialogResult = If(Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is DialogResult, CType(Answers.Dequeue(), DialogResult), DialogResult.OK)
            ElseIf kind = "DialogForm" Then
                ' A file dialog: type the answer's path and press Open, or press Cancel.
                Dim dialog = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Dim path = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
                Dim Part = Function(name As String) dialog.GetType().BaseType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                If path Is Nothing Then
                    CType(Part("cancelButton"), Button).PerformClick()
                Else
                    CType(Part("fileNameComboBox"), ComboBox).Text = CStr(path)
                    CType(Part("openSaveButton"), Button).PerformClick()
                End If
            End If
        Next
    End Sub

    ''' <summary>The program started through its Sub Main in a child process (Child.vb); returns what it printed.</summary>
    Public Function StartChild(ParamArray args As String()) As String
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BRIDGwall.Tests.exe")
        Dim start As New Diagnostics.ProcessStartInfo("mono", """" & exe & """ """ & String.Join(""" """, args) & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using child = Diagnostics.Process.Start(start)
            Dim output = child.StandardOutput.ReadToEnd()
            Assert.True(child.WaitForExit(60000))
            Assert.Equal(0, child.ExitCode)
            Return output
        End Using
    End Function

    ''' <summary>A new folder for one test.</summary>
    Public Function NewFolder() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "bw-" & IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(path)
        Return path
    End Function

    ''' <summary>A model workbook written by the stand-in's code.</summary>
    Public Function NewWorkbook(designType As String, Optional version As String = ModelHost.ModelWorkbook.CurrentVersion) As String
        Dim path = IO.Path.Combine(NewFolder(), designType & " Example.xlsx")
        ModelHost.ModelWorkbook.Write(path, designType, version)
        Return path
    End Function

    ''' <summary>
    ''' Starts the program's main window the way Sub Main does: the licence step, then the form.
    ''' The setup runs between them; tests point the model host at a closed local port.
    ''' </summary>
    Public Function StartForm(Optional setup As Action = Nothing, Optional host As String = "http://127.0.0.1:9/") As MainForm
        Dim form As MainForm = Nothing
        Messages.Clear()
        Answers.Clear()
        Global.BRIDGwall.My.MySettings.Default("ModelHost") = host
        OnUi(Sub()
                 GetLicense()
                 If setup IsNot Nothing Then setup()
                 form = New MainForm()
                 form.Show()
             End Sub)
        Return form
    End Function

    ''' <summary>The started form with a workbook loaded through cmdLoad and the open dialog.</summary>
    Public Function LoadedForm(designType As String, Optional setup As Action = Nothing, Optional book As String = Nothing,
                               Optional host As String = "http://127.0.0.1:9/") As MainForm
        Dim form = StartForm(setup, host)
        Answers.Enqueue(If(book, NewWorkbook(designType)))
        OnUi(Sub() form.cmdLoad.PerformClick())
        Return form
    End Function

    ''' <summary>Raises a control's event the way Windows Forms does, through its protected On... method.</summary>
    Public Sub Raise(control As Control, method As String, args As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(control, {args})
    End Sub

    ''' <summary>Leaves a tab of the tab control, as a user moving into that tab's boxes does.</summary>
    Public Sub LeaveTab(form As MainForm, index As Integer)
        form.SSTab1.SelectedIndex = index
        Raise(form.SSTab1, "OnLostFocus", EventArgs.Empty)
    End Sub

    ''' <summary>Shows the tab that holds the button, then clicks it, as a user does.</summary>
    Public Sub Press(button As Button)
        Dim page As Control = button
        While Not TypeOf page Is TabPage
            page = page.Parent
        End While
        CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
        button.PerformClick()
    End Sub

    ''' <summary>Marks every tab for update, then synchronizes the first count tabs in order.</summary>
    Public Sub SyncThrough(form As MainForm, count As Integer)
        LeaveTab(form, 0)
        Dim buttons = {form.cmdSyncP, form.cmdSyncL1, form.cmdSyncL2, form.cmdSyncL3, form.cmdSyncG, form.cmdSyncD}
        For i = 0 To count - 1
            Press(buttons(i))
        Next
    End Sub

    ''' <summary>A named cell's value in the loaded workbook.</summary>
    Public Function Cell(form As MainForm, sheet As String, name As String) As Object
        Return form.xlBook.Worksheets(sheet).Range(name).Value
    End Function

    ''' <summary>Changes named cells of a written workbook, as an engineer's edits in Excel would.</summary>
    Public Sub EditWorkbook(path As String, sheet As String, ParamArray cells As Object())
        Using wb As New ClosedXML.Excel.XLWorkbook(path)
            For i = 0 To cells.Length - 1 Step 2
                wb.Worksheet(sheet).Range(CStr(cells(i))).FirstCell().Value = ClosedXML.Excel.XLCellValue.FromObject(cells(i + 1))
            Next
            wb.Save()
        End Using
    End Sub

    ''' <summary>What the program wrote to standard output while the action ran.</summary>
    Public Function Printed(action As Action) As String
        Dim out As New IO.StringWriter, original = Console.Out
        Console.SetOut(out)
        Try
            action()
        Finally
            Console.SetOut(original)
        End Try
        Return out.ToString()
    End Function

    ''' <summary>Starts the stand-in model host on a free local port, serving the folder.</summary>
    Public Function StartHost(folder As String) As String
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        ModelHost.Server.Serve(folder, port)
        Return "http://127.0.0.1:" & port & "/"
    End Function
End Module
