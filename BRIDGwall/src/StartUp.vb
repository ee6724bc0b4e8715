' The program's start: the splash screen, the default path, this computer's ID, the licence and
' the current model version from the model host, then the main window.
Imports System.Globalization

Module StartUp
    Public SerialNum As String
    Public ExpDate As Date
    Public RegStatus As String
    Public Valid As String
    Public FilePath As String
    Public ModelVersion As String

    Public Sub Main()
        Application.EnableVisualStyles()
        SplashScreen.Show()
        Application.DoEvents()
        GetLicense()
        Application.Run(MainForm)
    End Sub

    ''' <summary>
    ''' One request to the model host: GET ModelHost?id=SerialNum answers four lines, Valid,
    ''' RegStatus, ExpDate (yyyy-MM-dd or empty) and ModelVersion. No answer leaves the copy
    ''' unlicensed and ModelVersion empty.
    ''' </summary>
    Public Sub GetLicense()
        FilePath = My.Settings.MyFilePath
        If FilePath = "" Then FilePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        SerialNum = Environment.MachineName
        Valid = "N"
        RegStatus = "Unlicensed"
        ExpDate = Nothing
        ModelVersion = ""
        Try
            Dim Answer() As String = New Net.WebClient().DownloadString(My.Settings.ModelHost & "?id=" & Uri.EscapeDataString(SerialNum)).Split(vbLf)
            Valid = Answer(0).Trim()
            RegStatus = Answer(1).Trim()
            If Answer(2).Trim() <> "" Then ExpDate = Date.ParseExact(Answer(2).Trim(), "yyyy-MM-dd", CultureInfo.InvariantCulture)
            ModelVersion = Answer(3).Trim()
        Catch ex As Exception
        End Try
    End Sub
End Module
