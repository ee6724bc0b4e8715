' The program started through its Sub Main in a child process, for the tests of closing its window,
' since closing ends the process, and of what a new start reads back: it opens the workbook named by
' the first argument, stores the folder named by a second one with Default, then closes the window,
' answering any message box on the way with OK.
Friend Module Child
    Public Sub Main(args As String())
        Dim Excel As Microsoft.Office.Interop.Excel.Application = Nothing
        Global.BRIDGwall.My.MySettings.Default("ModelHost") = "http://127.0.0.1:9/"
        AddHandler Application.Idle,
            Sub()
                Dim form = Application.OpenForms.OfType(Of MainForm)().FirstOrDefault()
                If form Is Nothing OrElse Excel IsNot Nothing Then Return
                Excel = New Microsoft.Office.Interop.Excel.Application
                form.xlApp = Excel
                form.xlBook = Excel.Workbooks.Open(args(0))
                Console.WriteLine("Window: " & form.Text & " / " & form.Label7.Text.Replace(vbCr, " / ") & " / Path: " & form.lbPath.Text)
                If args.Length > 1 Then
                    form.lbPath.Text = args(1)
                    form.SSTab1.SelectedTab = form.FileTab
                    form.cmdPath.PerformClick()
                End If
                AddHandler form.Disposed, Sub() Console.WriteLine("Excel UserControl: " & Excel.UserControl)
                form.Close()
            End Sub
        Dim answer As New Timer With {.Interval = 50}
        AddHandler answer.Tick,
            Sub()
                For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    box.DialogResult = DialogResult.OK
                Next
            End Sub
        answer.Start()
        StartUp.Main()
    End Sub
End Module
