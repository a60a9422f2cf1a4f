<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lays out the machine that a test runs on, and runs the program's forms as the program does, on
''' a thread of their own, closing each message box that they show, counted, so that no test waits
''' on one.
''' </summary>
Friend Module Program

    Public MessageBoxes As Integer

    ' The working folder stands in for drive C; Mono's registry store below it is read by
    ' Microsoft.Win32.Registry and by the advapi32 stand-in alike, and the desktop is there too.
    Private ReadOnly Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "AutoCaseTests")
    Private ReadOnly LocalMachine As String = IO.Path.Combine(Root, "registry", "LocalMachine")
    Public ReadOnly Desktop As String = IO.Path.Combine(Root, "Desktop")

    Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(Root, "registry"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(Root, "config"))
    End Sub

    ''' <summary>A new machine, with AutoCAD's version key named with its real case where given.</summary>
    Public Sub NewMachine(ByVal version As String)
        IO.Directory.SetCurrentDirectory(IO.Path.GetTempPath())
        If IO.Directory.Exists(Root) Then IO.Directory.Delete(Root, True)
        IO.Directory.CreateDirectory(Root)
        IO.Directory.SetCurrentDirectory(Root)
        IO.Directory.CreateDirectory(Desktop)
        IO.File.WriteAllText(NewFile("config", "user-dirs.dirs"), "XDG_DESKTOP_DIR=""" & Desktop & """")
        If version IsNot Nothing Then IO.Directory.CreateDirectory(IO.Path.Combine(LocalMachine, "software", "autodesk", "autocad", version))
    End Sub

    ''' <summary>Sets App Paths\acad.exe's default value.</summary>
    Public Sub SetAppPath(ByVal executable As String)
        Dim key As String = IO.Path.Combine(LocalMachine, "software", "microsoft", "windows", "currentversion", "app paths", "acad.exe")
        IO.Directory.CreateDirectory(key)
        IO.File.WriteAllText(IO.Path.Combine(key, "values.xml"), "<values><value name="""" type=""string"">" & Security.SecurityElement.Escape(executable) & "</value></values>")
    End Sub

    ''' <summary>A path below the machine's working folder.</summary>
    Public Function MachinePath(ByVal ParamArray path() As String) As String
        Return IO.Path.Combine(Root, IO.Path.Combine(path))
    End Function

    ''' <summary>Makes a file below the machine's working folder and returns its full path.</summary>
    Public Function NewFile(ByVal ParamArray path() As String) As String
        Dim file As String = MachinePath(path)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "")
        Return file
    End Function

    Public Sub OnUiThread(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(Sub()
                                               Dim closer As New Timer With {.Interval = 100}
                                               AddHandler closer.Tick, AddressOf CloseMessageBoxes
                                               closer.Start()
                                               Try
                                                   body()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                               closer.Dispose()
                                           End Sub)
        MessageBoxes = 0
        worker.IsBackground = True
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        If Not worker.Join(60000) Then Throw New TimeoutException("The program's forms did not finish.")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
            MessageBoxes += 1
            box.Close()
        Next
    End Sub

    ''' <summary>
    ''' Starts the program as its start does, hands the shown window to look, then closes it and
    ''' every form that it left open.
    ''' </summary>
    Public Sub Start(ByVal look As Action(Of Instlfrm))
        Dim failure As Exception = Nothing
        OnUiThread(Sub()
                       Dim window As Instlfrm = Global.AutoCase.My.MyProject.Forms.Instlfrm
                       AddHandler window.Shown, Sub() window.BeginInvoke(New Action(Sub()
                                                                                        Try
                                                                                            look(window)
                                                                                        Catch ex As Exception
                                                                                            failure = ex
                                                                                        End Try
                                                                                        If Not window.IsDisposed Then window.Close()
                                                                                    End Sub))
                       Call New Global.AutoCase.My.MyApplication().Run(New String() {})
                       For Each left As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                           left.Dispose()
                       Next
                   End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

End Module
