''' <summary>
''' Checks what Begin does to the machine: it installs into the typed folder, copies the
''' distribution from the program's own folder, writes the desktop shortcut and ACAD.LSP, and picks
''' the menu by the chosen version. Each test drives the window through the Begin helper inside
''' Program.Start and inspects the files only after Start returns, when every form is gone.
''' </summary>
Public Class InstallTests

    ' The program's own folder, from which Begin copies the distribution's files.
    Private ReadOnly Distribution As String = IO.Path.GetDirectoryName(GetType(Instlfrm).Assembly.Location)

    ''' <summary>Picks a version, types an absolute install folder and clicks Begin.</summary>
    Private Function Begin(ByVal window As Instlfrm, ByVal versionIndex As Integer) As String
        ' MachinePath gives an absolute folder below the working folder that NewMachine empties,
        ' so a test starts without it; it is returned for the checks made after Start.
        Dim installDir As String = MachinePath("AutoCase")
        window.cmbVersion.SelectedIndex = versionIndex
        window.txtInstlDir.Text = installDir
        window.Command1.PerformClick()
        Return installDir
    End Function

    <Fact> Public Sub BeginInstallsEverything()
        NewMachine("R15.0")
        Dim executable As String = NewFile("AutoCAD 2000", "acad.exe")
        SetAppPath(executable)
        Dim installDir As String = Nothing
        Program.Start(Sub(window)
                          installDir = Begin(window, 3)
                          Assert.False(window.Visible)
                          ' Exactly one visible Progress form is expected, and clicking its OK
                          ' button should dispose both it and the setup window, which ends the
                          ' program.
                          Dim progress As Progress = Application.OpenForms.OfType(Of Progress)().Single(Function(f) f.Visible)
                          Assert.StartsWith("Installation has completed successfully.", progress.Copylbl.Text)
                          progress.cmdOK.PerformClick()
                          Assert.True(progress.IsDisposed)
                          Assert.True(window.IsDisposed)
                      End Sub)
        Assert.Equal(0, MessageBoxes)
        Assert.True(IO.Directory.Exists(IO.Path.Combine(installDir, "CABDATA")))
        ' The shortcut is saved as one key=value line per field; the working folder carries a
        ' trailing backslash and the icon is greycab.ico at index 0.
        Assert.Equal({"TargetPath=" & executable, "WindowStyle=1", "Description=AutoCase", "WorkingDirectory=" & installDir & "\",
                      "IconLocation=" & installDir & "\greycab.ico, 0"}, IO.File.ReadAllLines(IO.Path.Combine(Desktop, "AutoCase.lnk")))
        For Each local As String In IO.Directory.GetFiles(IO.Path.Combine(Distribution, "LOCAL"))
            Assert.Equal(IO.File.ReadAllBytes(local), IO.File.ReadAllBytes(IO.Path.Combine(installDir, IO.Path.GetFileName(local))))
        Next
        Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(Distribution, "MENU", "CS15.MNU")), IO.File.ReadAllText(IO.Path.Combine(installDir, "CS.MNU")))
        Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(Distribution, "Uninstal.exe")), IO.File.ReadAllText(IO.Path.Combine(installDir, "Uninstall.exe")))
        Dim lisp As String() = IO.File.ReadAllLines(IO.Path.Combine(installDir, "ACAD.LSP"))
        ' Each folder is written into a Lisp string and followed by a doubled backslash, the
        ' escape for one.
        Assert.Contains("(setq cs-path """ & Distribution & "\\"")", lisp)
        Assert.Contains("(setq cs-local """ & installDir & "\\"")", lisp)
    End Sub

    <Fact> Public Sub BeginWithAMissingExecutableInstallsNothing()
        NewMachine("R16.0")
        NewFile("C:", "Program Files", "AutoCAD 2004", "acad.exe")
        Dim installDir As String = Nothing
        Program.Start(Sub(window)
                          window.txtExecName.Text = "/nowhere/acad.exe"
                          installDir = Begin(window, 6)
                          ' The missing name stops Begin before anything is made: the window stays
                          ' open, exactly one message is counted and the install folder is absent.
                          Assert.True(window.Visible)
                          Assert.DoesNotContain(Application.OpenForms.OfType(Of Progress)(), Function(f) f.Visible)
                      End Sub)
        Assert.Equal(1, MessageBoxes)
        Assert.False(IO.Directory.Exists(installDir))
    End Sub

    <Theory>
    <InlineData(2, "CS13.MNU", True)>
    <InlineData(5, "CS15.MNU", True)>
    <InlineData(6, "CS15.MNU", False)>
    Public Sub MenuAndItsCompiledFormFollowTheVersion(ByVal versionIndex As Integer, ByVal menu As String, ByVal mnrKept As Boolean)
        NewMachine("R15.0")
        SetAppPath(NewFile("AutoCAD 2000", "acad.exe"))
        NewFile("C:", "Program Files", "AutoCAD 2004", "acad.exe")
        ' Puts a compiled menu in the install folder ahead of time, since MachinePath("AutoCase")
        ' is the folder that Begin uses; index 6 is expected to delete it, and indexes 2 and 5 to
        ' keep it.
        Dim oldMnr As String = NewFile("AutoCase", "CS.MNR")
        Program.Start(Sub(window) Begin(window, versionIndex))
        Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(Distribution, "MENU", menu)), IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(oldMnr), "CS.MNU")))
        Assert.Equal(mnrKept, IO.File.Exists(oldMnr))
    End Sub

End Class
