' Checks the Geometry tab's entries, writes them into named ranges of the Excel workbook, and then
' decides whether the tab counts as synchronized. The click handler first unprotects the sheets it
' writes to. It then runs each check and writes each value, with separate fields for an abutment
' and a retaining wall. Next it sets the geometry option flags beside the "Incline" range and
' reads the minimum footing length from that range. One final outcome follows: adjust the backfill
' height, warn about the footing, show the error status, or optimize or mark the tab synced.
' SyncDError is a small reporting helper that returns True.
Option Strict Off
Option Explicit On
Imports System.Math
Imports Microsoft.Office.Interop
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdSyncG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSyncG.Click
		Dim WaterHt, MinFooting, WallHt, WallRot As Single
		Dim GError As Boolean
		Dim Message1 As String
		Dim Format1 As String
		On Error GoTo ErrorHandler
		' An enabled Sync button means that tab still has unsynchronized edits. Loads 3 must be
		' synced first, so the handler switches to tab index 4 and leaves before anything is
		' written.
		If cmdSyncL3.Enabled Then
			MsgBox("The Loads 3 Tab is Not Synchronized", MsgBoxStyle.Exclamation, "BRIDGwall")
			SSTab1.SelectedIndex = 4
			Exit Sub
		End If
		wi = xlBook.Worksheets("Input")
		wi.Unprotect("SHEET_PASSWORD")
		wk2 = xlBook.Worksheets("WK2")
		wk2.Unprotect("SHEET_PASSWORD")
		If obImperial.Checked Then
			Format1 = "####0.000"
		Else
			Format1 = "####0.000"
		End If
		
		Message1 = "Wall Height is INVALID"
		' Failed checks do not stop the run. Every value is still written, and GError only decides
		' the final branch. Val gives 0 for non-numeric text, so such text fails any "<= 0" test.
		If Val(tbY1.Text) * 1 <= 0 Then GError = SyncGError(Message1)
		wi.Range("Dimensions").Value = Format(Val(tbY1.Text), Format1)
		wi.Range("Dimensions").Offset(1, 0).Value = Format(Val(tbY2.Text), Format1)
		wi.Range("Dimensions").Offset(2, 0).Value = Format(Val(tbY3.Text), Format1)
		wi.Range("Dimensions").Offset(3, 0).Value = Format(Val(tbW1.Text), Format1)
		
		Message1 = "Wall Width at Base is INVALID"
		If Val(tbW2.Text) * 1 <= 0 Then GError = SyncGError(Message1)
		wi.Range("Dimensions").Offset(4, 0).Value = Format(Val(tbW2.Text), Format1)
		
		If lbType.Text = "Cantilever" Then
			' The empty branch means heel width is not checked when optimizing with "fix none" or
			' "fix toe" selected.
			If (cbOptimize.Checked And (rbFixNone.Checked Or rbFixToe.Checked)) Then
			ElseIf (Not IsNumeric(tbW3.Text) And tbW3.Text <> "") Or Val(tbW3.Text) <= 0 Then
				Message1 = "Heel Width Must Be > 0"
				GError = SyncGError(Message1)
			End If
		End If
		wi.Range("Dimensions").Offset(5, 0).Value = Format(Val(tbW3.Text), Format1)
		' Row 7 takes the sum of W1 and W5, not either value alone.
		wi.Range("Dimensions").Offset(7, 0).Value = Format(Val(tbW1.Text) + Val(tbW5.Text), Format1)
		
		If Not IsNumeric(tbG2.Text) Or Val(tbG2.Text) < 1 Then
			Message1 = "Length of Footing Must be >= 1.0"
			GError = SyncGError(Message1)
		End If
		wk2.Range("LenF").Value = Format(Val(tbG2.Text), Format1)
		
		If DesignType = "Abutment" Then
			' Row 8 holds W4 minus W6 for an abutment but W6 alone otherwise. Row 9 likewise holds
			' the bearing position for an abutment and the shear key distance for a retaining
			' wall.
			wi.Range("Dimensions").Offset(8, 0).Value = Format(Val(tbW4.Text) - Val(tbW6.Text), Format1)
			Message1 = "Wall Width at Bearing Seat is INVALID"
			If Val(tbW4.Text) * 1 <= 0 Then GError = SyncGError(Message1)
			wi.Range("Dimensions").Offset(6, 0).Value = Format(Val(tbW4.Text), Format1)
			Message1 = "Length of Abutment Must be >= 1.0"
			If Not IsNumeric(tbG1.Text) Or Val(tbG1.Text) < 1 Then GError = SyncGError(Message1)
			wk2.Range("LenA").Value = tbG1.Text
			Message1 = "Skew of Abutment Must be >= 0.0"
			If (Not IsNumeric(tbG3.Text) And tbG3.Text <> "") Or Val(tbG3.Text) < 0 Then GError = SyncGError(Message1)
			wk2.Range("SkewA").Value = tbG3.Text
			Message1 = "Bearing C/L Must Be >= 0.0 And <= Wall Width at Bearing Seat"
			If (Not IsNumeric(tbp.Text) And tbp.Text <> "") Or Val(tbp.Text) < 0 Or Val(tbp.Text) > Val(tbW4.Text) Then GError = SyncL1Error(Message1)
			wi.Range("Dimensions").Offset(9, 0).Value = Format(Val(tbp.Text), Format1)
		Else
			wi.Range("Dimensions").Offset(8, 0).Value = Format(Val(tbW6.Text), Format1)
			Message1 = "Wall Width at Top is INVALID"
			If Val(tbW4.Text) * 1 <= 0 Then GError = SyncGError(Message1)
			wi.Range("Dimensions").Offset(6, 0).Value = Format(Val(tbW4.Text), Format1)
			WaterHt = Val(tbB61.Text) 'water table height
			WallHt = Val(tbY1.Text) + Val(tbY2.Text) 'depth of wall and footing
			WallRot = Val(tbB51.Text) 'wall rotation
			If Val(tbW3.Text) > 0 Then
				' The rotation is in degrees; multiplying by 2π/360 gives radians for Cos.
				' Example: Y1 = 10 and Y2 = 2 give WallHt = 12, and a 60° rotation gives a limit
				' of 12 × 0.5 = 6.
				If WaterHt > WallHt * Cos(WallRot * 2 * PI / 360) Then
					Message1 = "Water Table Height Must Not Exceed"
					Message1 = Message1 & " (Wall Height + Footing Depth) * cos(Wall Rotation) " & "(" & Format(WallHt * Cos(WallRot * 2 * PI / 360), Format1) & ")"
					GError = SyncGError(Message1)
				End If
			Else
				If WaterHt > WallHt Then
					Message1 = "Water Table Height Must Not Exceed Wall Height + Footing Depth" & " (" & Format(WallHt, Format1) & ")"
					GError = SyncGError(Message1)
				End If
			End If
			
			If Not cbOptimize.Checked Then
				If Not IsNumeric(tbG1.Text) Or Val(tbG1.Text) < 0 Then
					Message1 = "Distance from toe to Shear Key Must be >= 0"
					GError = SyncGError(Message1)
				End If
				' Example: G1 = 3 and W6 = 1 give 4, while W1 + W2 + W3 = 1 + 1.5 + 1.5 = 4, so
				' the check passes because the limit is inclusive.
				If Val(tbG1.Text) + Val(tbW6.Text) > Val(tbW1.Text) + Val(tbW2.Text) + Val(tbW3.Text) Then
					Message1 = "Distance from toe to Shear Key + Shear Key Width must be <= Footing Width"
					GError = SyncGError(Message1)
				End If
			End If
			
			wi.Range("Dimensions").Offset(9, 0).Value = Format(Val(tbG1.Text), Format1)
		End If
		' Any text already shown in the error label also counts as a geometry failure.
		If lbError.Text <> "" Then
			Message1 = lbError.Text
			GError = SyncGError(Message1)
		End If
		' Picks the sheet that holds the "Incline" range for this design type. WK2 is protected
		' again before wk2 moves to WK5.
		If DesignType = "Retaining Wall" Then
			wk2.Protect("SHEET_PASSWORD")
			wk2 = xlBook.Worksheets("WK5")
			wk2.Unprotect("SHEET_PASSWORD")
		Else
			wk2 = xlBook.Worksheets("WK2")
			wk2.Unprotect("SHEET_PASSWORD")
		End If
		' Assigning to a Single converts the cell value. The result is compared with the footing
		' length below.
		MinFooting = wk2.Range("Incline").Value
		' Each checkbox sets a flag cell 2 to 5 rows below and 5 columns right of "Incline": 1
		' when checked, empty otherwise.
		If cbGeo1.Checked Then
			wk2.Range("Incline").Offset(2, 5).Value = 1
		Else
			wk2.Range("Incline").Offset(2, 5).Value = ""
		End If
		If cbGeo2.Checked Then
			wk2.Range("Incline").Offset(3, 5).Value = 1
		Else
			wk2.Range("Incline").Offset(3, 5).Value = ""
		End If
		If cbGeo3.Checked Then
			wk2.Range("Incline").Offset(4, 5).Value = 1
		Else
			wk2.Range("Incline").Offset(4, 5).Value = ""
		End If
		If cbGeo4.Checked Then
			wk2.Range("Incline").Offset(5, 5).Value = 1
		Else
			wk2.Range("Incline").Offset(5, 5).Value = ""
		End If
		' This condition is tested before the error flag, so it wins even when checks failed.
		' Example: Y1 = 10, Y2 = 2 and B22 = 15 set B22 to 12, re-enable the Loads 1 sync button
		' and switch to that tab.
		If Val(tbB22.Text) > Val(tbY1.Text) + Val(tbY2.Text) Then
			MsgBox("Resisting Backfill Height (Loads 1) Changed To Wall Height plus Footing Depth", MsgBoxStyle.Exclamation, "BRIDGwall")
			cmdSyncP.Enabled = True
			tbB22.Text = Val(tbY1.Text) + Val(tbY2.Text)
			SSTab1.SelectTab("Loads1Tab")
		ElseIf Val(tbG2.Text) < MinFooting Then
			MsgBox("Length of Footing must be > or = B' (" & MinFooting & ")", MsgBoxStyle.Exclamation, "BRIDGwall")
		ElseIf GError Then
			lbGStatus.Text = ErrMsg
		Else
			' Optimize runs when B31 is positive or any fix option is chosen. Only the
			' non-optimizing path disables the Sync button, which marks this tab as synchronized.
			If cbOptimize.Checked Then
				If Val(tbB31.Text) > 0 Then
					Optimize()
				ElseIf rbFixHeel.Checked Or rbFixToe.Checked Or rbFixNone.Checked Then
					Optimize()
				Else
					MsgBox("Please Select an Optimize Option", MsgBoxStyle.Exclamation, "BRIDGwall")
				End If
			Else
				cmdSyncG.Enabled = False
			End If
			lbL1Status.Text = ""
			lbGStatus.Text = ""
		End If
		wi.Protect("SHEET_PASSWORD")
		wk2.Protect("SHEET_PASSWORD")
		SSTab1.Focus()
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
		
