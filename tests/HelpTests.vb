''' <summary>
''' Checks that the help button passes its address to the command in BROWSER and that closing then
''' ends the tool.
''' </summary>
Public Class HelpTests
    <Fact>
    Public Sub HandsTheHelpAddressToTheBrowser()
        Using run = ProgramRun.Create()
            Dim opened = Path.Combine(run.Profile, "opened")
            ' The browser script records its first argument in the file opened.
            File.WriteAllText(Path.Combine(run.Profile, "browser"), "echo ""$1"" > """ & opened & """")
            Environment.SetEnvironmentVariable("BROWSER", "sh " & Path.Combine(run.Profile, "browser"))
            Dim form = run.Start()
            run.Click(form, "btnHelp")

            ' Waiting for echo's trailing newline keeps the check from reading a half-written
            ' file.
            SpinWait.SpinUntil(Function() File.Exists(opened) AndAlso File.ReadAllText(opened).EndsWith(vbLf), 30000)
            Assert.Equal("http://www.vendor.example/software/excel_de_saigai/excel_de_saigai1.htm", File.ReadAllText(opened).Trim())
            run.Click(form, "btnClose")
            Assert.True(run.Closed())
        End Using
    End Sub
End Class
