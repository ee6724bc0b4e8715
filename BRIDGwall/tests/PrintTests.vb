''' <summary>
''' Tests printing the ticked sheets. Each case ticks boxes, presses cmdPrint and captures what
''' printing writes to standard output, one block per sheet headed by its name. Sheet cuts out one
''' block so page setup, footer and contents are checked per sheet. The cases cover select all, page
''' setup with the licence text, imperial sheets and an unknown design code.
''' </summary>
Public Class PrintTests
    ''' <summary>The printed text of one sheet, from its heading to the next.</summary>
    Private Shared Function Sheet(output As String, name As String) As String
        ' The space after the name keeps Input from matching Input_; the next search starts one
        ' past this heading so it does not find itself, and the last block runs to the end.
        Dim start = output.IndexOf("=== Printed sheet: " & name & " ")
        Assert.True(start >= 0, name & " was not printed")
        Dim [next] = output.IndexOf("=== Printed sheet:", start + 1)
        Return output.Substring(start, If([next] < 0, output.Length, [next]) - start)
    End Function

    <Fact>
    Public Sub SelectAllPrintsEveryMetricSheetAndTheCodesDesignSheetsThenUnticks()
        Dim form = LoadedForm("Retaining Wall")
        Dim output As String = Nothing
        OnUi(Sub()
                 Press(form.cmdSelectAll)
                 Assert.Equal("Select None", form.cmdSelectAll.Text)
                 output = Printed(Sub() Press(form.cmdPrint))
                 Assert.False(form.cbInput.Checked Or form.cbG1.Checked Or form.cbS4.Checked Or form.cbDesign2.Checked)
                 Assert.Equal("Select All", form.cmdSelectAll.Text)
             End Sub)
        For Each name In {"Input", "Geo 1", "Geo 2", "Geo 3", "Geo 4", "Geo 5", "Str 1", "Str 2", "Str 3", "Str 4", "Design 1", "Design 2"}
            Sheet(output, name)
        Next
        ' Counts headings by how much the text shrinks when they are removed: 12 headings of 18
        ' characters remove 216, and 216 \ 18 = 12, so no other sheet was printed.
        Assert.Equal(12, (output.Length - output.Replace("=== Printed sheet:", "").Length) \ "=== Printed sheet:".Length)
        Assert.Contains("Example Retaining Wall", Sheet(output, "Input"))
        Assert.Contains("Wall Height" & vbTab & "3", Sheet(output, "Geo 1"))
    End Sub

    <Fact>
    Public Sub PageSetupFollowsTheTableWidthAndTheLicence()
        Dim form = LoadedForm("Retaining Wall")
        Dim output As String = Nothing
        OnUi(Sub()
                 form.cbG1.Checked = True
                 form.cbS1.Checked = True
                 form.cbDesign1.Checked = True
                 form.cbPrintPreview.Checked = True
                 output = Printed(Sub() Press(form.cmdPrint))
             End Sub)
        Assert.Contains("Geo 1 (Preview)", output)
        Assert.Contains("Page: Portrait, zoom 100", Sheet(output, "Geo 1"))
        Assert.Contains("Page: Landscape, zoom 100", Sheet(output, "Str 1"))
        Assert.Contains("Page: Landscape, fit 1 page wide", Sheet(output, "Design 1"))
        ' The unlicensed start marks each printed sheet NOT Licensed.
        Assert.Contains("NOT Licensed", Sheet(output, "Geo 1"))
        Assert.Contains("Footer: Retaining Wall Example.xlsx | Geo 1 | Page 1 of 1", Sheet(output, "Geo 1"))
    End Sub

    <Fact>
    Public Sub ImperialPrintsTheUnderscoreSheetsAndAnUnknownCodePrintsNoDesignSheet()
        Dim book = NewWorkbook("Retaining Wall")
        ' A blank design code in D9 prints no Design sheet, and obImperial switches to the sheets
        ' named with underscores, so no metric Geo 1 appears.
        EditWorkbook(book, "Input", "D9", "")
        Dim form = LoadedForm("Retaining Wall", book:=book)
        Dim output As String = Nothing
        OnUi(Sub()
                 form.obImperial.PerformClick()
                 Press(form.cmdSelectAll)
                 output = Printed(Sub() Press(form.cmdPrint))
             End Sub)
        Sheet(output, "Input_")
        Sheet(output, "Str_4")
        Assert.DoesNotContain("Geo 1", output)
        Assert.DoesNotContain("Printed sheet: Design", output)
    End Sub
End Class
