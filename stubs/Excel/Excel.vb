' Stand-in for Microsoft Excel and its interop assembly (Microsoft.Office.Interop.Excel).
' Excel cannot run on this machine and no registry serves its interop assembly, so this holds
' only the classes and members that BRIDGwall calls, doing their work through ClosedXML.
' Its printer writes each printed sheet as text to standard output.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports ClosedXML.Excel

Public Enum XlSheetVisibility
    xlSheetHidden = 0
    xlSheetVeryHidden = 2
    xlSheetVisible = -1
End Enum

Public Enum XlPageOrientation
    xlPortrait = 1
    xlLandscape = 2
End Enum

Public Enum XlReferenceStyle
    xlA1 = 1
    xlR1C1 = -4150
End Enum

Public Class [Global]
    Private Shared ReadOnly _application As New Application
    Public ReadOnly Property Application As Application
        Get
            Return _application
        End Get
    End Property
End Class

Public Class Application
    Public Property UserControl As Boolean = True
    Public ReadOnly Property Workbooks As Workbooks

    Public Sub New()
        Workbooks = New Workbooks(Me)
    End Sub

    Public Function InchesToPoints(Inches As Double) As Double
        Return Inches * 72
    End Function

    ''' <summary>Ends Excel. The stand-in runs inside the caller's process, so there is no Excel process to end.</summary>
    Public Sub Quit()
    End Sub
End Class

Public Class Workbooks
    Private ReadOnly _application As Application

    Friend Sub New(application As Application)
        _application = application
    End Sub

    Public Function Open(Filename As String) As Workbook
        Return New Workbook(_application, Filename)
    End Function
End Class

Public Class Workbook
    Friend ReadOnly Book As XLWorkbook
    Friend ReadOnly FileName As String
    Friend Dirty As Boolean = True
    Private ReadOnly _sheets As New Dictionary(Of String, Worksheet)(StringComparer.OrdinalIgnoreCase)

    Public ReadOnly Property Application As Application
    Public ReadOnly Property Worksheets As Sheets
    Public ReadOnly Property Windows As Windows
    Public Property ActiveSheet As Worksheet

    Friend Sub New(application As Application, path As String)
        Me.Application = application
        FileName = path
        Book = New XLWorkbook(path)
        Worksheets = New Sheets(Me)
        Windows = New Windows(Me)
        ' The active sheet starts as the first visible one. Real Excel opens on the sheet that was
        ' active when the file was saved.
        ActiveSheet = Sheet(Book.Worksheets.First(Function(s) s.Visibility = XLWorksheetVisibility.Visible).Name)
    End Sub

    Friend Function Sheet(name As String) As Worksheet
        If Not _sheets.ContainsKey(name) Then _sheets(name) = New Worksheet(Me, Book.Worksheet(name))
        Return _sheets(name)
    End Function

    ''' <summary>Brings every formula up to date after a write.</summary>
    Friend Sub Recalculate()
        If Dirty Then Book.RecalculateAllFormulas()
        Dirty = False
    End Sub

    ''' <summary>
    ''' Leaving out SaveChanges closes without saving here, where Excel would prompt the user if the
    ''' workbook had changed.
    ''' </summary>
    Public Sub Close(Optional SaveChanges As Object = Nothing)
        If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Book.Save()
        Book.Dispose()
    End Sub
End Class

