''' <summary>
''' Tests the start: what the licence step and main window show without a model host, the expiry
''' line, downloading and extracting the example when a host answers, a failed download, and keeping
''' the default folder across starts. Setup actions run after GetLicense and override its results,
''' such as ExpDate or FilePath. The folder case and CloseTests start the program in a child
''' process, since a new start reads settings from disk and closing the window ends the process.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' Shared with the program; the case that writes MyFilePath resets it to empty in Finally so
    ''' later starts fall back to Documents.
    ''' </summary>
    Private ReadOnly Settings As Global.BRIDGwall.My.MySettings = Global.BRIDGwall.My.MySettings.Default

    <Fact>
    Public Sub StartWithoutModelHostIsUnlicensedWithNoModelVersion()
        Dim form = StartForm()
        OnUi(Sub()
                 Assert.Contains("Computer ID: " & Environment.MachineName, form.Label7.Text)
                 Assert.Contains("License Status: Unlicensed", form.Label7.Text)
                 Assert.DoesNotContain("Expiry Date", form.Label7.Text)
                 Assert.Equal(FilePath, form.lbPath.Text)
                 Assert.Equal("", ModelVersion)
                 Assert.True(form.cmdGetLicense.Enabled)
                 Assert.False(form.cmdListLabels.Visible)
                 Assert.False(form.cmdUnzip.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub ExpiryDateShowsOnlyWhileValid()
        Dim valid = StartForm(Sub() ExpDate = Today.AddDays(30))
        OnUi(Sub() Assert.Contains("Expiry Date: " & Today.AddDays(30), valid.Label7.Text))
        Dim expired = StartForm(Sub() ExpDate = Today.AddDays(-1))
        OnUi(Sub() Assert.DoesNotContain("Expiry Date", expired.Label7.Text))
    End Sub

    <Fact>
    Public Sub StartWithModelHostDownloadsTheExampleAndUnzipExtractsIt()
        Dim pathFolder = NewFolder()
        ' Set before StartForm because GetLicense reads MyFilePath into FilePath, the folder the
        ' example is saved to.
        Settings.MyFilePath = pathFolder
        Try
            Dim form = StartForm(host:=StartHost(NewFolder()))
            OnUi(Sub()
                     Assert.Equal("3.0.0", ModelVersion)
                     Assert.Equal("N", Valid)
                     Assert.Contains("License Status: Unlicensed", form.Label7.Text)
                     ' The bar shows as soon as the form does, so the download goes on in the
                     ' background; WaitFor pumps messages until it ends and cmdUnzip appears.
                     Assert.True(form.ProgressBar1.Visible)
                     Assert.True(WaitFor(Function() form.cmdUnzip.Visible))
                     Assert.False(form.ProgressBar1.Visible)
                     Assert.True(form.MyBytes > 0)
                     Dim zip = IO.Path.Combine(pathFolder, "BRIDGwall Example v3.0.0.zip")
                     ' Moving the zip away makes extraction fail, which must keep cmdUnzip visible
                     ' for another try.
                     IO.File.Move(zip, zip & ".away")
                     form.cmdUnzip.PerformClick()
                     Assert.StartsWith("Problem Extracting", Messages.Last())
                     Assert.True(form.cmdUnzip.Visible)
                     IO.File.Move(zip & ".away", zip)
                     form.cmdUnzip.PerformClick()
                     Assert.True(IO.File.Exists(IO.Path.Combine(pathFolder, "BRIDGwall", "Retaining Wall Example.xlsx")))
                     Assert.True(IO.File.Exists(IO.Path.Combine(pathFolder, "BRIDGwall", "Abutment Example.xlsx")))
                     Assert.False(form.cmdUnzip.Visible)
                     Assert.StartsWith("Unzip Complete", Messages.Last())
                 End Sub)
        Finally
            Settings.MyFilePath = ""
        End Try
    End Sub

    <Fact>
    Public Sub FailedDownloadSaysSo()
        Dim form = StartForm(Sub()
                                 ' FilePath names a folder that does not exist, and ModelVersion
                                 ' is set by hand because the closed port leaves it empty; the one
                                 ' box must report the failed download.
                                 FilePath = IO.Path.Combine(NewFolder(), "missing")
                                 ModelVersion = "9.9.9"
                             End Sub)
        OnUi(Sub()
                 Assert.True(WaitFor(Function() Messages.Count > 0))
                 Assert.Equal("BRIDGwall Example v9.9.9 NOT Downloaded", Messages.Single())
                 Assert.False(form.cmdUnzip.Visible)
                 Assert.False(form.ProgressBar1.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub DefaultStoresTheLoadedFolderForTheNextStartAndCancelStoresNothing()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' Cancel on cmdPath's message box must store no folder.
                 Answers.Enqueue(DialogResult.Cancel)
                 form.cmdPath.PerformClick()
                 Assert.Equal("", Settings.MyFilePath)
             End Sub)
        ' A new start reads the setting back from disk: both starts run through Sub Main.
        Dim folder = NewFolder()
        Dim book = NewWorkbook("Retaining Wall")
        StartChild(book, folder)
        ' The first child stores the folder; the second prints its path label, and the NewLine
        ' makes the match cover the whole path.
        Assert.Contains("Path: " & folder & Environment.NewLine, StartChild(book))
    End Sub
End Class

''' <summary>
''' Runs in a child process because closing the window ends it; the child prints Excel's UserControl
''' after the form is disposed, which must read False.
''' </summary>
Public Class CloseTests
    <Fact>
    Public Sub ClosingTheWindowLetsExcelGoAndEndsTheProgram()
        Dim output = StartChild(NewWorkbook("Retaining Wall"))
        Assert.Contains("Window: BRIDGwall v3.0.0.1 / Northwind Structural Software Inc.", output)
        Assert.Contains("License Status: Unlicensed", output)
        Assert.Contains("Excel UserControl: False", output)
    End Sub
End Class
