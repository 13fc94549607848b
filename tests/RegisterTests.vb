Imports System.Runtime.InteropServices

''' <summary>
''' Drives registration through the tool's window: a copy into Excel's library folder, a refusal
''' while another add-in is installed, and a stop when the add-in file is missing beside the
''' executable. Each result is read back through a fresh Excel object, which loads the add-in list
''' saved before it.
''' </summary>
Public Class RegisterTests
    <Fact>
    Public Sub CopiesIntoLibraryInstallsAndReports()
        Using run = ProgramRun.Create()
            Directory.CreateDirectory(Path.GetDirectoryName(run.UserAddinFile))
            ' A stale user copy that registration must delete.
            File.WriteAllText(run.UserAddinFile, "old")
            Dim form = run.Start()
            run.Click(form, "btnReg")

            Dim form2 = run.WaitFor("Form2")
            Dim libraryPath = ProgramRun.Excel().LibraryPath
            Assert.Contains(ProgramRun.AddinName, CType(run.Find(form2, "Label1"), Label).Text)
            Assert.Contains(libraryPath, CType(run.Find(form2, "Label2"), Label).Text)
            run.Click(form2, "btnOK")
            Assert.True(run.Closed())

            ' The library copy holds the text ProgramRun wrote to the source file, so it must have
            ' been copied from there.
            Assert.Equal("xlam", File.ReadAllText(Path.Combine(libraryPath, ProgramRun.AddinName & ".xlam")))
            Assert.False(File.Exists(run.UserAddinFile))
            ' A new Excel object reads the add-in list back from disk, so this sees what the tool
            ' saved when it quit Excel.
            Assert.True(ProgramRun.Excel().AddIns(ProgramRun.AddinName).Installed)
        End Using
    End Sub

    <Fact>
    Public Sub RefusesWhileTheOtherAddinIsInstalled()
        Using run = ProgramRun.Create()
            Dim xl = ProgramRun.Excel()
            xl.AddIns.Add(Filename:=Path.Combine(xl.LibraryPath, "EXCEL DE 寸法描画.xlam")).Installed = True
            ' Quit writes the list to disk, so the tool's own Excel object finds the other add-in
            ' installed.
            xl.Quit()
            Dim form = run.Start()
            run.Click(form, "btnReg")

            Assert.StartsWith("既にEXCEL DE 寸法描画が登録されている", run.Answer(DialogResult.OK))
            Assert.True(run.Closed())
            Assert.False(File.Exists(Path.Combine(xl.LibraryPath, ProgramRun.AddinName & ".xlam")))
            ' The indexer throws when no add-in has that title, so this shows the tool never added
            ' it.
            Assert.Throws(Of COMException)(Function() ProgramRun.Excel().AddIns(ProgramRun.AddinName))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutTheXlamBesideTheExecutableInstallsNothing()
        Using run = ProgramRun.Create()
            File.Delete(ProgramRun.SourceFile)
            Dim form = run.Start()
            run.Click(form, "btnReg")

            Assert.Contains(ProgramRun.AddinName & ".xlam", run.Answer(DialogResult.OK))
            Assert.True(run.Closed())
            Assert.Throws(Of COMException)(Function() ProgramRun.Excel().AddIns(ProgramRun.AddinName))
        End Using
    End Sub
End Class
