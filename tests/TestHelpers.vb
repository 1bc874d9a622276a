<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the main window as a user would, and the board stand-in it talks to.
''' </summary>
Friend Module TestHelpers
    Friend Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim deadline As Date = Date.Now.AddSeconds(10)
        Do Until condition()
            If Date.Now > deadline Then Throw New TimeoutException("Waited in vain for: " & what)
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Shows the tab that holds the control, then clicks it.</summary>
    Friend Sub Press(ByVal button As ButtonBase)
        Dim parent As Control = button.Parent
        Do Until TypeOf parent Is TabPage
            parent = parent.Parent
        Loop
        CType(parent.Parent, TabControl).SelectedTab = CType(parent, TabPage)
        If TypeOf button Is CheckBox Then
            CType(button, CheckBox).Checked = Not CType(button, CheckBox).Checked
        Else
            CType(button, Button).PerformClick()
        End If
    End Sub

    ''' <summary>Press a button that opens a dialog, and accept the dialog.</summary>
    Friend Sub PressAndAccept(ByVal button As ButtonBase)
        Dim accept As New Timer With {.Interval = 200}
        AddHandler accept.Tick, Sub()
                                    accept.Stop()
                                    Dim shown As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                    CType(shown.AcceptButton, Button).PerformClick()
                                End Sub
        accept.Start()
        Press(button)
    End Sub

    Friend Function ShowForm() As CncControllerForm
        Dim form As New CncControllerForm()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Opens the form's port on the board through the connection controls.</summary>
    Friend Function Connect(ByVal board As Board) As CncControllerForm
        Dim form As CncControllerForm = ShowForm()
        form.PortNameComboBox.Text = board.Path
        Press(form.OpenCloseButton)
        WaitFor(Function() form.MpxTextBox.Text <> "", "a status report")
        Return form
    End Function

    Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal link As String) As Integer

    ''' <summary>Links a port that opens but never answers.</summary>
    Friend Sub LinkSilentPort(ByVal link As String)
        File.Delete(link)
        Assert.Equal(0, symlink("/dev/ptmx", link))
    End Sub
End Module

''' <summary>The board stand-in, linked at a port path for one test.</summary>
Friend Class Board
    Implements IDisposable
    Friend ReadOnly Path As String
    Friend ReadOnly Received As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly _process As Process

    Friend Sub New(ByVal portPath As String)
        Path = portPath
        File.Delete(Path)
        _process = Process.Start(New ProcessStartInfo("mono", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GrblStandIn.exe") & " " & Path) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler _process.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then Received.Enqueue(e.Data)
        _process.BeginOutputReadLine()
        WaitFor(Function() File.Exists(Path), "the board stand-in")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _process.Kill()
        _process.WaitForExit()
        File.Delete(Path)
    End Sub
End Class
