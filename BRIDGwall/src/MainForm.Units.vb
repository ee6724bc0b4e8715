' Switches the form and its workbook between metric and imperial units when either unit option is
' clicked. It records the choice in the Units cell of the WK2 sheet and points the sheet-selector
' combo boxes at the matching sheet names. It sets form label texts from lists on the Labels
' sheet. If a file is loaded and the units really changed, it rescales the entered and computed
' values with factors read beside Units. Last, it shows the sheet set for the chosen units and
' hides the other. Rescale must be computed before the Units cell is overwritten, since it
' compares the old stored units with the new choice.
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub Units_Click(sender As Object, e As EventArgs) Handles obImperial.Click, obMetric.Click
        Dim Vi As Short
        Dim ct As Short = 0
        On Error GoTo -1

        wk2 = xlBook.Worksheets("WK2")
        ' The values are rescaled below only when the click changes the units the Units cell holds.
        Dim Rescale As Boolean = (wk2("Units").Value = 1) <> obMetric.Checked
        ' The sheet is unprotected only for the Units write and protected again with the same
        ' string straight after.
        wk2.Unprotect("X1ol0O{Abz2TdQ%72mD")
        ' Imperial is stored as an empty string and metric as 1, so later reads of Units treat
        ' only 1 as metric.
        If obImperial.Checked Then
            wk2("Units").Value = ""
        Else
            wk2("Units").Value = 1
        End If
        wk2.Protect("X1ol0O{Abz2TdQ%72mD")

        ' ws stays on the Labels sheet for the label loops below.
        ws = xlBook.Worksheets("Labels")
        Dim VBlabel As String
        Dim VBtext As String
        Dim Factor As Decimal
        Dim ctlLabel As System.Windows.Forms.Label
        ' Vi is the column offset from each label-name cell to its text: 1 for metric text, 2 for
        ' imperial text.
        If obMetric.Checked Then
            Vi = 1
        Else
            Vi = 2
        End If
        ' Only CHBDC and AASHTO set the design combo texts here; any other code leaves them
        ' unchanged.
        DesignCode = cbCode.Text
        ' The combo texts match sheet names. Metric sheets use a space ("Geo 1"), imperial ones an
        ' underscore ("Geo_1"), and AASHTO design sheets add a trailing underscore for imperial
        ' ("Design1_").
        If obMetric.Checked Then
            cbInput.Text = "Input"
            cbG1.Text = "Geo 1"
            cbG2.Text = "Geo 2"
            cbG3.Text = "Geo 3"
            cbG4.Text = "Geo 4"
            cbG5.Text = "Geo 5"
            cbS1.Text = "Str 1"
            cbS2.Text = "Str 2"
            cbS3.Text = "Str 3"
            cbS4.Text = "Str 4"
            If DesignCode = "CHBDC" Then cbDesign1.Text = "Design 1"
            If DesignCode = "AASHTO" Then cbDesign1.Text = "Design1"
            If DesignCode = "CHBDC" Then cbDesign2.Text = "Design 2"
            If DesignCode = "AASHTO" Then cbDesign2.Text = "Design2"
        Else
            cbInput.Text = "Input_"
            cbG1.Text = "Geo_1"
            cbG2.Text = "Geo_2"
            cbG3.Text = "Geo_3"
            cbG4.Text = "Geo_4"
            cbG5.Text = "Geo_5"
            cbS1.Text = "Str_1"
            cbS2.Text = "Str_2"
            cbS3.Text = "Str_3"
            cbS4.Text = "Str_4"
            If DesignCode = "CHBDC" Then cbDesign1.Text = "Design_1"
            If DesignCode = "AASHTO" Then cbDesign1.Text = "Design1_"
            If DesignCode = "CHBDC" Then cbDesign2.Text = "Design_2"
            If DesignCode = "AASHTO" Then cbDesign2.Text = "Design2_"
        End If
        ' Walks down from the VBlabel cell, one row per pass, until the first blank name. With ct
        ' = 1 the first row read is the one directly below VBlabel. Each name is searched for
        ' through all nested containers, and the first match is used as a Label, so every listed
        ' name must belong to a Label on the form.
        Do
            ct += 1
            If ws("VBlabel").Offset(ct, 0).Value = "" Then Exit Do
            VBlabel = ws("VBlabel").Offset(ct, 0).Value
            VBtext = ws("VBlabel").Offset(ct, Vi).Value
            ctlLabel = Me.Controls.Find(VBlabel, True)(0)
            ctlLabel.Text = VBtext
        Loop
        ' ct is reset so the next list also starts at the row just below its own header cell.
        ct = 0
        ' Abutment designs take extra label texts from VBlabelA, and all other design types take
        ' them from VBlabelR. Only abutments show the bearing-pressure note in Label130; otherwise
        ' it is cleared.
        If DesignType = "Abutment" Then
            Do
                ct += 1
                If ws("VBlabelA").Offset(ct, 0).Value = "" Then Exit Do
                VBlabel = ws("VBlabelA").Offset(ct, 0).Value
                VBtext = ws("VBlabelA").Offset(ct, Vi).Value
                ctlLabel = Me.Controls.Find(VBlabel, True)(0)
                ctlLabel.Text = VBtext
            Loop
            Me.Label130.Text = "Fv is applied to create a uniform soil bearing pressure over footing plan. Righting Moment is about point X of footing toe."
        Else
            Do
                ct += 1
                If ws("VBlabelR").Offset(ct, 0).Value = "" Then Exit Do
                VBlabel = ws("VBlabelR").Offset(ct, 0).Value
                VBtext = ws("VBlabelR").Offset(ct, Vi).Value
                ctlLabel = Me.Controls.Find(VBlabel, True)(0)
                ctlLabel.Text = VBtext
            Loop
            Me.Label130.Text = ""
        End If

        ' TempDesignCode is read again after rescaling and decides which design sheets are shown.
        Dim TempDesignCode As String
        ' Values are rescaled only when a file is loaded and the units change. Each field is
        ' multiplied by a factor from column E, at a row offset below Units that is chosen per
        ' quantity group.
        ' For example, a factor of 2.5 turns "4" into "10.000". Val gives 0 for blank or non-numeric
        ' text, so such fields become "0.000". Each switch rounds to three decimals, so switching
        ' back and forth may not restore the exact entries.
        If FileStatus = "Loaded" And Rescale Then
            ' Factor is Decimal, so every factor cell read into it must hold a number.
            Factor = wk2("Units").Offset(3, 4).Value
            If obImperial.Checked Then
                ' "####0.000" always prints three decimals and no thousands separator, e.g. 1234.5
                ' becomes "1234.500".
                UseFormat = "####0.000"
            Else
                UseFormat = "####0.000"
            End If
            'Bearing Pressures
            If DesignType = "Abutment" Then tbB51.Text = Format(Val(tbB51.Text) * Factor, UseFormat)
            tbB61.Text = Format(Val(tbB61.Text) * Factor, UseFormat)
            tbB22.Text = Format(Val(tbB22.Text) * Factor, UseFormat)

            'Geometry
            tbY1.Text = Format(Val(tbY1.Text) * Factor, UseFormat)
            tbY2.Text = Format(Val(tbY2.Text) * Factor, UseFormat)
            tbY3.Text = Format(Val(tbY3.Text) * Factor, UseFormat)

            tbW1.Text = Format(Val(tbW1.Text) * Factor, UseFormat)
            tbW2.Text = Format(Val(tbW2.Text) * Factor, UseFormat)
            tbW3.Text = Format(Val(tbW3.Text) * Factor, UseFormat)
            tbW4.Text = Format(Val(tbW4.Text) * Factor, UseFormat)
            tbW5.Text = Format(Val(tbW5.Text) * Factor, UseFormat)
            tbW6.Text = Format(Val(tbW6.Text) * Factor, UseFormat)

            tbG1.Text = Format(Val(tbG1.Text) * Factor, UseFormat)
            tbG2.Text = Format(Val(tbG2.Text) * Factor, UseFormat)

            'Strutural
            tbVD1.Text = Format(Val(tbVD1.Text) * Factor, UseFormat)
            tbp.Text = Format(Val(tbp.Text) * Factor, UseFormat)

            'Analysis
            ' Group using the factor at offset 9: unfactored Fs/Fh results and the GL depths.
            Factor = wk2("Units").Offset(9, 4).Value

            If obImperial.Checked Then
                UseFormat = "####0.000"
            Else
                UseFormat = "####0.000"
            End If

            tbB101.Text = Format(Val(tbB101.Text) * Factor, UseFormat) 'Unfactored Fs Aa
            tbB62.Text = Format(Val(tbB62.Text) * Factor, UseFormat) 'Unfactored Fh Ad
            tbB102.Text = Format(Val(tbB102.Text) * Factor, UseFormat) 'Unfactored Fs Aa
            tbB132.Text = Format(Val(tbB132.Text) * Factor, UseFormat) 'Unfactored Fh Ad
            tbB112.Text = Format(Val(tbB112.Text) * Factor, UseFormat) 'Unfactored Fs Ai
            tbB122.Text = Format(Val(tbB122.Text) * Factor, UseFormat) 'Unfactored Fh Ad
            tbG11.Text = Format(Val(tbG11.Text) * Factor, UseFormat) 'GL1 from bottom of process layer down to wall bottom or shear key
            tbGL2.Text = Format(Val(tbGL2.Text) * Factor, UseFormat) 'GL2 depth of active passive wedge
            tbG12.Text = Format(Val(tbG12.Text) * Factor, UseFormat) 'GL3 vertical depth down to shear key or bottom of wall under consideration

            ' Unfactored and factored Fs/Fh values and the first three shear results use the
            ' factor from offset 5.
            Factor = wk2("Units").Offset(5, 4).Value

            If obImperial.Checked Then
                UseFormat = "####0.000"
            Else
                UseFormat = "####0.000"
            End If

            tbL11.Text = Format(Val(tbL11.Text) * Factor, UseFormat) 'Unfactored Fs
            tbL21.Text = Format(Val(tbL21.Text) * Factor, UseFormat) 'Unfactored Fh
            tbL31.Text = Format(Val(tbL31.Text) * Factor, UseFormat) 'Unfactored Fs
            tbL41.Text = Format(Val(tbL41.Text) * Factor, UseFormat) 'Unfactored Fh
            tbL51.Text = Format(Val(tbL51.Text) * Factor, UseFormat) 'Unfactored Fs
            tbL61.Text = Format(Val(tbL61.Text) * Factor, UseFormat) 'Unfactored Fh
            tbL12.Text = Format(Val(tbL12.Text) * Factor, UseFormat) 'Factored Fs
            tbL22.Text = Format(Val(tbL22.Text) * Factor, UseFormat) 'Factored Fh
            tbL32.Text = Format(Val(tbL32.Text) * Factor, UseFormat) 'Factored Fs
            tbL42.Text = Format(Val(tbL42.Text) * Factor, UseFormat) 'Factored Fh
            tbL52.Text = Format(Val(tbL52.Text) * Factor, UseFormat) 'Factored Fs
            tbL62.Text = Format(Val(tbL62.Text) * Factor, UseFormat) 'Factored Fh
            tbL71.Text = Format(Val(tbL71.Text) * Factor, UseFormat) 'Unfactored Fs
            tbL72.Text = Format(Val(tbL72.Text) * Factor, UseFormat) 'Unfactored Fh

            tbPD1.Text = Format(Val(tbPD1.Text) * Factor, UseFormat) 'Shear Equal Kd*WW+Ep*Hss+Ea*Hgs
            tbPD21.Text = Format(Val(tbPD21.Text) * Factor, UseFormat) 'Shear Equal Qd*Hd+Ws*W
            tbPD22.Text = Format(Val(tbPD22.Text) * Factor, UseFormat) 'Shear Equal Qd*Hd+Ws*W +(apply active)

            ' The B-series fields and density use the factor from offset 10.
            Factor = wk2("Units").Offset(10, 4).Value

            If obImperial.Checked Then
                UseFormat = "####0.000"
            Else
                UseFormat = "####0.000"
            End If

            tbB11.Text = Format(Val(tbB11.Text) * Factor, UseFormat)
            tbB21.Text = Format(Val(tbB21.Text) * Factor, UseFormat)
            tbB12.Text = Format(Val(tbB12.Text) * Factor, UseFormat)
            tbB152.Text = Format(Val(tbB152.Text) * Factor, UseFormat)
            tbDensity.Text = Format(Val(tbDensity.Text) * Factor, UseFormat)

            ' Fields from tbL91 through tbPD72 use the factor from offset 6.
            Factor = wk2("Units").Offset(6, 4).Value

            If obImperial.Checked Then
            Else
            End If
            UseFormat = "####0.000"

            tbL91.Text = Format(Val(tbL91.Text) * Factor, UseFormat)
            tbL92.Text = Format(Val(tbL92.Text) * Factor, UseFormat)
            tbL101.Text = Format(Val(tbL101.Text) * Factor, UseFormat)
            tbL102.Text = Format(Val(tbL102.Text) * Factor, UseFormat)
            tbL111.Text = Format(Val(tbL111.Text) * Factor, UseFormat)
            tbL112.Text = Format(Val(tbL112.Text) * Factor, UseFormat)
            tbL121.Text = Format(Val(tbL121.Text) * Factor, UseFormat)
            tbL122.Text = Format(Val(tbL122.Text) * Factor, UseFormat)
            tbPD31.Text = Format(Val(tbPD31.Text) * Factor, UseFormat)
            tbPD41.Text = Format(Val(tbPD41.Text) * Factor, UseFormat)
            tbPD51.Text = Format(Val(tbPD51.Text) * Factor, UseFormat)
            tbPD61.Text = Format(Val(tbPD61.Text) * Factor, UseFormat)

            tbPD32.Text = Format(Val(tbPD32.Text) * Factor, UseFormat)
            tbPD42.Text = Format(Val(tbPD42.Text) * Factor, UseFormat)
            tbPD52.Text = Format(Val(tbPD52.Text) * Factor, UseFormat)
            tbPD62.Text = Format(Val(tbPD62.Text) * Factor, UseFormat)
            tbPD72.Text = Format(Val(tbPD72.Text) * Factor, UseFormat)

            ' UseFormat is not reassigned in this group, so the format set for the previous group
            ' is used here.
            Factor = wk2("Units").Offset(8, 4).Value

            If obImperial.Checked Then
            Else
            End If

            tbD11.Text = Format(Val(tbD11.Text) * Factor, UseFormat)
            tbD21.Text = Format(Val(tbD21.Text) * Factor, UseFormat)

            ' D-series fields and the max/min Fh values share the factor from offset 7.
            Factor = wk2("Units").Offset(7, 4).Value

            If obImperial.Checked Then
                UseFormat = "####0.000"
            Else
                UseFormat = "####0.000"
            End If

            tbD12.Text = Format(Val(tbD12.Text) * Factor, UseFormat)
            tbD22.Text = Format(Val(tbD22.Text) * Factor, UseFormat)
            tbD23.Text = Format(Val(tbD23.Text) * Factor, UseFormat)

            tbMaxFh1.Text = Format(Val(tbMaxFh1.Text) * Factor, UseFormat)
            tbMaxFh2.Text = Format(Val(tbMaxFh2.Text) * Factor, UseFormat)
            tbMinFh1.Text = Format(Val(tbMinFh1.Text) * Factor, UseFormat)
            tbMinFh2.Text = Format(Val(tbMinFh2.Text) * Factor, UseFormat)

        End If

        ' The design sheets follow CHBDC or else the no-space names, so AASHTO and any other code
        ' get the Design1/Design2 sheet pair.
        TempDesignCode = cbCode.Text
        ' The ten sheets for the chosen units are shown and their counterparts hidden, using the
        ' same names the combo boxes were set to above.
        If obMetric.Checked Then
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
            If TempDesignCode = "CHBDC" Then
                ShowSheet("Design 1")
                ShowSheet("Design 2")
                HideSheet("Design_1")
                HideSheet("Design_2")
            Else
                ShowSheet("Design1")
                ShowSheet("Design2")
                HideSheet("Design1_")
                HideSheet("Design2_")
            End If
        Else
            ' Imperial mirrors the metric branch: space-named sheets are hidden and
            ' underscore-named sheets are shown.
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
            ' With imperial units a CHBDC design shows Design_1 and Design_2, and every other code
            ' shows Design1_ and Design2_.
            If TempDesignCode = "CHBDC" Then
                HideSheet("Design 1")
                HideSheet("Design 2")
                ShowSheet("Design_1")
                ShowSheet("Design_2")
            Else
                HideSheet("Design1")
                HideSheet("Design2")
                ShowSheet("Design1_")
                ShowSheet("Design2_")
            End If
        End If

    End Sub
End Class
