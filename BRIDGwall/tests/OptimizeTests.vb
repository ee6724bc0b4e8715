''' <summary>
''' Tests the footing-width search that a ticked cbOptimize starts when Geometry is synchronized.
''' Each case syncs the first four tabs, picks what stays fixed (toe, heel or neither), then presses
''' cmdSyncG, so the result is the last message box plus the widths left in tbW1 and tbW3. Expected
''' widths follow the rule in the class comment, rounded up to the search step by Least.
''' </summary>
Public Class OptimizeTests
    ' The plain workbook's Optimize passes a footing with toe >= 0.1 H and toe + base + heel >= 0.5 H
    ' (H = Y1 + Y2 = 3.6 m for the example wall, base 0.5 m), searched in steps of 0.05 m.
    Private Const H As Double = 3.6, Base As Double = 0.5

    ''' <summary>
    ''' Rounds a width up to the next 0.05 m step; the inner Round stops float noise from pushing an
    ''' exact step one higher, e.g. 1.3 / 0.05 gives 26 and stays 1.3, while 0.36 gives 7.2, ceiling
    ''' 8, so 0.4.
    ''' </summary>
    Private Shared Function Least(width As Double) As Double
        Return Math.Round(Math.Ceiling(Math.Round(width / 0.05, 6)) * 0.05, 2)
    End Function

    Private Shared Function Optimized(form As MainForm, fix As RadioButton, Optional entered As Action = Nothing) As String
        Dim message As String = Nothing
        OnUi(Sub()
                 SyncThrough(form, 4)
                 ' The fix option is set before the entered action because checking it clears the
                 ' free width box, which would wipe a width typed first.
                 If fix IsNot Nothing Then fix.Checked = True
                 If entered IsNot Nothing Then entered()
                 form.cbOptimize.Checked = True
                 Press(form.cmdSyncG)
                 message = Messages.Last()
             End Sub)
        Return message
    End Function

    <Fact>
    Public Sub FixNoneFindsAPassingToeAndHeelOfTheLeastTotal()
        Dim form = LoadedForm("Retaining Wall")
        Dim message = Optimized(form, form.rbFixNone)
        Dim toe = Val(form.tbW1.Text), heel = Val(form.tbW3.Text)
        Assert.StartsWith("Optimum Width: Toe=" & form.tbW1.Text & "   Heel=" & form.tbW3.Text, message)
        Assert.True(toe >= Least(0.1 * H) And heel >= 0.05)
        ' The total is the least passing one: 0.5 × 3.6 − 0.5 = 1.3, already on a step; the tick
        ' is cleared once the search ends.
        Assert.Equal(Least(0.5 * H - Base), toe + heel, 3)
        Assert.False(form.cbOptimize.Checked)
    End Sub

    <Fact>
    Public Sub FixHeelFindsTheLeastToe()
        Dim form = LoadedForm("Retaining Wall")
        ' With the heel at 0.5, max(0.36, 1.8 − 0.5 − 0.5 = 0.8) gives a toe of 0.8.
        Dim toe = Least(Math.Max(0.1 * H, 0.5 * H - Base - 0.5))
        Assert.StartsWith("Optimum Width: Toe=" & toe, Optimized(form, form.rbFixHeel, Sub() form.tbW3.Text = "0.5"))
        Assert.Equal(toe, Val(form.tbW1.Text), 3)
    End Sub

    <Fact>
    Public Sub FixToeFindsTheLeastHeel()
        Dim form = LoadedForm("Retaining Wall")
        ' The example's toe of 0.8 stays fixed, so 1.8 − 0.5 − 0.8 = 0.5 is the least heel.
        Dim heel = Least(0.5 * H - Base - 0.8)
        Assert.StartsWith("Optimum Width: Heel=" & heel, Optimized(form, form.rbFixToe))
        Assert.Equal(heel, Val(form.tbW3.Text), 3)
    End Sub

    <Fact>
    Public Sub GravityWallSearchesTheToeOnly()
        Dim form = LoadedForm("Retaining Wall")
        ' A wall friction angle above 0 makes a gravity wall, for which no fix option is needed
        ' since only the toe is searched.
        OnUi(Sub() form.tbB31.Text = "10")
        Dim toe = Least(0.5 * H - Base)
        Assert.StartsWith("Optimum Width: Toe=" & toe, Optimized(form, Nothing))
        Assert.Equal("Gravity", form.lbType.Text)
        Assert.Equal(toe, Val(form.tbW1.Text), 3)
    End Sub

    <Fact>
    Public Sub NoPassingTrialIsUnableToOptimizeAndKeepsTheEnteredWidths()
        ' An SLS bearing capacity under 10 H never passes.
        Dim form = LoadedForm("Retaining Wall", Sub() Valid = "Y")
        OnUi(Sub() form.tbB101.Text = "20")
        Assert.Equal("Unable to Optimize", Optimized(form, form.rbFixToe))
        Assert.Equal("0.8", form.tbW1.Text)
        Assert.Equal("0", form.tbW3.Text)
        ' So too with toe and heel free, which clears both boxes (a lower wall keeps the search
        ' short), and for a gravity abutment.
        Dim free = LoadedForm("Retaining Wall", Sub() Valid = "Y")
        OnUi(Sub() free.tbB101.Text = "5")
        Assert.Equal("Unable to Optimize", Optimized(free, free.rbFixNone, Sub() free.tbY1.Text = "0.4"))
        Assert.Equal("0", free.tbW1.Text)
        Assert.Equal("0", free.tbW3.Text)
        Dim abutment = LoadedForm("Abutment", Sub() Valid = "Y")
        OnUi(Sub()
                 abutment.tbB31.Text = "10"
                 abutment.tbB101.Text = "20"
             End Sub)
        Assert.Equal("Unable to Optimize", Optimized(abutment, Nothing))
        Assert.Equal("1", abutment.tbW1.Text)
    End Sub

    <Fact>
    Public Sub AResultCellWithoutANumberStopsTheSearchAndShowsTheFormAgain()
        Dim book = NewWorkbook("Retaining Wall")
        ' A text in WK2's Optimize cell is not a number, so the search must stop with the Oh-Oh
        ' message, leave Optimizing false and show the form again.
        EditWorkbook(book, "WK2", "Optimize", "n/a")
        Dim form = LoadedForm("Retaining Wall", book:=book)
        Assert.Equal("Oh-Oh - Optimize()", Optimized(form, form.rbFixHeel, Sub() form.tbW3.Text = "0.5"))
        Assert.True(form.Visible)
        Assert.False(form.Optimizing)
    End Sub

    <Fact>
    Public Sub OptimizeWithoutAFixOptionAsksForOne()
        Dim form = LoadedForm("Retaining Wall")
        ' A cantilever wall with no fix option is refused without searching, and the toe keeps its
        ' 0.8.
        Assert.Equal("Please Select an Optimize Option", Optimized(form, Nothing))
        Assert.Equal("0.8", form.tbW1.Text)
    End Sub
End Class
