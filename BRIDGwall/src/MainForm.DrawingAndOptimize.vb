' Handles the dimension text boxes, draws the wall or abutment cross-section from their values,
' and searches for minimum toe and heel widths by trying values in a workbook. KeyDown and
' KeyPress share the nonNumberEntered flag: KeyDown decides whether a key is allowed, and KeyPress
' then drops the character. LostFocus calls Invalidate, which raises Paint. Paint validates every
' dimension, then scales each corner, rotates it for cantilevers, and fills black polygons.
' Optimize sets the shared Optimizing flag so that the key filter, redraw and painting stand down
' while it writes trial widths into the Input sheet and reads a pass value from the WK2 sheet.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both link buttons pass a web address to Process.Start, which opens it with the system's
    ''' default handler, normally the browser. The result is not checked.
    ''' </summary>
    Private Sub cmdTutorial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTutorial.Click
        System.Diagnostics.Process.Start("http://www.example-engineering.example/BRIDGwall.htm")

    End Sub
    Private Sub cmdGetLicense_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGetLicense.Click
        System.Diagnostics.Process.Start("http://www.example-engineering.example/support2.php")

    End Sub
    '======================================================================
    'Allow only digits, backspace, decimal key and period
    '======================================================================
    Private Sub Dimensions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbY1.KeyDown, tbW6.KeyDown, tbW5.KeyDown, tbY2.KeyDown, tbY3.KeyDown, tbW1.KeyDown, tbW2.KeyDown, tbW3.KeyDown, tbW4.KeyDown, tbG1.KeyDown
        ' The flag is reset on every key so that one rejected key does not block the next.
        ' Dimensions_KeyPress reads it for the same keystroke.
        nonNumberEntered = False
        ' Top-row digits, keypad digits, backspace, keypad decimal and the main period leave the
        ' flag False, and any other key sets it. Keys such as the arrows raise no KeyPress, so the
        ' flag never affects them.
        If (e.KeyCode < Keys.D0 OrElse e.KeyCode > Keys.D9) Then
            If (e.KeyCode < Keys.NumPad0 OrElse e.KeyCode > Keys.NumPad9) Then
                If Not (e.KeyCode = Keys.Back Or e.KeyCode = Keys.Decimal Or e.KeyCode = Keys.OemPeriod) Then
                    nonNumberEntered = True
                End If
            End If
        End If
    End Sub


    Private Sub Dimensions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbY1.KeyPress, tbW6.KeyPress, tbW5.KeyPress, tbY2.KeyPress, tbY3.KeyPress, tbW1.KeyPress, tbW2.KeyPress, tbW3.KeyPress, tbW4.KeyPress, tbG1.KeyPress
        'Keypress event fired after KeyDown event and runs the text through and keeps the cursor
        'in the correct position
        If nonNumberEntered And Not Optimizing Then
            ' Marking the event handled drops the character before the text box sees it. While
            ' Optimizing is set, nothing is dropped.
            e.Handled = True
        End If
    End Sub
    Private Sub Dimensions_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles tbY1.LostFocus, tbW6.LostFocus, tbW5.LostFocus, tbY2.LostFocus, tbY3.LostFocus, tbW1.LostFocus, tbW2.LostFocus, tbW3.LostFocus, tbW4.LostFocus, tbG1.LostFocus

        ' Invalidate raises the form's Paint event, handled by Abutment_Paint. No redraw is queued
        ' while Optimize runs.
        If Optimizing Then Exit Sub

        Me.Invalidate() 'Redraw Retaining Wall

    End Sub

    ''' <summary>
    ''' Reads every dimension, collects one validation message, then draws the section onto
    ''' GeometryTab rather than onto the Paint graphics. The drawing is scaled to fit about 300 by
    ''' 360 pixels starting at (400, 70).
    ''' </summary>
    Private Sub Abutment_Paint(ByVal sender As Object, ByVal pe As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim grfx As Graphics
        grfx = pe.Graphics
        Dim X1, Y1, X2, Y2, X3, Y3, X4, X7, X5, Y5, X6, XTotal, RatioX, RatioY, RatioOne, XMargin, YMargin As Single
        Dim Message As String = ""
        Dim R As Single
        Dim z() As Single = New Single(2) {}
        Dim xx() As Single = New Single(6) {}
        Dim yy() As Single = New Single(6) {}
        'Exit on (call to Optimize) or else will get a nested Paint event and confuses and crashes system 
        If Optimizing Then Exit Sub
        ' Nothing is drawn until a file has been loaded.
        If Not FileStatus = "Loaded" Then Exit Sub
        Message = ""

        ' While cmdSyncL3 is enabled the loads are unsynchronized, so only the prompt is shown: no
        ' validation message and no drawing.
        If cmdSyncL3.Enabled Then
            lbSyncStatus.Text = "Synchronize Loads 2 to Display Graphic"
            Exit Sub
        Else
            lbSyncStatus.Text = ""
        End If

            ' Val returns 0 for text that does not start with a number, so an empty box reads as 0
            ' and passes the 0 to 100 range checks. Each failed check overwrites Message, so only
            ' the last failure is reported.
            Y1 = Val(tbY1.Text) 'Height of Wall, Y1
            If Y1 < 0 Or Y1 > 100 Then Message = "Invalid Wall Height"

            Y2 = Val(tbY2.Text) 'Depth of Footing, Y2
            ' The extra zero test makes a blank or zero footing depth an error, unlike the other
            ' dimensions.
            If Y2 < 0 Or Y2 > 100 Or Y2 = 0 Then Message = "Invalid Footing Depth"

            Y3 = Val(tbY3.Text) 'Depth of Ballast Wall

            X1 = Val(tbW1.Text) 'Width of Toe
            If X1 < 0 Or X1 > 100 Then Message = "Invalid Toe Width"

            X2 = Val(tbW2.Text) 'Width of Wall at Base
            If X2 < 0 Or X2 > 100 Then Message = "Invalid Wall Width at Base"

            X3 = Val(tbW3.Text) 'Width of Heel
            If X3 < 0 Or X3 > 100 Then Message = "Invalid Heel Width"

            X4 = Val(tbW4.Text) 'Width of Wall at Top
            ' X5 is measured from the toe's left edge: the toe width plus the tbW5 offset. A toe
            ' of 2 with an offset of 0.5 gives X5 = 2.5, and the checks below recover the offset
            ' as X5 - X1.
            X5 = Val(tbW5.Text) + Val(tbW1.Text) 'Offset of Wall from Base
            X6 = Val(tbW6.Text) 'Shelf offset from edge of Wall
            X7 = Val(tbG1.Text) 'Distance from Toe to Shear Keyed Footing
            ' Converts degrees to radians: 30 degrees gives 30 * 2 * PI / 360 ≈ 0.5236. Only the
            ' cantilever drawing uses this angle.
            R = Val(tbB51.Text) * 2 * PI / 360 'angle


            ' Both design types limit the upper parts to 0 to 10. The cantilever reads Y3 and X6
            ' as the shear key's depth and width and also checks its distance X7 from the toe.
            If DesignType = "Abutment" Then

                If Y3 < 0 Or Y3 > 10 Then Message = "Invalid Ballast Wall Height"

                If X4 < 0 Or X4 > 10 Then Message = "Invalid Wall Width at Bearing Seat"

                If X5 - X1 < 0 Or X5 - X1 > 10 Then Message = "Invalid Wall Offset at Bearing Seat"

                If X6 < 0 Or X6 > 10 Then Message = "Invalid Bearing Seat Width"

            Else

                If Y3 < 0 Or Y3 > 10 Then Message = "Invalid Keyed Footing Height"

                If X4 < 0 Or X4 > 10 Then Message = "Invalid Wall Width at Top"

                If X5 - X1 < 0 Or X5 - X1 > 10 Then Message = "Invalid Wall Offset at Top of Wall"

                If X6 < 0 Or X6 > 10 Then Message = "Invalid Keyed Footing Width"

                If X7 < 0 Or X7 > 10 Then Message = "Invalid distance from Toe to Shear Keyed Footing"

            End If
            'Two Cases
            'The wall leans to the right if the distance between Wall Width 5 and Wall Width2 is
            'less than Wall Width5.
            If Round(X5 + X4, 4) > Round(X2 + X1, 4) Then Message = "Right Side of Wall Must Not Lean to the Right"
            'this isn't a problem if the resultant geometry is the same


            If DesignType = "Abutment" Then

                ' X5 + X4 is the stem top's right edge and X1 + X2 is the base's right edge. The
                ' preceding lean check compares them rounded to 4 places so that Single noise
                ' cannot trip it: toe 2, base 3, offset 0.5 and top 3 give 5.5 > 5, which is an
                ' error.
                If X5 < X1 Then Message = "Wall Offset at Bearing Seat Must be >= 0"
                If X4 > X2 Then Message = "Wall Width at Bearing Seat Must be <= Wall Width at Base"
                ' The seat must be narrower than the stem top so that the ballast wall, X4 - X6
                ' wide, keeps a positive width.
                If X4 <= X6 Then Message = "Bearing Seat Width Must Be < Wall Width at Bearing Seat"
                ' The seat and the ballast wall go together: both must be zero or both positive.
                If Y3 > 0 And X6 = 0 Then Message = "Bearing Seat Width Must Be > 0.0"
                If X6 > 0 And Y3 = 0 Then Message = "Ballast Wall Height Must Be > 0.0"

            Else

                If X5 < X1 Then Message = "Wall Offset at Top of Wall Must be >= 0"
                If X4 > X2 Then Message = "Wall Width at Top Must be <= Wall Width at Base"


            End If
            ' The message is shown, with a beep, only while tab index 5 is selected. Otherwise the
            ' label is cleared.
            If SSTab1.SelectedIndex = 5 Then
                'Code for BRIDGspan not used here.  See BRIDGwall
                If Message <> "" Then
                Beep()
                lbError.Text = Message
            Else
                lbError.Text = ""
            End If
        End If

        Try

            '-----------------------------------------------------------
            'Function of Canvas DrawingControl
            'https://msdn.microsoft.com/en-us/library/system.drawing.control.aspx
            '
            'Function of Graphics.FillPolygon(Brush brush, Point[] points, FillMode fillMode);
            'https://msdn.microsoft.com/en-us/library/system.drawing.graphics.fillpolygon(v=vs.110).aspx
            '-----------------------------------------------------------

            grfx = GeometryTab.CreateGraphics()
            ' Drawing goes to GeometryTab's own graphics, not the Paint graphics, so it is cleared
            ' to the control colour first to erase the previous section.
            grfx.Clear(Color.FromKnownColor(KnownColor.Control))
            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            If DesignType = "Abutment" Then
                ' Worked example: toe 2, base 3 and heel 5 give XTotal 10 and RatioX 30. Wall 10,
                ' footing 2 and ballast 6 give Y5 18 and RatioY 20. RatioOne takes the smaller,
                ' 20, so the section keeps its proportions and fits both limits.
                XTotal = X1 + X2 + X3 : Y5 = Y1 + Y2 + Y3
                RatioY = 360 / Y5 : RatioX = 300 / XTotal : RatioOne = Min(RatioY, RatioX) : XMargin = 400 : YMargin = 70

                ' Dividing a Single by zero gives infinity instead of throwing, so this guard is
                ' what keeps a zero-size section from being drawn.
                If Y5 > 0 And XTotal > 0 Then

                    'X1,Y1
                    Dim ptsA() As System.Drawing.Point = {
                            New System.Drawing.Point(XMargin + X1 * RatioOne, YMargin + Y3 * RatioOne + Y1 * RatioOne),
                            New System.Drawing.Point(XMargin + X1 * RatioOne + X2 * RatioOne, YMargin + Y3 * RatioOne + Y1 * RatioOne),
                            New System.Drawing.Point(XMargin + X5 * RatioOne + X4 * RatioOne, YMargin + Y3 * RatioOne),
                            New System.Drawing.Point(XMargin + X5 * RatioOne + X4 * RatioOne, YMargin),
                            New System.Drawing.Point(XMargin + X5 * RatioOne + X6 * RatioOne, YMargin),
                            New System.Drawing.Point(XMargin + X5 * RatioOne + X6 * RatioOne, YMargin + Y3 * RatioOne),
                            New System.Drawing.Point(XMargin + X5 * RatioOne, YMargin + Y3 * RatioOne)
                            }
                    ' Local y grows downward from the ballast wall top. The outline runs base
                    ' left, base right, up the back face, across the ballast wall top, down to the
                    ' seat, along the seat and down the front face. Single coordinates become
                    ' Integer pixels by implicit rounding under Option Strict Off.
                    grfx.FillPolygon(Brushes.Black, ptsA)

                    ' The footing is a rectangle spanning toe, base and heel, from depth Y3 + Y1
                    ' down to Y3 + Y1 + Y2.
                    Dim ptsB() As System.Drawing.Point = {
                            New System.Drawing.Point(XMargin, YMargin + Y1 * RatioOne + Y3 * RatioOne),
                            New System.Drawing.Point(XMargin, YMargin + Y1 * RatioOne + Y3 * RatioOne + Y2 * RatioOne),
                            New System.Drawing.Point(XMargin + X1 * RatioOne + X2 * RatioOne + X3 * RatioOne, YMargin + Y1 * RatioOne + Y3 * RatioOne + Y2 * RatioOne),
                            New System.Drawing.Point(XMargin + X1 * RatioOne + X2 * RatioOne + X3 * RatioOne, YMargin + Y1 * RatioOne + Y3 * RatioOne)
                            }
                    grfx.FillPolygon(Brushes.Black, ptsB)

                End If


            Else

                ' These are the bounding extents of the rotated section and are used only for the
                ' scale. At R = 0 they reduce to X1 + X2 + X3 and Y1 + Y2 + Y3.
                XTotal = ((X1 + X2 + X3) * Cos(R)) + ((Y1 + Y2 + Y3) * Sin(R))
                Y5 = ((Y1 + Y2 + Y3) * Cos(R)) + (X4 * Sin(R))
                RatioY = 360 / Y5 : RatioX = 300 / XTotal : RatioOne = Min(RatioY, RatioX)
                z = Rotated(X1 * RatioOne, Y1 * RatioOne, R) 'Rotates about a centerpoint - the toe X= 0
                ' At R = 0, z is (X1 * RatioOne, Y1 * RatioOne), so XMargin is 400 and YMargin is
                ' 70, the same origin as the abutment. At other angles the x shift keeps the
                ' stem's lower left corner at 400 + X1 * RatioOne.
                XMargin = 400 + X1 * RatioOne - z(1) : YMargin = 70 - (Y1 * RatioOne) + z(2)

                ' Local coordinates put y = 0 at the stem top and y = Y1 at the footing top. Each
                ' corner is scaled, rotated about (0, 0), then shifted by the margins.
                If Y5 > 0 And XTotal > 0 Then

                    'Wall Stem Left Side
                    z = Rotated(X1 * RatioOne, Y1 * RatioOne, R)
                    ' The stem outline runs base left, base right, top right, top left. The top
                    ' edge uses X5 and X4.
                    xx(1) = XMargin + z(1) : yy(1) = YMargin + z(2)
                    z = Rotated((X1 * RatioOne) + (X2 * RatioOne), Y1 * RatioOne, R)
                    xx(2) = XMargin + z(1) : yy(2) = YMargin + z(2)
                    z = Rotated(X5 * RatioOne + X4 * RatioOne, 0, R)
                    xx(3) = XMargin + z(1) : yy(3) = YMargin + z(2)
                    z = Rotated(X5 * RatioOne, 0, R)
                    xx(4) = XMargin + z(1) : yy(4) = YMargin + z(2)

                    Dim ptsC() As System.Drawing.Point = {
                                New System.Drawing.Point(xx(1), yy(1)),
                                New System.Drawing.Point(xx(2), yy(2)),
                                New System.Drawing.Point(xx(3), yy(3)),
                                New System.Drawing.Point(xx(4), yy(4))
                                }
                    grfx.FillPolygon(Brushes.Black, ptsC)
                    '---------------------------------------------------
                    'Footing
                    z = Rotated(0, Y1 * RatioOne, R)
                    ' The footing rectangle spans the full width, from y = Y1 to Y1 + Y2.
                    xx(1) = XMargin + z(1) : yy(1) = YMargin + z(2)
                    z = Rotated(0, (Y1 * RatioOne) + Y2 * RatioOne, R)
                    xx(2) = XMargin + z(1) : yy(2) = YMargin + z(2)
                    z = Rotated(X1 * RatioOne + X2 * RatioOne + X3 * RatioOne, (Y1 * RatioOne) + Y2 * RatioOne, R)
                    xx(3) = XMargin + z(1) : yy(3) = YMargin + z(2)
                    z = Rotated(X1 * RatioOne + X2 * RatioOne + X3 * RatioOne, Y1 * RatioOne, R)
                    xx(4) = XMargin + z(1) : yy(4) = YMargin + z(2)

                    Dim ptsD() As System.Drawing.Point = {
                                New System.Drawing.Point(xx(1), yy(1)),
                                New System.Drawing.Point(xx(2), yy(2)),
                                New System.Drawing.Point(xx(3), yy(3)),
                                New System.Drawing.Point(xx(4), yy(4))
                                }
                    grfx.FillPolygon(Brushes.Black, ptsD)
                    '---------------------------------------------------
                    'Keyed Footing
                    z = Rotated(X7 * RatioOne, Y1 * RatioOne + Y2 * RatioOne, R)
                    ' The shear key hangs below the footing: it starts X7 from the toe, is X6 wide
                    ' and is Y3 deep.
                    xx(1) = XMargin + z(1) : yy(1) = YMargin + z(2)
                    z = Rotated(X7 * RatioOne, (Y1 * RatioOne) + Y2 * RatioOne + Y3 * RatioOne, R)
                    xx(2) = XMargin + z(1) : yy(2) = YMargin + z(2)
                    z = Rotated(X7 * RatioOne + X6 * RatioOne, (Y1 * RatioOne) + Y2 * RatioOne + Y3 * RatioOne, R)
                    xx(3) = XMargin + z(1) : yy(3) = YMargin + z(2)
                    z = Rotated(X7 * RatioOne + X6 * RatioOne, (Y1 * RatioOne) + Y2 * RatioOne, R)
                    xx(4) = XMargin + z(1) : yy(4) = YMargin + z(2)

                    Dim ptsI() As System.Drawing.Point = {
                                New System.Drawing.Point(xx(1), yy(1)),
                                New System.Drawing.Point(xx(2), yy(2)),
                                New System.Drawing.Point(xx(3), yy(3)),
                                New System.Drawing.Point(xx(4), yy(4))
                                }
                    grfx.FillPolygon(Brushes.Black, ptsI)

                End If
            End If

        Catch ex As Exception
            ' Any drawing error is reported with its full exception text, and the remaining shapes
            ' are skipped.
            MsgBox(ex.ToString, vbInformation)
        Finally
            ' Only the graphics this method created is disposed. If CreateGraphics itself failed,
            ' grfx still holds the event's graphics, which the event owns.
            If grfx IsNot pe.Graphics Then grfx.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Rotates the point (w, y) by R radians about the origin. The results are in indexes 1 and 2,
    ''' and index 0 is unused. With R = PI / 2, (1, 0) becomes (0, 1); since screen y grows
    ''' downward, a positive R turns the shape clockwise on screen.
    ''' </summary>
    Private Function Rotated(ByVal w As Single, ByVal y As Single, ByVal R As Single) As Single()
        'https://www.siggraph.org/education/materials/HyperGraph/modeling/mod_tran/rotmat.htm
        Dim z(2) As Single
        z(1) = w * Cos(R) - (y * Sin(R))
        z(2) = (y * Cos(R)) + (w * Sin(R))
        Return z
    End Function

    '=======================================================
    'SEE XLOptimize for how this program is optimized
    Private Sub Optimize()

        ' Searches upward for the smallest toe and/or heel that pass the workbook check, depending
        ' on the design type and the fix option. The results go only into the text boxes, and the
        ' user must synchronize to accept them.
        Dim Best_Toe_Width As Single,
        Toe_Width As Single,
        Heel_Width As Single,
        Total_Height As Single,
        Wall_Offset As Single,
        Best_Heel_Width As Single 'Added 12/30/16

        ' Stays -1 until a trial passes.
        Dim TrialB As Single = -1
        Dim Validity As Short

        Dim trial As Single
        Dim Message As String = ""

        Dim TrialT As Single

        ' Setting Optimizing makes Paint, LostFocus and KeyPress stand down. Each search branch
        ' clears it before Show.
        Optimizing = True 'setup variables for call
        ' For imperial units the Input sheet is shown here and hidden again at the end. The sheet
        ' is then activated at A1 before the form hides.
        If obImperial.Checked Then ShowSheet("Input")
        wi = xlBook.Worksheets("Input")
        wi.Activate()

        wi.Range("A1").Activate()
        Hide()


        Toe_Width = Val(tbW1.Text)
        Heel_Width = Val(tbW3.Text)
        ' Example: wall 10, footing 2 and ballast or key 1 give 13. The loops run to 26, and each
        ' best width starts at 26, a combined bound of 52.
        Total_Height = Val(tbY1.Text) + Val(tbY2.Text) + Val(tbY3.Text)
        '-------------------------
        Best_Toe_Width = Total_Height * 2 'least width
        Best_Heel_Width = Total_Height * 2
        ' Each toe trial also writes toe plus this offset to offset 7, matching X5 = W5 + W1 in
        ' Paint.
        Wall_Offset = CSng(Format(Val(tbW5.Text), UseFormat))

        wi = xlBook.Worksheets("Input") ' Select sheet 
        wi.Unprotect("<sheet-password>")

        wk2 = xlBook.Worksheets("WK2") ' Select sheet 


        ' The base width from tbW2 is written once and stays fixed for every trial.
        wi.Range("Dimensions").Offset(4, 0).Value = Format(Val(tbW2.Text), UseFormat)
        Dim dincrement As Single
        ' The toe step is 0.15 for imperial and 0.05 for metric. The free search always steps the
        ' heel by 0.05.
        If obImperial.Checked Then
            dincrement = 0.15
        Else
            dincrement = 0.05
        End If

        If lbType.Text = "Cantilever" Then

            If rbFixNone.Checked Then

                ' For each toe, heel trials rise until one passes or until the pair can no longer
                ' beat the best sum found so far.
                For TrialT = 0 To (Total_Height * 2) Step dincrement

                    ' Formatting to two decimals rounds away the Single error that builds up over
                    ' repeated steps before the value reaches the sheet.
                    wi.Range("Dimensions").Offset(3, 0).Value = Format(TrialT, "##0.00")

                    wi.Range("Dimensions").Offset(7, 0).Value = CDbl(Format(TrialT, "##0.00")) + Wall_Offset

                    For trial = 0.05 To (Total_Height * 2) Step 0.05

                        wi.Range("Dimensions").Offset(5, 0).Value = Format(trial, "##0.00")


                        Try

                            ' The WK2 Optimize cell is read right after the trial cells are
                            ' written, and a value of 7 counts as a pass. CShort throws on a value
                            ' it cannot convert, and the empty catch then moves on to the next
                            ' heel.
                            Validity = CShort(wk2.Range("Optimize").Value)

                            If wk2.Range("Optimize").Value = 7 Then

                                ' Best so far is the smallest toe plus heel. Both start at
                                ' Total_Height * 2, so the first passing pair always beats that bound
                                ' of 4 * Total_Height.
                                If TrialT + trial < Best_Toe_Width + Best_Heel_Width Then
                                    Best_Toe_Width = CSng(Format(TrialT, "##0.00")) 'record best trial so far
                                    Best_Heel_Width = CSng(Format(trial, "##0.00")) 'added 12/30/16
                                    TrialB = Best_Toe_Width + Best_Heel_Width
                                End If
                                ' A larger heel at this toe would only raise the sum, so the first
                                ' passing heel ends the inner loop.
                                Exit For
  
                            ElseIf CDbl(Format(TrialT + trial, "##0.00")) > Best_Toe_Width + Best_Heel_Width Then
                                ' Pruning example: with a best of 1.20 + 3.00 = 4.20, toe 1.35
                                ' stops at heel 2.90, where the sum 4.25 exceeds 4.20.
                                Exit For
                            End If

                        Catch ex As Exception
                        End Try
                    Next


                Next
                Optimizing = False
                Show() 'Redraw the screen

                ' TrialB still being -1 means no pair passed, so the original widths are put back.
                If TrialB >= 0 Then 'record width in Excel Worksheet 2
                    Message = "Optimum Width: Toe=" & Best_Toe_Width & "   Heel=" & Best_Heel_Width 'Present trial results in English
                    Message = Message & vbCr & "Click Synchronize to Accept Values"
                    MsgBox(Message, vbInformation)
                    tbW1.Text = Best_Toe_Width : tbW3.Text = Best_Heel_Width
                Else
                    MsgBox("Unable to Optimize", vbInformation, "BRIDGwall")
                    tbW1.Text = Toe_Width : tbW3.Text = Heel_Width
                End If

            ElseIf rbFixHeel.Checked Then


                ' With the heel fixed, trial holds the heel width and the heel cell is never
                ' written. Seeding the best heel makes the sums compare toes only, so the first
                ' passing toe is kept.
                trial = Heel_Width
                Best_Heel_Width = Heel_Width

                For TrialT = 0 To Total_Height * 2 Step dincrement

                    wi.Range("Dimensions").Offset(3, 0).Value = Format(TrialT, "##0.00")
                    wi.Range("Dimensions").Offset(7, 0).Value = CDbl(Format(TrialT, "##0.00")) + Wall_Offset

                    Try
                        Validity = CShort(wk2.Range("Optimize").Value)

                        If wk2.Range("Optimize").Value = 7 Then

                            If TrialT + trial < Best_Toe_Width + Best_Heel_Width Then
                                Best_Toe_Width = CSng(Format(TrialT, "##0.00")) 'record best trial so far
                                TrialB = Best_Toe_Width + Best_Heel_Width
                            End If
                            Exit For

                        ElseIf CDbl(Format(TrialT + trial, "##0.00")) > Best_Toe_Width + Best_Heel_Width Then
                            Exit For
                        End If

                    Catch caught As Exception
                        ' This path returns at once after restoring the form, without running the
                        ' lbError, cbOptimize and HideSheet steps at the end.
                        Optimizing = False
                        Show()
                        MsgBox("Oh-Oh - Optimize()", MsgBoxStyle.Critical, "BRIDGwall")
                        Exit Sub


                    End Try
                Next
                Optimizing = False
                Show()

                If TrialB >= 0 Then 'record width in Excel Worksheet 2
                    Message = "Optimum Width: Toe=" & Best_Toe_Width & "" 'Present trial results in English
                    Message = Message & vbCr & "Click Synchronize to Accept Values"
                    MsgBox(Message, vbInformation)
                    tbW1.Text = Best_Toe_Width

                Else
                    MsgBox("Unable to Optimize", vbInformation, "BRIDGwall")
                    tbW1.Text = Toe_Width
                End If

            ElseIf rbFixToe.Checked Then
                'Start with toe increasing until W1 gets big enough to make Heel get smaller
                TrialT = Toe_Width
                ' With the toe fixed, the toe cell is not written and only the heel steps up by
                ' dincrement from 0.05. Best_Heel_Width still holds Total_Height * 2, so the first
                ' passing heel always records.
                Best_Toe_Width = Toe_Width

                For trial = 0.05 To (Total_Height * 2) Step dincrement


                    wi.Range("Dimensions").Offset(5, 0).Value = Format(trial, "##0.00")

                    Try

                        Validity = CShort(wk2.Range("Optimize").Value)
                        If wk2.Range("Optimize").Value = 7 Then

                            If Toe_Width + trial < Best_Toe_Width + Best_Heel_Width Then
                                Best_Heel_Width = CSng(Format(trial, "##0.00")) 'record best trial so far
                                TrialB = Best_Toe_Width + Best_Heel_Width
                            End If
                            Exit For

                        ElseIf CDbl(Format(TrialT + trial, "##0.00")) > Best_Toe_Width + Best_Heel_Width Then
                            Exit For
                        End If

                    Catch caught As Exception
                    End Try
                Next
                Optimizing = False
                Show()

                If TrialB >= 0 Then 'record width in Excel Worksheet 2
                    Message = "Optimum Width: Heel=" & Best_Heel_Width 'Present trial results in English
                    Message = Message & vbCr & "Click Synchronize to Accept Values"
                    MsgBox(Message, vbInformation)
                    tbW3.Text = Best_Heel_Width
                Else
                    MsgBox("Unable to Optimize", vbInformation, "BRIDGwall")
                    tbW3.Text = Heel_Width
                End If
            Else
                MsgBox("Please Select one of the Optimize Options", vbInformation, "BRIDGwall")
            End If
        Else 'Abutment

            ' For the abutment the heel cell is set to zero and only the toe is scanned. Toes
            ' rise, so the first pass is the smallest.
            wi.Range("Dimensions").Offset(5, 0).Value = "0.0"

            For TrialT = 0 To Total_Height * 2 Step dincrement

                wi.Range("Dimensions").Offset(3, 0).Value = Format(TrialT, "##0.00")


                wi.Range("Dimensions").Offset(7, 0).Value = CDbl(Format(TrialT, "##0.00")) + Wall_Offset

                ' Shows progress as each toe is tried.
                lbError.Text = "Toe=" & Format(TrialT, "##0.00")


                Try

                    Validity = CShort(wk2.Range("Optimize").Value)
                    If wk2.Range("Optimize").Value = 7 Then
                        Best_Toe_Width = CSng(Format(TrialT, "##0.00"))
                        TrialB = Best_Toe_Width
                        Exit For
                    End If

                Catch caught As Exception
                End Try

            Next

            Optimizing = False
            Show()
            If TrialB >= 0 Then 'record width in Excel Worksheet 2
                Message = "Optimum Width: Toe=" & Best_Toe_Width 'Present trial results in English
                Message = Message & vbCr & "Click Synchronize to Accept Values"
                MsgBox(Message, vbInformation)
                tbW1.Text = Best_Toe_Width
            Else
                MsgBox("Unable to Optimize", vbInformation, "BRIDGwall")
                tbW1.Text = Toe_Width
            End If
        End If
        ' These are shared clean-up steps for every branch that reaches the end.
        lbError.Text = ""
        cbOptimize.Checked = False
        If obImperial.Checked Then HideSheet("Input")
        ' Repaints with the widths just put into the text boxes.
        Invalidate()

    End Sub
End Class