Public Class Sheets
    Private ReadOnly _book As Workbook
    Private ReadOnly _selected As Boolean

    Friend Sub New(book As Workbook, Optional selected As Boolean = False)
        _book = book
        _selected = selected
    End Sub

    Default Public ReadOnly Property Item(Index As Object) As Worksheet
        Get
            If TypeOf Index Is String Then Return _book.Sheet(CStr(Index))
            Return _book.Sheet(_book.Book.Worksheet(CInt(Index)).Name)
        End Get
    End Property

    ''' <summary>The stand-in printer: each printed sheet goes to standard output as text.</summary>
    Public Sub PrintOut(Optional Copies As Object = Nothing, Optional Preview As Object = Nothing, Optional Collate As Object = Nothing)
        ' Copies and Collate are ignored, and a preview still prints with a tag, where Excel would
        ' show the preview instead of printing.
        Dim sheets As IEnumerable(Of Worksheet) = If(_selected, {_book.ActiveSheet}, _book.Book.Worksheets.Select(Function(s) _book.Sheet(s.Name)))
        For Each ws In sheets
            ws.Print(Preview IsNot Nothing AndAlso CBool(Preview))
        Next
    End Sub
End Class

Public Class Windows
    Private ReadOnly _window As Window

    Friend Sub New(book As Workbook)
        _window = New Window(book)
    End Sub

    Default Public ReadOnly Property Item(Index As Object) As Window
        Get
            ' Any index gives the same single window, where Excel fails on an index past the
            ' window count.
            Return _window
        End Get
    End Property
End Class

Public Class Window
    Public Property Visible As Boolean
    Public ReadOnly Property SelectedSheets As Sheets

    Friend Sub New(book As Workbook)
        SelectedSheets = New Sheets(book, True)
    End Sub
End Class

Public Class PageSetup
    Public Property PrintArea As String = ""
    Public Property LeftHeader As String = ""
    Public Property CenterHeader As String = ""
    Public Property RightHeader As String = ""
    Public Property LeftFooter As String = ""
    Public Property CenterFooter As String = ""
    Public Property RightFooter As String = ""
    Public Property LeftMargin As Double
    Public Property RightMargin As Double
    Public Property TopMargin As Double
    Public Property BottomMargin As Double
    Public Property HeaderMargin As Double
    Public Property FooterMargin As Double
    Public Property Orientation As XlPageOrientation = XlPageOrientation.xlPortrait
    Public Property Zoom As Object = 100
    Public Property FitToPagesWide As Object = 1
    Public Property FitToPagesTall As Object = 1
    Public Property BlackAndWhite As Boolean
    Public Property PrintTitleRows As String = ""
    Public Property PrintTitleColumns As String = ""
End Class

Public Class Worksheet
    Friend ReadOnly Book As Workbook
    Friend ReadOnly Sheet As IXLWorksheet
    Public ReadOnly Property PageSetup As New PageSetup
    Public Property DisplayPageBreaks As Boolean
    Public Property ProtectContents As Boolean

    Friend Sub New(book As Workbook, sheet As IXLWorksheet)
        Me.Book = book
        Me.Sheet = sheet
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Sheet.Name
        End Get
    End Property

    Public Property Visible As XlSheetVisibility
        Get
            Select Case Sheet.Visibility
                Case XLWorksheetVisibility.Hidden : Return XlSheetVisibility.xlSheetHidden
                Case XLWorksheetVisibility.VeryHidden : Return XlSheetVisibility.xlSheetVeryHidden
                Case Else : Return XlSheetVisibility.xlSheetVisible
            End Select
        End Get
        Set(value As XlSheetVisibility)
            ' Nothing here stops the last visible sheet from being hidden, which Excel refuses.
            Select Case value
                Case XlSheetVisibility.xlSheetHidden : Sheet.Visibility = XLWorksheetVisibility.Hidden
                Case XlSheetVisibility.xlSheetVeryHidden : Sheet.Visibility = XLWorksheetVisibility.VeryHidden
                Case Else : Sheet.Visibility = XLWorksheetVisibility.Visible
            End Select
        End Set
    End Property

    ''' <summary>A name of this sheet, then a workbook name, else an A1 address; or the block between two ranges.</summary>
    Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
        If Cell2 IsNot Nothing Then
            Dim a As Range = If(TypeOf Cell1 Is Range, Cell1, Range(Cell1)), b As Range = If(TypeOf Cell2 Is Range, Cell2, Range(Cell2))
            Return New Range(Me, a.Row, a.Column, b.LastRow, b.LastColumn)
        End If
        Dim key As String = CStr(Cell1)
        Dim found As IXLDefinedName = Nothing
        If Sheet.DefinedNames.TryGetValue(key, found) OrElse Book.Book.DefinedNames.TryGetValue(key, found) Then
            Dim r = found.Ranges.First()
            Return New Range(Book.Sheet(r.Worksheet.Name), r.RangeAddress)
        End If
        Return New Range(Me, Sheet.Range(key).RangeAddress)
    End Function

    Default Public ReadOnly Property Item(Name As String) As Range
        Get
            Return Range(Name)
        End Get
    End Property

    Public ReadOnly Property Cells(RowIndex As Object, ColumnIndex As Object) As Range
        Get
            Return New Range(Me, CInt(RowIndex), CInt(ColumnIndex), CInt(RowIndex), CInt(ColumnIndex))
        End Get
    End Property

    ''' <summary>
    ''' Protection only sets a flag and ignores the password. Writing Value still works on a
    ''' protected sheet, where Excel raises an error for locked cells.
    ''' </summary>
    Public Sub Protect(Optional Password As Object = Nothing)
        ProtectContents = True
    End Sub

    Public Sub Unprotect(Optional Password As Object = Nothing)
        ProtectContents = False
    End Sub

    Public Sub Activate()
        Book.ActiveSheet = Me
    End Sub

    Public Sub [Select]()
        Activate()
    End Sub

    Private Function Codes(text As String) As String
        text = Regex.Replace(text, "&(\d+|B|I|U|""[^""]*"")", "")
        ' &P and &N always give 1, not the page number and page count that Excel fills in.
        Return text.Replace("&D", Date.Today.ToShortDateString()).Replace("&T", Date.Now.ToShortTimeString()) _
            .Replace("&P", "1").Replace("&N", "1").Replace("&F", IO.Path.GetFileName(Book.FileName)) _
            .Replace("&A", Name).Replace("&&", "&").Replace(vbCr, " / ").Replace(vbLf, " / ")
    End Function

    Friend Sub Print(preview As Boolean)
        Dim ps = PageSetup
        Console.WriteLine("=== Printed sheet: " & Name & If(preview, " (Preview)", "") & " ===")
        Console.WriteLine("Header: " & Codes(ps.LeftHeader) & " | " & Codes(ps.CenterHeader) & " | " & Codes(ps.RightHeader))
        Console.WriteLine("Page: " & If(ps.Orientation = XlPageOrientation.xlLandscape, "Landscape", "Portrait") &
                          If(TypeOf ps.Zoom Is Boolean, ", fit " & CStr(ps.FitToPagesWide) & " page wide", ", zoom " & CStr(ps.Zoom)) &
                          If(ps.BlackAndWhite, ", black and white", ", colour"))
        Dim area = If(ps.PrintArea = "", Sheet.RangeUsed(), Sheet.Range(ps.PrintArea.Replace("$", "")))
        Book.Recalculate()
        If area IsNot Nothing Then
            For Each row In area.Rows()
                Console.WriteLine(String.Join(vbTab, row.Cells().Select(Function(c) c.GetFormattedString())))
            Next
        End If
        Console.WriteLine("Footer: " & Codes(ps.LeftFooter) & " | " & Codes(ps.CenterFooter) & " | " & Codes(ps.RightFooter))
    End Sub
