' A partial Windows form that opens a user-chosen .xlsx workbook in a new Excel instance and
' downloads the example zip for the current model version. cmdLoad_Click keeps the Excel
' application and workbook in public fields, reads the design type from the Input sheet and then
' runs LoadGeometry. GetExample runs the download on a BackgroundWorker whose handlers share
' MyBytes. Download_Completed relies on that count to decide whether the zip is kept and the Unzip
' button shown.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Environment
Imports Microsoft.Win32
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label184 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents tbB81 As System.Windows.Forms.TextBox
    Friend WithEvents Label135 As System.Windows.Forms.Label

    Public FileStatus As String
    ''' <summary>
    ''' True only while cmdLoad_Click opens a workbook and runs LoadGeometry.
    ''' </summary>
    Public Loading As Boolean
    Public Starting As Short
    Public MainLocation As Point

    ''' <summary>
    ''' Each successful load in cmdLoad_Click assigns a new Excel instance to xlApp and the opened
    ''' workbook to xlBook.
    ''' </summary>
    Public xlApp As Excel.Application
    Public xlBook As Excel.Workbook
    Public xlImport As Excel.Workbook
    Public ws As Excel.Worksheet
    Public wi As Excel.Worksheet
    Public wimp As Excel.Worksheet
    Public wk2 As Excel.Worksheet
    Public MyImport As String
    Public MyFile As String
    Public PrintComb As String
    Public EnterTime As Double
    Public DesignType As String
    Public DesignCode As String

    Public UseFormat As String
    Public Pause As Boolean
    Public ErrMsg As String

    Private _backgroundworker1 As System.ComponentModel.BackgroundWorker

    ' Set by Dimensions_KeyDown for a key that is not part of a number; Dimensions_KeyPress swallows it.
    Private nonNumberEntered As Boolean

    ''' <summary>
    ''' The dialog starts in the folder shown in lbPath and lists only .xlsx files; cancelling exits
    ''' before any field changes.
    ''' </summary>
    Private Sub cmdLoad_Click(sender As Object, e As EventArgs) Handles cmdLoad.Click
        CommonDialog1Open.InitialDirectory = lbPath.Text
        CommonDialog1Open.Filter = "Excel Files (*.xlsx)|*.xlsx"
        If Not (CommonDialog1Open.ShowDialog = System.Windows.Forms.DialogResult.OK) Then Exit Sub
        MyFile = CommonDialog1Open.FileName

        Loading = True
        Cursor.Current = Cursors.WaitCursor
        xlApp = New Excel.Application
        xlBook = xlApp.Workbooks.Open(MyFile)
        xlBook.Windows(1).Visible = True
        lbFilename.Text = IO.Path.GetFileName(MyFile)
        lbPath.Text = IO.Path.GetDirectoryName(MyFile)
        ' Reads the cell seven rows below the named range Project on the Input sheet, so Project
        ' at B3 gives the value in B10.
        DesignType = xlBook.Worksheets("Input").Range("Project").Offset(7, 0).Value
        LoadGeometry()
        Loading = False
    End Sub

    ''' <summary>
    ''' Once the model version is known, downloads its example zip into the path folder with the
    ''' File tab's progress bar; the Unzip button shows when the zip is there.
    ''' </summary>
    Private Sub GetExample()
        ' Nothing happens until a model version is known, and an existing zip is not downloaded
        ' again.
        If ModelVersion = vbNullString Then Exit Sub
        If IO.File.Exists(ExampleZip()) Then
            cmdUnzip.Visible = True
            Exit Sub
        End If
        ProgressBar1.Visible = True
        lbProgress.Visible = True
        ' Reset because Download_Completed treats a zero byte count as a failed download.
        MyBytes = 0
        ' ReportProgress needs WorkerReportsProgress set to True, or it throws
        ' InvalidOperationException.
        _backgroundworker1 = New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}
        AddHandler _backgroundworker1.DoWork, AddressOf Download_DoWork
        AddHandler _backgroundworker1.ProgressChanged, AddressOf Download_ProgressChanged
        AddHandler _backgroundworker1.RunWorkerCompleted, AddressOf Download_Completed
        _backgroundworker1.RunWorkerAsync()
    End Sub

    ''' <summary>The example zip for ModelVersion in the path folder, the file cmdUnzip extracts.</summary>
    Private Function ExampleZip() As String
        Return FilePath & "\" & "BRIDGwall Example v" & ModelVersion & ".zip"
    End Function

    ''' <summary>
    ''' Runs on the worker thread and requests the same file name that ExampleZip builds, under the
    ''' ModelHost setting. It copies the response to the zip in 8 KB chunks until Read returns 0.
    ''' </summary>
    Private Sub Download_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim Buffer(8191) As Byte, n As Integer
        Using Response = Net.WebRequest.Create(My.Settings.ModelHost & "BRIDGwall Example v" & ModelVersion & ".zip").GetResponse(),
              Source = Response.GetResponseStream(),
              Target = IO.File.Create(ExampleZip())
            Do
                n = Source.Read(Buffer, 0, Buffer.Length)
                If n = 0 Then Exit Do
                Target.Write(Buffer, 0, n)
                MyBytes = MyBytes + n
                ' Progress is reported only when the server gives a length; for example, 4096 of
                ' 8192 bytes reports 50.
                If Response.ContentLength > 0 Then _backgroundworker1.ReportProgress(CInt(100 * MyBytes / Response.ContentLength))
            Loop
        End Using
    End Sub

    Private Sub Download_ProgressChanged(sender As Object, e As ProgressChangedEventArgs)
        ' Caps the value at 100, which keeps it in range for a bar whose Maximum is 100.
        ProgressBar1.Value = Math.Min(e.ProgressPercentage, 100)
    End Sub

    Private Sub Download_Completed(sender As Object, e As RunWorkerCompletedEventArgs)
        ProgressBar1.Visible = False
        lbProgress.Visible = False
        ' The download is kept only with no error and at least one byte. Otherwise the partial
        ' file is deleted, any failure to delete is ignored, and a warning is shown.
        If e.Error Is Nothing And MyBytes > 0 Then
            cmdUnzip.Visible = True
        Else
            Try
                IO.File.Delete(ExampleZip())
            Catch ex As Exception
            End Try
            MsgBox("BRIDGwall Example v" & ModelVersion & " NOT Downloaded", MsgBoxStyle.Exclamation, "BRIDGwall")
        End If
    End Sub
End Class
