' Validates the load values typed on the form and copies them into named ranges of the workbook's
' Input worksheet, which the click handler unprotects before writing and protects again
' afterwards. The Properties tab must be synchronized first, judged by its sync button being
' disabled. Each field is checked and reported through SyncL1Error, then written anyway, so one
' failed check never stops the remaining fields. DesignType decides the target cells: a retaining
' wall fills rows below the Density range, and any other type fills rows below AddLoad. Runtime
' errors go to one handler that either reports the current field's message or ends the program.
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports Ionic.Zip
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents tbMinFh1 As System.Windows.Forms.TextBox
    Public WithEvents tbG01 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' This always returns True, so the caller records a failure by assignment. The box appears at
    ''' once, so one click can show several messages. ErrMsg keeps the message for the status label.
    ''' </summary>
    Public Function SyncL1Error(EM As String) As Boolean
        MsgBox(EM, MsgBoxStyle.Exclamation, "BRIDGwall")
        ErrMsg = EM
        Return True

    End Function

    Private Sub cmdSyncL1_Click(sender As Object, e As EventArgs) Handles cmdSyncL1.Click

        ' Any runtime error from here on, including failures of Excel calls, jumps to InputError.
        ' Before the unprotect call, that includes failing to find the Input sheet.
        On Error GoTo InputError
        ' An enabled Properties sync button means that tab still has unsaved edits. The user is
        ' sent to tab index 1 before anything is written to the sheet.
        If cmdSyncP.Enabled = True Then
            MsgBox("The Properties Tab is Not Synchronized", MsgBoxStyle.Exclamation, "BRIDGwall")
            SSTab1.SelectedIndex = 1
            Exit Sub
        End If
        Dim EM As String, ErrorMessage As String, NumF As String
        Dim L1Error As Boolean

        ' wi is a form-level field, so the error handler below can protect this same sheet again.
        wi = xlBook.Worksheets("Input")
        wi.Unprotect("SHEET_PASSWORD_PLACEHOLDER")
        ' Both unit systems use three decimals. For example, Format(Val("12.5"), "####0.000")
        ' gives "12.500".
        If obImperial.Checked = True Then
            NumF = "####0.000"
        Else
            NumF = "####0.000"
        End If

        ' Only one of these two surcharges may be nonzero. The check is on values, so an entry of
        ' "0" counts as empty. Both fields are still written below.
        If Val(tbG11.Text) <> 0.0 And Val(tbGL2.Text) <> 0.0 Then
            EM = "Enter either Live UDL Surcharge or Lateral Seismic Earth Pressure, Not Both"
            L1Error = SyncL1Error(EM)
        End If

        EM = "Live UDL 2 Surcharge (SLS) is INVALID"
        ' Empty text passes because Val("") is 0, so a blank box writes "0.000". Text like "12abc"
        ' fails IsNumeric and is reported, but Val still reads 12, so "12.000" is written anyway.
        ' "-3" fails the sign test.
        If (Not IsNumeric(tbG11.Text) And tbG11.Text <> "") Or Val(tbG11.Text) * 1 < 0.0 Then
            L1Error = SyncL1Error(EM)
        End If
        wi.Range("UDL").Value = Format(Val(tbG11.Text), NumF)

        EM = "Lateral Seismic Earth Pressure (ULS) is INVALID"
        If (Not IsNumeric(tbGL2.Text) And tbGL2.Text <> "") Or Val(tbGL2.Text) * 1 < 0.0 Then
            L1Error = SyncL1Error(EM)
        End If
        wi.Range("Seismic").Value = Format(Val(tbGL2.Text), NumF)

        EM = "Permanent UDL Surcharge (SLS) is INVALID"
        If (Not IsNumeric(tbG12.Text) And tbG12.Text <> "") Or Val(tbG12.Text) * 1 < 0.0 Then
            L1Error = SyncL1Error(EM)
        End If
        wi.Range("UDL").Offset(1, 0).Value = Format(Val(tbG12.Text), NumF)

        ' EM is set before each check so that a type-mismatch error raised while handling this
        ' field shows this field's message in the handler.
        EM = "Structure Density Must Be >= 0.0"
        If (Not IsNumeric(tbDensity.Text) And tbDensity.Text <> "") Or Val(tbDensity.Text) < 0.0 Then
            L1Error = SyncL1Error(EM)
        End If
        wi.Range("Density").Value = Format(Val(tbDensity.Text), NumF)

        If DesignType = "Retaining Wall" Then
            EM = "Live UDL 1 Surcharge (SLS) is INVALID"
            If (Not IsNumeric(tbG01.Text) And tbG01.Text <> "") Or Val(tbG01.Text) * 1 < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            ' The three UDL surcharges sit in a vertical block around the UDL cell: Live 1 one row
            ' above, Live 2 on the cell itself, and Permanent one row below.
            wi.Range("UDL").Offset(-1, 0).Value = Format(Val(tbG01.Text), NumF)

            EM = "Max. Fh for SLS is INVALID"
            If (Not IsNumeric(tbMaxFh1.Text) And tbMaxFh1.Text <> "") Or Val(tbMaxFh1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            ' Offsets 5 to 8 below Density hold max and min Fh for SLS, then for ULS. The vertical
            ' distance goes two columns to the right of the first of these, at (5, 2).
            wi.Range("Density").Offset(5, 0).Value = Format(Val(tbMaxFh1.Text), NumF)
            EM = "Min. Fh for SLS is INVALID"
            If (Not IsNumeric(tbMinFh1.Text) And tbMinFh1.Text <> "") Or Val(tbMinFh1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(6, 0).Value = Format(Val(tbMinFh1.Text), NumF)
            EM = "Max. Fh for ULS is INVALID"
            If (Not IsNumeric(tbMaxFh2.Text) And tbMaxFh2.Text <> "") Or Val(tbMaxFh2.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(7, 0).Value = Format(Val(tbMaxFh2.Text), NumF)
            EM = "Min. Fh for ULS is INVALID"
            If (Not IsNumeric(tbMinFh2.Text) And tbMinFh2.Text <> "") Or Val(tbMinFh2.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(8, 0).Value = Format(Val(tbMinFh2.Text), NumF)
            EM = "Vertical distance from u/s of footing to Fh(m) is INVALID"
            If (Not IsNumeric(tbVD1.Text) And tbVD1.Text <> "") Or Val(tbVD1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(5, 2).Value = Format(Val(tbVD1.Text), NumF)
            EM = "Max. Fv for SLS is INVALID"
            If (Not IsNumeric(tbMaxFv1.Text) And tbMaxFv1.Text <> "") Or Val(tbMaxFv1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            ' Rows 10 to 17 below Density alternate a force and its moment: SLS max, SLS min, ULS
            ' max, then ULS min. The code writes them in a different order from their row order.
            wi.Range("Density").Offset(10, 0).Value = Format(Val(tbMaxFv1.Text), NumF)
            EM = "Corresponding Mv (Max.) for SLS is INVALID"
            ' The moment fields in this branch are rejected only for non-numeric text, so negative
            ' moments are accepted, unlike the force fields.
            If (Not IsNumeric(tbCMv1.Text) And tbCMv1.Text <> "") Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(11, 0).Value = Format(Val(tbCMv1.Text), NumF)
            EM = "Max. Fv for ULS is INVALID"
            If (Not IsNumeric(tbMaxFv2.Text) And tbMaxFv2.Text <> "") Or Val(tbMaxFv2.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(14, 0).Value = Format(Val(tbMaxFv2.Text), NumF)
            EM = "Corresponding Mv (Max.) for ULS is INVALID"
            If (Not IsNumeric(tbCMv2.Text) And tbCMv2.Text <> "") Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(15, 0).Value = Format(Val(tbCMv2.Text), NumF)
            EM = "Min. Fv for SLS is INVALID"
            If (Not IsNumeric(tbMinFv1.Text) And tbMinFv1.Text <> "") Or Val(tbMinFv1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(12, 0).Value = Format(Val(tbMinFv1.Text), NumF)
            EM = "Corresponding Mv (Min.) for SLS is INVALID"
            If (Not IsNumeric(tbCMv3.Text) And tbCMv3.Text <> "") Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(13, 0).Value = Format(Val(tbCMv3.Text), NumF)
            EM = "Min. Fv for ULS is INVALID"
            If (Not IsNumeric(tbMinFv2.Text) And tbMinFv2.Text <> "") Or Val(tbMinFv2.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(16, 0).Value = Format(Val(tbMinFv2.Text), NumF)
            EM = "Corresponding Mv (Min.) for ULS is INVALID"
            If (Not IsNumeric(tbCMv4.Text) And tbCMv4.Text <> "") Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("Density").Offset(17, 0).Value = Format(Val(tbCMv4.Text), NumF)
            EM = "Min. Fh for SLS is INVALID"
        Else
            ' The approach choice is copied as text, with no check.
            wi.Range("Approach").Value = comboL61.Text
            EM = "Max. Fv for SLS is INVALID"
            If (Not IsNumeric(tbMaxFv1.Text) And tbMaxFv1.Text <> "") Or Val(tbMaxFv1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            ' Here each force is followed by its righting moment one row lower. The SLS max pair
            ' is at offsets 0–1, SLS min at 3–4, ULS max at 6–7 and ULS min at 9–10. Negative
            ' moments are rejected in this branch.
            wi.Range("AddLoad").Value = Format(Val(tbMaxFv1.Text), NumF)
            EM = "Corres. Righting Moment (Max.) for SLS is INVALID"
            If (Not IsNumeric(tbCMv1.Text) And tbCMv1.Text <> "") Or Val(tbCMv1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("AddLoad").Offset(1, 0).Value = Format(Val(tbCMv1.Text), NumF)
            EM = "Max. Fv for ULS is INVALID"
            If (Not IsNumeric(tbMaxFv2.Text) And tbMaxFv2.Text <> "") Or Val(tbMaxFv2.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("AddLoad").Offset(6, 0).Value = Format(Val(tbMaxFv2.Text), NumF)
            EM = "Corres. Righting Moment (Max.) for ULS is INVALID"
            If (Not IsNumeric(tbCMv2.Text) And tbCMv2.Text <> "") Or Val(tbCMv2.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("AddLoad").Offset(7, 0).Value = Format(Val(tbCMv2.Text), NumF)
            EM = "Min. Fv for SLS is INVALID"
            If (Not IsNumeric(tbMinFv1.Text) And tbMinFv1.Text <> "") Or Val(tbMinFv1.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("AddLoad").Offset(3, 0).Value = Format(Val(tbMinFv1.Text), NumF)
            EM = "Corres. Righting Moment (Min.) for SLS is INVALID"
            If (Not IsNumeric(tbCMv3.Text) And tbCMv3.Text <> "") Or Val(tbCMv3.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("AddLoad").Offset(4, 0).Value = Format(Val(tbCMv3.Text), NumF)
            EM = "Min. Fv for ULS is INVALID"
            If (Not IsNumeric(tbMinFv2.Text) And tbMinFv2.Text <> "") Or Val(tbMinFv2.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("AddLoad").Offset(9, 0).Value = Format(Val(tbMinFv2.Text), NumF)
            EM = "Corres. Righting Moment (Min.) for ULS is INVALID"
            If (Not IsNumeric(tbCMv4.Text) And tbCMv4.Text <> "") Or Val(tbCMv4.Text) < 0.0 Then
                L1Error = SyncL1Error(EM)
            End If
            wi.Range("AddLoad").Offset(10, 0).Value = Format(Val(tbCMv4.Text), NumF)
            EM = "Min. Fh for SLS is INVALID"
        End If

        ' A failed check only sets L1Error, and every value has already been written by this point.
        ' On success, disabling the sync button marks this tab as synchronized. The Properties tab
        ' is tested for the same signal above.
        If L1Error = True Then
            ' ErrMsg holds only the last failure, so after several bad fields the label names the
            ' last one checked.
            lbL1Status.Text = ErrMsg
        Else
            cmdSyncL1.Enabled = False
            lbL1Status.Text = ""
            ' Tab index 3 is the tab opened after a successful load sync.
            SSTab1.SelectTab(3)
        End If

        wi.Protect("SHEET_PASSWORD_PLACEHOLDER")
        SSTab1.Focus()
        Cursor.Current = Cursors.Default
        Exit Sub
InputError:

        Cursor.Current = Cursors.Default
        Me.Show()
        ' Each case either exits, protects the sheet again through ReprotectSheet, or ends the
        ' program.
        Select Case Err.Number
        ' The code treats this COM error number as the model workbook being unavailable, as its
        ' message says.
        Case Is = -2147417848
            MsgBox("Model Speadsheet NOT Found")
            Exit Sub
        ' Error 13 is a VB type mismatch. EM still holds the message of the field being handled
        ' when it occurred.
        Case Is = 13
            MsgBox(EM, MsgBoxStyle.Exclamation, "BRIDGwall")
            GoTo ReprotectSheet
        Case Else
            ' Any other error shows its number and description, then the End statement stops the
            ' whole application.
            ErrorMessage = "Error Number (cmdSyncI) " & Err.Number & " " & Err.Description
            ErrorMessage = ErrorMessage & vbCr & "BRIDGwall will now End"
            MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, "BRIDGwall")
            End
        End Select
ReprotectSheet:
        wi.Protect("SHEET_PASSWORD_PLACEHOLDER")
        Exit Sub

    End Sub

    ''' <summary>
    ''' This appends " Is INVALID", so callers pass only the field name, which ErrMsg keeps for the
    ''' status label.
    ''' </summary>
    Public Function SyncL2Error(EM As String) As Boolean
        ' The status label gets the bare field name from ErrMsg, while the message box shows it
        ' with the suffix added.
        MsgBox(EM & " Is INVALID", MsgBoxStyle.Exclamation, "BRIDGwall")
        ErrMsg = EM
        Return True

    End Function

End Class
