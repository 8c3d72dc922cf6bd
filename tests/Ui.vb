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
                                   Abort(ex)
                               End Try
                           End Sub
        T.Start()
    End Sub

    ''' <summary>Keeps the first failure and ends every window; a modal one ends on its DialogResult even where Close is ignored.</summary>
    Private Sub Abort(ByVal ex As Exception)
        If Failure Is Nothing Then Failure = ex
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Application.OpenForms(i).DialogResult = DialogResult.Abort
        Next
    End Sub

    ''' <summary>The titles of the message boxes Answer answered, in order.</summary>
    Public ReadOnly Answered As New List(Of String)

    ''' <summary>Runs each step in the window the program shows at that point, one after another.</summary>
    Public Sub Steps(ByVal ParamArray Acts() As Action)
        Later(Sub()
                  ' Until the program's next dialog is up, the step waits.
                  If Not Top().Modal OrElse Top() Is DfNail.main.Fms Then
                      Steps(Acts)
                  Else
                      Acts(0)()
                      If Acts.Length > 1 Then Steps(Acts.Skip(1).ToArray())
                  End If
              End Sub)
    End Sub

    Private Function Top() As Form
        Return Application.OpenForms(Application.OpenForms.Count - 1)
    End Function

    ''' <summary>Answers the message box the program shows.</summary>
    Public Function Answer(ByVal Result As DialogResult) As Action
        Return Sub()
                   Answered.Add(Top().Text)
                   Top().DialogResult = Result
               End Sub
    End Function

    ''' <summary>Types Text into the input box the program shows and presses OK.</summary>
    Public Function Typed(ByVal Text As String) As Action
        Return Sub()
                   Dim F As Form = Top()
                   Dim Box As Control = F
                   While Not TypeOf Box Is TextBox
                       Box = F.GetNextControl(Box, True)
                   End While
                   Box.Text = Text
                   F.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>
    ''' Chooses in the file or folder dialog the program shows, as a user does: Names is typed
    ''' into the file name box (quoted names, in the dialog's InitialDirectory); a folder dialog
    ''' takes the SelectedPath the test set.
    ''' </summary>
    Public Function Choose(ByVal Dlg As CommonDialog, Optional ByVal Names As String = "") As Action
        Return Sub()
                   Dim Kind As Type = If(TypeOf Dlg Is FileDialog, GetType(FileDialog), Dlg.GetType())
                   Dim Field = Function(N As String) Kind.GetField(N, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dlg)
                   If TypeOf Dlg Is FileDialog Then
                       DirectCast(Field("fileNameComboBox"), ComboBox).Text = Names
                       DirectCast(Field("openSaveButton"), Button).PerformClick()
                   Else
                       DirectCast(Field("okButton"), Button).PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>Runs the program's messages for Ms, or until Done holds.</summary>
    Public Sub Pump(ByVal Ms As Integer, Optional ByVal Done As Func(Of Boolean) = Nothing)
        Dim Wait As Stopwatch = Stopwatch.StartNew()
        While Wait.ElapsedMilliseconds < Ms AndAlso (Done Is Nothing OrElse Not Done())
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>A new empty folder for one test's files.</summary>
    Public Function NewDir() As String
        Dim D As String = Path.Combine(Path.GetTempPath(), "dfnail-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(D)
        Return D
    End Function

    ''' <summary>
    ''' Makes a 3-second 64x48 video that is red for its first second, green for its second and
    ''' blue for its last, so the first, middle and last images can be told apart.
    ''' </summary>
    Public Function Clip(ByVal FileN As String, Optional ByVal Rate As Integer = 25) As String
        Dim Src As String = ""
        For Each C As String In {"red", "lime", "blue"}
            Src &= " -f lavfi -i color=" & C & ":s=64x48:r=" & Rate & ":d=1"
        Next
        Dim P As Process = Process.Start(New ProcessStartInfo("ffmpeg", "-v error -y" & Src & _
            " -filter_complex concat=n=3 -pix_fmt yuv420p """ & FileN & """") With {.UseShellExecute = False})
        P.WaitForExit()
        Return FileN
    End Function

    ''' <summary>A file the program keeps for a video in the D3Pic folder beside it.</summary>
    Public Function Pic(ByVal Video As String, ByVal Part As String) As String
        Return Path.Combine(Path.GetDirectoryName(Video), "D3Pic", Path.GetFileName(Video) & Part)
    End Function

    ''' <summary>The colour at the centre of a saved image.</summary>
    Public Function Centre(ByVal FileN As String) As Color
        Using B As New Bitmap(New MemoryStream(File.ReadAllBytes(FileN)))
            Return B.GetPixel(B.Width \ 2, B.Height \ 2)
        End Using
    End Function

    ''' <summary>Drops files or folders onto the main window, as a drag from the desktop does.</summary>
    Public Sub Drop(ByVal Fms As Form, ByVal ParamArray Paths() As String)
        Raise(Fms, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, Paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>Raises a control's event as the user's mouse would, through its On... method.</summary>
    Public Sub Raise(ByVal Target As Control, ByVal OnEvent As String, ByVal Args As EventArgs)
        GetType(Control).GetMethod(OnEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    ''' <summary>As in a new process: no Set.dat, BMP, and no filter on.</summary>
    Public Sub Fresh()
        If File.Exists(SetDat) Then File.Delete(SetDat)
        DfNail.main.Svm = 0
        DfNail.main.Ck1 = False : DfNail.main.Ck2 = False : DfNail.main.Ck3 = False
        DfNail.main.Ck4 = False : DfNail.main.Ck5 = False
    End Sub

    ''' <summary>One column of the list, row by row (1 file name, 2 full path, 8 status).</summary>
    Public Function Column(ByVal Fms As DfNail.ShowView, ByVal N As Integer) As String()
        Return Fms.ListView1.Items.Cast(Of ListViewItem).Select(Function(R) R.SubItems(N).Text).ToArray()
    End Function

    ''' <summary>The list's rows as text: each row's columns joined by "|".</summary>
    Public Function Rows(ByVal Fms As DfNail.ShowView) As String()
        Return Fms.ListView1.Items.Cast(Of ListViewItem).Select(Function(R) String.Join("|", R.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(C) C.Text))).ToArray()
    End Function

    ''' <summary>The newest open form of this type, as the program showed it.</summary>
    Public Function Open(Of F As Form)() As F
        Return Application.OpenForms.OfType(Of F)().LastOrDefault()
    End Function

    ''' <summary>Starts the program as a user does and runs Act in its main window, which then closes.</summary>
    Public Sub Start(ByVal Act As Action(Of DfNail.ShowView))
        Failure = Nothing
        Answered.Clear()
        Later(Sub()
                  Try
                      Act(DfNail.main.Fms)
                  Finally
                      DfNail.main.Fms.Close()
                  End Try
              End Sub)
        ' A window nobody answers fails the test instead of holding the run. A loop Abort cannot
        ' end, as that of a form disposed inside its own dialog, ends the run.
        Dim Dog As New Timer With {.Interval = 120000}
        AddHandler Dog.Tick, Sub()
                                 If Failure IsNot Nothing Then Console.Error.WriteLine(Failure) : Environment.Exit(1)
                                 Abort(New TimeoutException("The program's windows were still open"))
                             End Sub
        Dog.Start()
        DfNail.main.Main(New String() {})
        Dog.Dispose()
        If Failure IsNot Nothing Then Throw New Exception("In the program's windows", Failure)
    End Sub
End Module

''' <summary>A test's own folder, and the program's state as in a new process before and after.</summary>
Public MustInherit Class Fixture
    Implements IDisposable
    Protected ReadOnly Dir As String = NewDir()

    Public Sub New()
        Fresh()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
        Fresh()
    End Sub
End Class
