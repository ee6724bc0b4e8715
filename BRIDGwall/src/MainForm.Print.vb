' Prints the workbook's worksheets through Excel automation, driven by checkboxes on the form.
' cmdPrint_Click hides the form, reads the project name from the Input sheet and calls PrintSheet
' for each checked box. The sheet name it passes depends on the obMetric option and, for the
' design sheets, on the selected design code. PrintSheet reads the table size from cells P1 and P2
' of that sheet and hands it to PrintTable, which sets up and prints the active sheet. The shared
' fields xlBook and ws carry the workbook and the current sheet between these methods, so xlBook
' must be open before any print runs.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Excel
Partial Friend Class MainForm
  Inherits System.Windows.Forms.Form


  Private Sub CountRows(ByRef MySheet As String, ByRef Start As String, ByRef MyRows As Integer)
    'This function counts the number of rows in the input column
    'The string variable Start identifies the starting cell name, e.g.: "D4" and uses the Offset function to
    'keep a count of the number of rows.

    ws = xlBook.Worksheets(MySheet)
    ws.Range(Start).Select()
    Dim MyRange As String

    MyRows = 0

    ' An empty start cell returns at once with MyRows left at 0.
    If ws.Range(Start).Offset(0, 0).Value Is Nothing Then
      Exit Sub
    End If

    ' Walks down the column one cell per pass, so MyRows ends as the count of consecutive
    ' non-empty cells from Start. For example, with D4 to D6 filled and D7 empty, Start "D4" gives
    ' 3.
    Do While True
      ' Under Option Strict Off a numeric cell converts to text here, and an empty cell gives
      ' Nothing, which compares equal to "" and ends the loop.
      MyRange = ws.Range(Start).Offset(MyRows, 0).Value
      If MyRange <> "" Then
        MyRows = MyRows + 1
      Else
        Exit Do
      End If
    Loop
  End Sub


  Private Sub PrintTitle(ByRef MyTitle1 As String, ByRef MyTitle2 As String, ByRef MyProject As String)
    Dim MyHeader As String
    'This procedure prints the Titles sheet with its headers

    ws = xlBook.Worksheets("Titles")
    ' The sheet is shown and activated because the page setup below works through
    ' xlBook.ActiveSheet, and printing uses the selected sheets of the first window.
    ws.Visible = XlSheetVisibility.xlSheetVisible
    ws.Activate()
    ws.Range("A10").Value = MyTitle1
    ws.Range("A11").Value = MyTitle2

    ' &12 and &10 are Excel header codes that switch the font size to 12 and then 10, and &D
    ' prints the current date.
    MyHeader = "&12Northfield Engineering Inc.&10" & vbLf & MyProject & vbLf

    ' Only a Valid value of "Y" or "R" gets the licensed text with ExpDate. Any other value,
    ' including an empty one, gets the unlicensed text.
    If Valid = "Y" Or Valid = "R" Then
      MyHeader = MyHeader & "Printed on &D     Licensed (" & ExpDate & ")"
    Else
      MyHeader = MyHeader & "Printed on &D     Unlicensed Copy"
    End If

    'Set Page Setup for Titles Sheet
    With xlBook.ActiveSheet.PageSetup
      .PrintArea = "A1:J45"
      .CenterHeader = MyHeader
      ' &F is Excel's code for the workbook file name, shown above FilePath.
      .LeftFooter = "&F" & vbCr & FilePath
      .RightFooter = ""
      .RightMargin = ExcelGlobal_definst.Application.InchesToPoints(0.5)
      .TopMargin = ExcelGlobal_definst.Application.InchesToPoints(1.25)
      .BottomMargin = ExcelGlobal_definst.Application.InchesToPoints(0.75)
      .HeaderMargin = ExcelGlobal_definst.Application.InchesToPoints(0.5)
      .FooterMargin = ExcelGlobal_definst.Application.InchesToPoints(0.5)
      .LeftMargin = ExcelGlobal_definst.Application.InchesToPoints(0.75)
      .Orientation = XlPageOrientation.xlPortrait
      .Zoom = 100
      .FitToPagesWide = False
      .FitToPagesTall = False
    End With

    If cbPrintPreview.CheckState = CheckState.Checked Then
      xlBook.Windows(1).SelectedSheets.PrintOut(Copies:=1, Preview:=True, Collate:=True)
    Else
      xlBook.Windows(1).SelectedSheets.PrintOut(Copies:=1, Collate:=True)
    End If

    ' Clearing the print area and hiding the sheet again leaves it as it was before printing.
    ws.PageSetup.PrintArea = ""
    ws.Range("A1").Select()
    ws.Visible = XlSheetVisibility.xlSheetHidden

  End Sub

  Private Sub PrintTable(ByRef MyProject As String, ByRef Start As String, ByRef TitleWidth As Short, ByRef TitleHeight As Short, ByRef BodyHeight As Short, ByRef TitleRows As String, ByRef TitleCols As String, ByRef Sheet As String)
    'Prints the rectangular region that starts at Start and spans TitleWidth columns and BodyHeight rows

    Dim RowStart As String
    On Error GoTo Errorhandler
    ws = xlBook.ActiveSheet

    Dim TopRow As Short
    Dim LftClm As Short
    ' TopRow and LftClm are the row and column numbers of the Start cell.
    TopRow = ws.Range(Start).Row
    LftClm = ws.Range(Start).Column

    Dim xlTopLeft As Microsoft.Office.Interop.Excel.Range
    Dim xlBotRight As Microsoft.Office.Interop.Excel.Range
    ' The table begins TitleHeight rows above Start and covers TitleWidth columns and BodyHeight
    ' rows from Start down. For example, Start "A1" with heights 0 and 50 and width 8 gives
    ' A1:H50.
    xlTopLeft = ws.Cells(TopRow - TitleHeight, LftClm)
    xlBotRight = ws.Cells(TopRow + BodyHeight - 1, LftClm + TitleWidth - 1)

    Dim RngTable As Microsoft.Office.Interop.Excel.Range
    RngTable = ws.Range(xlTopLeft, xlBotRight)
    RngTable.Select()

    Dim WidthIn As Double
    Dim Pw As Double
    Dim Hi As Double
    Dim MyRange As String
    Dim RowEnd As String
    Dim PrintRows As String
    ' Range.Width is in points, 72 to the inch, so a 540-point table gives 7.5 inches.
    WidthIn = RngTable.Width / 72

    ' Only "Yes" sets repeating title rows. For example, Start on row 10 with TitleHeight 3 gives
    ' "$7:$9".
    If TitleRows = "Yes" Then
      RowStart = ws.Range(Start).Row - TitleHeight
      RowEnd = ws.Range(Start).Row - 1
      PrintRows = "$" & Format(RowStart, "#") & ":$" & Format(RowEnd, "#")
    Else
      PrintRows = ""
    End If

    ' A new PageSettings takes the default printer's paper, whose size is in hundredths of an
    ' inch. Letter paper, 850 by 1100, gives Pw 8.5 and Hi 11.
    Dim PSet As New System.Drawing.Printing.PageSettings
    With PSet.PaperSize
      Pw = .Width / 100
      Hi = .Height / 100
    End With

    Dim LHead1 As String
    Dim LHead2 As String
    Dim LHead3 As String
    Dim Center As String
    Dim Right As String
    Dim LicText As String

    LHead1 = tbProject0.Text
    LHead2 = tbProject1.Text
    Center = tbProject2.Text
    LHead3 = tbProject3.Text
    Right = tbProject4.Text

    If Valid = "Y" Or Valid = "R" Then
      LicText = "Licensed" & " (" & ExpDate & ")"
    Else
      LicText = "NOT Licensed"
    End If

    ' The address comes back absolute, such as "$A$1:$H$50", and becomes the print area below.
    MyRange = RngTable.Address(, , XlReferenceStyle.xlA1)

    'Set Page Setup for sheet

    With ws.PageSetup
      .PrintArea = MyRange
      ' The three header sections combine the project text boxes with fixed contact text and the
      ' licence text chosen above.
      .LeftHeader = Center & vbLf & LHead3 & vbLf & Right
      .CenterHeader = vbLf & LHead1 & vbLf & LHead2
      .RightHeader = "Northfield Engineering Inc." & vbLf & "555-555-0199" & vbLf & LicText
      .LeftFooter = "&10" & "&F"
      .CenterFooter = "&10" & Sheet
      .RightFooter = "&10" & "Page &P of &N"
      .RightMargin = ExcelGlobal_definst.Application.InchesToPoints(0.5)
      .TopMargin = ExcelGlobal_definst.Application.InchesToPoints(1.15)
      .BottomMargin = ExcelGlobal_definst.Application.InchesToPoints(0.75)
      .HeaderMargin = ExcelGlobal_definst.Application.InchesToPoints(0.4)
      .FooterMargin = ExcelGlobal_definst.Application.InchesToPoints(0.4)
      ' Only a Start of exactly "ModelStart" prints in colour; any other start prints black and
      ' white.
      If Start = "ModelStart" Then
        .BlackAndWhite = False
      Else
        .BlackAndWhite = True
      End If
      ' The layout is chosen in order: "Define" first, then fit to page width, then fit to page
      ' length. With Letter paper, a 6.5 in table prints portrait at 100%, a 9 in table prints
      ' landscape at 100%, and a 10 in table prints landscape scaled to one page wide. Zoom =
      ' False lets FitToPagesWide take effect, and FitToPagesTall = False leaves the page count
      ' down the sheet unlimited.
      If TitleRows = "Define" Then
        .LeftMargin = ExcelGlobal_definst.Application.InchesToPoints(0.5)
        .Orientation = XlPageOrientation.xlPortrait
        .Zoom = False
        .FitToPagesWide = 1
        .FitToPagesTall = False
      ElseIf WidthIn < Pw - 1.5 Then 'Width < Page Width in inches minus 1.5", use three-quarter inch margin
        .LeftMargin = ExcelGlobal_definst.Application.InchesToPoints(0.75)
        .Orientation = XlPageOrientation.xlPortrait
        .Zoom = 100
        .FitToPagesWide = False
        .FitToPagesTall = False
      ElseIf WidthIn < Hi - 1.5 Then '(Width < Page Length in inches minus 1.5", use half inch margin)
        .LeftMargin = ExcelGlobal_definst.Application.InchesToPoints(0.5)
        .Orientation = XlPageOrientation.xlLandscape
        .Zoom = 100
        .FitToPagesWide = False
        .FitToPagesTall = False
      Else
        .LeftMargin = ExcelGlobal_definst.Application.InchesToPoints(0.5)
        .Orientation = XlPageOrientation.xlLandscape
        .Zoom = False
        .FitToPagesWide = 1
        .FitToPagesTall = False
      End If
    End With

    ' Title rows and columns are set after the print area. An empty string clears any left over
    ' from an earlier print.
    With ws.PageSetup
      .PrintTitleRows = PrintRows
      .PrintTitleColumns = TitleCols
    End With

    ' A "1" as the ninth character of PrintComb always previews. The checkbox is only consulted
    ' when PrintComb is empty; otherwise the sheet prints directly.
    If Mid(PrintComb, 9, 1) = "1" Then
      xlBook.Windows(1).SelectedSheets.PrintOut(Copies:=1, Preview:=True, Collate:=True)
    ElseIf cbPrintPreview.CheckState = CheckState.Checked And PrintComb = "" Then
      xlBook.Windows(1).SelectedSheets.PrintOut(Copies:=1, Preview:=True, Collate:=True)
    Else
      xlBook.Windows(1).SelectedSheets.PrintOut(Copies:=1, Collate:=True)
    End If
    ' Resets the print area, center header and page-break display so the next sheet printed does
    ' not inherit them.
    ws.PageSetup.PrintArea = ""
    ws.PageSetup.CenterHeader = ""
    ws.DisplayPageBreaks = False
    ws.Range("A1").Select()

    Exit Sub
