Imports Microsoft.Office.Interop.Excel

Public Class SyncTests
    <Fact>
    Public Sub PropertiesWritesInputAndMovesToLoads1()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' Leaving the Properties tab marks it and the later tabs for update, which
                 ' enables cmdSyncP.
                 LeaveTab(form, 1)
                 form.tbB41.Text = "32"
                 Press(form.cmdSyncP)
                 Assert.Equal(32.0, Cell(form, "Input", "Friction2"))
                 ' Backfill1 gets the example's 18 though its box was untouched, so the whole tab
                 ' is written.
                 Assert.Equal(18.0, Cell(form, "Input", "Backfill1"))
                 Assert.Contains("CONTINUOUS BACKFILL", Messages.Last())
                 ' A successful sync disables its button and moves on to Loads 1 at index 2.
                 Assert.False(form.cmdSyncP.Enabled)
                 Assert.Equal(2, form.SSTab1.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub PropertiesShowsAMessagePerBadEntryAndStays()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 LeaveTab(form, 1)
                 form.tbB11.Text = "-1"
                 form.tbB41.Text = ""
                 Press(form.cmdSyncP)
                 ' Each bad entry gets its own box, so both texts are in Messages; a failed tab
                 ' keeps its button enabled, shows a status and stays selected.
                 Assert.Contains("Backfill Density (Retained) is INVALID", Messages)
                 Assert.Contains("Internal Friction Angle (Retained) must be > 0", Messages)
                 Assert.NotEqual("", form.lbpStatus.Text)
                 Assert.True(form.cmdSyncP.Enabled)
                 Assert.Equal(1, form.SSTab1.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub Loads1WaitsForPropertiesThenWritesItsLoads()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' Leaving tab 0 marks every tab, so all sync buttons are enabled and only the
                 ' order check refuses Loads 1.
                 LeaveTab(form, 0)
                 Press(form.cmdSyncL1)
                 Assert.Equal("The Properties Tab is Not Synchronized", Messages.Last())
                 ' Press selected Loads 1, yet the refusal moves back to Properties at index 1.
                 Assert.Equal(1, form.SSTab1.SelectedIndex)
                 Press(form.cmdSyncP)
                 form.tbDensity.Text = "-5"
                 Press(form.cmdSyncL1)
                 ' A negative density is refused and the button stays enabled; 24 is then written
                 ' and the form moves to Loads 2.
                 Assert.Equal("Structure Density Must Be >= 0.0", Messages.Last())
                 Assert.True(form.cmdSyncL1.Enabled)
                 form.tbDensity.Text = "24"
                 Press(form.cmdSyncL1)
                 Assert.Equal(24.0, Cell(form, "Input", "Density"))
                 Assert.False(form.cmdSyncL1.Enabled)
                 Assert.Equal(3, form.SSTab1.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub Loads2WritesAbutmentLoadsAndChecksTheirSums()
        Dim form = LoadedForm("Abutment")
        OnUi(Sub()
                 ' Syncs Properties and Loads 1, the tabs Loads 2 needs first.
                 SyncThrough(form, 2)
                 form.tbL11.Text = "5"
                 form.tbL21.Text = "-8"
                 Press(form.cmdSyncL2)
                 ' The SLS sum is tbL11 plus tbL21: 5 + (−8) = −3 is refused, 5 + 8 = 13 passes.
                 Assert.Equal("Max. Fv transitory + Max. Fv remaining (SLS) Must Be >= 0.0", Messages.Last())
                 Assert.True(form.cmdSyncL2.Enabled)
                 form.tbL21.Text = "8"
                 Press(form.cmdSyncL2)
                 ' tbL21 goes to the cell one row below the one named SLS.
                 Assert.Equal(8.0, form.xlBook.Worksheets("Input").Range("SLS").Offset(1, 0).Value)
                 Assert.False(form.cmdSyncL2.Enabled)
                 Assert.Equal(4, form.SSTab1.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub Loads3WaitsForLoads2ThenWritesItsFactors()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' Only Properties and Loads 1 are synced, so Loads 3 is refused and the form
                 ' moves back to Loads 2 at index 3.
                 SyncThrough(form, 2)
                 Press(form.cmdSyncL3)
                 Assert.Equal("The Loads 2 Tab is Not Synchronized", Messages.Last())
                 Assert.Equal(3, form.SSTab1.SelectedIndex)
                 Press(form.cmdSyncL2)
                 form.tbI31.Text = "-1"
                 Press(form.cmdSyncL3)
                 Assert.Equal("EH Righting Is INVALID", Messages.Last())
                 Assert.True(form.cmdSyncL3.Enabled)
                 form.tbI31.Text = "1.1"
                 Press(form.cmdSyncL3)
                 ' After the refused −1, 1.1 lands in EarthResSLS and the form moves to Geometry
                 ' at index 5.
                 Assert.Equal(1.1, Cell(form, "Input", "EarthResSLS"))
                 Assert.False(form.cmdSyncL3.Enabled)
                 Assert.Equal(5, form.SSTab1.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub GeometryWritesDimensionsAndWantsAHeelForACantilever()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' Syncs Properties through Loads 3, so cmdSyncG is checked on its own inputs.
                 SyncThrough(form, 4)
                 form.tbW3.Text = "0"
                 Press(form.cmdSyncG)
                 ' The example wall is a cantilever, which needs a heel above zero.
                 Assert.Equal("Heel Width Must Be > 0", Messages.Last())
                 Assert.True(form.cmdSyncG.Enabled)
                 form.tbW3.Text = "1.6"
                 Press(form.cmdSyncG)
                 ' The heel is the sixth cell of Dimensions, five rows below the top cell, which
                 ' holds the example's 3.
                 Assert.Equal(1.6, form.xlBook.Worksheets("Input").Range("Dimensions").Offset(5, 0).Value)
                 Assert.Equal(3.0, Cell(form, "Input", "Dimensions"))
                 Assert.False(form.cmdSyncG.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub GeometryRefusesAFootingShorterThanBPrimeAndClampsResistingBackfill()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 SyncThrough(form, 4)
                 form.tbG2.Text = "1.2"
                 Press(form.cmdSyncG)
                 ' B' = 0.4 (Y1 + Y2) = 1.44 in the plain workbook.
                 Assert.Equal("Length of Footing must be > or = B' (1.44)", Messages.Last())
                 Assert.True(form.cmdSyncG.Enabled)
                 form.tbG2.Text = "10"
                 form.tbB22.Text = "5"
                 Press(form.cmdSyncG)
                 ' A resisting backfill of 5 exceeds the example's Y1 + Y2 = 3.6 and is clamped to
                 ' 3.6; that Loads 1 change enables cmdSyncP again and Geometry stays
                 ' unsynchronized.
                 Assert.StartsWith("Resisting Backfill Height (Loads 1) Changed", Messages.Last())
                 Assert.Equal("3.6", form.tbB22.Text)
                 Assert.True(form.cmdSyncP.Enabled)
                 Assert.True(form.cmdSyncG.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub AbutmentGeometryChecksTheBearingCentreLineAndWritesWK2()
        Dim form = LoadedForm("Abutment")
        OnUi(Sub()
                 SyncThrough(form, 4)
                 form.tbp.Text = "2"
                 Press(form.cmdSyncG)
                 ' A bearing centre line of 2 lies beyond the wall width at the bearing seat and
                 ' is refused; 0.5 then passes.
                 Assert.Equal("Bearing C/L Must Be >= 0.0 And <= Wall Width at Bearing Seat", Messages.Last())
                 form.tbp.Text = "0.5"
                 form.tbG1.Text = "14"
                 Press(form.cmdSyncG)
                 Assert.Equal(14.0, Cell(form, "WK2", "LenA"))
                 ' The ninth cell of Dimensions is compared to six decimals so floating-point
                 ' rounding cannot fail the check.
                 Assert.Equal(0.3, CDbl(form.xlBook.Worksheets("Input").Range("Dimensions").Offset(8, 0).Value), 6)
                 Assert.False(form.cmdSyncG.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub DesignLoadsWriteRebarAndRefuseAPositiveYLoad()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' Syncs the five tabs before Design.
                 SyncThrough(form, 5)
                 form.tbPD21.Text = "10"
                 Press(form.cmdSyncD)
                 ' A positive Y sum of 10 is refused; −10 is then written to WK5's Piles2 and the
                 ' form moves to index 7.
                 Assert.Equal("Sum of Horizontal Loads in the Y Direction is INVALID", Messages.Last())
                 Assert.True(form.cmdSyncD.Enabled)
                 form.tbPD21.Text = "-10"
                 Press(form.cmdSyncD)
                 Assert.Equal(-10.0, Cell(form, "WK5", "Piles2"))
                 Assert.False(form.cmdSyncD.Enabled)
                 Assert.Equal(7, form.SSTab1.SelectedIndex)
             End Sub)
    End Sub

    <Fact>
    Public Sub SectionDrawingWaitsForLoadsAndShowsGeometryErrors()
        Dim wall = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 LeaveTab(wall, 0)
                 ' With every tab marked and Loads 2 unsynced, the Geometry tab shows a status
                 ' instead of the drawing; Refresh paints at once so the label is set before the
                 ' check.
                 wall.SSTab1.SelectedIndex = 5
                 wall.Refresh()
                 Assert.Equal("Synchronize Loads 2 to Display Graphic", wall.lbSyncStatus.Text)
                 SyncThrough(wall, 4)
                 ' Once synced, a W4 of 0.45 makes the right side lean right: lbError reports it
                 ' and the status clears.
                 wall.tbW4.Text = "0.45"
                 wall.Refresh()
                 Assert.Equal("", wall.lbSyncStatus.Text)
                 Assert.Equal("Right Side of Wall Must Not Lean to the Right", wall.lbError.Text)
             End Sub)
        Dim abutment = LoadedForm("Abutment")
        OnUi(Sub()
                 SyncThrough(abutment, 4)
                 ' A seat width of 1.5 is wider than the abutment's wall at the bearing seat.
                 abutment.tbW6.Text = "1.5"
                 abutment.Refresh()
                 Assert.Equal("Bearing Seat Width Must Be < Wall Width at Bearing Seat", abutment.lbError.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub DimensionBoxesTakeOnlyNumbersAndRedrawOnLeaving()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 SyncThrough(form, 4)
                 Dim letter As New KeyPressEventArgs("a"c), digit As New KeyPressEventArgs("5"c)
                 ' Each key raises KeyDown then KeyPress, the order Windows Forms uses; Handled
                 ' true on the letter means the box rejects it, while the digit passes.
                 Raise(form.tbY2, "OnKeyDown", New KeyEventArgs(Keys.A))
                 Raise(form.tbY2, "OnKeyPress", letter)
                 Raise(form.tbY2, "OnKeyDown", New KeyEventArgs(Keys.D5))
                 Raise(form.tbY2, "OnKeyPress", digit)
                 Assert.True(letter.Handled)
                 Assert.False(digit.Handled)
                 form.tbW4.Text = "0.45"
                 ' Leaving the box starts the redraw; WaitFor pumps messages until the drawing's
                 ' check sets lbError.
                 Raise(form.tbW4, "OnLostFocus", EventArgs.Empty)
                 Assert.True(WaitFor(Function() form.lbError.Text <> ""))
                 Assert.Equal("Right Side of Wall Must Not Lean to the Right", form.lbError.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub LeavingAnEditedTabMarksItAndTheLaterTabsForUpdate()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' All six tabs synced disables every sync button; leaving Loads 3 at index 4
                 ' re-enables only it and the tabs after, and its status names the loaded file.
                 SyncThrough(form, 6)
                 Assert.False(form.cmdSyncD.Enabled)
                 LeaveTab(form, 4)
                 Assert.False(form.cmdSyncP.Enabled Or form.cmdSyncL1.Enabled Or form.cmdSyncL2.Enabled)
                 Assert.True(form.cmdSyncL3.Enabled And form.cmdSyncG.Enabled And form.cmdSyncD.Enabled)
                 Assert.Equal("Click to Update Retaining Wall Example.xlsx", form.lbL3Status.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub EnteringOrTheFirstClickSelectsTheWholeText()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 ' Entering selects the whole text; after the selection is cleared, a click
                 ' selects it all again from the start.
                 Raise(form.tbB11, "OnEnter", EventArgs.Empty)
                 Assert.Equal(form.tbB11.Text.Length, form.tbB11.SelectionLength)
                 form.tbB11.SelectionLength = 0
                 Raise(form.tbB11, "OnClick", EventArgs.Empty)
                 Assert.Equal(0, form.tbB11.SelectionStart)
                 Assert.Equal(form.tbB11.Text.Length, form.tbB11.SelectionLength)
             End Sub)
    End Sub

    <Fact>
    Public Sub WallFrictionNoticeAndFixingToeOrHeelClearsTheFreeBoxes()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 form.tbB31.Text = "10"
                 ' Validating a wall friction angle above 0 shows the gravity notice.
                 Raise(form.tbB31, "OnValidated", EventArgs.Empty)
                 Assert.Equal("Angle of Wall Friction >0, Design is for Gravity Retaining Wall", Messages.Last())
                 ' Fixing the toe clears the heel box and keeps the toe's 0.8; fixing the heel
                 ' then clears the toe box.
                 form.rbFixToe.Checked = True
                 Assert.Equal("", form.tbW3.Text)
                 Assert.Equal("0.8", form.tbW1.Text)
                 form.rbFixHeel.Checked = True
                 Assert.Equal("", form.tbW1.Text)
             End Sub)
    End Sub
End Class
