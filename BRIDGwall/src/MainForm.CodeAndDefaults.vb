' Handles several MainForm events: extracting the example archive into the working folder,
' switching between the CHBDC and AASHTO design codes, filling default factor text boxes from the
' WK2 worksheet, reporting wall type from the wall friction angle, clearing toe or heel inputs by
' fixity choice, and writing every label's name and text to WK2. The cbCode handler sets
' DesignCode, which GetDefaults then branches on. GetDefaults reads xlBook, so the code-change
' handler only calls it once FileStatus is "Loaded". DesignType decides whether abutment-only
' fields are shown or filled.
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing.Printing

Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Ionic
Imports Ionic.Zip


Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Extracts the archive named by ExampleZip into FilePath, overwriting existing files without
    ''' prompting; the button hides itself only after a successful extraction, so it stays available
    ''' for another try.
    ''' </summary>
    Private Sub cmdUnzip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnzip.Click
        Dim InFile As String
        Dim OutDir As String
        Dim Msg As String

        InFile = ExampleZip()
        OutDir = FilePath

        Try
            ' Using disposes the ZipFile even when ExtractAll throws, so the archive is released
            ' before the error message appears.
            Using zip1 As ZipFile = ZipFile.Read(InFile)
                zip1.ExtractAll(OutDir, ExtractExistingFileAction.OverwriteSilently)
            End Using
            cmdUnzip.Visible = False
        Catch ex1 As Exception
            ' Any failure, such as a missing or unreadable archive or a write error, ends here,
            ' and Exit Sub skips the success message.
            MsgBox("Problem Extracting " & InFile, MsgBoxStyle.Exclamation, "BRIDGwall")
            Exit Sub
        End Try

        Msg = "Unzip Complete"
        Msg = Msg & vbCr & "Click the Load Button"
        Msg = Msg & vbCr & "Select the BRIDGwall Folder "
        MsgBox(Msg, MsgBoxStyle.Information, "BRIDGwall")

    End Sub

    Private Sub cbCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCode.SelectedIndexChanged

        ' All eight sheet-name variants are hidden first, so only the pair for the new code and
        ' unit system is left visible; without this, switching codes would leave both pairs shown.
        HideSheet("Design 1")
        HideSheet("Design 2")
        HideSheet("Design_1")
        HideSheet("Design_2")
        HideSheet("Design1")
        HideSheet("Design2")
        HideSheet("Design1_")
        HideSheet("Design2_")

        ' Sheet names depend on code and units: with obMetric unchecked, CHBDC shows "Design_1"
        ' and "Design_2", and AASHTO shows "Design1_" and "Design2_".
        If cbCode.Text = "CHBDC" Then
            If obMetric.Checked Then
                ShowSheet("Design 1")
                ShowSheet("Design 2")
            Else
                ShowSheet("Design_1")
                ShowSheet("Design_2")
            End If

            cbDesign1.Text = "Design 1"
            cbDesign2.Text = "Design 2"
            ' DesignCode is set before GetDefaults below because GetDefaults picks its named range
            ' from it.
            DesignCode = "CHBDC"
            Label16.Visible = False
            cbB72.Visible = False
            ' CHBDC hides and blanks cbB72 and cbB142; the AASHTO branch shows them again but
            ' leaves their text empty.
            cbB72.Text = ""
            Label94.Visible = False
            cbB142.Visible = False
            cbB142.Text = ""

            ' Defaults are reloaded only when FileStatus is "Loaded", because GetDefaults reads
            ' the WK2 sheet of xlBook.
            If FileStatus = "Loaded" Then
                Call GetDefaults()
            End If

        ElseIf cbCode.Text = "AASHTO" Then
            If obMetric.Checked Then
                ShowSheet("Design1")
                ShowSheet("Design2")
            Else
                ShowSheet("Design1_")
                ShowSheet("Design2_")
            End If

            cbDesign1.Text = "Design1"
            cbDesign2.Text = "Design2"
            DesignCode = "AASHTO"
            Label16.Visible = True
            cbB72.Visible = True

            Label94.Visible = True
            cbB142.Visible = True
            If FileStatus = "Loaded" Then
                Call GetDefaults()
            End If
        End If

        ' If cbCode.Text matched neither code, DesignCode keeps its earlier value and these
        ' visibility rules follow that value.
        If DesignCode = "AASHTO" And DesignType = "Abutment" Then
            Label21.Visible = False
            tbB51.Visible = False
            tbB51.Text = ""
        Else
            Label21.Visible = True
            tbB51.Visible = True
        End If

        ' The "c" boxes are only filled by the CHBDC branch of GetDefaults (column offset 2), so
        ' they are hidden under AASHTO.
        If DesignCode = "AASHTO" Then
            tbI37c.Visible = False
            tbI38c.Visible = False
        Else
            tbI37c.Visible = True
            tbI38c.Visible = True
        End If

    End Sub

    Private Sub cmdDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaults.Click
        Call GetDefaults()
    End Sub

    ''' <summary>
    ''' Both codes use the same layout around their named anchor: row offsets 0, 7, 8, 9, 13, 14,
    ''' 18, 19 and 20 feed tbI31, I32, I35, I36, I37, I38, I33, I34 and I39, and column offsets 0, 1
    ''' and 2 map to the a, b and c boxes. For example, tbI37b gets the cell 13 rows below and 1
    ''' column right of the anchor.
    ''' </summary>
    Private Sub GetDefaults()
        wk2 = xlBook.Worksheets("WK2")

        If DesignCode = "AASHTO" Then
            tbI31.Text = wk2.Range("AASHTOdef").Value
            tbI32a.Text = wk2.Range("AASHTOdef").Offset(7, 0).Value
            tbI32b.Text = wk2.Range("AASHTOdef").Offset(7, 1).Value
            tbI35a.Text = wk2.Range("AASHTOdef").Offset(8, 0).Value
            tbI36a.Text = wk2.Range("AASHTOdef").Offset(9, 0).Value
            tbI36b.Text = wk2.Range("AASHTOdef").Offset(9, 1).Value
            tbI37a.Text = wk2.Range("AASHTOdef").Offset(13, 0).Value
            tbI37b.Text = wk2.Range("AASHTOdef").Offset(13, 1).Value
            tbI38a.Text = wk2.Range("AASHTOdef").Offset(14, 0).Value
            tbI38b.Text = wk2.Range("AASHTOdef").Offset(14, 1).Value
            tbI33a.Text = wk2.Range("AASHTOdef").Offset(18, 0).Value
            tbI33b.Text = wk2.Range("AASHTOdef").Offset(18, 1).Value
            tbI34a.Text = wk2.Range("AASHTOdef").Offset(19, 0).Value

            ' For abutments the I39 boxes keep whatever text they already hold.
            If DesignType <> "Abutment" Then
                tbI39a.Text = wk2.Range("AASHTOdef").Offset(20, 0).Value
                tbI39b.Text = wk2.Range("AASHTOdef").Offset(20, 1).Value
            End If
        ElseIf DesignCode = "CHBDC" Then
            tbI31.Text = wk2.Range("CHBDCdef").Value
            tbI32a.Text = wk2.Range("CHBDCdef").Offset(7, 0).Value
            tbI32b.Text = wk2.Range("CHBDCdef").Offset(7, 1).Value
            tbI35a.Text = wk2.Range("CHBDCdef").Offset(8, 0).Value
            tbI36a.Text = wk2.Range("CHBDCdef").Offset(9, 0).Value
            tbI36b.Text = wk2.Range("CHBDCdef").Offset(9, 1).Value
            tbI37a.Text = wk2.Range("CHBDCdef").Offset(13, 0).Value
            tbI37b.Text = wk2.Range("CHBDCdef").Offset(13, 1).Value
            tbI37c.Text = wk2.Range("CHBDCdef").Offset(13, 2).Value
            tbI38a.Text = wk2.Range("CHBDCdef").Offset(14, 0).Value
            tbI38b.Text = wk2.Range("CHBDCdef").Offset(14, 1).Value
            tbI38c.Text = wk2.Range("CHBDCdef").Offset(14, 2).Value
            tbI33a.Text = wk2.Range("CHBDCdef").Offset(18, 0).Value
            tbI33b.Text = wk2.Range("CHBDCdef").Offset(18, 1).Value
            tbI34a.Text = wk2.Range("CHBDCdef").Offset(19, 0).Value

            If DesignType <> "Abutment" Then
                tbI39a.Text = wk2.Range("CHBDCdef").Offset(20, 0).Value
                tbI39b.Text = wk2.Range("CHBDCdef").Offset(20, 1).Value
            End If
        Else
            ' Reached when no code has been chosen yet; no box is changed.
            MsgBox("WARNING - Design Code (AASHTO 0r CHBDC) NOT Set", MsgBoxStyle.Critical, "BRIDGwall")
        End If
    End Sub

    ''' <summary>
    ''' Val gives 0 for blank or non-numeric text, so an empty box reports the cantilever case; any
    ''' nonzero value, even a negative one, reports the gravity case.
    ''' </summary>
    Private Sub tbB31_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbB31.Validated
        If DesignType = "Abutment" Then
            If Val(tbB31.Text) = 0 Then
                MsgBox("Angle of Wall Friction =0, Design is for Cantilever Abutment", MsgBoxStyle.Information, "BRIDGwall")
            Else
                MsgBox("Angle of Wall Friction >0, Design is for Gravity Abutment", MsgBoxStyle.Information, "BRIDGwall")
            End If
        Else
            If Val(tbB31.Text) = 0 Then
                MsgBox("Angle of Wall Friction =0, Design is for Cantilever Retaining Wall", MsgBoxStyle.Information, "BRIDGwall")
            Else
                MsgBox("Angle of Wall Friction >0, Design is for Gravity Retaining Wall", MsgBoxStyle.Information, "BRIDGwall")
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three buttons; CheckedChanged fires for both the button losing and
    ''' the one gaining the check, but each pass reads the current state, so the result is the same.
    ''' </summary>
    Private Sub rbHeelToe(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFixToe.CheckedChanged, _
     rbFixNone.CheckedChanged, rbFixHeel.CheckedChanged

        If rbFixToe.Checked Then
            tbW3.Text = ""
        ElseIf rbFixHeel.Checked Then
            tbW1.Text = ""
        ElseIf rbFixNone.Checked Then
            tbW1.Text = ""
            tbW3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Each Label found directly on a tab page, or one GroupBox level below it, is written to its
    ''' own row under the VBlabel anchor: name in the first column, text in the next. The counter is
    ''' incremented before writing, so the first label lands one row below the anchor. Labels inside
    ''' other containers or deeper nesting are not listed.
    ''' </summary>
    Private Sub cmdListLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListLabels.Click
        Dim cnt As Short
        cnt = 0
        wk2 = xlBook.Worksheets("WK2")
        Dim anchor As String
        anchor = "VBlabel"
        ' WK2 is unprotected for the writes and protected again once the loops finish.
        wk2.Unprotect("<sheet-password>")
        For Each C As Control In SSTab1.Controls
            If TypeOf C Is TabPage Then
                For Each c2 As Control In C.Controls
                    If TypeOf c2 Is Label Then
                        cnt = cnt + 1
                        wk2.Range(anchor).Offset(cnt, 0).Value = c2.Name
                        wk2.Range(anchor).Offset(cnt, 1).Value = c2.Text
                    End If
                    If TypeOf c2 Is GroupBox Then
                        For Each C3 As Control In c2.Controls
                            If TypeOf C3 Is Label Then
                                cnt = cnt + 1
                                wk2.Range(anchor).Offset(cnt, 0).Value = C3.Name
                                wk2.Range(anchor).Offset(cnt, 1).Value = C3.Text
                            End If
                        Next
                    End If
                Next
            End If
        Next
        wk2.Protect(Password:="<sheet-password>")
        MsgBox("Done VB Label list", MsgBoxStyle.Information, "BRIDGwall")
    End Sub

End Class
