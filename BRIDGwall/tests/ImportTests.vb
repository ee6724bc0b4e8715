''' <summary>
''' Tests importing another workbook's inputs into the loaded model. Each case loads a workbook
''' through the open dialog, queues the import file's path as the next dialog answer and presses
''' cmdImport, then checks named cells, boxes and message boxes. Answers are taken in order, first
''' by the load's dialog and then by the import's, and a queued Nothing cancels the import dialog.
''' Import needs a loaded current model and an answering model host, so the helper starts a local
''' host for each case.
''' </summary>
Public Class ImportTests
    ''' <summary>A loaded workbook with the stand-in model host connected, and the file to import.</summary>
    Private Shared Function Imported(designType As String, import As String, Optional loaded As String = Nothing) As MainForm
        ' The setup runs after GetLicense, so FilePath becomes a fresh folder for whatever the
        ' start downloads from the answering host; a Nothing loaded book makes LoadedForm write a
        ' new workbook.
        Dim form = LoadedForm(designType, Sub() FilePath = NewFolder(), loaded, StartHost(NewFolder()))
        OnUi(Sub()
                 Answers.Enqueue(import)
                 Press(form.cmdImport)
             End Sub)
        Return form
    End Function

    <Fact>
    Public Sub ImportCopiesAnotherWallsInputsAndLeavesItUnchanged()
        Dim import = NewWorkbook("Retaining Wall")
        EditWorkbook(import, "Input", "Friction2", 35, "Backfill1", 19.5, "EarthOverMax", 1.3)
        EditWorkbook(import, "WK5", "RebarSLS1", 77)
        ' These bytes are read after the edits, so the last assertion shows that importing only
        ' read the file and never saved it.
        Dim before = IO.File.ReadAllBytes(import)
        Dim form = Imported("Retaining Wall", import)
        OnUi(Sub()
                 Assert.Equal(35.0, Cell(form, "Input", "Friction2"))
                 Assert.Equal(77.0, Cell(form, "WK5", "RebarSLS1"))
                 Assert.Equal("35", form.tbB41.Text)
                 Assert.Equal("19.5", form.tbB11.Text)
                 Assert.Equal("1.3", form.tbI32a.Text)
                 Assert.Equal("77", form.tbD11.Text)
                 Assert.StartsWith("File Imported - All Tabs Must be Synchronized to Finalize", Messages.Last())
                 Assert.True(form.Enabled)
             End Sub)
        Assert.Equal(before, IO.File.ReadAllBytes(import))
    End Sub

    <Fact>
    Public Sub AbutmentImportCopiesLoadsAndLengths()
        Dim import = NewWorkbook("Abutment")
        EditWorkbook(import, "Input", "SLS", 111, "ULS", 166)
        EditWorkbook(import, "WK2", "LenA", 15, "LenF", 11, "SkewA", 5)
        Dim form = Imported("Abutment", import)
        OnUi(Sub()
                 Assert.Equal("111", form.tbL11.Text)
                 Assert.Equal("166", form.tbL12.Text)
                 Assert.Equal("15", form.tbG1.Text)
                 Assert.Equal("11", form.tbG2.Text)
                 Assert.Equal("5", form.tbG3.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub OlderImportKeepsWhatItLacks()
        Dim loaded = NewWorkbook("Retaining Wall")
        ' The loaded book's own SlidingC2 of 5 shows that a value the older import lacks is kept,
        ' while EarthOverMax ends at 1.25 rather than the imported 2.0.
        EditWorkbook(loaded, "Input", "SlidingC2", 5)
        Dim import = NewWorkbook("Retaining Wall", "1.2.6")
        EditWorkbook(import, "Input", "D9", "OHBDC", "EarthOverMax", 2.0)
        Dim form = Imported("Retaining Wall", import, loaded)
        OnUi(Sub()
                 Assert.Contains("Old Workbook does not include Effective Cohesion at u/s of footing Values", Messages)
                 Assert.Contains("Old Workbook does not include Loads 2 Tab values", Messages)
                 Assert.Equal(5.0, Cell(form, "Input", "SlidingC2"))
                 Assert.Equal(1.25, Cell(form, "Input", "EarthOverMax"))
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportOfAWorkbookLackingARangeSaysSoAndGivesTheFormBack()
        Dim import = NewWorkbook("Retaining Wall")
        Using wb As New ClosedXML.Excel.XLWorkbook(import)
            wb.DefinedNames.Delete("ShearC")
            wb.Save()
        End Using
        Dim form = Imported("Retaining Wall", import)
        OnUi(Sub()
                 ' A failed import must still give the form back enabled, keep FileStatus at
                 ' Loaded and leave the Input sheet protected.
                 Assert.StartsWith("File NOT Imported", Messages.Last())
                 Assert.True(form.Enabled)
                 Assert.Equal("Loaded", form.FileStatus)
                 Assert.True(form.xlBook.Worksheets("Input").ProtectContents)
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportIsRefusedWithoutALoadedModelOrTheModelHostAndCancelImportsNothing()
        Dim unloaded = StartForm(Sub() FilePath = NewFolder(), StartHost(NewFolder()))
        OnUi(Sub()
                 Press(unloaded.cmdImport)
                 Assert.Equal("A Current Version of Model Must be Loaded to Receive Import", Messages.Last())
             End Sub)
        ' LoadedForm's default host is a closed local port, so no connection is made and xlImport
        ' stays Nothing.
        Dim unconnected = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 Press(unconnected.cmdImport)
                 Assert.StartsWith("Connection with modelhost.example NOT Made", Messages.Last())
                 Assert.Null(unconnected.xlImport)
             End Sub)
        ' The Nothing answer presses Cancel in the dialog; because StartForm cleared Messages,
        ' Empty shows that neither the load nor the cancelled import showed any box.
        Dim cancelled = Imported("Retaining Wall", Nothing)
        OnUi(Sub()
                 Assert.Empty(Messages)
                 Assert.Null(cancelled.xlImport)
                 Assert.Equal("Loaded", cancelled.FileStatus)
             End Sub)
    End Sub
End Class
