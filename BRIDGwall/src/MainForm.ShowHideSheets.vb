' Shows the sheets of the open workbook that match the chosen design code and unit system, and
' very-hides their counterparts for the other combinations. ShowHideSheets decides which names to
' show or hide, and ShowSheet and HideSheet act on one sheet at a time through the form-level ws
' and xlBook fields. Metric layouts use names with spaces ("Geo 1") and imperial layouts use names
' with underscores ("Geo_1"). The workbook must already be open in xlBook before this runs.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub ShowHideSheets()
        Dim UnitSystem As String
        ' Any state other than the metric option being checked counts as imperial, so there are
        ' only two unit outcomes.
        If obMetric.Checked Then UnitSystem = "Metric" Else UnitSystem = "Imperial"

        ' A code and unit pair not listed here leaves every sheet as it is.
        If DesignCode = "CHBDC" And UnitSystem = "Metric" Then
            ' Metric branches show the space-named sheets and very-hide the underscore-named
            ' sheets that hold the same sheets for imperial units.
            ShowSheet("Input")
            ShowSheet("Geo 1")
            ShowSheet("Geo 2")
            ShowSheet("Geo 3")
            ShowSheet("Geo 4")
            ShowSheet("Geo 5")
            ShowSheet("Str 1")
            ShowSheet("Str 2")
            ShowSheet("Str 3")
            ShowSheet("Str 4")

            HideSheet("Input_")
            HideSheet("Geo_1")
            HideSheet("Geo_2")
            HideSheet("Geo_3")
            HideSheet("Geo_4")
            HideSheet("Geo_5")
            HideSheet("Str_1")
            HideSheet("Str_2")
            HideSheet("Str_3")
            HideSheet("Str_4")

            ' Each code and unit pair has its own pair of design sheets: "Design 1/2" here,
            ' "Design_1/2" for CHBDC imperial, "Design1/2" for AASHTO metric and "Design1_/2_" for
            ' AASHTO imperial. Every branch shows its own pair and hides the other three pairs.
            ShowSheet("Design 1")
            ShowSheet("Design 2")

            HideSheet("Design_1")
            HideSheet("Design_2")
            HideSheet("Design1")
            HideSheet("Design2")
            HideSheet("Design1_")
            HideSheet("Design2_")

        ElseIf DesignCode = "CHBDC" And UnitSystem = "Imperial" Then
            ' Imperial branches do the reverse of the metric ones for the input, geometry and
            ' structure sheets.
            HideSheet("Input")
            HideSheet("Geo 1")
            HideSheet("Geo 2")
            HideSheet("Geo 3")
            HideSheet("Geo 4")
            HideSheet("Geo 5")
            HideSheet("Str 1")
            HideSheet("Str 2")
            HideSheet("Str 3")
            HideSheet("Str 4")

            ShowSheet("Input_")
            ShowSheet("Geo_1")
            ShowSheet("Geo_2")
            ShowSheet("Geo_3")
            ShowSheet("Geo_4")
            ShowSheet("Geo_5")
            ShowSheet("Str_1")
            ShowSheet("Str_2")
            ShowSheet("Str_3")
            ShowSheet("Str_4")

            HideSheet("Design 1")
            HideSheet("Design 2")

            ShowSheet("Design_1")
            ShowSheet("Design_2")
            HideSheet("Design1")
            HideSheet("Design2")
            HideSheet("Design1_")
            HideSheet("Design2_")

        ElseIf DesignCode = "AASHTO" And UnitSystem = "Metric" Then
            ShowSheet("Input")
            ShowSheet("Geo 1")
            ShowSheet("Geo 2")
            ShowSheet("Geo 3")
            ShowSheet("Geo 4")
            ShowSheet("Geo 5")
            ShowSheet("Str 1")
            ShowSheet("Str 2")
            ShowSheet("Str 3")
            ShowSheet("Str 4")

            HideSheet("Input_")
            HideSheet("Geo_1")
            HideSheet("Geo_2")
            HideSheet("Geo_3")
            HideSheet("Geo_4")
            HideSheet("Geo_5")
            HideSheet("Str_1")
            HideSheet("Str_2")
            HideSheet("Str_3")
            HideSheet("Str_4")

            HideSheet("Design 1")
            HideSheet("Design 2")

            HideSheet("Design_1")
            HideSheet("Design_2")

            ShowSheet("Design1")
            ShowSheet("Design2")
            HideSheet("Design1_")
            HideSheet("Design2_")

        ElseIf DesignCode = "AASHTO" And UnitSystem = "Imperial" Then
            HideSheet("Input")
            HideSheet("Geo 1")
            HideSheet("Geo 2")
            HideSheet("Geo 3")
            HideSheet("Geo 4")
            HideSheet("Geo 5")
            HideSheet("Str 1")
            HideSheet("Str 2")
            HideSheet("Str 3")
            HideSheet("Str 4")

            ShowSheet("Input_")
            ShowSheet("Geo_1")
            ShowSheet("Geo_2")
            ShowSheet("Geo_3")
            ShowSheet("Geo_4")
            ShowSheet("Geo_5")
            ShowSheet("Str_1")
            ShowSheet("Str_2")
            ShowSheet("Str_3")
            ShowSheet("Str_4")

            HideSheet("Design 1")
            HideSheet("Design 2")

            HideSheet("Design_1")
            HideSheet("Design_2")
            HideSheet("Design1")
            HideSheet("Design2")

            ShowSheet("Design1_")
            ShowSheet("Design2_")
        End If

    End Sub

    ''' <summary>
    ''' Finds the sheet in xlBook and stores it in the shared ws field, so afterwards ws refers to
    ''' the last sheet found. A failure, such as a name not in the workbook, shows a message and
    ''' returns, so the caller goes on with its remaining sheets.
    ''' </summary>
    Private Sub ShowSheet(ByVal Sheet)
        On Error GoTo L0
        ws = xlBook.Worksheets(Sheet)
        ws.Visible = Excel.XlSheetVisibility.xlSheetVisible
        Exit Sub
L0:
        MsgBox("Error Unhiding " & Sheet, , "BRIDGwall ")
    End Sub

    ''' <summary>
    ''' Follows the same steps and error handling as ShowSheet.
    ''' </summary>
    Private Sub HideSheet(ByVal Sheet)
        On Error GoTo L0
        ws = xlBook.Worksheets(Sheet)
        ' A very-hidden sheet does not appear in Excel's Unhide dialog, so only code such as
        ' ShowSheet can make it visible again.
        ws.Visible = Excel.XlSheetVisibility.xlSheetVeryHidden
        Exit Sub
L0:
        MsgBox("Error Hiding " & Sheet, , "BRIDGwall")
    End Sub
End Class
