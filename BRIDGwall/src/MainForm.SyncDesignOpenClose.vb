' Copies the design-load inputs from the main form into an Excel workbook, and sets up and shuts
' down the form. The design sync handler requires the geometry tab to be synchronized first. It
' then picks a worksheet by design type and unprotects it. Each load textbox is checked and its
' formatted value written to a named range. The sheets are then reprotected, and the handler
' either shows the last failure message or disables its own button and moves to the next tab. The
' load handler fills the license label, attaches auto-select handlers to textboxes and loads an
' example; the closing handler releases Excel and ends the process.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check runs and every value is written even after a failure, so the sheet always
    ''' receives the whole tab; a failure only keeps the button enabled and shows a status message.
    ''' </summary>
    Private Sub cmdSyncD_Click(sender As Object, e As EventArgs) Handles cmdSyncD.Click

        ' Starts False; each failed check overwrites it with SyncDError's return value, so it
        ' reflects the most recent failure only.
        Dim Errors As Boolean

        On Error GoTo cmdSyncD_Error

        ' An enabled geometry sync button means geometry changes are still pending, so design data
        ' is not written and the user is sent to tab index 5.
        If cmdSyncG.Enabled = True Then
            MsgBox("The Geometry Tab is Not Synchronized", MsgBoxStyle.Exclamation, "BRIDGwall")
            SSTab1.SelectedIndex = 5
            Exit Sub
        End If

        ' The same wk2 variable refers to WK2 for abutments and WK5 otherwise, so all later range
        ' names must exist on both sheets.
        If DesignType = "Abutment" Then
            wk2 = xlBook.Worksheets("WK2")
            wk2.Unprotect("<SHEET-PASSWORD>")
        Else
            wk2 = xlBook.Worksheets("WK5")
            wk2.Unprotect("<SHEET-PASSWORD>")
        End If

        Dim msg, ErrorMessage, fmt As String

        If obImperial.Checked Then
            fmt = "####0.000"
        Else
            fmt = "####0.000"
        End If
        'RebarSLS1, D11, Moment (SLS)
        msg = "Moment (SLS) is INVALID"
        ' And binds tighter than Or, so a field fails if it is non-empty and non-numeric, or if it
        ' parses negative; empty passes and is written as 0. For example "-5" fails on sign, "abc"
        ' fails as non-numeric and still writes 0.
        If (Not IsNumeric(tbD11.Text)) And tbD11.Text <> "" Or Val(tbD11.Text) < 0 Then Errors = SyncDError(msg)
        ' One-decimal format, so input 12.36 is stored as 12.4.
        wk2.Range("RebarSLS1").Value = Format(Val(tbD11.Text), "####0.0")
        'RebarSLS2, D12, AxialSLS
        msg = "Axial (SLS) is INVALID"
        If (Not IsNumeric(tbD12.Text)) And tbD12.Text <> "" Or Val(tbD12.Text) < 0 Then Errors = SyncDError(msg)
        wk2.Range("RebarSLS2").Value = Format(Val(tbD12.Text), UseFormat)
        'RebarULS1, D21, Moment (ULS)
        msg = "Moment (ULS) is INVALID"
        If (Not IsNumeric(tbD21.Text)) And tbD21.Text <> "" Or Val(tbD21.Text) < 0 Then Errors = SyncDError(msg)
        wk2.Range("RebarULS1").Value = Format(Val(tbD21.Text), fmt)
        'RebarULS2, D22, Axial(ULS)
        msg = "Axial (ULS) is INVALID"
        If (Not IsNumeric(tbD22.Text)) And tbD22.Text <> "" Or Val(tbD22.Text) < 0 Then Errors = SyncDError(msg)
        wk2.Range("RebarULS2").Value = Format(Val(tbD22.Text), fmt)
        'RebarULS3, D23, Shear (ULS)
        msg = "Shear (ULS) is INVALID"
        If (Not IsNumeric(tbD23.Text)) And tbD23.Text <> "" Or Val(tbD23.Text) < 0 Then Errors = SyncDError(msg)
        wk2.Range("RebarULS3").Value = Format(Val(tbD23.Text), fmt)
        'Piles1, PD1, 1
        msg = "Sum of Vertical Loads is INVALID"
        If (Not IsNumeric(tbPD1.Text)) And tbPD1.Text <> "" Or Val(tbPD1.Text) < 0 Then Errors = SyncDError(msg)
        wk2.Range("Piles1").Value = Format(Val(tbPD1.Text), fmt)
        'Piles2, PD2.1, 1
        ' All sign conversions are performed in spreadsheet 06/12/2010
        msg = "Sum of Horizontal Loads in the Y Direction is INVALID"
        ' This field and the Y moment below fail on positive values instead, so Y-direction
        ' horizontal loads and their moments must be zero or negative.
        If (Not IsNumeric(tbPD21.Text)) And tbPD21.Text <> "" Or Val(tbPD21.Text) > 0 Then Errors = SyncDError(msg)

        wk2.Range("Piles2").Value = Format(Val(tbPD21.Text), fmt)
        'Piles3, PD3.1, 1
        msg = "Moments from Gravity Loads in the Y Direction is INVALID"
        If (Not IsNumeric(tbPD31.Text)) And tbPD31.Text <> "" Or Val(tbPD31.Text) < 0 Then Errors = SyncDError(msg)
        wk2.Range("Piles3").Value = Format(Val(tbPD31.Text), fmt)

        'Piles4, PD4.1, 1
        ' All sign conversions are performed in spreadsheet 06/12/2010
        msg = "Moments from Horizontal Loads in the Y Direction is INVALID"
        If (Not IsNumeric(tbPD41.Text)) And tbPD41.Text <> "" Or Val(tbPD41.Text) > 0 Then Errors = SyncDError(msg)
        wk2.Range("Piles4").Value = Format(Val(tbPD41.Text), "####0.0")

        ' The X-direction values go in the cells one row below the named Y cells, and the
        ' additional moment goes three rows below Piles4.
        If DesignType = "Abutment" Then
            'Piles2, PD2.2, 2
            msg = "Sum of Horizontal Loads in the X Direction is INVALID"
            ' Only non-numeric text is rejected here; either sign is accepted.
            If (Not IsNumeric(tbPD22.Text)) And tbPD22.Text <> "" Then Errors = SyncDError(msg)
            wk2.Range("Piles2").Offset(1, 0).Value = Format(Val(tbPD22.Text), "####0.0")
            'Piles3, PD3.2, 2
            msg = "Moments from Gravity Loads in the X Direction is INVALID"
            If (Not IsNumeric(tbPD32.Text)) And tbPD32.Text <> "" Or Val(tbPD32.Text) < 0 Then Errors = SyncDError(msg)
            wk2.Range("Piles3").Offset(1, 0).Value = Format(Val(tbPD32.Text), "####0.0")


            'Piles4, PD4.2, 2
            msg = "Moments from Horizontal Loads in the X Direction is INVALID"
            If (Not IsNumeric(tbPD42.Text)) And tbPD42.Text <> "" Then Errors = SyncDError(msg)
            wk2.Range("Piles4").Offset(1, 0).Value = Format(Val(tbPD42.Text), "####0.0")

            ' Opposite signs fail, for example 5 with -3, while a zero on either side passes, for
            ' example 0 with -3.
            If Val(tbPD22.Text) > 0 And Val(tbPD42.Text) < 0 Then
                msg = "Horizontal Loads and Moments in the X direction must be the same sign convention"
                Errors = SyncDError(msg)
            ElseIf Val(tbPD22.Text) < 0 And Val(tbPD42.Text) > 0 Then
                msg = "Horizontal Loads and Moments in the X direction must be the same sign convention"
                Errors = SyncDError(msg)
            End If


            msg = "Moments from Horizontal Loads in the X Direction is INVALID"
            If (Not IsNumeric(tbPD42.Text)) And tbPD42.Text <> "" Then Errors = SyncDError(msg)
            'Piles4, PD4.5, 1
            msg = "Additional Moments is INVALID"
            If (Not IsNumeric(tbPD72.Text)) And tbPD72.Text <> "" Then Errors = SyncDError(msg)
            wk2.Range("Piles4").Offset(3, 0).Value = Format(Val(tbPD72.Text), "####0.0")


            'Battered Piles TorsionPHY
            msg = "Torsion about Battered Piles Centroid Clockwise from Hy is INVALID"
            ' Clockwise torsions must be zero or positive; the counterclockwise ones below must be
            ' zero or negative.
            If (Not IsNumeric(tbPD51.Text)) And tbPD51.Text <> "" Or Val(tbPD51.Text) < 0 Then Errors = SyncDError(msg)
            wk2.Range("TCy").Value = Format(Val(tbPD51.Text), "####0.0")
            'Battered Piles TorsionPHX
            msg = "Torsion about Battered Piles Centroid Clockwise from Hx is INVALID"
            If (Not IsNumeric(tbPD52.Text)) And tbPD52.Text <> "" Or Val(tbPD52.Text) < 0 Then Errors = SyncDError(msg)
            wk2.Range("TCx").Value = Format(Val(tbPD52.Text), "####0.0")
            'Battered Piles TorsionHHY
            msg = "Torsion about Battered Piles Centroid Counter clockwise from Hy is INVALID"
            If (Not IsNumeric(tbPD61.Text)) And tbPD61.Text <> "" Or Val(tbPD61.Text) > 0 Then Errors = SyncDError(msg)
            wk2.Range("TCCy").Value = Format(Val(tbPD61.Text), "####0.0")
            'Battered Piles TorsionHHX
            msg = "Torsion about Battered Piles Centroid Counter clockwise from Hx is INVALID"
            If (Not IsNumeric(tbPD62.Text)) And tbPD62.Text <> "" Or Val(tbPD62.Text) > 0 Then Errors = SyncDError(msg)
            wk2.Range("TCCx").Value = Format(Val(tbPD62.Text), "####0.0")
            ' A positive clockwise value together with a negative counterclockwise value for the
            ' same load fails, so at most one of each pair may be nonzero.
            If Val(tbPD51.Text) > 0 And Val(tbPD61.Text) < 0 Then
                msg = "Only 1 Torsion from Hy May be Entered"
                Errors = SyncDError(msg)
            End If
            If Val(tbPD52.Text) > 0 And Val(tbPD62.Text) < 0 Then
                msg = "Only 1 Torsion from Hx May be Entered"
                Errors = SyncDError(msg)
            End If
        End If

        ' ErrMsg is not set in this method, so the status text depends on what SyncDError stores
        ' there.
        If Errors Then
            ' This shows the text of the last check that failed.
            lbDStatus.Text = ErrMsg
        Else
            ' Disabling the button marks the design tab as synchronized, the same signal tested on
            ' the geometry button above.
            cmdSyncD.Enabled = False
            lbDStatus.Text = ""
            SSTab1.SelectTab(7)
        End If
        ' Protect the input sheet
        wi.Protect("<SHEET-PASSWORD>")
        ' Runs on both the success and failure paths, so the sheet is never left unprotected after
        ' a normal pass.
        wk2.Protect("<SHEET-PASSWORD>")
        'Restore Cursor
        SSTab1.Focus()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub

