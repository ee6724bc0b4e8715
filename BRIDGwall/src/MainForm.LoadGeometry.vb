' Fills the main form's input controls from named ranges of an open Excel workbook, reading mostly
' from the "Input" sheet and from a second sheet held in wk2. LoadGeometry reads the project
' header, sets the unit buttons and runs Units_Click, then loads load factors, soil, bearing,
' dimension, rebar and pile values. DesignType, Valid and DesignCode choose which ranges are read
' and which controls are shown or enabled. It needs xlBook to be open already, reassigns the
' shared sheet fields wi and wk2, and ends by setting FileStatus to "Loaded" and enabling the
' form.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.FileIO
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadGeometry()

        ' Turns off any active error handler, so a missing named range or a failing Excel call
        ' raises to the caller instead of being skipped.
        On Error GoTo 0
        Cursor.Current = Cursors.WaitCursor
        ' Optimizing stays True from here until just before the wall-width and geometry fields are
        ' set, so any code that checks the flag sees True while most controls are filled.
        Optimizing = True
        ' wk2 starts as "WK2" but becomes "WK5" for designs other than abutments further down, so
        ' the later Incline, Rebar and Piles reads come from whichever sheet is set at that point.
        wi = xlBook.Worksheets("Input")
        wk2 = xlBook.Worksheets("WK2")

        ' Header lines are read downward from the "Project" cell by row offset; offset 6 is
        ' skipped, and offsets 7 and 8 go to a label and the code combo.
        tbProject0.Text = wi.Range("Project").Value
        tbProject1.Text = wi.Range("Project").Offset(1, 0).Value
        tbProject2.Text = wi.Range("Project").Offset(2, 0).Value
        tbProject3.Text = wi.Range("Project").Offset(3, 0).Value
        tbProject4.Text = wi.Range("Project").Offset(4, 0).Value
        tbProject5.Text = wi.Range("Project").Offset(5, 0).Value
        lbProject6.Text = wi.Range("Project").Offset(7, 0).Value
        cbCode.Text = wi.Range("Project").Offset(8, 0).Value

        obImperial.Enabled = True
        obMetric.Enabled = True

        ' A Units value of 1 selects metric; any other value, including an empty cell, selects
        ' imperial. Both branches set the same number format.
        If wk2.Range("Units").Value = 1 Then
            obMetric.Checked = True
            UseFormat = "####0.000"
        Else
            obImperial.Checked = True
            UseFormat = "####0.000"
        End If

        ' Called directly with Nothing arguments after the radio button is checked, so the handler
        ' works from the unit state set just above.
        Units_Click(Nothing, Nothing)

        ' Abutments read SLS and ULS factors at offsets 0 to 5, 10 and 12 to 15, skipping offsets
        ' 6 to 9 and 11. Their extra vertical loads come from "AddLoad"; other designs fill the
        ' same eight boxes from "Density" offsets 10 to 17.
        If DesignType = "Abutment" Then
            tbL11.Text = wi.Range("SLS").Value
            tbL21.Text = wi.Range("SLS").Offset(1, 0).Value
            tbL31.Text = wi.Range("SLS").Offset(2, 0).Value
            tbL41.Text = wi.Range("SLS").Offset(3, 0).Value
            tbL51.Text = wi.Range("SLS").Offset(4, 0).Value
            tbL61.Text = wi.Range("SLS").Offset(5, 0).Value
            tbL71.Text = wi.Range("SLS").Offset(10, 0).Value
            tbL91.Text = wi.Range("SLS").Offset(12, 0).Value
            tbL101.Text = wi.Range("SLS").Offset(13, 0).Value
            tbL111.Text = wi.Range("SLS").Offset(14, 0).Value
            tbL121.Text = wi.Range("SLS").Offset(15, 0).Value

            tbL12.Text = wi.Range("ULS").Value
            tbL22.Text = wi.Range("ULS").Offset(1, 0).Value
            tbL32.Text = wi.Range("ULS").Offset(2, 0).Value
            tbL42.Text = wi.Range("ULS").Offset(3, 0).Value
            tbL52.Text = wi.Range("ULS").Offset(4, 0).Value
            tbL62.Text = wi.Range("ULS").Offset(5, 0).Value
            tbL72.Text = wi.Range("ULS").Offset(10, 0).Value
            tbL92.Text = wi.Range("ULS").Offset(12, 0).Value
            tbL102.Text = wi.Range("ULS").Offset(13, 0).Value
            tbL112.Text = wi.Range("ULS").Offset(14, 0).Value
            tbL122.Text = wi.Range("ULS").Offset(15, 0).Value

            tbMaxFv1.Text = wi.Range("AddLoad").Value
            tbCMv1.Text = wi.Range("AddLoad").Offset(1, 0).Value
            tbMaxFv2.Text = wi.Range("AddLoad").Offset(6, 0).Value
            tbCMv2.Text = wi.Range("AddLoad").Offset(7, 0).Value
            tbMinFv1.Text = wi.Range("AddLoad").Offset(3, 0).Value
            tbCMv3.Text = wi.Range("AddLoad").Offset(4, 0).Value
            tbMinFv2.Text = wi.Range("AddLoad").Offset(9, 0).Value
            tbCMv4.Text = wi.Range("AddLoad").Offset(10, 0).Value

        Else
            tbMaxFv1.Text = wi.Range("Density").Offset(10, 0).Value
            tbCMv1.Text = wi.Range("Density").Offset(11, 0).Value
            tbMaxFv2.Text = wi.Range("Density").Offset(14, 0).Value
            tbCMv2.Text = wi.Range("Density").Offset(15, 0).Value
            tbMinFv1.Text = wi.Range("Density").Offset(12, 0).Value
            tbCMv3.Text = wi.Range("Density").Offset(13, 0).Value
            tbMinFv2.Text = wi.Range("Density").Offset(16, 0).Value
            tbCMv4.Text = wi.Range("Density").Offset(17, 0).Value
        End If

        ' g0 sits one row above the "UDL" cell, hence the negative offset.
        tbG01.Text = wi.Range("UDL").Offset(-1, 0).Value 'g0
        tbG11.Text = wi.Range("UDL").Value 'g1
        tbG12.Text = wi.Range("UDL").Offset(1, 0).Value 'g2
        tbGL2.Text = wi.Range("Seismic").Value 'Y2


        tbDensity.Text = wi.Range("Density").Value
        tbMaxFh1.Text = wi.Range("Density").Offset(5, 0).Value
        tbMinFh1.Text = wi.Range("Density").Offset(6, 0).Value
        tbMaxFh2.Text = wi.Range("Density").Offset(7, 0).Value
        tbMinFh2.Text = wi.Range("Density").Offset(8, 0).Value
        ' Offset(5, 2) reads two columns to the right of the first horizontal maximum factor.
        tbVD1.Text = wi.Range("Density").Offset(5, 2).Value
        tbB11.Text = wi.Range("Backfill1").Value 'overburden
        tbB31.Text = wi.Range("Friction1").Value 'friction1
        tbB41.Text = wi.Range("Friction2").Value 'friction2
        If DesignType = "Abutment" Then
            tbB51.Text = wi.Range("dist_h2").Value 'surcharge length
            comboL61.Text = wi.Range("Approach").Value 'Soil Model

        Else
            tbB21.Text = wi.Range("Backfill1").Offset(1, 0).Value 'surcharge
            tbB51.Text = wi.Range("WallRotation").Value 'Wall Rotation
            tbB61.Text = wi.Range("Backfill1").Offset(2, 0).Value 'Soil Group
            tbB71.Text = wi.Range("Backfill1").Offset(4, 0).Value
            tbB81.Text = wi.Range("LgthSlope").Value 'Length of slope

            ' Val gives 0 for blank or non-numeric text, so an empty slope length hides the g0
            ' label and box.
            If Val(tbB81.Text) = 0 Then
                Label131.Visible = False
                tbG01.Visible = False
            Else
                Label131.Visible = True
                tbG01.Visible = True
            End If


        End If


        tbB12.Text = wi.Range("Backfill2").Offset(1, 0).Value 'overburden
        tbB22.Text = wi.Range("Backfill2").Value 'surcharge
        tbB32.Text = wi.Range("Backfill2").Offset(2, 0).Value 'density

        ' When Valid is "Y" or "R", the bearing values come from the workbook; otherwise fixed
        ' values of 450 and 350 are entered and the boxes are disabled so they can't be changed.
        If Valid = "Y" Or Valid = "R" Then
            tbB62.Text = wi.Range("BearingULS").Value 'bearingULS
            tbB101.Text = wi.Range("BearingSLS").Value 'bearing SLS
        Else
            tbB62.Text = "450"
            tbB62.Enabled = False 'bearingULS
            tbB101.Text = "350"
            tbB101.Enabled = False 'bearing SLS
        End If

        cbB72.Text = wi.Range("SoilType").Value
        tbB82.Text = wi.Range("FrictionAngle1").Value 'soil 1
        tbB92.Text = wi.Range("FrictionAngle2").Value
        tbB102.Text = wi.Range("SlidingC").Value
        tbB132.Text = wi.Range("SlidingC2").Value
        tbB112.Text = wi.Range("Overburden").Value
        tbB122.Text = wi.Range("ShearC").Value
        cbB142.Text = wi.Range("SandClay").Value 'sand, clay

        tbB152.Text = wi.Range("DensityFounding").Value
        tbI31.Text = wi.Range("EarthResSLS").Value
        tbI32a.Text = wi.Range("EarthOverMax").Value
        tbI32b.Text = wi.Range("EarthOverMin").Value
        tbI33a.Text = wi.Range("EarthSurchMax").Value
        tbI33b.Text = wi.Range("EarthSurchMin").Value
        tbI34a.Text = wi.Range("EarthSurchLiveMax").Value
        tbI35a.Text = wi.Range("EarthEQ").Value
        tbI36a.Text = wi.Range("EarthResMax").Value
        tbI36b.Text = wi.Range("EarthResMin").Value
        tbI37a.Text = wi.Range("DeadSelfMax").Value
        tbI37b.Text = wi.Range("DeadSelfMin").Value
        tbI38a.Text = wi.Range("DeadEarthMax").Value
        tbI38b.Text = wi.Range("DeadEarthMin").Value

        ' Stability minimum factors are only loaded under CHBDC; for any other code these boxes
        ' keep whatever text they already had.
        If DesignCode = "CHBDC" Then
            tbI37c.Text = wi.Range("StabilityMinDead").Value
            tbI38c.Text = wi.Range("StabilityMinEarth").Value

        End If

        If Valid = "Y" Or Valid = "R" Then
            ' The first dimension follows the same Valid rule as the bearing values: a fixed 3.0
            ' and a disabled box when Valid isn't "Y" or "R".
            tbY1.Text = wi.Range("Dimensions").Value
        Else
            tbY1.Text = "3.0"
            tbY1.Enabled = False
        End If

        tbY2.Text = wi.Range("Dimensions").Offset(1, 0).Value
        tbY3.Text = wi.Range("Dimensions").Offset(2, 0).Value
        ' W1 to W4 are copied as stored, while W5 is derived as offset 7 minus offset 3; for
        ' example 4.200 and 1.500 give "2.700".
        tbW1.Text = wi.Range("Dimensions").Offset(3, 0).Value
        tbW2.Text = wi.Range("Dimensions").Offset(4, 0).Value
        tbW3.Text = wi.Range("Dimensions").Offset(5, 0).Value
        tbW4.Text = wi.Range("Dimensions").Offset(6, 0).Value
        ' Needs to be calculated and updated here.
        tbW5.Text = Format(wi.Range("Dimensions").Offset(7, 0).Value - wi.Range("Dimensions").Offset(3, 0).Value, "#0.000")
        ' Offset 9 of "Dimensions" is read here, and for designs other than abutments it is also
        ' read into tbG1 below.
        tbp.Text = wi.Range("Dimensions").Offset(9, 0).Value

        Optimizing = False

        If DesignType = "Abutment" Then
            wk2 = xlBook.Worksheets("WK2")
            ' For abutments W6 is offset 6 minus offset 8, for example 2.5 minus 0.5 gives 2. The
            ' result is assigned without Format, so its text follows the default number-to-string
            ' conversion.
            tbW6.Text = wi.Range("Dimensions").Offset(6, 0).Value - wi.Range("Dimensions").Offset(8, 0).Value
            tbG1.Text = wk2.Range("LenA").Value
            tbG2.Text = wk2.Range("LenF").Value
            tbG3.Text = wk2.Range("SkewA").Value

        Else
            ' From here on, wk2 refers to "WK5" for designs other than abutments.
            wk2 = xlBook.Worksheets("WK5")
            tbW6.Text = wi.Range("Dimensions").Offset(8, 0).Value
            tbG1.Text = wi.Range("Dimensions").Offset(9, 0).Value
            ' LenF is still read from "WK2" even though wk2 now points at "WK5".
            tbG2.Text = xlBook.Worksheets("WK2").Range("LenF").Value

            tbI39a.Text = wi.Range("WaterMax").Value
            tbI39b.Text = wi.Range("WaterMin").Value
        End If

        ' Each geometry box is only ever checked, never cleared, so a box that was already checked
        ' stays checked when its cell isn't 1.
        If wk2.Range("Incline").Offset(2, 5).Value = 1 Then cbGeo1.Checked = True
        If wk2.Range("Incline").Offset(3, 5).Value = 1 Then cbGeo2.Checked = True
        If wk2.Range("Incline").Offset(4, 5).Value = 1 Then cbGeo3.Checked = True
        If wk2.Range("Incline").Offset(5, 5).Value = 1 Then cbGeo4.Checked = True

        ' A gravity wall is chosen for an abutment with Friction1 above 0, or for a retaining wall
        ' with Friction1 or wall rotation above 0. tbB51 holds the surcharge length for abutments,
        ' but it is only tested for retaining walls. Every other case, including any other
        ' DesignType, shows the cantilever layout.
        If Val(tbB31.Text) > 0 And DesignType = "Abutment" Then
            tbW3.Visible = False
            ' W3 is cleared as well as hidden, so a gravity layout keeps no stale W3 value.
            tbW3.Text = ""
            lbType.Text = "Gravity"
            rbFixHeel.Visible = False
            rbFixNone.Visible = False
            rbFixToe.Visible = False
        Else
            If (Val(tbB31.Text) > 0 Or Val(tbB51.Text) > 0) And DesignType = "Retaining Wall" Then
                tbW3.Visible = False
                tbW3.Text = ""
                lbType.Text = "Gravity"
                rbFixHeel.Visible = False
                rbFixNone.Visible = False
                rbFixToe.Visible = False
            Else
                tbW3.Visible = True
                lbType.Text = "Cantilever"
                rbFixHeel.Visible = True
                rbFixNone.Visible = True
                rbFixToe.Visible = True
            End If

        End If

        ' These rebar values come from whichever sheet wk2 holds now: "WK2" for abutments, "WK5"
        ' otherwise.
        tbD11.Text = wk2.Range("RebarSLS1").Value 'res
        tbD12.Text = wk2.Range("RebarSLS2").Value 'res
        tbD21.Text = wk2.Range("RebarULS1").Value 'res
        tbD22.Text = wk2.Range("RebarULS2").Value 'res
        tbD23.Text = wk2.Range("RebarULS3").Value 'res

        tbPD1.Text = wk2.Range("Piles1").Value  'rebar1
        tbPD21.Text = wk2.Range("Piles2").Value 'rebar2
        tbPD31.Text = wk2.Range("Piles3").Value 'rebar3
        tbPD41.Text = wk2.Range("Piles4").Value 'Rebar4

        ' The second pile row and the four TC values are only loaded for abutments; other designs
        ' leave these boxes unchanged.
        If DesignType = "Abutment" Then
            tbPD22.Text = wk2.Range("Piles2").Offset(1, 0).Value 'rebar2
            tbPD32.Text = wk2.Range("Piles3").Offset(1, 0).Value 'rebar3
            tbPD42.Text = wk2.Range("Piles4").Offset(1, 0).Value 'Rebar4
            tbPD72.Text = wk2.Range("Piles4").Offset(3, 0).Value 'Rebar4

            tbPD51.Text = wk2.Range("TCy").Value 'templimity
            tbPD52.Text = wk2.Range("TCx").Value 'templimitx
            tbPD61.Text = wk2.Range("TCCy").Value 'templimity
            tbPD62.Text = wk2.Range("TCCx").Value 'templimitx

        End If

        FileStatus = "Loaded"
        ' The form is enabled only after every field has been filled, when FileStatus already
        ' reads "Loaded".
        Enabled = True

        SSTab1.Focus()
        Cursor.Current = Cursors.Default
    End Sub
End Class
