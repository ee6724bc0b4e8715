' Declares the form's shared state fields and an Excel interop Global object, builds the form
' through the base constructor and InitializeComponent, releases its component container on
' disposal, and holds the labels, text boxes, buttons, tab pages and tab control as event-capable
' fields.
Option Strict Off
Option Explicit On

#Region "Imports"

Imports System.Math

#End Region

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables declaration..."

    ''' <summary>
    ''' vbFalse is the TriState value 0, so SBSini starts at 0, and because Option Strict Off allows
    ''' the conversion, Optimizing starts as False.
    ''' </summary>
    Public SBSini As Short = vbFalse
    Public Optimizing As Boolean = vbFalse
    Public MyBytes As Long = 0

    ''' <summary>
    ''' This initializer runs on every construction, right after MyBase.New and before
    ''' InitializeComponent.
    ''' </summary>
    Friend ExcelGlobal_definst As New Microsoft.Office.Interop.Excel.[Global]
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The container is released only when Disposing is True, but the base Dispose runs in both
        ' cases.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer

    Public WithEvents lb1_0 As Label
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a different control
    ''' moves those handlers to it.
    ''' </summary>
    Public WithEvents lb1_1 As Label
    Public WithEvents lb1_8 As Label
    Public WithEvents lb1_7 As Label
    Public WithEvents lb1_6 As Label
    Public WithEvents lb1_5 As Label
    Public WithEvents lb1_3 As Label
    Public WithEvents lbStatus As Label
    Public WithEvents lb1_4 As Label
    Public WithEvents lb1_166 As Label
    Public WithEvents Label7 As Label
    Public WithEvents tbProject5 As Windows.Forms.TextBox
    Public WithEvents tbProject4 As Windows.Forms.TextBox
    Public WithEvents tbProject3 As Windows.Forms.TextBox
    Public WithEvents tbProject2 As Windows.Forms.TextBox
    Public WithEvents tbProject0 As Windows.Forms.TextBox
    Public WithEvents cmdLoad As Button
    Public WithEvents tbProject1 As Windows.Forms.TextBox
    Public WithEvents cmdPath As Button
    Public WithEvents FileTab As Windows.Forms.TabPage
    Public WithEvents Loads1Tab As Windows.Forms.TabPage
    Public WithEvents cmdSyncG As Button
    Public WithEvents lbGStatus As Label
    Public WithEvents GeometryTab As Windows.Forms.TabPage
    Public WithEvents PrintTab As Windows.Forms.TabPage
    Public WithEvents SSTab1 As Windows.Forms.TabControl
End Class
