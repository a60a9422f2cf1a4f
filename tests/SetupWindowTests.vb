''' <summary>
''' Checks the window that start shows on a machine without any AutoCAD version key, and checks that
''' Exit alone closes it and ends the program.
''' </summary>
Public Class SetupWindowTests

    <Fact> Public Sub StartShowsTheSetupWindow()
        NewMachine(Nothing)
        Program.Start(Sub(window)
                          Assert.Same(window, Application.OpenForms("Instlfrm"))
                          Assert.True(window.Visible)
                          Assert.Equal("AutoCase Installation", window.Text)
                          Assert.NotNull(window.Icon)
                          Assert.Equal(14, window.cmbVersion.Items.Count)
                          Assert.Equal("Setup has determined the following settings on your computer.", window.lblSetup.Text)
                          Assert.True(window.Timer1.Enabled)
                      End Sub)
    End Sub

    <Fact> Public Sub ExitClosesTheWindowAndEndsTheProgram()
        Dim shown As Instlfrm = Nothing
        NewMachine(Nothing)
        Program.Start(Sub(window)
                          shown = window
                          ' The window is kept in shown so that, after Start returns and the
                          ' program has ended, it can be checked as disposed.
                          window.cmdExit.PerformClick()
                      End Sub)
        Assert.True(shown.IsDisposed)
    End Sub

End Class
