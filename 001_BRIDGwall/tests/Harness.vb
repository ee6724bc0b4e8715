' Runs the tests' form work on one UI thread, answers the program's modal dialogs (message boxes
' and the open-file dialog) from the test, and makes model workbooks with the stand-in's code.
Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports Excel = Microsoft.Office.Interop.Excel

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

    ''' <summary>Starts the program's main window the way Sub Main does, after the licence step.</summary>
    Public Function StartForm() As MainForm
        Dim form As MainForm = Nothing
        OnUi(Sub()
                 GetLicense()
                 form = New MainForm()
                 form.Show()
             End Sub)
        Return form
    End Function
End Module
