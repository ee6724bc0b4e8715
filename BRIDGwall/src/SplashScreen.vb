' The splash screen shown while the program starts; Form1_Load closes it.
Public Class SplashScreen
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(360, 120)
        Controls.Add(New Label With {.Text = "BRIDGwall" & vbCrLf & "Northwind Structural Software Inc.",
                     .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Arial", 14.0!)})
    End Sub
End Class
