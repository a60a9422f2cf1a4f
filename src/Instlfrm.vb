' A setup form shows the detected AutoCAD version, executable name and install folder, and lets
' the user start an installation with them. On load it calls MainPgm.Find_ACAD_Version and then
' MainPgm.Get_Executable_Name, and a one-shot timer then changes the prompt. Command1 copies the
' form's values into InstallDir, ACADVersion and ExecName. It then calls MainPgm to create the
' install path, adds a desktop shortcut and copies the files.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class Instlfrm

    Private Sub cmbVersion_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbVersion.SelectedIndexChanged

        Try

            ' The "(not found)" entry disables Command1, so installation can't start without a
            ' detected version.
            If cmbVersion.Text = "(not found)" Then
                Command1.Enabled = False
            Else
                Command1.Enabled = True
            End If

            ' VersionIx is updated before Get_Executable_Name runs, so that call sees the new
            ' selection index.
            VersionIx = cmbVersion.SelectedIndex
            Call MainPgm.Get_Executable_Name()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Err.Clear()
        End Try

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Try
            Me.Close() 'Unload this form
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if the user declines to create a missing folder or if any step throws. With
    ''' shortcutName "AutoCase", the link is written as "&lt;creationDir&gt;\AutoCase.lnk".
    ''' </summary>
    Public Function CreateShortCut(ByVal shortcutName As String, ByVal creationDir As String, ByVal targetFullpath As String, _
                                    ByVal workingDir As String, ByVal iconFile As String, ByVal iconNumber As Integer) As Boolean
        Dim DirMsgRes As DialogResult

        Try

            If System.IO.Directory.Exists(creationDir) = False Then
                ' MsgBox returns a MsgBoxResult, and it compares equal to DialogResult.Yes because
                ' both enums give Yes the value 6.
                DirMsgRes = MsgBox(creationDir & " does not exist. Do you wish to create it?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If DirMsgRes = Windows.Forms.DialogResult.Yes Then
                    System.IO.Directory.CreateDirectory(creationDir)
                Else
                    Return False
                End If
            End If

            Dim ws As IWshRuntimeLibrary.WshShell = New IWshRuntimeLibrary.WshShellClass
            Dim shortcut As IWshRuntimeLibrary.IWshShortcut = DirectCast(ws.CreateShortcut(creationDir & "\" & shortcutName & ".lnk"), IWshRuntimeLibrary.IWshShortcut)

            shortcut.TargetPath = targetFullpath
            ' In the WSH shortcut object, 1 means the target opens in a normal window.
            shortcut.WindowStyle = 1
            shortcut.Description = shortcutName
            shortcut.WorkingDirectory = workingDir
            ' WSH expects "file, index", for example "C:\AutoCase\greycab.ico, 0".
            shortcut.IconLocation = iconFile & ", " & iconNumber
            shortcut.Save()

            Return True

        Catch ex As Exception
            ' Any failure is shown, then reported as False instead of being raised.
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Try

            ' Stopping the timer keeps a pending tick from rewriting the setup label after
            ' installation has begun.
            Timer1.Enabled = False
            ' The trailing backslash lets file names be appended directly, so "C:\AutoCase"
            ' becomes "C:\AutoCase\" and the icon path becomes "C:\AutoCase\greycab.ico".
            If VB.Right(txtInstlDir.Text, 1) <> "\" Then txtInstlDir.Text = txtInstlDir.Text & "\"

            InstallDir = txtInstlDir.Text ' save the requested install dir
            ACADVersion = cmbVersion.Text
            ExecName = txtExecName.Text

            'check to make sure the selected executable file exists
            If Not MainPgm.Find_File(ExecName) Then
                MsgBox("Error! Cannot detect AutoCad Executable!")
                ' Leaves the form visible and creates nothing, so the user can correct the
                ' executable name.
                Exit Sub
            End If

            Me.Hide() 'hide this form

            Call MainPgm.Create_Install_Path(InstallDir)

            Progress.Copylbl.Text = "Creating Install Directories..."
            Progress.Copylbl.Refresh()

            ' The shortcut launches ExecName with InstallDir as its working folder. The Boolean
            ' result is ignored, so copying continues even if the shortcut fails.
            CreateShortCut("AutoCase", Environment.GetFolderPath(Environment.SpecialFolder.Desktop), ExecName, InstallDir, InstallDir & "greycab.ico", 0)

            Progress.Copylbl.Text = "Creating shortcuts..."
            Progress.Copylbl.Refresh()

            'Get all files and copy over
            Call MainPgm.Copy_Info()
           
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Err.Clear()
        End Try

    End Sub

    Private Sub Instlfrm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            ' Centers the form on the primary screen and changes only its location. For example, a
            ' 1920-pixel screen and a 400-pixel form give a left edge near (1920 - 400) \ 2 = 760.
            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then Me.SetBounds(VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Me.Width)) \ 2), VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(Me.Height)) \ 2), 0, 0, System.Windows.Forms.BoundsSpecified.Location)

            'find the version of AutoCAD
            Call MainPgm.Find_ACAD_Version()

            'get the executable name
            Call MainPgm.Get_Executable_Name()

            txtInstlDir.Text = "C:\AutoCase\"

            ' Index 0 does not count as a valid version here, and both text boxes must also be
            ' non-empty.
            If VersionIx > 0 And txtExecName.Text <> "" And txtInstlDir.Text <> "" Then
                Command1.Enabled = True
            Else
                Command1.Enabled = False
            End If

            lblSetup.Text = "Setup has determined the following settings on your computer."
            ' The first tick turns the label into a red prompt and then disables the timer, so it
            ' fires only once.
            Timer1.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Err.Clear()
        End Try


    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        Try

            lblSetup.ForeColor = System.Drawing.Color.Red
            lblSetup.Text = "Click 'Begin' to start the installation with these settings."
            Timer1.Enabled = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Err.Clear()
        End Try

    End Sub

    Private Sub txtExecName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExecName.TextChanged

        Try
            ' Only emptiness of the executable name is checked here, not the selected version.
            If txtExecName.Text = "" Then
                Command1.Enabled = False
            Else
                Command1.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Err.Clear()
        End Try

    End Sub
End Class
