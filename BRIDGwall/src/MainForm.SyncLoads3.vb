' Copies the load values typed on the Loads 3 tab into named ranges on the workbook's "Input"
' worksheet, then marks that tab synchronized. The click handler refuses to run while Loads 2 is
' unsynchronized. Otherwise it unprotects the sheet, writes each field as two-decimal text and
' protects the sheet again. A negative entry is reported through SyncL2Error, whose result sets
' I3Error, and I3Error decides whether the button is disabled and the next tab shown. SyncGError
' is a separate helper that shows a message, stores it in ErrMsg and returns True.
Imports Microsoft.Office.Interop

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

	Private Sub cmdSyncL3_Click(sender As Object, e As EventArgs) Handles cmdSyncL3.Click

		Dim lName As String
		' lName is updated before each field, so the error handler can name the field being
		' processed when a conversion fails.
		On Error GoTo cmdSyncL3_Click_error

		' While cmdSyncL2 is still enabled, the Loads 2 tab counts as unsynchronized, so
		' nothing is written and the worksheet is never unprotected.
		If cmdSyncL2.Enabled = True Then
            MsgBox("The Loads 2 Tab is Not Synchronized", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "BRIDGwall")
			SSTab1.SelectedIndex = 3
			Exit Sub
		End If

		'Unprotect the WS for writing the data
        wi = xlBook.Worksheets("Input")
        ' Range writes need an unprotected sheet; the normal path protects it again after all
        ' fields are written.
        wi.Unprotect("<worksheet-password>")

		Dim I3Error As Boolean

		lName = "EH Righting"
		' Val reads only leading numeric text, so "12abc" gives 12 and empty text gives 0. A
		' negative entry is flagged but still written: "-3.5" becomes "-3.50".
		If Val(tbI31.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		' The "####0.00" pattern always keeps two decimals, so 7 is written as "7.00" and 12.3 as
		' "12.30".
		wi.Range("EarthResSLS").Value = Format$(Val(tbI31.Text), "####0.00")

		lName = "EH Overturning Max"
		If Val(tbI32a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthOverMax").Value = Format$(Val(tbI32a.Text), "####0.00")


		lName = "EH Overturning Min"
		If Val(tbI32b.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthOverMin").Value = Format$(Val(tbI32b.Text), "####0.00")


		lName = "ES Overturning (backfill surcharge) Max"
		If Val(tbI33a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthSurchMax").Value = Format$(Val(tbI33a.Text), "####0.00")


		lName = "ES Overturning (backfill surcharge) Min"
		If Val(tbI33b.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthSurchMin").Value = Format$(Val(tbI33b.Text), "####0.00")


		lName = "LL Overturning (live surcharge) Max"
		If Val(tbI34a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthSurchLiveMax").Value = Format$(Val(tbI34a.Text), "####0.00")


		lName = "EQ Overturning (seismic) Max"
		If Val(tbI35a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthEQ").Value = Format$(Val(tbI35a.Text), "####0.00")


		lName = "EH Righting Max"
		If Val(tbI36a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthResMax").Value = Format$(Val(tbI36a.Text), "####0.00")


		lName = "EH Righting Min"
		If Val(tbI36b.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("EarthResMin").Value = Format$(Val(tbI36b.Text), "####0.00")


		lName = "DC (dead component) Max"
		If Val(tbI37a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("DeadSelfMax").Value = Format$(Val(tbI37a.Text), "####0.00")


		lName = "DC (dead component) Min"
		If Val(tbI37b.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("DeadSelfMin").Value = Format$(Val(tbI37b.Text), "####0.00")


		lName = "EV (vertical earth) Max"
		If Val(tbI38a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("DeadEarthMax").Value = Format$(Val(tbI38a.Text), "####0.00")


		lName = "EV (vertical earth) Min"
		If Val(tbI38b.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
		wi.Range("DeadEarthMin").Value = Format$(Val(tbI38b.Text), "####0.00")

		' The two stability fields are synchronized only under the CHBDC design code.
		If DesignCode = "CHBDC" Then

			lName = "DC (dead component) Max/Min (stability)"
			If Val(tbI37c.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
			wi.Range("StabilityMinDead").Value = Format$(Val(tbI37c.Text), "####0.00")

			lName = "EV (vertical earth) Max/Min (stability)"
			If Val(tbI38c.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
			wi.Range("StabilityMinEarth").Value = Format$(Val(tbI38c.Text), "####0.00")

		End If
		' The hydrostatic water fields are skipped when the design type is an abutment.
		If DesignType <> "Abutment" Then

			lName = "WA Hydrostatic Max "
			If Val(tbI39a.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
			wi.Range("WaterMax").Value = Format$(Val(tbI39a.Text), "####0.00")

			lName = "WA Hydrostatic Min "
			If Val(tbI39b.Text) * 1 < 0 Then I3Error = SyncL2Error(lName)
			wi.Range("WaterMin").Value = Format$(Val(tbI39b.Text), "####0.00")

		End If

		' Nothing resets I3Error to False, so one negative field is enough to leave the button
		' enabled and show ErrMsg in the status label.
		If I3Error = True Then
			lbL3Status.Text = ErrMsg
		Else
			cmdSyncL3.Enabled = False
			lbL3Status.Text = ""
			SSTab1.SelectTab(5)
		End If

		'Protect the worksheet
		wi.Protect("<worksheet-password>")
		SSTab1.Focus()
		Cursor.Current = Cursors.Default
		Exit Sub

cmdSyncL3_Click_error:

		Cursor.Current = Cursors.Default
		Show()
        Select Case Err().Number
            ' Error 13 is a type mismatch, and the message names the field held in lName.
            ' Execution then falls through to protect the sheet.
            Case 13
                MsgBox(lName, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "BRIDGwall")
            ' The code treats this error number as the spreadsheet being unavailable and returns
            ' at once.
            Case -2147417848
                MsgBox("Model Speadsheet NOT Found")
                Exit Sub

            ' Any other error shows its number and description, and End then terminates the
            ' application.
            Case Else
                Dim msg As String
                msg = "Error Number (cmdSyncL2) " & Err.Number & " " & Err.Description
                msg = msg & vbCr & "BRIDGwall will now End"
                MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "BRIDGwall")
                End
        End Select

		'Protect the worksheet
		wi.Protect("<worksheet-password>")

	End Sub

    ''' <summary>
    ''' Returns True so a caller can assign the result straight to an error flag, leaving EM in
    ''' ErrMsg for a status label.
    ''' </summary>
    Public Function SyncGError(EM As String) As Boolean
        MsgBox(EM, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "BRIDGwall")
        ErrMsg = EM
        Return True
    End Function
End Class
