Imports Microsoft.Office.Interop.Excel

Public Class UnitsCodeTests
    <Fact>
    Public Sub ImperialRescalesRelabelsAndSwapsSheetsAndMetricRestoresThem()
        Dim form = LoadedForm("Abutment")
        OnUi(Sub()
                 form.obMetric.PerformClick()
                 Assert.Equal("0.8", form.tbY2.Text)
                 form.obImperial.PerformClick()
                 ' A blank Units cell turns every WK2 factor formula IF($B$2=1,f,1/f) into its
                 ' reciprocal, which is why imperial is expected to leave Units empty.
                 Assert.Null(Cell(form, "WK2", "Units"))
                 Assert.Equal("Wall Height (ft):", form.Label33.Text)
                 Assert.Equal("Road Top to Abutment Top (ft): ", form.Label21.Text)
                 ' Length divides by 0.3048, so 0.8 / 0.3048 = 2.62467… is shown as "2.625". Force
                 ' per length divides by 14.5939, so 100 gives "6.852".
                 Assert.Equal(Format(0.8 / 0.3048, "####0.000"), form.tbY2.Text)
                 Assert.Equal(Format(100 / 14.5939, "####0.000"), form.tbL11.Text)
                 ' The underscored sheets are the very hidden imperial copies in the sample
                 ' workbook. Imperial shows them and very hides the spaced metric ones, and the G1
                 ' combo follows with the underscored name.
                 Assert.Equal(XlSheetVisibility.xlSheetVisible, form.xlBook.Worksheets("Geo_1").Visible)
                 Assert.Equal(XlSheetVisibility.xlSheetVeryHidden, form.xlBook.Worksheets("Geo 1").Visible)
                 Assert.Equal(XlSheetVisibility.xlSheetVisible, form.xlBook.Worksheets("Design_1").Visible)
                 Assert.Equal("Geo_1", form.cbG1.Text)
                 form.obMetric.PerformClick()
                 Assert.Equal(1.0, Cell(form, "WK2", "Units"))
                 Assert.Equal("Wall Height (m):", form.Label33.Text)
                 ' The tolerances absorb the round trip through three-decimal text: 2.625 × 0.3048
                 ' = 0.8001 and 6.852 × 14.5939 = 99.997.
                 Assert.Equal(0.8, Val(form.tbY2.Text), 3)
                 Assert.Equal(100, Val(form.tbL11.Text), 1)
                 Assert.Equal(XlSheetVisibility.xlSheetVisible, form.xlBook.Worksheets("Geo 1").Visible)
                 Assert.Equal(XlSheetVisibility.xlSheetVeryHidden, form.xlBook.Worksheets("Geo_1").Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub AashtoShowsItsFieldsSheetsAndDefaultsAndChbdcHidesThem()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 form.cbCode.Text = "AASHTO"
                 ' A WinForms control reports Visible as false while its tab page is not shown, so
                 ' the tab holding the checked fields is selected before each visibility
                 ' assertion.
                 form.SSTab1.SelectedTab = form.PropertiesTab
                 Assert.True(form.cbB72.Visible And form.cbB142.Visible)
                 Assert.False(form.tbI37c.Visible)
                 Assert.Equal(XlSheetVisibility.xlSheetVisible, form.xlBook.Worksheets("Design1").Visible)
                 Assert.Equal(XlSheetVisibility.xlSheetVeryHidden, form.xlBook.Worksheets("Design 1").Visible)
                 ' The expected 1.5 here and 1.25 in the defaults test are the second entries of
                 ' the AASHTOdef and CHBDCdef tables the sample workbook writes.
                 Assert.Equal("1.5", form.tbI32a.Text)
                 Assert.Equal("1", form.tbI39a.Text)
                 form.cbCode.Text = "CHBDC"
                 Assert.False(form.cbB72.Visible)
                 form.SSTab1.SelectedTab = form.Loads3Tab
                 Assert.True(form.tbI37c.Visible)
                 Assert.Equal("0.9", form.tbI37c.Text)
                 Assert.Equal(XlSheetVisibility.xlSheetVisible, form.xlBook.Worksheets("Design 1").Visible)
             End Sub)
        Dim abutment = LoadedForm("Abutment")
        OnUi(Sub()
                 abutment.cbCode.Text = "AASHTO"
                 abutment.SSTab1.SelectedTab = abutment.PropertiesTab
                 Assert.False(abutment.tbB51.Visible)
                 Assert.Equal("", abutment.tbB51.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub DefaultsFillTheCodesFactorsAndWarnWithoutACode()
        Dim form = LoadedForm("Retaining Wall")
        OnUi(Sub()
                 form.tbI32a.Text = "9"
                 Press(form.cmdDefaults)
                 Assert.Equal("1.25", form.tbI32a.Text)
             End Sub)
        Dim book = NewWorkbook("Retaining Wall")
        ' Input D9 holds the sample's design code, CHBDC, so blanking it loads a form with no code
        ' set.
        EditWorkbook(book, "Input", "D9", "")
        Dim noCode = LoadedForm("Retaining Wall", book:=book)
        OnUi(Sub()
                 noCode.tbI32a.Text = "9"
                 Press(noCode.cmdDefaults)
                 Assert.Equal("WARNING - Design Code (AASHTO 0r CHBDC) NOT Set", Messages.Last())
                 ' With no code, the defaults button must leave the typed value untouched.
                 Assert.Equal("9", noCode.tbI32a.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ListLabelsWritesTheFormsLabelsBelowWK2sVBlabel()
        ' RegStatus is set to Developer before the form loads, and the label-list button is
        ' expected to be visible only then.
        Dim form = LoadedForm("Retaining Wall", Sub() RegStatus = "Developer")
        OnUi(Sub()
                 Assert.True(form.cmdListLabels.Visible)
                 Press(form.cmdListLabels)
                 Assert.Equal("Done VB Label list", Messages.Last())
                 ' WK2's VBlabel is a name scoped to that sheet at T1. The Labels sheet has its
                 ' own VBlabel, so the lookup goes through WK2, where sheet-scoped names are tried
                 ' first.
                 Dim anchor = form.xlBook.Worksheets("WK2").Range("VBlabel")
                 Dim listed As New Dictionary(Of String, String)
                 Dim row = 1
                 ' Name and caption pairs run down from the row below the anchor until the first
                 ' blank cell, whose Value reads as Nothing.
                 While anchor.Offset(row, 0).Value IsNot Nothing
                     listed(anchor.Offset(row, 0).Value) = anchor.Offset(row, 1).Value
                     row += 1
                 End While
                 Assert.Equal(form.Label33.Text, listed("Label33"))
                 Assert.Equal(form.lbType.Text, listed("lbType"))
             End Sub)
    End Sub
End Class