End Class

Public Class Range
    Private ReadOnly _sheet As Worksheet
    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Column As Integer
    Friend ReadOnly LastRow As Integer
    Friend ReadOnly LastColumn As Integer

    Friend Sub New(sheet As Worksheet, address As IXLRangeAddress)
        Me.New(sheet, address.FirstAddress.RowNumber, address.FirstAddress.ColumnNumber, address.LastAddress.RowNumber, address.LastAddress.ColumnNumber)
    End Sub

    Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer)
        _sheet = sheet
        Me.Row = row
        Me.Column = column
        Me.LastRow = lastRow
        Me.LastColumn = lastColumn
    End Sub

    Private ReadOnly Property Cell As IXLCell
        Get
            Return _sheet.Sheet.Cell(Row, Column)
        End Get
    End Property

    ''' <summary>A number reads as Double, text as String, an empty cell as Nothing; formulas are up to date.</summary>
    Public Property Value As Object
        Get
            ' Only the top-left cell is read here, and the setter below writes only that cell.
            ' Excel returns a 2-D array for a multi-cell range, writes every cell in it, and gives
            ' error cells as numeric error codes rather than text.
            If Cell.HasFormula Then _sheet.Book.Recalculate()
            Dim v = Cell.Value
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case XLDataType.Text : Return v.GetText()
                Case Else : Return v.ToString()
            End Select
        End Get
        Set(value As Object)
            Dim number As Double
            _sheet.Book.Dirty = True
            If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                Cell.Value = Blank.Value
            ElseIf TypeOf value Is String AndAlso Double.TryParse(CStr(value), NumberStyles.Float, CultureInfo.CurrentCulture, number) Then
                Cell.Value = number
            ElseIf TypeOf value Is String Then
                ' Text starting with = is stored as plain text, where Excel would enter it as a
                ' formula.
                Cell.Value = CStr(value)
            ElseIf TypeOf value Is Boolean Then
                Cell.Value = CBool(value)
            ElseIf TypeOf value Is Date Then
                Cell.Value = CDate(value)
            Else
                Cell.Value = CDbl(value)
            End If
        End Set
    End Property

    Public ReadOnly Property Text As String
        Get
            If Cell.HasFormula Then _sheet.Book.Recalculate()
            Return Cell.GetFormattedString()
        End Get
    End Property

    Public Function Offset(Optional RowOffset As Object = 0, Optional ColumnOffset As Object = 0) As Range
        Dim r = CInt(RowOffset), c = CInt(ColumnOffset)
        Return New Range(_sheet, Row + r, Column + c, LastRow + r, LastColumn + c)
    End Function

    ''' <summary>Width in points: a column of w characters is (7 w + 5) pixels, 3/4 point each.</summary>
    Public ReadOnly Property Width As Double
        Get
            Dim total As Double
            For c = Column To LastColumn
                total += (Math.Truncate(_sheet.Sheet.Column(c).Width * 7 + 0.5) + 5) * 0.75
            Next
            Return total
        End Get
    End Property

    ''' <summary>
    ''' RowAbsolute, ColumnAbsolute and ReferenceStyle are ignored. The result is always absolute
    ''' A1, which is only Excel's default.
    ''' </summary>
    Public Function Address(Optional RowAbsolute As Object = Nothing, Optional ColumnAbsolute As Object = Nothing, Optional ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1) As String
        Dim first = _sheet.Sheet.Cell(Row, Column).Address.ToStringFixed()
        If LastRow = Row AndAlso LastColumn = Column Then Return first
        Return first & ":" & _sheet.Sheet.Cell(LastRow, LastColumn).Address.ToStringFixed()
    End Function

    ''' <summary>
    ''' Selecting only activates the sheet. No cell selection is kept, unlike Excel.
    ''' </summary>
    Public Sub [Select]()
        _sheet.Activate()
    End Sub

    Public Sub Activate()
        _sheet.Activate()
    End Sub
End Class
