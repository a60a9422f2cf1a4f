''' <summary>
''' Checks what the setup window detects when it first shows and when a version is picked: the
''' version comes from the AutoCAD key that NewMachine creates, and the executable comes from the
''' App Paths value or from a file on the version's fixed path. Each test asserts inside the
''' callback that Program.Start runs once the window is shown, then checks MessageBoxes, the count
''' of modal forms closed while the program ran.
''' </summary>
Public Class DetectionTests

    <Fact> Public Sub VersionAndExecutableAreReadFromTheRegistry()
        NewMachine("R15.0")
        Dim executable As String = NewFile("AutoCAD 2000", "acad.exe")
        SetAppPath(executable)
        Program.Start(Sub(window)
                          Assert.Equal("AutoCAD 15 (2000)", window.cmbVersion.Text)
                          Assert.Equal(executable, window.txtExecName.Text)
                          Assert.True(window.Command1.Enabled)
                      End Sub)
        Assert.Equal(0, MessageBoxes)
    End Sub

    <Fact> Public Sub LaterVersionsUseTheirFixedPathOnDriveC()
        NewMachine("R16.0")
        NewFile("C:", "Program Files", "AutoCAD 2004", "acad.exe")
        Program.Start(Sub(window)
                          Assert.Equal("AutoCAD 16 (2004)", window.cmbVersion.Text)
                          Assert.Equal("C:\Program Files\AutoCAD 2004\acad.exe", window.txtExecName.Text)
                          Assert.True(window.Command1.Enabled)
                      End Sub)
        Assert.Equal(0, MessageBoxes)
    End Sub

    <Fact> Public Sub MissingExecutableIsReportedAndDisablesBegin()
        NewMachine("R15.0")
        ' No file is made at this path, so the executable counts as missing: the name field stays
        ' empty and at least one message is expected.
        SetAppPath("/nowhere/acad.exe")
        Program.Start(Sub(window)
                          Assert.Equal("AutoCAD 15 (2000)", window.cmbVersion.Text)
                          Assert.Equal("", window.txtExecName.Text)
                          Assert.False(window.Command1.Enabled)
                      End Sub)
        Assert.NotEqual(0, MessageBoxes)
    End Sub

    <Fact> Public Sub PickingAVersionRedetectsAndTheNameEnablesBegin()
        NewMachine("R15.0")
        NewFile("C:", "Program Files", "AutoCAD 2004", "acad.exe")
        Program.Start(Sub(window)
                          Assert.False(window.Command1.Enabled)
                          ' This machine has no App Paths value, so Begin starts disabled; picking
                          ' index 6 redetects and finds the 2004 file on drive C.
                          window.cmbVersion.SelectedIndex = 6
                          Assert.Equal("C:\Program Files\AutoCAD 2004\acad.exe", window.txtExecName.Text)
                          Assert.True(window.Command1.Enabled)
                          window.txtExecName.Text = ""
                          Assert.False(window.Command1.Enabled)
                          window.txtExecName.Text = "C:\Program Files\AutoCAD 2004\acad.exe"
                          ' With the name filled in again, picking index 0 is still expected to
                          ' leave Begin disabled.
                          window.cmbVersion.SelectedIndex = 0
                          Assert.False(window.Command1.Enabled)
                      End Sub)
    End Sub

End Class