' The cursor is reset and the form reshown before any message box so the dialog is visible.
cmdSyncD_Error:

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Show()
        Select Case Err.Number
            ' This path shows the not-found message and leaves without reprotecting either sheet.
            Case -2147417848
                MsgBox("Model Speadsheet NOT Found")
                Exit Sub
            ' msg is set before each check, so this message names the field being processed when
            ' the error was raised.
            Case 13
                '"Type Mismatch error" occurs when there is a problem with the input data
                'In most cases USER SHOULD NOT SeE THIS.
                MsgBox(msg, MsgBoxStyle.Exclamation, "BRIDGwall")
            ' Any other error reports its number and description and then terminates the whole
            ' application with End.
            Case Else
                ErrorMessage = "Error Number (cmdSyncD) " & Err.Number & " " & Err.Description
                ErrorMessage = ErrorMessage & vbCr & "BRIDGwall will now End"
                MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, "BRIDGwall")
                End
        End Select
        ' Protect the input sheet
        wi.Protect("<SHEET-PASSWORD>")

    End Sub
    Private Sub Form1_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        Dim buf1 As String

        buf1 = "Northwind Structural Software Inc." & vbCr & vbCr
        buf1 = buf1 & "Computer ID: " & SerialNum & vbCr
        ' The expiry line appears only while the date is today or later.
        If ExpDate >= Today Then
            buf1 = buf1 & "Expiry Date: " & ExpDate & vbCr
        End If
        buf1 = buf1 & "License Status: " & RegStatus
        Label7.Text = buf1
        FileStatus = ""
        lbPath.Text = FilePath
        Me.AcceptButton = cmdLoad
        MainLocation = Me.DesktopLocation
        SSTab1.SelectedIndex = 0
        ProgressBar1.Visible = False
        lbProgress.Visible = False
        SplashScreen.Close()
        If RegStatus = "Developer" Then
            cmdListLabels.Visible = True
        Else
            cmdListLabels.Visible = False
        End If
        ' The license button stays usable unless Valid is "Y" or "R".
        cmdGetLicense.Enabled = Not (Valid = "Y" Or Valid = "R")
        Me.Show()

        'Adds Enter and Click handlers to the textboxes on each tab and inside their group boxes

        For Each ctl As Control In SSTab1.Controls
            If TypeOf ctl Is TabPage Then
                For Each ctl1 As Control In ctl.Controls
                    If TypeOf (ctl1) Is TextBox Then
                        AddHandler ctl1.Enter, AddressOf Me.AutoSelectEnter
                        AddHandler ctl1.Click, AddressOf Me.AutoSelectClick

                    End If
                    ' Only textboxes placed directly on a tab page or directly inside a group box
                    ' get the handlers; deeper nesting or other containers are not searched.
                    If TypeOf (ctl1) Is GroupBox Then
                        For Each ctl2 As Control In ctl1.Controls
                            If TypeOf (ctl2) Is TextBox Then
                                AddHandler ctl2.Enter, AddressOf Me.AutoSelectEnter
                                AddHandler ctl2.Click, AddressOf Me.AutoSelectClick
                            End If
                        Next
                    End If
                Next
            End If
        Next
        ' Called after the handlers are attached, so any textboxes it fills already have them.
        GetExample()

    End Sub

    ''' <summary>
    ''' Ends the process unconditionally, so closing cannot be cancelled here.
    ''' </summary>
    Private Sub Form1_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles Me.FormClosing

        Loading = True
        Try
            ' With UserControl False, Excel can quit once no references remain; any exception,
            ' such as Excel already being gone, is ignored so shutdown continues.
            xlBook.Application.UserControl = False
        Catch ex As Exception

        End Try
        ' Disposes the form and then End stops the process, skipping any further cleanup code.
        Me.Dispose()
        End
    End Sub

End Class