ErrorHandler:
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Me.Show()
		' Error 13 is the VB type-mismatch error. Message1 still holds the message of the last
		' check reached, so the user sees which field was being processed; execution then falls
		' through to re-protect the input sheet.
		Select Case Err.Number
			
			Case 13
				MsgBox(Message1, MsgBoxStyle.Exclamation, "BRIDGwall")
				
			' This COM error code is reported to the user as the workbook being unavailable.
			Case -2147417848
				MsgBox("Model Speadsheet NOT Found")
				Exit Sub
			' End terminates the whole application after the message is shown.
			Case Else
				Message1 = "Error Number (cmdSyncG) " & Err.Number & " " & Err.Description
				Message1 = Message1 & vbCr & "BRIDGwall will now End"
				MsgBox(Message1, MsgBoxStyle.Exclamation, "BRIDGwall")
				End
		End Select
		wi.Protect("SHEET_PASSWORD")
	End Sub
	''' <summary>
	''' Shows EM, keeps it in ErrMsg for the status label and always returns True, so the caller
	''' can keep an error flag.
	''' </summary>
	Public Function SyncDError(ByVal EM As String) As Boolean
		MsgBox(EM, MsgBoxStyle.Exclamation, "BRIDGwall")
		ErrMsg = EM
		SyncDError = True
	End Function
End Class
