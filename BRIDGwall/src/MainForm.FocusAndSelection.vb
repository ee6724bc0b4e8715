' Flags data sections as needing update when the tab control loses focus, and adds small text box,
' help and form-position handlers. If a file is loaded, leaving the tab control marks sections as
' out of date by setting each status label to "Click to Update" plus the file name and enabling
' its sync button; later tabs mark fewer sections. AutoSelectEnter and AutoSelectClick share the
' EnterTime field, so the click handler relies on the enter handler having run first. The form's
' desktop position is copied into MainLocation whenever the form moves.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.Math
Imports Ionic.Zip

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    'Declarations used only in MainForm

    Private Sub SSTab1_LostFocus(sender As Object, e As System.EventArgs) Handles SSTab1.LostFocus
        ' Nothing is marked while Loading is True.
        If Not Loading Then
            ' Every branch also requires FileStatus to equal "Loaded" exactly. Tabs 0 and 1 mark
            ' all six sections, including P. Each later tab drops the earliest remaining section,
            ' so for example index 4 marks only L3, G and D. An index above 6, or -1 with no tab
            ' selected, marks nothing.
            If (SSTab1.SelectedIndex = 0 Or SSTab1.SelectedIndex = 1) And FileStatus = "Loaded" Then
                'update all sections
                lbpStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncP.Enabled = True
                lbL1Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL1.Enabled = True
                lbL2Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL2.Enabled = True
                lbL3Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL3.Enabled = True
                lbGStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncG.Enabled = True
                lbDStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncD.Enabled = True
            ElseIf SSTab1.SelectedIndex = 2 And FileStatus = "Loaded" Then
                'update all guideline location sections
                lbL1Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL1.Enabled = True
                lbL2Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL2.Enabled = True
                lbL3Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL3.Enabled = True
                lbGStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncG.Enabled = True
                lbDStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncD.Enabled = True
            ElseIf SSTab1.SelectedIndex = 3 And FileStatus = "Loaded" Then
                'update Location 2,3 sections
                lbL2Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL2.Enabled = True
                lbL3Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL3.Enabled = True
                lbGStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncG.Enabled = True
                lbDStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncD.Enabled = True
            ElseIf SSTab1.SelectedIndex = 4 And FileStatus = "Loaded" Then
                'update Location 3 sections
                lbL3Status.Text = "Click to Update " & lbFilename.Text
                cmdSyncL3.Enabled = True
                lbGStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncG.Enabled = True
                lbDStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncD.Enabled = True
            ElseIf SSTab1.SelectedIndex = 5 And FileStatus = "Loaded" Then
                'update Girts and Doors
                lbGStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncG.Enabled = True
                lbDStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncD.Enabled = True
            ElseIf SSTab1.SelectedIndex = 6 And FileStatus = "Loaded" Then
                'update Doors
                lbDStatus.Text = "Click to Update " & lbFilename.Text
                cmdSyncD.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the time the text box was entered for AutoSelectClick, then selects all of its text.
    ''' The sender must be a TextBox, or CType throws InvalidCastException.
    ''' </summary>
    Private Sub AutoSelectEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        EnterTime = DateAndTime.Timer
        CType(sender, TextBox).SelectionStart = 0
        CType(sender, TextBox).SelectionLength = Len(CType(sender, TextBox).Text)
    End Sub

    ''' <summary>
    ''' Re-selects all text only when the click comes within 0.25 seconds of entry, so a click that
    ''' gives the box focus leaves the text selected rather than a bare caret. For example, entering
    ''' at 100.10 and clicking at 100.30 gives 0.20, so the text is selected again. Clicking at
    ''' 100.50 gives 0.40, and the click position stands.
    ''' </summary>
    Private Sub AutoSelectClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim IntervalTime As Double
        Dim ClickTime As Double = DateAndTime.Timer
        ' DateAndTime.Timer counts seconds since midnight, so an enter before midnight and a click
        ' after it give a negative interval. That interval is below 0.25, so the text is
        ' re-selected.
        IntervalTime = ClickTime - EnterTime
        If IntervalTime < 0.25 Then
            CType(sender, TextBox).SelectionStart = 0
            CType(sender, TextBox).SelectionLength = Len(CType(sender, TextBox).Text)
        End If
    End Sub

    ''' <summary>
    ''' Builds the help text line by line, using vbCr as the line break, and shows it in an
    ''' information box titled BRIDGwall.
    ''' </summary>
    Private Sub cmdHelpP1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Msg As String
        Msg = "Click a Member Name/Length Box to select it and Show the Actions Dialog:" & vbCr
        Msg = Msg & "    -the Load button loads the Section Properties of the selected Member" & vbCr
        Msg = Msg & "    -the Synchronize button loads these Properties and Synchronizes the Section" & vbCr
        Msg = Msg & "    -the Modify button shows the Modify Properties Dialog (see below)" & vbCr
        Msg = Msg & "    -the Cancel button does what all Cancel buttons do" & vbCr & vbCr
        Msg = Msg & "The Modify Properties Dialog is used to Change the following:" & vbCr
        Msg = Msg & "   - Section Number of Member selected may be changed to: " & vbCr
        Msg = Msg & "        - New: the first available unused Section Number" & vbCr
        Msg = Msg & "        - Current: the number of the Current Section (the one now displayed)" & vbCr
        Msg = Msg & "        - Other: any existing Section Number (subject to Grouping rules)" & vbCr
        Msg = Msg & "   - Length of selected Member" & vbCr
        Msg = Msg & "   - Profile of the Span of the Member selected" & vbCr
        Msg = Msg & "   - Number of Members in this Span" & vbCr & vbCr
        Msg = Msg & "   Only 1 change at a time is allowed" & vbCr & vbCr
        Msg = Msg & "All Members using the Current Section properties are displayed with a Black border" & vbCr
        Msg = Msg & "Synchronized Sections are shown in Black Type" & vbCr
        Msg = Msg & "Sections Not Synchronized are shown in Crimson Type" & vbCr
        Msg = Msg & "All Sections must be Synchronized to Continue"
        MsgBox(Msg, MsgBoxStyle.Information, "BRIDGwall")
    End Sub

    ''' <summary>
    ''' Runs on every move, so MainLocation always holds the form's latest desktop position.
    ''' </summary>
    Private Sub Form1_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        MainLocation = Me.DesktopLocation
    End Sub
End Class
