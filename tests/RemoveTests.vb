Imports System.Runtime.InteropServices

''' <summary>
''' Drives removal through the tool's window. With Excel closed, both files go and the add-in is
''' uninstalled. When Excel does not list the add-in, a notice appears. With an Excel main window
''' present, the tool asks first and No leaves everything in place. Registered builds the state a
''' registration leaves before the tool starts.
''' </summary>
Public Class RemoveTests
    <DllImport("user32")>
    Private Shared Function FindWindowA(lpClassName As String, lpWindowName As String) As Integer
    End Function

    ' The add-in as a registration leaves it: in the user's AddIns folder and LibraryPath, installed.
    Private Shared Function Registered(run As ProgramRun) As String
        Dim xl = ProgramRun.Excel()
        Dim libraryFile = Path.Combine(xl.LibraryPath, ProgramRun.AddinName & ".xlam")
        Directory.CreateDirectory(Path.GetDirectoryName(run.UserAddinFile))
        File.WriteAllText(run.UserAddinFile, "xlam")
        File.WriteAllText(libraryFile, "xlam")
        xl.AddIns.Add(Filename:=libraryFile).Installed = True
        ' Add followed by Installed true records the library file as an installed add-in; Quit
        ' writes that list for the tool to read.
        xl.Quit()
        Return libraryFile
    End Function

    <Fact>
    Public Sub DeletesTheFilesAndUninstallsWithoutAskingWhenExcelIsClosed()
        Using run = ProgramRun.Create()
            Dim libraryFile = Registered(run)
            Dim form = run.Start()
            run.Click(form, "btnUnReg")

            ' The first message box is already the final report, so no confirmation was asked.
            Assert.Equal("「EXCEL DE 災害写真作成支援」がアドインから削除されました。", run.Answer(DialogResult.OK))
            Assert.True(run.Closed())
            Assert.False(File.Exists(run.UserAddinFile))
            Assert.False(File.Exists(libraryFile))
            Assert.False(ProgramRun.Excel().AddIns(ProgramRun.AddinName).Installed)
        End Using
    End Sub

    <Fact>
    Public Sub SaysSoWhenExcelDoesNotListTheAddin()
        Using run = ProgramRun.Create()
            Dim form = run.Start()
            run.Click(form, "btnUnReg")

            Assert.Equal("「EXCEL DE 災害写真作成支援」はアドインに登録されていない可能性があります。", run.Answer(DialogResult.OK))
            Assert.True(run.Closed())
        End Using
    End Sub

    <Fact>
    Public Sub AsksWhileExcelIsOpenAndNoKeepsTheAddin()
        ' An xterm with window class XLMAIN gives FindWindowA a top-level window of Excel's main
        ' class to find.
        Using run = ProgramRun.Create(), excelWindow = Process.Start("xterm", "-class XLMAIN")
            Try
                Dim libraryFile = Registered(run)
                ' This waits up to 30 seconds for that window, so it exists before the tool
                ' starts.
                SpinWait.SpinUntil(Function() FindWindowA("XLMAIN", Nothing) <> 0, 30000)
                Dim form = run.Start()
                run.Click(form, "btnUnReg")

                Assert.StartsWith("Excelを開いている場合", run.Answer(DialogResult.No))
                run.Click(form, "btnClose")
                Assert.True(run.Closed())
                Assert.True(File.Exists(run.UserAddinFile))
                Assert.True(File.Exists(libraryFile))
                Assert.True(ProgramRun.Excel().AddIns(ProgramRun.AddinName).Installed)
            Finally
                ' Disposing a Process does not end it, so Kill here closes the window even when an
                ' assertion fails.
                excelWindow.Kill()
            End Try
        End Using
    End Sub
End Class
