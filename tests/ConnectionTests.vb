Public Class ConnectionTests
    <Fact>
    Public Sub ShownFormHasFourTabsWithTheConnectionOnTheFirst()
        Using form As CncControllerForm = ShowForm()
            Assert.Equal({"Control", "G-code", "Picture", "Settings"}, form.TabControl1.TabPages.Cast(Of TabPage).Select(Function(page) page.Text))
            ' Parent.Parent: the controls sit in a container on the page, not on the page itself.
            Assert.Same(form.TabPage1, form.OpenCloseButton.Parent.Parent)
            Assert.Same(form.TabPage1, form.PortNameComboBox.Parent.Parent)
        End Using
    End Sub

    <Fact>
    Public Sub OpensAndClosesThePort()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            Assert.Equal("Idle", form.CncStatusLabel.Text)
            Press(form.OpenCloseButton)
            Assert.Equal("Open", form.OpenCloseButton.Text)
            ' The first press closed the open port; with the baud rate blanked, the second press
            ' must fail to open it, so the button stays at "Open".
            form.BaudrateComboBox.Text = ""
            Press(form.OpenCloseButton)
            Assert.Equal("Open", form.OpenCloseButton.Text)
            Assert.NotEqual("Closed", form.ConnectionStatusLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AutoConnectPassesAPortThatDoesNotAnswer()
        LinkSilentPort("/dev/ttyACM6")
        Try
            Using board As New Board("/dev/ttyACM7"), form As CncControllerForm = ShowForm()
                form.AutoConnDelay1TextBox.Text = "300"
                Press(form.ScanButton)
                Assert.Equal({"/dev/ttyACM6", "/dev/ttyACM7"}, form.PortNameComboBox.Items.Cast(Of String).Take(2))
                Press(form.AutoConnectButton)
                WaitFor(Function() form.ConnectionStatusLabel.Text.StartsWith("Controller found"), "auto-connect")
                Assert.Equal("/dev/ttyACM7", form.PortNameComboBox.Text)
            End Using
        Finally
            File.Delete("/dev/ttyACM6")
        End Try
    End Sub

    <Fact>
    Public Sub ConsoleShowsTheReplyAndSendsNoEmptyCommand()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            ' This first press is made with an empty box; board.Received holding only G90 shows
            ' that it sent nothing.
            Press(form.SendButton)
            form.SendComboBox.Text = "G90"
            Press(form.SendButton)
            WaitFor(Function() form.ReceiveTextBox.Text.Contains("ok"), "ok")
            ' The box must hold the reply alone, so status reports polled meanwhile must not
            ' appear there.
            Assert.Equal("ok" & vbCrLf, form.ReceiveTextBox.Text)
            Assert.Equal({"G90"}, board.Received)
        End Using
    End Sub

    <Fact>
    Public Sub JogMovesTheMachineAndZeroSetsTheWorkPosition()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            form.JogStepTextBox.Text = "5"
            Press(form.GoRightButton)
            WaitFor(Function() form.MpxTextBox.Text = "5", "the jog")
            Press(form.ClearXButton)
            WaitFor(Function() form.WpxTextBox.Text = "0", "zero X")
            Assert.Equal("5", form.MpxTextBox.Text)
            form.JogStepTextBox.Text = "five"
            Press(form.GoRightButton)
            Assert.Equal("The jog step is not a number", form.ConnectionStatusLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LowSpindleTurnsTheSpindleOnAndOff()
        Using board As New Board("/dev/ttyUSB7"), form As CncControllerForm = Connect(board)
            form.SpindlePwmTrackBar.Value = 250
            Press(form.LowSpindleCheckBox)
            WaitFor(Function() form.ActualSpeedLabel.Text.EndsWith("Spindle 250"), "spindle on")
            Press(form.LowSpindleCheckBox)
            WaitFor(Function() form.ActualSpeedLabel.Text.EndsWith("Spindle 0"), "spindle off")
        End Using
    End Sub
End Class