' Any error after On Error lands here, so the cleanup after printing is skipped. Error 440 and
' error 1004 are reported as cancellations; others show their number and description.
Errorhandler:
    Select Case Err.Number
      Case 440
        Call MsgBox("User Cancelled Anaysis Macro", MsgBoxStyle.Exclamation, "BRIDGwall")
      Case 1004
        Call MsgBox("User Cancelled Output Macro", MsgBoxStyle.Exclamation, "BRIDGwall")
      Case Else
        Call MsgBox("Error Number " & Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation, "BRIDGwall")
    End Select

  End Sub

  Private Sub ConfirmPrint(ByRef PStatus As String)

  End Sub

  Private Sub cmdPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPath.Click
    Dim Msg As String
    Msg = "Press OK to Change Default Path to:"
    Msg = Msg & vbCr & lbPath.Text

    ' Only OK saves the path to user settings.
    If MsgBox(Msg, MsgBoxStyle.OkCancel, "BRIDGwall") = MsgBoxResult.Ok Then
      ' FilePath is also printed in the Titles sheet footer, and saving it to settings makes it
      ' the default path on later runs.
      FilePath = lbPath.Text
      My.Settings.MyFilePath = FilePath
      My.Settings.Save()
    End If

  End Sub

  Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
    Dim MyProject As String = ""

    On Error GoTo Errorhandler
    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    wi = xlBook.Worksheets("Input")

    ' MyProject joins the Project cell and the cell below it, separated by eight spaces.
    MyProject = wi.Range("Project").Value & "        "
    MyProject = MyProject & wi.Range("Project").Offset(1, 0).Value

    ' The form stays hidden while sheets print and is shown again on both the normal exit and the
    ' error exit.
    Me.Hide()
    DesignCode = Me.cbCode.Text

    If obMetric.Checked = True Then
      If cbInput.Checked = True Then
        PrintSheet(MyProject, "Input")
      End If

      If cbG1.Checked = True Then
        PrintSheet(MyProject, "Geo 1")
      End If

      If cbG2.Checked = True Then
        PrintSheet(MyProject, "Geo 2")
      End If

      If cbG3.Checked = True Then
        PrintSheet(MyProject, "Geo 3")
      End If

      If cbG4.Checked = True Then
        PrintSheet(MyProject, "Geo 4")
      End If

      If cbG5.Checked = True Then
        PrintSheet(MyProject, "Geo 5")
      End If

      If cbS1.Checked = True Then
        PrintSheet(MyProject, "Str 1")
      End If

      If cbS2.Checked = True Then
        PrintSheet(MyProject, "Str 2")
      End If

      If cbS3.Checked = True Then
        PrintSheet(MyProject, "Str 3")
      End If

      If cbS4.Checked = True Then
        PrintSheet(MyProject, "Str 4")
      End If

      ' Design sheet names depend on DesignCode. Only "CHBDC" and "AASHTO" match a sheet, so any
      ' other code prints neither design sheet.
      If cbDesign1.Checked = True And DesignCode = "CHBDC" Then
        PrintSheet(MyProject, "Design 1")
      End If
      If cbDesign1.Checked = True And DesignCode = "AASHTO" Then
        PrintSheet(MyProject, "Design1")
      End If

      If cbDesign2.Checked = True And DesignCode = "CHBDC" Then
        PrintSheet(MyProject, "Design 2")
      End If
      If cbDesign2.Checked = True And DesignCode = "AASHTO" Then
        PrintSheet(MyProject, "Design2")
      End If
    Else
      ' The non-metric branch prints the same set of sheets under their underscore-named variants.
      If cbInput.Checked = True Then
        PrintSheet(MyProject, "Input_")
      End If

      If cbG1.Checked = True Then
        PrintSheet(MyProject, "Geo_1")
      End If

      If cbG2.Checked = True Then
        PrintSheet(MyProject, "Geo_2")
      End If

      If cbG3.Checked = True Then
        PrintSheet(MyProject, "Geo_3")
      End If

      If cbG4.Checked = True Then
        PrintSheet(MyProject, "Geo_4")
      End If

      If cbG5.Checked = True Then
        PrintSheet(MyProject, "Geo_5")
      End If

      If cbS1.Checked = True Then
        PrintSheet(MyProject, "Str_1")
      End If

      If cbS2.Checked = True Then
        PrintSheet(MyProject, "Str_2")
      End If

      If cbS3.Checked = True Then
        PrintSheet(MyProject, "Str_3")
      End If

      If cbS4.Checked = True Then
        PrintSheet(MyProject, "Str_4")
      End If

      If cbDesign1.Checked = True And DesignCode = "CHBDC" Then
        PrintSheet(MyProject, "Design_1")
      End If
      If cbDesign1.Checked = True And DesignCode = "AASHTO" Then
        PrintSheet(MyProject, "Design1_")
      End If

      If cbDesign2.Checked = True And DesignCode = "CHBDC" Then
        PrintSheet(MyProject, "Design_2")
      End If
      If cbDesign2.Checked = True And DesignCode = "AASHTO" Then
        PrintSheet(MyProject, "Design2_")
      End If
    End If

    'Uncheck all the checkboxes
    cbInput.CheckState = CheckState.Unchecked
    ' After a successful print the selection is cleared and the Select All caption restored, so
    ' the next Select All click checks every box again.
    cbG1.CheckState = CheckState.Unchecked
    cbG2.CheckState = CheckState.Unchecked
    cbG3.CheckState = CheckState.Unchecked
    cbG4.CheckState = CheckState.Unchecked
    cbG5.CheckState = CheckState.Unchecked
    cbS1.CheckState = CheckState.Unchecked
    cbS2.CheckState = CheckState.Unchecked
    cbS3.CheckState = CheckState.Unchecked
    cbS4.CheckState = CheckState.Unchecked
    cbDesign1.CheckState = CheckState.Unchecked
    cbDesign2.CheckState = CheckState.Unchecked

    cmdSelectAll.Text = "Select All"

    Me.Show()
    Cursor.Current = System.Windows.Forms.Cursors.Default

    Exit Sub
