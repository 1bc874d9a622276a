''' <summary>
''' Reads the board's settings with $$ into the settings tab, writes edited ones back and reads them
''' again. It also checks that a bad value or a silent port is reported, rather than sent or waited
''' on forever.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub WritesSettingsThatTheBoardKeeps()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            Press(form.LoadConfigButton)
            WaitFor(Function() form.ConnectionStatusLabel.Text = "Settings read: ok", "the settings")
            Assert.Equal("250.000", form.StepCXTextBox.Text)
            Assert.True(form.RadioYA.Checked)
            form.StepCXTextBox.Text = "80"
            form.RadioYB.Checked = True
            Press(form.SaveConfigButton)
            ' Blanking the fields after saving makes the reload prove that the values came back
            ' from the board.
            form.StepCXTextBox.Text = ""
            form.RadioYA.Checked = True
            WaitFor(Function() form.ReceiveTextBox.Lines.Count(Function(line) line = "ok") = 17, "the written settings")
            Press(form.LoadConfigButton)
            WaitFor(Function() form.StepCXTextBox.Text <> "", "the settings")
            Assert.Equal("80.000", form.StepCXTextBox.Text)
            Assert.True(form.RadioYB.Checked)
            Assert.False(form.RadioXB.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub SendsNothingWhenASettingIsNotANumber()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            Press(form.LoadConfigButton)
            WaitFor(Function() form.ConnectionStatusLabel.Text = "Settings read: ok", "the settings")
            form.AccelZTextBox.Text = "fast"
            form.StepCXTextBox.Text = "80"
            Press(form.SaveConfigButton)
            ' The bad $122 stops the save before any write, even though the X steps value was
            ' valid, so the board received only the earlier $$.
            Assert.Equal("Setting $122 is not a number", form.ConnectionStatusLabel.Text)
            Assert.Equal({"$$"}, board.Received)
        End Using
    End Sub

    <Fact>
    Public Sub ReportsASettingsReadThatGetsNoAnswer()
        LinkSilentPort("/dev/ttyUSB6")
        Try
            Using form As CncControllerForm = ShowForm()
                form.PortNameComboBox.Text = "/dev/ttyUSB6"
                Press(form.OpenCloseButton)
                Press(form.LoadConfigButton)
                ' The port is a symlink to /dev/ptmx, which opens but never answers.
                WaitFor(Function() form.ConnectionStatusLabel.Text = "The controller did not answer $$", "the time-out")
            End Using
        Finally
            File.Delete("/dev/ttyUSB6")
        End Try
    End Sub
End Class
