' Checks the soil, backfill and bearing entries on the form and writes each value into named
' ranges of the "Input" worksheet of the open workbook. The sheet is unprotected before the writes
' and protected again on the normal path and after a type-mismatch error. Each failed check sets
' Message and assigns the result of SyncPError to ErrFlag. The final ErrFlag decides between
' showing ErrMsg in the status label and disabling the sync button and moving to the next tab. The
' retained-side checks split on DesignType: abutments use tbB51 as a distance, and other walls use
' it as a rotation with water-table and slope checks.
Option Strict Off
Option Explicit On

Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each value is written to the sheet even when its check fails, so the workbook always
	''' receives whatever the form holds.
	''' </summary>
	Private Sub cmdSyncP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSyncP.Click
		Dim Message As String
		Dim ErrFlag As Boolean
		Dim Message2 As String
		Message2 = ""
		' Any runtime error jumps to the exit label, where error 13 shows the current Message, so
		' Message is set before each check it belongs to.
		On Error GoTo cmdSyncP_ExitP
		
		'Input Page - Column B
		'********************************************************************************
		'
		wi = xlBook.Worksheets.Item("Input")
		' The sheet must be unprotected before any Range value can be written; it is protected
		' again before each normal exit.
		wi.Unprotect(Password:="<sheet-password>")
		'Project Data
		wi.Range("Project").Value = tbProject0.Text
		' Offsets count rows down from the "Project" cell: rows 1 to 5 take the remaining project
		' lines, rows 6 and 7 are left untouched, and row 8 receives the design code.
		wi.Range("Project").Offset(1, 0).Value = tbProject1.Text
		wi.Range("Project").Offset(2, 0).Value = tbProject2.Text
		wi.Range("Project").Offset(3, 0).Value = tbProject3.Text
		wi.Range("Project").Offset(4, 0).Value = tbProject4.Text
		wi.Range("Project").Offset(5, 0).Value = tbProject5.Text
		wi.Range("Project").Offset(8, 0).Value = cbCode.Text
		'
		'Wall Backfill
		Dim WaterHt As Single
		Dim WallRot As Single
		Dim WallHt As Single
		' LenFormat keeps three decimals, so an entry of 12.5 is written as "12.500".
		Dim LenFormat As String
		If obImperial.Checked = True Then
			LenFormat = "####0.000"
		Else
			LenFormat = "####0.000"
		End If
		'
		'Backfill Density (Retained)
		Message = "Backfill Density (Retained) is INVALID"
		' Val returns 0 for blank or non-numeric text, so such entries pass this check and are
		' written as 0.000.
		If Val(tbB11.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("Backfill1").Value = Format(Val(tbB11.Text), LenFormat)
		'
		'
		'Angle of External Friction
		Message = "Angle of Wall Friction is INVALID"
		If Val(tbB31.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("Friction1").Value = Format(Val(tbB31.Text), "####0.0")
		'
		'
		'Friction Angle - Retained
		Message = "Internal Friction Angle (Retained) must be > 0"
		' The angle must lie in the range (0, 90]; 0 and 91 both fail.
		If Val(tbB41.Text) <= 0 Or Val(tbB41.Text) > 90 Then ErrFlag = SyncPError(Message)
		wi.Range("Friction2").Value = Format(Val(tbB41.Text), "####0.0")
		'
		'
		'
		If DesignType = "Abutment" Then
			'Road Top to Abutment Top
			Message = "Road Top to Abutment Top is INVALID"
			If Val(tbB51.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
			wi.Range("dist_h2").Value = Format(Val(tbB51.Text), LenFormat)
			' A positive wall friction angle selects the gravity type: tbW3 and the three fixity
			' options are hidden, and the type is written 11 rows below "Dimensions".
			If Val(tbB31.Text) > 0 Then
				tbW3.Visible = False
				tbW3.Text = ""
				lbType.Text = "Gravity"
				rbFixHeel.Visible = False
				rbFixNone.Visible = False
				rbFixToe.Visible = False
				wi.Range("Dimensions").Offset(11, 0).Value = "Gravity"
			Else
				tbW3.Visible = True
				lbType.Text = "Cantilever"
				rbFixHeel.Visible = True
				rbFixNone.Visible = True
				rbFixToe.Visible = True
				wi.Range("Dimensions").Offset(11, 0).Value = "Cantilever"
			End If
			'
			'
		Else
			'
			'Wall Inclination
			Message = "Wall Rotation Must Be > 0 And < 15"
			' And binds tighter than Or, so this fails for non-blank non-numeric text, or for
			' values below 0 or above 15.
			If (IsNumeric(tbB51.Text) = False And tbB51.Text <> "" Or Val(tbB51.Text) < 0 Or Val(tbB51.Text) > 15) Then ErrFlag = SyncPError(Message)
			Message = "WallRotation Must Be <= Internal Friction Angle of Retained Backfill"
			' For example, a rotation of 12 with a retained friction angle of 10 fails.
			If Val(tbB51.Text) > Val(tbB41.Text) Then ErrFlag = SyncPError(Message)
			wi.Range("WallRotation").Value = Format(Val(tbB51.Text), "####0.00")
			' Inside this branch DesignType is never "Abutment", so the loads group box is made
			' visible here.
			If Val(tbB51.Text) > 0 And DesignType = "Abutment" Then gbLoadsAdd.Visible = False Else gbLoadsAdd.Visible = True
			'
			'Wall Backfill 1 - Scroll to Column C
			wi.Range("Backfill1").Offset(1, 0).Value = Format(Val(tbB21.Text), UseFormat)
			' Blank slope and length are replaced by 0, with a notice, before their checks run, so
			' the IsNumeric test below sees "0" rather than blank text.
			If tbB71.Text = "" Then
				tbB71.Text = 0
				Message2 = "Slope of Backfill changed"
				Message2 = Message2 & vbCr & "from blank to 0"
				MsgBox(Message2, MsgBoxStyle.Exclamation, "BRIDGwall")
			End If
			If tbB81.Text = "" Then
				tbB81.Text = 0
				Message2 = "Length of Sloped Backfill changed"
				Message2 = Message2 & vbCr & "from blank to 0"
				MsgBox(Message2, MsgBoxStyle.Exclamation, "BRIDGwall")
			End If
			Message = "Slope of Backfill Must Be >= 0"
			If (IsNumeric(tbB71.Text) = False And tbB71.Text <> "" Or Val(tbB71.Text) < 0) Then ErrFlag = SyncPError(Message)
			wi.Range("Backfill1").Offset(4, 0).Value = Format(Val(tbB71.Text), "####0.0")
			Message = "Length of Sloped Backfill Must Be >= 0"
			If IsNumeric(tbB81.Text) = False Or Val(tbB81.Text) < 0 Then ErrFlag = SyncPError(Message)
			wi.Range("LgthSlope").Value = Format(Val(tbB81.Text), "####0.0")
			'
			'
			If Val(tbB81.Text) = 0 Then
				Message2 = "Length of Sloped Backfill = 0, therefore"
				Message2 = Message2 & vbCr & "the CONTINUOUS BACKFILL model applies"
				Label131.Visible = False
				tbG01.Visible = False
				tbG01.Text = ""
			Else
				Message2 = "Length of Sloped Backfill > 0, therefore"
				Message2 = Message2 & vbCr & "the BROKEN-BACK BACKFILL model applies"
				Label131.Visible = True
				tbG01.Visible = True
			End If
			MsgBox(Message2, MsgBoxStyle.Exclamation, "BRIDGwall")
			'
			WaterHt = Val(tbB61.Text)
			' Per the message below, wall height here is the sum of tbY1 and tbY2.
			WallHt = Val(tbY1.Text) + Val(tbY2.Text)
			WallRot = Val(tbB51.Text) 'wall rotation
			'
			If obImperial.Checked = True Then
				' The density minimum depends on the unit system; the test uses <, so a value
				' exactly at the minimum passes.
				Message = "Saturated Backfill Density Must Be > 0.062428"
				If WaterHt > 0 And Val(tbB21.Text) < 0.062428 Then ErrFlag = SyncPError(Message)
			Else
				Message = "Saturated Backfill Density Must Be > 9.81"
				If WaterHt > 0 And Val(tbB21.Text) < 9.81 Then ErrFlag = SyncPError(Message)
			End If
			'
			Message = "Water Table Height is INVALID"
			If (IsNumeric(tbB61.Text) = False And tbB61.Text <> "" Or Val(tbB61.Text) < 0) Then ErrFlag = SyncPError(Message)
			wi.Range("Backfill1").Offset(2, 0).Value = Format(Val(tbB61.Text), LenFormat)
			' Rotation is converted from degrees to radians. For example, a wall height of 6.000 at 10
			' degrees gives a limit of 6 * cos(10°) = 5.909.
			If WaterHt > WallHt * Math.Cos(WallRot * 2 * Math.PI / 360) Then
				Message = "Water Table Height Must Not Exceed"
				' The message repeats the computed limit in LenFormat, for example 5.909.
				Message = Message & vbCr & "(Wall Height + Footing Depth) * cos(Wall Rotation) (" & Format(WallHt * Math.Cos(WallRot * 2 * Math.PI / 360), LenFormat) & ")"
				ErrFlag = SyncPError(Message)
			End If
			' Together with the next check, water height and saturated density must be both zero
			' or both positive.
			If WaterHt > 0 Then
				If Val(tbB21.Text) = 0 Then
					Message = "Water Table Height is > 0 therefore"
					Message = Message & vbCr & "Saturated Backfill Density Must Be > 0"
					ErrFlag = SyncPError(Message)
				End If
			End If
			If Val(tbB21.Text) > 0 And WaterHt = 0 Then
				Message = "Saturated Backfill Density is > 0 therefore"
				Message = Message & vbCr & "Water Table Height Must Be > 0"
				ErrFlag = SyncPError(Message)
			End If
			'
			If Val(tbB41.Text) < Val(tbB71.Text) Then
				Message = "Internal Friction Angle Must Be >= Slope of Backfill"
				ErrFlag = SyncPError(Message)
			End If
			'
			If Val(tbB51.Text) > 0 And Val(tbB31.Text) = 0 Then
				Message = "Angle of Rotation >0, Angle of Wall Friction MUST Be >0"
				ErrFlag = SyncPError(Message)
			End If
			'
			If Val(tbB31.Text) > 0 Then
				tbW3.Visible = False
				tbW3.Text = ""
				lbType.Text = "Gravity"
				rbFixHeel.Visible = False
				rbFixNone.Visible = False
				rbFixToe.Visible = False
				wi.Range("Dimensions").Offset(11, 0).Value = "Gravity"
			Else
				tbW3.Visible = True
				lbType.Text = "Cantilever"
				rbFixHeel.Visible = True
				rbFixNone.Visible = True
				rbFixToe.Visible = True
				wi.Range("Dimensions").Offset(11, 0).Value = "Cantilever"
			End If
		End If
		'
		'Backfill Density (Resisting)
		Message = "Backfill Density (Resisting) is INVALID"
		If Val(tbB12.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		' Within "Backfill2" the height sits at row 0, density at row 1 and friction angle at row
		' 2.
		wi.Range("Backfill2").Offset(1, 0).Value = Format(Val(tbB12.Text), LenFormat)
		'
		'
		'Resisting Backfill Height
		Message = "Resisting Backfill Height is INVALID"
		If Val(tbB22.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("Backfill2").Value = Format(Val(tbB22.Text), LenFormat)
		'
		'
		'Friction Angle - Resisting
		Message = "Internal Friction Angle (Resisting) must be > 0"
		If Val(tbB32.Text) <= 0 Or Val(tbB32.Text) > 90 Then ErrFlag = SyncPError(Message)
		wi.Range("Backfill2").Offset(2, 0).Value = Format(Val(tbB32.Text), "####0.0")
		'
		'
		'Allowable Bearing Pressure SLS 'eight rows below Soil Data
		Message = "Allowable Bearing Capacity (SLS) is INVALID"
		If Val(tbB101.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("BearingSLS").Value = Format(Val(tbB101.Text), LenFormat)
		'
		Message = "Allowable Concentric Bearing Capacity (ULS) is INVALID"
		If Val(tbB62.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("BearingULS").Value = Format(Val(tbB62.Text), LenFormat)
		'
		'Friction Angle in Bearing Material
		Message = "Friction Angle in Bearing Material is INVALID"
		' Both bearing friction angles are bounded to the range 0 to 45 inclusive.
		If (IsNumeric(tbB82.Text) = False And tbB82.Text <> "" Or Val(tbB82.Text) > 45 Or Val(tbB82.Text) < 0) Then ErrFlag = SyncPError(Message)
		wi.Range("FrictionAngle1").Value = Format(Val(tbB82.Text), "####0.0")
		Message = "Friction Angle at Underside of Footing is INVALID"
		If (IsNumeric(tbB92.Text) = False And tbB92.Text <> "" Or Val(tbB92.Text) > 45 Or Val(tbB92.Text) < 0) Then ErrFlag = SyncPError(Message)
		wi.Range("FrictionAngle2").Value = Format(Val(tbB92.Text), "####0.0")
		'
		Message = "Effective Cohesion within founding ground is INVALID"
		If Val(tbB102.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("SlidingC").Value = Format(Val(tbB102.Text), LenFormat)
		Message = "Effective Cohesion at u/s of footing is INVALID"
		If Val(tbB132.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("SlidingC2").Value = Format(Val(tbB132.Text), LenFormat)
		'
		Message = "Effective Overburden Pressure (toe foundation level) is INVALID"
		If Val(tbB112.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("Overburden").Value = Format(Val(tbB112.Text), LenFormat)
		'
		Message = "Undrained Shear Strength is INVALID"
		If Val(tbB122.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("ShearC").Value = Format(Val(tbB122.Text), LenFormat)
		'
		Message = "Density of Founding Material is INVALID"
		If Val(tbB152.Text) * 1 < 0 Then ErrFlag = SyncPError(Message)
		wi.Range("DensityFounding").Value = Format(Val(tbB152.Text), LenFormat)
		'
		If cbCode.Text = "AASHTO" Then
			Message = "Bearing Material Type is INVALID"
			If cbB72.Text = "" Then ErrFlag = SyncPError(Message)
			wi.Range("SoilType").Value = cbB72.Text
			Message = "150 mm minimum of compacted granular... is INVALID"
			If cbB142.Text = "" Then ErrFlag = SyncPError(Message)
			wi.Range("SandClay").Value = cbB142.Text
		Else
			wi.Range("SoilType").Value = ""
			wi.Range("SandClay").Value = ""
		End If
		'
		If Val(tbB102.Text) * 1 > 0 And Val(tbB122.Text) * 1 = 0 Then
			Message = "Undrained Shear Strength must be > 0 if"
			Message = Message & vbCr & "Effective Cohesion withing founding ground is > 0"
			ErrFlag = SyncPError(Message)
		End If
		If Val(tbB122.Text) * 1 > 0 And Val(tbB102.Text) * 1 = 0 Then
			Message = "Effective Cohesion within founding ground must be > 0"
			Message = Message & vbCr & "if Undrained Shear Strength is > 0"
			ErrFlag = SyncPError(Message)
		End If
		'
		If ErrFlag Then
			lbpStatus.Text = ErrMsg
		Else
			cmdSyncP.Enabled = False
			lbpStatus.Text = ""
			SSTab1.SelectTab(2)
		End If
		wi.Protect(Password:="<sheet-password>")
		SSTab1.Focus()
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
		'
cmdSyncP_ExitP: 
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Show()
		' Error -2147417848 is reported as a missing spreadsheet and exits without reprotecting
		' the sheet; error 13 shows the pending Message; any other error ends the application.
		Select Case Err().Number
			Case -2147417848
				MsgBox("Model Speadsheet NOT Found")
				Exit Sub
			Case 13
				MsgBox(Message, MsgBoxStyle.Exclamation, "BRIDGwall")
			Case Else
				Message2 = "Error Number (cmdSyncI) " & Err().Number & " " & Err().Description
				Message2 = Message2 & vbCr & "BRIDGwall will now End"
				MsgBox(Message2, MsgBoxStyle.Exclamation, "BRIDGwall")
				End
		End Select
		' Reached only after error 13, so the sheet is protected again before returning.
		wi.Protect(Password:="<sheet-password>")
		Exit Sub
	End Sub

End Class
