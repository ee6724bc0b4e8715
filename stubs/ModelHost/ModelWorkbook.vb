' Stand-in for the maker's model workbook: writes it in its plainest working form, with every
' sheet and name that BRIDGwall reads and writes, sample metric inputs and a few plain formulas.
Imports ClosedXML.Excel

Public Module ModelWorkbook
    Public Const CurrentVersion As String = "3.0.0"

    ' Print sheets and their table widths in columns: narrow prints portrait, 12 columns
    ' landscape, 16 columns fitted to one page.
    Private ReadOnly PrintSheets As (Name As String, Width As Integer)() = {
        ("Input_", 4), ("Geo 1", 4), ("Geo 2", 4), ("Geo 3", 4), ("Geo 4", 4), ("Geo 5", 4),
        ("Geo_1", 4), ("Geo_2", 4), ("Geo_3", 4), ("Geo_4", 4), ("Geo_5", 4),
        ("Str 1", 12), ("Str 2", 12), ("Str 3", 12), ("Str 4", 12),
        ("Str_1", 12), ("Str_2", 12), ("Str_3", 12), ("Str_4", 12),
        ("Design 1", 16), ("Design 2", 16), ("Design_1", 16), ("Design_2", 16),
        ("Design1", 16), ("Design2", 16), ("Design1_", 16), ("Design2_", 16)}

    ''' <summary>Writes a Retaining Wall or Abutment model workbook of the given version.</summary>
    Public Sub Write(path As String, designType As String, Optional version As String = CurrentVersion)
        Dim abutment As Boolean = designType = "Abutment"
        Using wb As New XLWorkbook
            Dim wi = wb.Worksheets.Add("Input")
            Down(wi, "Project", 1, {"Example " & designType, "P-001", "Client", "Design Firm", "Designer",
                                    Date.Today.ToString("yyyy-MM-dd"), version, designType, "CHBDC"})
            If abutment Then
                Down(wi, "Dimensions", 12, {4.0, 0.8, 1.5, 1.0, 1.2, 2.0, 1.2, 1.0, 0.3, 0.5, Nothing, "Cantilever"})
            Else
                Down(wi, "Dimensions", 12, {3.0, 0.6, 0.0, 0.8, 0.5, 1.5, 0.3, 1.0, 0.0, 0.0, Nothing, "Cantilever"})
            End If
            Down(wi, "SLS", 26, {100, 400, 0, 350, 50, 40, Nothing, Nothing, Nothing, Nothing, 20, Nothing, 10, 30, 0, 25})
            Down(wi, "ULS", 26, {150, 500, 0, 450, 70, 55, Nothing, Nothing, Nothing, Nothing, 30, Nothing, 15, 40, 0, 35}, 5)
            Down(wi, "AddLoad", 44, {0, 0, Nothing, 0, 0, Nothing, 0, 0, Nothing, 0, 0})
            wi.Cell(57, 4).Value = 0
            Down(wi, "UDL", 58, {12, 5})
            Down(wi, "Seismic", 61, {0})
            Down(wi, "Density", 63, {23.5, 0, Nothing, Nothing, Nothing, 0, 0, 0, 0, Nothing, 0, 0, 0, 0, 0, 0, 0, 0})
            wi.Cell(68, 6).Value = 0
            Down(wi, "Backfill1", 83, {18.0, 0, 0, Nothing, 0})
            Down(wi, "Backfill2", 90, {0.6, 18.0, 30})
            Dim row = 94
            For Each item In {("Friction1", CObj(0)), ("Friction2", 30), ("dist_h2", 0.5), ("Approach", "Yes"),
                              ("WallRotation", 0), ("LgthSlope", 0), ("BearingSLS", 300), ("BearingULS", 500),
                              ("SlidingC", 0), ("SlidingC2", 0), ("FrictionAngle1", 30), ("FrictionAngle2", 30),
                              ("SoilType", ""), ("Overburden", 0), ("ShearC", 0), ("SandClay", ""), ("DensityFounding", 19),
                              ("EarthResSLS", 1.0), ("EarthOverMax", 1.25), ("EarthOverMin", 0.8), ("EarthSurchMax", 1.25),
                              ("EarthSurchMin", 0.8), ("EarthSurchLiveMax", 1.7), ("EarthEQ", 1.0), ("EarthResMax", 1.25),
                              ("EarthResMin", 0.5), ("DeadSelfMax", 1.1), ("DeadSelfMin", 0.95), ("DeadEarthMax", 1.25),
                              ("DeadEarthMin", 0.8), ("StabilityMinDead", 0.9), ("StabilityMinEarth", 0.8),
                              ("WaterMax", 1.1), ("WaterMin", 0.9)}
                ' Workbooks older than 1.3.1 have no SlidingC2.
                If item.Item1 <> "SlidingC2" OrElse New Version(version) >= New Version("1.3.1") Then Down(wi, item.Item1, row, {item.Item2})
                row += 1
            Next
            Table(wi, 4, 9)

            Dim wk2 = wb.Worksheets.Add("WK2")
            Down(wk2, "Units", 2, {1}, 2)
            ' One factor a quantity group, converting from the other system into the one Units names:
            ' length, force/length, moment/length, force, moment, pressure, density.
            For Each factor In {(5, 0.3048), (7, 14.5939), (8, 4.44822), (9, 14.5939), (10, 4.44822), (11, 47.8803), (12, 157.087)}
                wk2.Cell(factor.Item1, 6).FormulaA1 = "IF($B$2=1," & factor.Item2 & ",1/" & factor.Item2 & ")"
            Next
            Down(wk2, "LenA", 15, {12}, 2)
            Down(wk2, "LenF", 16, {10}, 2)
            Down(wk2, "SkewA", 17, {0}, 2)
            Down(wk2, "TCy", 18, {0}, 2)
            Down(wk2, "TCx", 19, {0}, 2)
            Down(wk2, "TCCy", 20, {0}, 2)
            Down(wk2, "TCCx", 21, {0}, 2)
            Defaults(wk2, "AASHTOdef", 8, {1.0, 1.5, 0.9, 1.0, 1.35, 0.9, 1.25, 0.9, Nothing, 1.35, 1.0, Nothing, 1.5, 0.75, 1.75, 1.0, 1.0})
            Defaults(wk2, "CHBDCdef", 12, {1.0, 1.25, 0.8, 1.0, 1.25, 0.5, 1.1, 0.95, 0.9, 1.25, 0.8, 0.8, 1.25, 0.8, 1.7, 1.1, 0.9})
            ' 7 when the trial footing passes: toe >= 0.1 H, toe + base + heel >= 0.5 H and the SLS
            ' bearing capacity (kPa) >= 10 H, H = Y1 + Y2.
            Down(wk2, "Optimize", 24, {Nothing}, 2)
            wk2.Cell(24, 2).FormulaA1 = "IF(AND(ROUND(Input!D15-0.1*(Input!D12+Input!D13),6)>=0,ROUND(Input!D15+Input!D16+Input!D17-0.5*(Input!D12+Input!D13),6)>=0,Input!D100>=10*(Input!D12+Input!D13)),7,0)"
            Down(wk2, "VBlabel", 1, {"Name"}, 20, True)
            DesignSide(wk2)
            DesignSide(wb.Worksheets.Add("WK5"))

            Dim labels = wb.Worksheets.Add("Labels")
            Captions(labels, "VBlabel", 1, {"Label33", "Wall Height (m):", "Wall Height (ft):",
                                            "Label39", "Footing Depth (m):", "Footing Depth (ft):",
                                            "Label37", "Toe Width (m):", "Toe Width (ft):",
                                            "Label53", "Saturated Backfill Density (kN/m³):", "Saturated Backfill Density (kcf):",
                                            "Label18", "Allowable Concentric Bearing Capacity (kPa):", "Allowable Concentric Bearing Capacity (ksf):"})
            Captions(labels, "VBlabelA", 20, {"Label21", "Road Top to Abutment Top (m): ", "Road Top to Abutment Top (ft): ",
                                              "Label34", "Wall Width at Bearing Seat (m):", "Wall Width at Bearing Seat (ft):"})
            Captions(labels, "VBlabelR", 30, {"Label21", "Wall Rotation (degrees): ", "Wall Rotation (degrees): ",
                                              "Label34", "Wall Width at Top (m):", "Wall Width at Top (ft):"})

            For Each sheet In PrintSheets
                Dim ws = wb.Worksheets.Add(sheet.Name)
                Table(ws, sheet.Width, 3)
                If sheet.Name.EndsWith("_") OrElse sheet.Name.Contains("_") OrElse
                   (sheet.Name.StartsWith("Design") AndAlso Not sheet.Name.Contains(" ")) Then ws.Visibility = XLWorksheetVisibility.VeryHidden
            Next
            wb.SaveAs(path)
        End Using
    End Sub

    ''' <summary>Values down a column from row, the first cell named (workbook-wide unless scoped to the sheet).</summary>
    Private Sub Down(ws As IXLWorksheet, name As String, row As Integer, values As Object(), Optional column As Integer = 4, Optional scoped As Boolean = False)
        If ws.Cell(row, 3).IsEmpty() Then ws.Cell(row, 3).Value = name
        For i = 0 To values.Length - 1
            If values(i) IsNot Nothing Then ws.Cell(row + i, column).Value = XLCellValue.FromObject(values(i))
        Next
        ws.Cell(row, column).AsRange().AddToNamed(name, If(scoped, XLScope.Worksheet, XLScope.Workbook))
    End Sub

    ''' <summary>A default load factor table at the offsets GetDefaults reads.</summary>
    Private Sub Defaults(ws As IXLWorksheet, name As String, column As Integer, values As Object())
        Dim cells = {(0, 0), (7, 0), (7, 1), (8, 0), (9, 0), (9, 1), (13, 0), (13, 1), (13, 2), (14, 0), (14, 1), (14, 2), (18, 0), (18, 1), (19, 0), (20, 0), (20, 1)}
        For i = 0 To cells.Length - 1
            If values(i) IsNot Nothing Then ws.Cell(2 + cells(i).Item1, column + cells(i).Item2).Value = XLCellValue.FromObject(values(i))
        Next
        ws.Cell(2, column).AsRange().AddToNamed(name, XLScope.Workbook)
    End Sub

    ''' <summary>The names each design side holds (WK2 for abutments, WK5 for retaining walls).</summary>
    Private Sub DesignSide(ws As IXLWorksheet)
        Down(ws, "Incline", 27, {Nothing}, 2, True)
        ' B', the least footing length.
        ws.Cell(27, 2).FormulaA1 = "ROUND(0.4*(Input!D12+Input!D13),3)"
        Down(ws, "RebarSLS1", 35, {50}, 2, True)
        Down(ws, "RebarSLS2", 36, {100}, 2, True)
        Down(ws, "RebarULS1", 37, {80}, 2, True)
        Down(ws, "RebarULS2", 38, {150}, 2, True)
        Down(ws, "RebarULS3", 39, {60}, 2, True)
        Down(ws, "Piles1", 41, {500}, 2, True)
        Down(ws, "Piles2", 42, {-50, 20}, 2, True)
        Down(ws, "Piles3", 44, {100, 50}, 2, True)
        Down(ws, "Piles4", 46, {-30, 10, Nothing, 0}, 2, True)
    End Sub

    ''' <summary>A captions table: rows of Label name, metric caption, imperial caption below the anchor.</summary>
    Private Sub Captions(ws As IXLWorksheet, anchor As String, row As Integer, cells As String())
        ws.Cell(row, 1).Value = anchor
        ws.Cell(row, 1).AsRange().AddToNamed(anchor, XLScope.Worksheet)
        For i = 0 To cells.Length - 1
            ws.Cell(row + 1 + i \ 3, 1 + i Mod 3).Value = cells(i)
        Next
    End Sub

    ''' <summary>A small print table from A1, P1 columns wide and P2 rows high.</summary>
    Private Sub Table(ws As IXLWorksheet, width As Integer, height As Integer)
        ws.Cell("P1").Value = width
        ws.Cell("P2").Value = height
        If ws.Name = "Input" Then Return
        ws.Cell("A1").Value = ws.Name
        ws.Cell("A2").Value = "Project"
        ws.Cell("B2").FormulaA1 = "Input!D1"
        ws.Cell("A3").Value = "Wall Height"
        ws.Cell("B3").FormulaA1 = "Input!D12"
        ws.Cell(3, width).Value = "End"
    End Sub
End Module
