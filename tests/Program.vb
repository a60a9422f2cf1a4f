''' <summary>
''' Runs the program's forms as the program does, on a thread of their own, and closes each
''' message box that they show, counting them, so that no test waits on one.
''' </summary>
Friend Module Program

    Public MessageBoxes As Integer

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

    ''' <summary>Starts the program as its start does and hands the shown window to look.</summary>
    Public Sub Start(ByVal look As Action(Of Instlfrm))
        OnUiThread(Sub()
                       Dim looked As New Timer With {.Interval = 500}
                       AddHandler looked.Tick, Sub()
                                                   looked.Stop()
                                                   look(Global.AutoCase.My.MyProject.Forms.Instlfrm)
                                               End Sub
                       looked.Start()
                       Call New Global.AutoCase.My.MyApplication().Run(New String() {})
                   End Sub)
    End Sub

End Module
