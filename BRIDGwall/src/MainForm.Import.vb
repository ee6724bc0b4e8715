' Copies a chosen Excel input workbook's values into the workbook already loaded in the program,
' cell by named cell, then rebuilds geometry. The handler first checks that a model is loaded and
' that ModelVersion is set, then gets the import workbook, either as one already open or by
' starting its own Excel. It reads the import's version from a cell on its Input sheet and uses it
' to decide which cells exist to copy. Design type (abutment or wall) picks further cells and
' whether rebar comes from WK2 or WK5. Each target sheet is unprotected only while it is written,
' and the Finally block re-enables the form, closes any Excel this import started and calls
' LoadGeometry on success or failure.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ' Holds the import's version packed as major*10000 + minor*100 + revision, so "3.1.5"
        ' gives 30105; the packing keeps order only while minor and revision stay below 100.
        Dim sVersion As Integer
        Dim qProj As Short
        Dim qMod As Short
        Dim pnum As Short
        Dim mnum As Short
        Dim rlevel As Short
        Dim sData As String
        Dim msg As String
        ' Set only when this import starts Excel to open the file.
        Dim oApp As Excel.Application = Nothing

        '** Check file loaded current
        If FileStatus <> "Loaded" Then
            ' An import writes into the loaded workbook, so nothing proceeds unless FileStatus
            ' reads Loaded.
            msg = "A Current Version of Model Must be Loaded to Receive Import"
            Call MsgBox(msg, MsgBoxStyle.Exclamation, "BRIDGwall")
            Exit Sub
        End If

        '** Check connection with server
        If ModelVersion = vbNullString Then
            ' An empty ModelVersion is taken to mean the server connection failed, and the import
            ' is refused.
            msg = "Connection with modelhost.example NOT Made"
            msg = msg & vbCr & "Import NOT Allowed"
            Call MsgBox(msg, MsgBoxStyle.Exclamation, "BRIDGwall")
            Exit Sub
        End If

        '** Import File
        CommonDialog1Open.InitialDirectory = lbPath.Text
        CommonDialog1Open.Filter = "Excel Files (*.xlsx)|*.xlsx"
        CommonDialog1Open.FilterIndex = 2
        ' On cancel MyImport is cleared and nothing else is touched; otherwise it holds the chosen
        ' full path.
        If Not (CommonDialog1Open.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
            MyImport = vbNullString
            Exit Sub
        Else
            MyImport = CommonDialog1Open.FileName
        End If

        '** Open import file for processing
        Me.Hide()

        Try
            ' If GetObject fails, the Catch starts a new Excel and opens the file there; oApp is
            ' then non-Nothing, and the Finally block uses that to decide whether to close the
            ' workbook and quit that Excel.
            xlImport = GetObject(MyImport)    'case where file already opened
        Catch ex As Exception
            oApp = New Excel.Application
            xlImport = oApp.Workbooks.Open(MyImport)    'case where file not opened
        End Try

        ' Making the workbook's first window visible lets the user see the source, while the form
        ' stays shown but disabled until the Finally block enables it again.
        xlImport.Windows(1).Visible = True
        Me.Show()
        Me.Enabled = False

        Try
            '** Determine project and model numbers for import file
            wi = xlBook.Worksheets("Input")
            wimp = xlImport.Worksheets("Input")
            ' The version is read as displayed text from six rows below the Project cell of the
            ' import's Input sheet, for example "3.1.5".
            sData = wimp.Range("Project").Offset(6, 0).Text
            qProj = InStr(sData, ".")
            ' The second search starts just past the first dot; for "3.1.5" qProj is 2 and qMod is
            ' 4.
            qMod = InStr(qProj + 1, sData, ".")
            pnum = Val(Mid(sData, 1, qProj))
            ' For "3.1.5" this takes Mid(sData, 3, 1), which is "1"; a string without two dots
            ' makes this length negative, which raises an error inside the Try and ends with the
            ' File NOT Imported message.
            mnum = Val(Mid(sData, qProj + 1, qMod - qProj - 1))
            rlevel = Val(Mid(sData, qMod + 1, Len(sData)))
            ' Version thresholds below compare against this number: 10008 is 1.0.8, 10301 is
            ' 1.3.1, 20010 is 2.0.10 and 30000 is 3.0.0.
            sVersion = pnum * 10000 + mnum * 100 + rlevel    'model version - used to evaluate updating to current version
            ' Set once the version has been parsed and before any cell of the loaded model is
            ' written.
            FileStatus = "Loading"

            '** Transfer input data from input workbook
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The Input sheet must be unprotected for the value writes below; it is protected
            ' again after the Dimensions rows.
            wi.Unprotect("<sheet-password>")
            '**Job Information
            wi.Range("Project").Value = wimp.Range("Project").Value
            wi.Range("Project").Offset(1, 0).Value = wimp.Range("Project").Offset(1, 0).Value
            wi.Range("Project").Offset(2, 0).Value = wimp.Range("Project").Offset(2, 0).Value
            wi.Range("Project").Offset(3, 0).Value = wimp.Range("Project").Offset(3, 0).Value
            wi.Range("Project").Offset(4, 0).Value = wimp.Range("Project").Offset(4, 0).Value
            wi.Range("Project").Offset(5, 0).Value = wimp.Range("Project").Offset(5, 0).Value
            'copy Design type to check abutment
            wi.Range("Project").Offset(7, 0).Value = wimp.Range("Project").Offset(7, 0).Value
            ' DesignType is read back from the loaded sheet after the copy, so it follows the
            ' import file, and it steers every abutment-only branch on both the Input and rebar
            ' sheets.
            DesignType = wi.Range("Project").Offset(7, 0).Value
            If DesignType = "Abutment" Then
                'for abutment only
                wi.Range("SLS").Value = wimp.Range("SLS").Value
                ' For abutments, SLS rows 0 to 5 and 10 to 15 below the named cell are copied;
                ' rows 6 to 9 keep the loaded model's values.
                wi.Range("SLS").Offset(1, 0).Value = wimp.Range("SLS").Offset(1, 0).Value
                wi.Range("SLS").Offset(2, 0).Value = wimp.Range("SLS").Offset(2, 0).Value
                wi.Range("SLS").Offset(3, 0).Value = wimp.Range("SLS").Offset(3, 0).Value
                wi.Range("SLS").Offset(3, 0).Value = wimp.Range("SLS").Offset(3, 0).Value
                wi.Range("SLS").Offset(4, 0).Value = wimp.Range("SLS").Offset(4, 0).Value
                wi.Range("SLS").Offset(5, 0).Value = wimp.Range("SLS").Offset(5, 0).Value
                'From Range("SLS").Offset(7, 0) to Range("SLS").Offset(9, 0) no imports
                wi.Range("SLS").Offset(10, 0).Value = wimp.Range("SLS").Offset(10, 0).Value
                wi.Range("SLS").Offset(11, 0).Value = wimp.Range("SLS").Offset(11, 0).Value
                wi.Range("SLS").Offset(12, 0).Value = wimp.Range("SLS").Offset(12, 0).Value
                wi.Range("SLS").Offset(13, 0).Value = wimp.Range("SLS").Offset(13, 0).Value
                wi.Range("SLS").Offset(14, 0).Value = wimp.Range("SLS").Offset(14, 0).Value
                wi.Range("SLS").Offset(15, 0).Value = wimp.Range("SLS").Offset(15, 0).Value


                ' ULS follows the same pattern except that row 11 is also left as it was.
                wi.Range("ULS").Value = wimp.Range("ULS").Value
                wi.Range("ULS").Offset(1, 0).Value = wimp.Range("ULS").Offset(1, 0).Value
                wi.Range("ULS").Offset(2, 0).Value = wimp.Range("ULS").Offset(2, 0).Value
                wi.Range("ULS").Offset(3, 0).Value = wimp.Range("ULS").Offset(3, 0).Value
                wi.Range("ULS").Offset(4, 0).Value = wimp.Range("ULS").Offset(4, 0).Value
                wi.Range("ULS").Offset(5, 0).Value = wimp.Range("ULS").Offset(5, 0).Value
                'From Range("ULS").Offset(7, 0) to Range("ULS").Offset(9, 0) no imports
                wi.Range("ULS").Offset(10, 0).Value = wimp.Range("ULS").Offset(10, 0).Value
                'From Range("ULS").Offset(11, 0) to Range("ULS").Offset(11, 0) no imports
                wi.Range("ULS").Offset(12, 0).Value = wimp.Range("ULS").Offset(12, 0).Value
                wi.Range("ULS").Offset(13, 0).Value = wimp.Range("ULS").Offset(13, 0).Value
                wi.Range("ULS").Offset(14, 0).Value = wimp.Range("ULS").Offset(14, 0).Value
                wi.Range("ULS").Offset(15, 0).Value = wimp.Range("ULS").Offset(15, 0).Value

                ' Dimensions row 9 is copied only for abutments; the general Dimensions copy
                ' further down stops at row 8.
                wi.Range("Dimensions").Offset(9, 0).Value = wimp.Range("Dimensions").Offset(9, 0).Value

            End If
            ' From here the cells are copied for both abutments and walls.
            wi.Range("UDL").Value = wimp.Range("UDL").Value
            wi.Range("UDL").Offset(1, 0).Value = wimp.Range("UDL").Offset(1, 0).Value
            wi.Range("Seismic").Value = wimp.Range("Seismic").Value
            wi.Range("Density").Value = wimp.Range("Density").Value
            wi.Range("Backfill1").Value = wimp.Range("Backfill1").Value
            wi.Range("Friction1").Value = wimp.Range("Friction1").Value
            wi.Range("Friction2").Value = wimp.Range("Friction2").Value
            If DesignType = "Abutment" Then
                'for abutment only
                wi.Range("dist_h2").Value = wimp.Range("dist_h2").Value
                wi.Range("Approach").Value = wimp.Range("Approach").Value
            Else
                ' Wall designs take wall rotation and Backfill1 rows 1, 2 and 4 instead of the
                ' abutment cells; row 3 is not copied.
                wi.Range("WallRotation").Value = wimp.Range("WallRotation").Value
                wi.Range("Backfill1").Offset(1, 0).Value = wimp.Range("Backfill1").Offset(1, 0).Value
                wi.Range("Backfill1").Offset(2, 0).Value = wimp.Range("Backfill1").Offset(2, 0).Value
                wi.Range("Backfill1").Offset(4, 0).Value = wimp.Range("Backfill1").Offset(4, 0).Value
                ' The row above UDL and LgthSlope are read only from version 3.0.0 or later
                ' imports, so older files leave those cells in the loaded model unchanged.
                If sVersion >= 30000 Then
                    wi.Range("UDL").Offset(-1, 0).Value = wimp.Range("UDL").Offset(-1, 0).Value
                    wi.Range("LgthSlope").Value = wimp.Range("LgthSlope").Value
                End If
            End If
            ' Each line copies one cell's value independently, so the order among these Backfill2
            ' rows does not change the result.
            wi.Range("Backfill2").Offset(1, 0).Value = wimp.Range("Backfill2").Offset(1, 0).Value
            wi.Range("Backfill2").Value = wimp.Range("Backfill2").Value
            wi.Range("Backfill2").Offset(2, 0).Value = wimp.Range("Backfill2").Offset(2, 0).Value
            wi.Range("BearingSLS").Value = wimp.Range("BearingSLS").Value
            wi.Range("BearingULS").Value = wimp.Range("BearingULS").Value
            wi.Range("SlidingC").Value = wimp.Range("SlidingC").Value
            ' Imports older than 1.3.1 leave SlidingC2 as it was; the message is informational and
            ' the import carries on.
            If sVersion < 10301 Then
                Call MsgBox("Old Workbook does not include Effective Cohesion at u/s of footing Values", MsgBoxStyle.Information, "BRIDGwall")
            Else : wi.Range("SlidingC2").Value = wimp.Range("SlidingC2").Value
            End If

            wi.Range("FrictionAngle1").Value = wimp.Range("FrictionAngle1").Value
            wi.Range("FrictionAngle2").Value = wimp.Range("FrictionAngle2").Value
            wi.Range("SoilType").Value = wimp.Range("SoilType").Value
            wi.Range("Overburden").Value = wimp.Range("Overburden").Value

            wi.Range("ShearC").Value = wimp.Range("ShearC").Value
            wi.Range("SandClay").Value = wimp.Range("SandClay").Value
            wi.Range("DensityFounding").Value = wimp.Range("DensityFounding").Value

            ' Density block: rows 1, 5 to 8 and 10 to 17 are copied, plus one cell two columns to
            ' the right on row 5; rows 2 to 4 and 9 are not.
            wi.Range("Density").Offset(5, 0).Value = wimp.Range("Density").Offset(5, 0).Value
            wi.Range("Density").Offset(6, 0).Value = wimp.Range("Density").Offset(6, 0).Value
            wi.Range("Density").Offset(7, 0).Value = wimp.Range("Density").Offset(7, 0).Value
            wi.Range("Density").Offset(8, 0).Value = wimp.Range("Density").Offset(8, 0).Value
            wi.Range("Density").Offset(5, 2).Value = wimp.Range("Density").Offset(5, 2).Value
            wi.Range("Density").Offset(10, 0).Value = wimp.Range("Density").Offset(10, 0).Value
            wi.Range("Density").Offset(11, 0).Value = wimp.Range("Density").Offset(11, 0).Value
            wi.Range("Density").Offset(14, 0).Value = wimp.Range("Density").Offset(14, 0).Value
            wi.Range("Density").Offset(15, 0).Value = wimp.Range("Density").Offset(15, 0).Value
            wi.Range("Density").Offset(12, 0).Value = wimp.Range("Density").Offset(12, 0).Value
            wi.Range("Density").Offset(13, 0).Value = wimp.Range("Density").Offset(13, 0).Value
            wi.Range("Density").Offset(16, 0).Value = wimp.Range("Density").Offset(16, 0).Value
            wi.Range("Density").Offset(17, 0).Value = wimp.Range("Density").Offset(17, 0).Value
            wi.Range("Density").Offset(1, 0).Value = wimp.Range("Density").Offset(1, 0).Value
            wi.Range("Density").Offset(1, 0).Value = wimp.Range("Density").Offset(1, 0).Value

            '** D9 is from the input file Design Code in the Project section
            If wimp.Range("D9").Value = "CHBDC" Or wimp.Range("D9").Value = "AASHTO" Then

                ' These load-factor cells are copied only when the import's D9 cell reads CHBDC or
                ' AASHTO; for any other value they keep the loaded model's values and a warning is
                ' shown.
                wi.Range("EarthResSLS").Value = wimp.Range("EarthResSLS").Value
                wi.Range("EarthOverMax").Value = wimp.Range("EarthOverMax").Value
                wi.Range("EarthOverMin").Value = wimp.Range("EarthOverMin").Value

                wi.Range("EarthSurchMax").Value = wimp.Range("EarthSurchMax").Value
                wi.Range("EarthSurchMin").Value = wimp.Range("EarthSurchMin").Value
                wi.Range("EarthSurchLiveMax").Value = wimp.Range("EarthSurchLiveMax").Value
                wi.Range("EarthEQ").Value = wimp.Range("EarthEQ").Value
                wi.Range("EarthResMax").Value = wimp.Range("EarthResMax").Value
                wi.Range("EarthResMin").Value = wimp.Range("EarthResMin").Value
                wi.Range("DeadSelfMax").Value = wimp.Range("DeadSelfMax").Value
                wi.Range("DeadSelfMin").Value = wimp.Range("DeadSelfMin").Value
                wi.Range("DeadEarthMax").Value = wimp.Range("DeadEarthMax").Value
                wi.Range("DeadEarthMin").Value = wimp.Range("DeadEarthMin").Value

                ' Water load factors apply to walls only.
                If DesignType <> "Abutment" Then
                    wi.Range("WaterMax").Value = wimp.Range("WaterMax").Value
                    wi.Range("WaterMin").Value = wimp.Range("WaterMin").Value
                End If

            Else
                ' The import still continues after this warning.
                Call MsgBox("Old Workbook does not include Loads 2 Tab values", MsgBoxStyle.Exclamation, "BRIDGwall")
            End If

            '*** Stability Values for ULS/Strength Vertical Loads
            If sVersion < 10008 Then
                'don't show message for pre-1000
            Else 'must be 10008 or higher
                ' Unlike the D9 test above, this branch tests the program's DesignCode rather than
                ' a cell of the import; imports older than 1.0.8 skip it with no message at all.
                If DesignCode = "CHBDC" Then
                    wi.Range("StabilityMinDead").Value = wimp.Range("StabilityMinDead").Value
                    wi.Range("StabilityMinEarth").Value = wimp.Range("StabilityMinEarth").Value
                Else
                    Call MsgBox("Old Workbook does not include ULS/Strength Vertical Loads - Max/Min (stability) Values", MsgBoxStyle.Information, "BRIDGwall")
                End If
            End If

            ' Dimensions rows 0 to 8 are copied for every design type.
            wi.Range("Dimensions").Value = wimp.Range("Dimensions").Value
            wi.Range("Dimensions").Offset(1, 0).Value = wimp.Range("Dimensions").Offset(1, 0).Value
            wi.Range("Dimensions").Offset(2, 0).Value = wimp.Range("Dimensions").Offset(2, 0).Value
            wi.Range("Dimensions").Offset(3, 0).Value = wimp.Range("Dimensions").Offset(3, 0).Value
            wi.Range("Dimensions").Offset(4, 0).Value = wimp.Range("Dimensions").Offset(4, 0).Value
            wi.Range("Dimensions").Offset(5, 0).Value = wimp.Range("Dimensions").Offset(5, 0).Value
            wi.Range("Dimensions").Offset(6, 0).Value = wimp.Range("Dimensions").Offset(6, 0).Value
            wi.Range("Dimensions").Offset(7, 0).Value = wimp.Range("Dimensions").Offset(7, 0).Value
            wi.Range("Dimensions").Offset(8, 0).Value = wimp.Range("Dimensions").Offset(8, 0).Value
            'offset 9 is done on ULS tab
            wi.Protect("<sheet-password>")  'password

            '**Transfer input data from WK2



            wk2 = xlBook.Worksheets("WK2")
            ' WK2 is unprotected even for walls, though only abutments write to it here; it is
            ' protected again straight after.
            wk2.Unprotect("<sheet-password>")
            wimp = xlImport.Worksheets("WK2")
            ' wimp now points at the import's WK2, so the same range names address the matching
            ' sheet in each workbook.
            If DesignType = "Abutment" Then

                'for abutment only
                wk2.Range("LenA").Value = wimp.Range("LenA").Value
                wk2.Range("LenF").Value = wimp.Range("LenF").Value
                wk2.Range("SkewA").Value = wimp.Range("SkewA").Value
            End If
            wk2.Protect("<sheet-password>")  'password


            '**** Rebar Comming from WK5 or WK2 *****

            If DesignType = "Abutment" Then
                ' The variable wk2 is reused for whichever sheet holds rebar: WK2 for abutments,
                ' WK5 for walls, with wimp switched to the same-named import sheet.
                wk2 = xlBook.Worksheets("WK2")
                wk2.Unprotect("<sheet-password>")
                wimp = xlImport.Worksheets("WK2")
            Else
                wk2 = xlBook.Worksheets("WK5")
                wk2.Unprotect("<sheet-password>")
                wimp = xlImport.Worksheets("WK5")
            End If

            '**Rebar
            wk2.Range("RebarSLS1").Value = wimp.Range("RebarSLS1").Value
            ' The rebar and pile range names are the same on WK2 and WK5, so one block serves both
            ' design types.
            wk2.Range("RebarSLS2").Value = wimp.Range("RebarSLS2").Value
            wk2.Range("RebarULS1").Value = wimp.Range("RebarULS1").Value
            wk2.Range("RebarULS2").Value = wimp.Range("RebarULS2").Value
            wk2.Range("RebarULS3").Value = wimp.Range("RebarULS3").Value
            wk2.Range("Piles1").Value = wimp.Range("Piles1").Value
            wk2.Range("Piles2").Value = wimp.Range("Piles2").Value
            wk2.Range("Piles3").Value = wimp.Range("Piles3").Value
            wk2.Range("Piles4").Value = wimp.Range("Piles4").Value
            If DesignType = "Abutment" Then
                ' Abutments also copy the row beneath each of Piles2 to Piles4 and the four TC
                ' cells.
                wk2.Range("Piles2").Offset(1, 0).Value = wimp.Range("Piles2").Offset(1, 0).Value
                wk2.Range("Piles3").Offset(1, 0).Value = wimp.Range("Piles3").Offset(1, 0).Value
                wk2.Range("Piles4").Offset(1, 0).Value = wimp.Range("Piles4").Offset(1, 0).Value
                wk2.Range("TCy").Value = wimp.Range("TCy").Value
                wk2.Range("TCx").Value = wimp.Range("TCx").Value
                wk2.Range("TCCy").Value = wimp.Range("TCCy").Value
                wk2.Range("TCCx").Value = wimp.Range("TCCx").Value
            End If
            '**Abutment portions
            If sVersion >= 20010 Then
                ' From version 2.0.10, rows 2 to 5 five columns right of Incline are copied; older
                ' imports leave them as they were.
                wk2.Range("Incline").Offset(2, 5).Value = wimp.Range("Incline").Offset(2, 5).Value
                wk2.Range("Incline").Offset(3, 5).Value = wimp.Range("Incline").Offset(3, 5).Value
                wk2.Range("Incline").Offset(4, 5).Value = wimp.Range("Incline").Offset(4, 5).Value
                wk2.Range("Incline").Offset(5, 5).Value = wimp.Range("Incline").Offset(5, 5).Value
            End If
            ' Reaching this line means every copy succeeded, and the success message after the Try
            ' will show.
            wk2.Protect("<sheet-password>")  'password
        Catch ex As Exception
            ' A range that either workbook lacks stops the copy. What was copied stays in the loaded
            ' model, its sheets are protected again, and Finally gives the form back.
            wi.Protect("<sheet-password>")
            ' Re-protecting here keeps a partly imported model protected, since the copies already
            ' made are not undone.
            wk2.Protect("<sheet-password>")
            Call MsgBox("File NOT Imported" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "BRIDGwall")
            ' Exit Sub still runs the Finally block first; only the success message below is
            ' skipped.
            Exit Sub
        Finally
            ' UserControl is turned off on whichever Excel holds the import workbook, whether it
            ' was already open or started by this import.
            xlImport.Application.UserControl = False
            Me.Hide()
            ' After success or failure, the loaded model's Input sheet becomes the active sheet
            ' before the form is shown again.
            xlBook.Worksheets("Input").Activate()
            Me.Show()

            ' The import workbook is closed without saving, so its contents stay as they were, and the
            ' Excel that this import started ends. A workbook that was already open stays open as it was.
            If oApp IsNot Nothing Then
                ' Closing with False discards any change to the import workbook; a workbook found
                ' already open is left open.
                xlImport.Close(False)
                oApp.Quit()
            End If
            ' Geometry is rebuilt from what the loaded model now holds.
            Call LoadGeometry()
            ' This restores the form disabled before the copy began, together with the default
            ' cursor.
            Me.Enabled = True
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
        ' Only a copy that finished without error reaches this message.
        msg = "File Imported - All Tabs Must be Synchronized to Finalize"
        msg = msg & vbCr & "Rename with Excel SaveAs before Closing if Required"
        Call MsgBox(msg, MsgBoxStyle.Information, "BRIDGwall")

    End Sub
End Class
