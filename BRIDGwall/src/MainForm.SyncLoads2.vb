' Validates the Loads 2 tab text boxes and copies their values into the Input worksheet of the
' open Excel workbook, below the named ranges SLS and ULS. The click handler proceeds only once
' the Loads 1 tab has been synchronized. It then unprotects the sheet, writes each box as a
' three-decimal string, and runs sign checks on pairs of load sums. Each failed check goes through
' SyncL1Error and sets a shared error flag, which decides whether the sync button is disabled and
' the next tab opened. The sheet is protected again on the normal path and after a type-mismatch
' error.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports VB = Microsoft.VisualBasic
Imports Excel = Microsoft.Office.Interop.Excel

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Apart from the Loads 1 check, no validation stops the method early, so every field is
    ''' written to the sheet even when its own check fails.
    ''' </summary>
    Private Sub cmdSyncL2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSyncL2.Click

        ' Defaults to False and changes only when a check fails and assigns the result of
        ' SyncL1Error.
        Dim L2Error As Boolean
        Dim L2Message, FormatF, EM As String
        ' L2Message is set before each check so that the error 13 handler can report which field
        ' was being processed when the type mismatch was raised.
        L2Message = ""

        On Error GoTo myErr

        ' Exits before the sheet is unprotected, so the workbook is left untouched and the user is
        ' sent to the tab at index 2.
        If cmdSyncL1.Enabled = True Then          'Load 1 tab not synch'd
            MsgBox("The Loads 1 Tab is Not Synchronized", MsgBoxStyle.Exclamation, "BRIDGwall")
            SSTab1.SelectedIndex = 2
            Exit Sub
        End If

        wi = xlBook.Worksheets("Input")
        ' The sheet must be unprotected before Range values can be written; the normal end and
        ' PROC_EXIT protect it again.
        wi.Unprotect(Password:="SHEET_PASSWORD_PLACEHOLDER")

        ' Both unit settings use the same pattern, so 12.5 is written as "12.500" and an empty box
        ' as "0.000".
        If obImperial.Checked = True Then FormatF = "####0.000" Else FormatF = "####0.000"

        ' The per-field writes below happen only for abutments; the sum checks after End If run
        ' for every design type.
        If DesignType = "Abutment" Then

            'SLS
            L2Message = "Max. Fv transitory load (SLS) is INVALID"
            ' Flags text that is non-empty and non-numeric; empty text passes, because Val of an
            ' empty string is 0.
            If IsNumeric(tbL11.Text) = False And tbL11.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            ' Val reads only the leading number, so "7.2kN" is reported above and still written as
            ' 7.200.
            wi.Range("SLS").Value = Format(Val(tbL11.Text), FormatF)

            L2Message = "Max. Fv remaining loads (SLS) is INVALID"
            If IsNumeric(tbL21.Text) = False And tbL21.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            ' Rows are addressed by offset from the named cell: offsets 0 to 5 hold the vertical
            ' and horizontal loads, 10 holds Fhx and 12 to 15 hold the Mhx values; offsets 6 to 9
            ' and 11 are not written here.
            wi.Range("SLS").Offset(1, 0).Value = Format(Val(tbL21.Text), FormatF)

            ' Rejects any positive Max. Fv transitory load, SLS or ULS, while tbGL2 is above zero;
            ' for example tbGL2 = 1.5 with tbL12 = 10 fails even when tbL11 is 0.
            If Val(tbGL2.Text) > 0 And (Val(tbL11.Text) > 0 Or Val(tbL12.Text) > 0) Then
                L2Message = "Lateral Seimic Earth Pressure is > 0"
                L2Message = L2Message & vbCr & "Max. Fv transitory load(SLS & ULS) Must = 0"
                L2Error = SyncL1Error(L2Message)
            End If

            L2Message = "Min. Fv transitory loads (SLS) is INVALID"
            If IsNumeric(tbL31.Text) = False And tbL31.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("SLS").Offset(2, 0).Value = Format(Val(tbL31.Text), FormatF)

            L2Message = "Min. Fv remaining loads (SLS) is INVALID"
            If IsNumeric(tbL41.Text) = False And tbL41.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("SLS").Offset(3, 0).Value = Format(Val(tbL41.Text), FormatF)

            L2Message = "Corresponding Max. Fh (SLS) is INVALID"
            ' And binds tighter than Or, so this fails when the text is non-empty and non-numeric,
            ' or when its value is negative; "-3" fails while "3" passes. Only the horizontal and
            ' Fhx fields carry this extra sign rule.
            If IsNumeric(tbL51.Text) = False And tbL51.Text <> "" Or Val(tbL51.Text) * 1 < 0 Then L2Error = SyncL1Error(L2Message)
            wi.Range("SLS").Offset(4, 0).Value = Format(Val(tbL51.Text), FormatF)

            L2Message = "Corresponding Min. Fh (SLS) is INVALID"
            If IsNumeric(tbL61.Text) = False And tbL61.Text <> "" Or Val(tbL61.Text) * 1 < 0 Then L2Error = SyncL1Error(L2Message)
            wi.Range("SLS").Offset(5, 0).Value = Format(Val(tbL61.Text), FormatF)

            L2Message = "Max. Fhx (SLS) is INVALID"
            If IsNumeric(tbL71.Text) = False And tbL71.Text <> "" Or Val(tbL71.Text) * 1 < 0 Then L2Error = SyncL1Error(L2Message)
            wi.Range("SLS").Offset(10, 0).Value = Format(Val(tbL71.Text), FormatF)

            L2Message = "Mhx from Max. Fv transitory load (SLS) is INVALID"
            If IsNumeric(tbL91.Text) = False And tbL91.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("SLS").Offset(12, 0).Value = Format(Val(tbL91.Text), FormatF)

            L2Message = "Mhx from Max. Fv remaining loads (SLS) is INVALID"
            If IsNumeric(tbL101.Text) = False And tbL101.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("SLS").Offset(13, 0).Value = Format(Val(tbL101.Text), FormatF)

            L2Message = "Mhx from Min. Fv transitory loads (SLS) is INVALID"
            If IsNumeric(tbL111.Text) = False And tbL111.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("SLS").Offset(14, 0).Value = Format(Val(tbL111.Text), FormatF)

            L2Message = "Mhx from Min. Fv remaining loads (SLS) is INVALID"
            If IsNumeric(tbL121.Text) = False And tbL121.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("SLS").Offset(15, 0).Value = Format(Val(tbL121.Text), FormatF)

            'ULS
            L2Message = "Max. Fv transitory load (ULS) is INVALID"
            ' The ULS block mirrors the SLS block, reading the second column of boxes into the
            ' same offsets under the ULS range.
            If IsNumeric(tbL12.Text) = False And tbL12.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Value = Format(Val(tbL12.Text), FormatF)

            L2Message = "Max. Fv remaining loads (ULS) is INVALID"
            If IsNumeric(tbL22.Text) = False And tbL22.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Offset(1, 0).Value = Format(Val(tbL22.Text), FormatF)

            L2Message = "Min. Fv transitory loads (ULS) is INVALID"
            If IsNumeric(tbL32.Text) = False And tbL32.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Offset(2, 0).Value = Format(Val(tbL32.Text), FormatF)

            L2Message = "Min. Fv remaining loads (ULS) is INVALID"
            If IsNumeric(tbL42.Text) = False And tbL42.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Offset(3, 0).Value = Format(Val(tbL42.Text), FormatF)

            L2Message = "Corresponding Max. Fh (ULS) is INVALID"
            If IsNumeric(tbL52.Text) = False And tbL52.Text <> "" Or Val(tbL52.Text) * 1 < 0 Then L2Error = SyncL1Error(L2Message)
            wi.Range("ULS").Offset(4, 0).Value = Format(Val(tbL52.Text), FormatF)

            L2Message = "Corresponding Min. Fh (ULS) is INVALID"
            If IsNumeric(tbL62.Text) = False And tbL62.Text <> "" Or Val(tbL62.Text) * 1 < 0 Then L2Error = SyncL1Error(L2Message)
            wi.Range("ULS").Offset(5, 0).Value = Format(Val(tbL62.Text), FormatF)

            L2Message = "Max. Fhx (ULS) is INVALID"
            If IsNumeric(tbL72.Text) = False And tbL72.Text <> "" Or Val(tbL72.Text) * 1 < 0 Then L2Error = SyncL1Error(L2Message)
            wi.Range("ULS").Offset(10, 0).Value = Format(Val(tbL72.Text), FormatF)

            L2Message = "Mhx from Max. Fv transitory load (SLS) is INVALID"
            If IsNumeric(tbL92.Text) = False And tbL92.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Offset(12, 0).Value = Format(Val(tbL92.Text), FormatF)

            L2Message = "Mhx from Max. Fv remaining loads (SLS) is INVALID"
            If IsNumeric(tbL102.Text) = False And tbL102.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Offset(13, 0).Value = Format(Val(tbL102.Text), FormatF)

            L2Message = "Mhx from Min. Fv transitory loads (SLS) is INVALID"
            If IsNumeric(tbL112.Text) = False And tbL112.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Offset(14, 0).Value = Format(Val(tbL112.Text), FormatF)

            L2Message = "Mhx from Min. Fv remaining loads (SLS) is INVALID"
            If IsNumeric(tbL122.Text) = False And tbL122.Text <> "" Then
                L2Error = SyncL1Error(L2Message)
            End If
            wi.Range("ULS").Offset(15, 0).Value = Format(Val(tbL122.Text), FormatF)

        End If

        ' These checks use the values already written to the sheet; tbL11 = -5 with tbL21 = 3
        ' gives -2 and fails, while -5 with 5 gives 0 and passes.
        If Val(tbL11.Text) + Val(tbL21.Text) < 0 Then
            L2Message = "Max. Fv transitory + Max. Fv remaining (SLS) Must Be >= 0.0"
            L2Error = SyncL1Error(L2Message)
        End If

        If Val(tbL31.Text) + Val(tbL41.Text) < 0 Then
            L2Message = "Min. Fv transitory + Min. Fv remaining (SLS) Must Be >= 0.0"
            L2Error = SyncL1Error(L2Message)
        End If

        If Val(tbL12.Text) + Val(tbL22.Text) < 0 Then
            L2Message = "Max. Fv transitory + Max. Fv remaining (ULS) Must Be >= 0.0"
            L2Error = SyncL1Error(L2Message)
        End If

        If Val(tbL32.Text) + Val(tbL42.Text) < 0 Then
            L2Message = "Min. Fv transitory + Min. Fv remaining (ULS) Must Be >= 0.0"
            L2Error = SyncL1Error(L2Message)
        End If

        ' Unlike the checks above, which pair boxes in the same column, this one pairs the ULS
        ' maximum transitory load with the ULS minimum remaining load.
        If Val(tbL12.Text) + Val(tbL42.Text) < 0 Then
            L2Message = "Max. Fv transitory + Min. Fv remaining (ULS) Must Be >= 0.0"
            L2Error = SyncL1Error(L2Message)
        End If

        ' On failure the status label shows the message of the last check that failed, and the sync
        ' button stays enabled.
        If L2Error = True Then
            lbL2Status.Text = ErrMsg
        Else
            ' Disabling the button marks Loads 2 as synchronized, which any later check of
            ' cmdSyncL2.Enabled relies on, as the Loads 1 check above does for its own button.
            cmdSyncL2.Enabled = False
            lbL2Status.Text = ""
            SSTab1.SelectTab(4)
        End If

        ' Reached whether or not any check failed, so the sheet is protected again in both cases.
        wi.Protect(Password:="SHEET_PASSWORD_PLACEHOLDER")

        SSTab1.Focus()

        Cursor.Current = Cursors.Default

        Exit Sub