Errorhandler:
    ' On error the form and cursor are restored, but the checkboxes keep their state so the user
    ' can retry.
    Me.Show()
    Cursor.Current = System.Windows.Forms.Cursors.Default
    Call MsgBox("Error Number " & Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation, "BRIDGwall")
  End Sub

  Private Sub PrintSheet(ByVal MyProject As String, ByVal Sheet As String)

    ' The status label tells the user which sheet is printing while the form is hidden.
    Label184.Text = "Printing " & Sheet & " Sheet.........please wait"

    ws = xlBook.Worksheets(Sheet)
    ' Activation matters because PrintTable reads xlBook.ActiveSheet rather than the sheet named
    ' here.
    ws.Activate()
    'MY code for defining the start can have variable titles rows and columns
    Dim Start As String = "A1"
    'Represents the width of Range on the table selected
    Dim TitleWidth As Short = ws.Range("P1").Value
    'Represents the height of the Title rows to be SKIPPED
    Dim TitleHeight As Short = 0
    'Represents the height of the selected table range
    Dim BodyHeight As Short = ws.Range("P2").Value
    ' "No" leaves PrintTable without repeating title rows, and the empty Columns string clears
    ' title columns. With TitleHeight 0 the table starts exactly at A1.
    Dim Rows As String = "No"
    Dim Columns As String = ""

    PrintTable(MyProject, Start, TitleWidth, TitleHeight, BodyHeight, Rows, Columns, Sheet)
    ' PrintTable handles its own errors, so control returns here and the label is cleared even
    ' when a print fails.
    Label184.Text = ""
  End Sub

  Private Sub cmdSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectAll.Click

    ' The button's caption serves as the toggle state: "Select All" checks every box, and any
    ' other caption unchecks them.
    If cmdSelectAll.Text = "Select All" Then

      cbInput.CheckState = CheckState.Checked
      cbG1.CheckState = CheckState.Checked
      cbG2.CheckState = CheckState.Checked
      cbG3.CheckState = CheckState.Checked
      cbG4.CheckState = CheckState.Checked
      cbG5.CheckState = CheckState.Checked
      cbS1.CheckState = CheckState.Checked
      cbS2.CheckState = CheckState.Checked
      cbS3.CheckState = CheckState.Checked
      cbS4.CheckState = CheckState.Checked
      cbDesign1.CheckState = CheckState.Checked
      cbDesign2.CheckState = CheckState.Checked

      cmdSelectAll.Text = "Select None"
    Else
      cbInput.CheckState = CheckState.Unchecked
      cbG1.CheckState = CheckState.Unchecked
      cbG2.CheckState = CheckState.Unchecked
      cbG3.CheckState = CheckState.Unchecked
      cbG4.CheckState = CheckState.Unchecked
      cbG5.CheckState = CheckState.Unchecked
      cbS1.CheckState = CheckState.Unchecked
      cbS2.CheckState = CheckState.Unchecked
      cbS3.CheckState = CheckState.Unchecked
      cbS4.CheckState = CheckState.Unchecked
      cbDesign1.CheckState = CheckState.Unchecked
      cbDesign2.CheckState = CheckState.Unchecked

      cmdSelectAll.Text = "Select All"
    End If

  End Sub

  ''' <summary>
  ''' Always returns True after showing the message and keeping it in ErrMsg for the status label.
  ''' </summary>
  Public Function SyncPError(ByVal EM As String) As Boolean
    MsgBox(EM, MsgBoxStyle.Exclamation, "BRIDGwall")
    ErrMsg = EM
    Return True
  End Function

End Class
