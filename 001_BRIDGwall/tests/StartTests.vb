Public Class StartTests
    <Fact>
    Public Sub StartShowsLicenceAndPathOnFileTab()
        Dim form = StartForm()
        OnUi(Sub()
                 Assert.Contains("Computer ID: " & Environment.MachineName, form.Label7.Text)
                 Assert.Contains("License Status: Unlicensed", form.Label7.Text)
                 Assert.Equal(FilePath & " ", form.lbPath.Text)
                 Assert.True(form.cmdGetLicense.Enabled)
                 form.Hide()
             End Sub)
    End Sub

    <Fact>
    Public Sub Probe()
        Dim form = StartForm()
        Harness.Answers.Enqueue(NewWorkbook("Retaining Wall"))
        OnUi(Sub()
                 form.cmdLoad.PerformClick()
                 Assert.Equal("Loaded", form.FileStatus)
                 Assert.Equal("x", form.tbY1.Text & "|" & form.tbW1.Text & "|" & form.lbType.Text & "|" & form.tbD11.Text & "|" & form.tbB101.Text)
             End Sub)
    End Sub
End Class
