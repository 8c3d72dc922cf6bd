''' <summary>
''' Runs the program's own modal loops from a test: an action is queued on a forms timer, so it
''' runs inside whatever dialog the program shows next.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Module Ui
    Public ReadOnly SetDat As String = Path.Combine(Application.StartupPath, "Set.dat")
    Private Failure As Exception

    ''' <summary>Runs Act once after Ms; a failure is kept for Start to throw.</summary>
    Public Sub Later(ByVal Act As Action, Optional ByVal Ms As Integer = 300)
        Dim T As New Timer With {.Interval = Ms}
        AddHandler T.Tick, Sub()
                               T.Stop()
                               T.Dispose()
                               Try
                                   Act()
                               Catch ex As Exception
                                   If Failure Is Nothing Then Failure = ex
                                   For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                                       Application.OpenForms(i).Close()
                                   Next
                               End Try
                           End Sub
        T.Start()
    End Sub

    ''' <summary>The open form of this type, as the program showed it.</summary>
    Public Function Open(Of F As Form)() As F
        For Each Fo As Form In Application.OpenForms
            If TypeOf Fo Is F Then Return DirectCast(Fo, F)
        Next
        Return Nothing
    End Function

    ''' <summary>Starts the program as a user does and runs Act in its main window, which then closes.</summary>
    Public Sub Start(ByVal Act As Action(Of DfNail.ShowView))
        Failure = Nothing
        Later(Sub()
                  Try
                      Act(DfNail.main.Fms)
                  Finally
                      DfNail.main.Fms.Close()
                  End Try
              End Sub)
        DfNail.main.Main(New String() {})
        If Failure IsNot Nothing Then Throw New Exception("In the program's windows", Failure)
    End Sub
End Module
