Public Class CodeTests
    Private Declare Function SetThreadExecutionState Lib "Kernel32" (ByVal esFlags As Integer) As Integer

    ''' <summary>
    ''' Every call writes the same temporary code.nc, so each load replaces the last one; the path
    ''' is returned for tests that compare files.
    ''' </summary>
    Private Shared Function LoadCode(ByVal form As CncControllerForm, ByVal ParamArray lines As String()) As String
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "code.nc")
        File.WriteAllLines(fileName, lines)
        form.OpenCodeDialog.FileName = fileName
        PressAndAccept(form.OpenFileButton)
        Return fileName
    End Function

    <Fact>
    Public Sub RunsTheOpenedCodeFromTheChosenLine()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            LoadCode(form, "G0 X1 Y1", "G0 X2 Y3", "G1 X7 Y4 F500")
            Assert.Equal(3, form.ListView1.Items.Count)
            form.StartLineTextBox.Text = "2"
            SetThreadExecutionState(0)
            Press(form.StartButton)
            WaitFor(Function() form.StartButton.Text = "Start", "the end of the run")
            Assert.Equal(2, form.ProgressBar1.Value)
            Assert.Equal(form.ProgressBar1.Maximum, form.ProgressBar1.Value)
            Assert.True(form.ListView1.Items(2).Selected)
            WaitFor(Function() form.MpxTextBox.Text = "7" AndAlso form.MpyTextBox.Text = "4", "the last position")
            Assert.Equal("Done, 0 errors", form.ConnectionStatusLabel.Text)
            ' SetThreadExecutionState returns the previous flags, so this reads what the thread
            ' was left at after the run: ES_CONTINUOUS alone, which drops any keep-awake request.
            Assert.Equal(&H80000000, SetThreadExecutionState(0))
        End Using
    End Sub

    <Fact>
    Public Sub CountsTheLinesThatTheBoardRefuses()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            LoadCode(form, "G0 X1", "Q5", "G0 X2")
            Press(form.StartButton)
            WaitFor(Function() form.StartButton.Text = "Start", "the end of the run")
            Assert.Equal("Done, 1 errors", form.ConnectionStatusLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RunningWithNothingConnectedSaysSo()
        Using form As CncControllerForm = ShowForm()
            LoadCode(form, "G0 X1")
            Press(form.StartButton)
            Assert.Equal("Not connected", form.ConnectionStatusLabel.Text)
            Assert.Equal("Start", form.StartButton.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SavesTheCodeList()
        Using form As CncControllerForm = ShowForm()
            Dim opened As String = LoadCode(form, "G90", "G0 X5 Y5", "M5")
            Dim saved As String = Path.Combine(Path.GetTempPath(), "saved.nc")
            File.Delete(saved)
            form.SaveCodeDialog.FileName = saved
            PressAndAccept(form.SaveCodeButton)
            Assert.Equal(File.ReadAllLines(opened), File.ReadAllLines(saved))
        End Using
    End Sub

    <Fact>
    Public Sub SizeCheckGoesRoundTheCodesRectangle()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            LoadCode(form, "G0 X5 Y0", "G1 X20Y10", "G1 X12 Y3")
            Press(form.SizeCheckButton)
            WaitFor(Function() form.MpxTextBox.Text = "5" AndAlso form.MpyTextBox.Text = "0" AndAlso board.Received.Count = 6, "the way round")
            ' The code spans X 5 to 20 and Y 0 to 10 (the run-together "X20Y10" must still parse),
            ' and the outline starts and ends at the corner (5, 0).
            Assert.Equal({"G90", "G0 X5 Y0", "G0 X5 Y10", "G0 X20 Y10", "G0 X20 Y0", "G0 X5 Y0"}, board.Received)
        End Using
    End Sub
End Class