myErr:
        Cursor.Current = Cursors.Default
        Me.Show()

        ' Error 13 is a type mismatch; the message shown is whichever L2Message was current when
        ' it was raised, and PROC_EXIT then protects the sheet.
        Select Case Err.Number

            Case 13
                MsgBox(L2Message, MsgBoxStyle.Exclamation, "BRIDGwall")
                Resume PROC_EXIT

            ' This case leaves by Exit Sub, so it does not pass through PROC_EXIT.
            Case -2147417848
                MsgBox("Model Speadsheet NOT Found")
                Exit Sub

            ' Any other error shows its number and description, and End then stops the whole
            ' application.
            Case Else
                EM = "Error Number (cmdSyncI) " & Err.Number & " " & Err.Description
                EM = EM & vbCr & "BRIDGwall will now End"
                MsgBox(EM, MsgBoxStyle.Exclamation, "BRIDGwall")
                End

        End Select

PROC_EXIT:
        wi.Protect(Password:="SHEET_PASSWORD_PLACEHOLDER")

    End Sub

    ''' <summary>
    ''' Appends " Is INVALID" to the given text, shows it in a message box and returns True every
    ''' time, so a caller can assign the result straight to an error flag.
    ''' </summary>
    Function SyncL3Error(ByVal EM As String) As Boolean

        Dim L3Message As String

        L3Message = EM & " Is INVALID"
        MsgBox(L3Message, MsgBoxStyle.Exclamation, "BRIDGwall")
        SyncL3Error = True
    End Function

End Class
