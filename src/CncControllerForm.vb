Imports System.IO.Ports
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CncControllerForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

#Region "Form Designer "
    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves the Handles-clause handlers from the old
    ''' control to the new one, and setting the field to Nothing detaches them. Friend makes these
    ''' controls reachable from anywhere in the assembly, but they may still only be touched on the
    ''' UI thread.
    ''' </summary>
    Friend WithEvents SendButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the console: the command combo box, the Send and Clear buttons, and the read-only
    ''' receive log.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ScanButton As System.Windows.Forms.Button
    ''' <summary>
    ''' SerialPort.BaudRate must be greater than zero, or the setter throws
    ''' ArgumentOutOfRangeException. A positive rate that the driver cannot use fails with
    ''' IOException instead.
    ''' </summary>
    Friend WithEvents BaudrateComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The caption switches between Open and Close in OpenPort and ClosePort. The click handler
    ''' chooses its action from _isConnected, though, not from this text.
    ''' </summary>
    Friend WithEvents OpenCloseButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' On .NET Framework, Open rejects a port name that does not start with COM, throwing
    ''' ArgumentException. Changing PortName while the port is open throws
    ''' InvalidOperationException, so the port must be closed before it is switched.
    ''' </summary>
    Friend WithEvents PortNameComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Every System.Windows.Forms.Timer on this form ticks on the UI thread. Tick handlers can
    ''' therefore update controls directly, but the window freezes for as long as a handler runs.
    ''' Ticks never overlap: a tick that comes due while a handler is still busy is merged, not
    ''' queued. Resolution is about 55 ms, so an Interval below that does not tick any faster.
    ''' </summary>
    Friend WithEvents AutoConnTimeOutTimer As System.Windows.Forms.Timer
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The three zero buttons keep their command line in Tag, for example "G92 Z0".
    ''' MachineCommand_Click sends the Tag as written, so changing the Tag changes what is sent.
    ''' </summary>
    Friend WithEvents ClearZButton As System.Windows.Forms.Button
    Friend WithEvents ClearYButton As System.Windows.Forms.Button
    Friend WithEvents ClearXButton As System.Windows.Forms.Button
    Friend WithEvents CleanButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Say writes every status and error message here. Each message replaces the one before, so
    ''' only the latest is visible.
    ''' </summary>
    Friend WithEvents ConnectionStatusLabel As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AutoConnectButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Only a DialogResult.OK from ShowDialog means a file was chosen. On Cancel, FileName keeps
    ''' whatever it held before.
    ''' </summary>
    Friend WithEvents OpenCodeDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Row i shows _codeLines(i), numbered from 1 in the first column. CommandDone selects rows by
    ''' that same index while a program runs, so the list and the array must stay the same length
    ''' and order.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    ''' <summary>
    ''' PushButton, ResetButton and CyStartButton keep a short text in Tag that Realtime_Click
    ''' writes straight to the port. That write has no line end and skips the command queue.
    ''' </summary>
    Friend WithEvents PushButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The caption changes to Stop while a program is sent. A click in that state stops the program
    ''' instead of starting one.
    ''' </summary>
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The work-position boxes show machine position minus the last work offset the controller
    ''' reported. ShowStatus fills them only when a status report contains a machine position.
    ''' </summary>
    Friend WithEvents WpxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WpzTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WpyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Filled from the FS field of a status report as feed and spindle values, written through
    ''' CodeNumber.
    ''' </summary>
    Friend WithEvents ActualSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents LowSpindleCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Shows the first field of each status report, the text between "&lt;" and the first "|".
    ''' </summary>
    Friend WithEvents CncStatusLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Interval is 2000 ms. LoadConfigButton_Click starts it and it runs at most once: either the
    ''' closing reply of the settings read stops it in HandleLine, or its tick gives up the read.
    ''' </summary>
    Friend WithEvents ConfigTimeOutTimer As System.Windows.Forms.Timer
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Every received line that does not start with "&lt;" is appended here, including ok and error
    ''' replies. Status reports never appear here.
    ''' </summary>
    Friend WithEvents ReceiveTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReceiveLostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents AdjustStartButton As System.Windows.Forms.Button
    Friend WithEvents TjTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AdjustDwButton As System.Windows.Forms.Button
    Friend WithEvents ReceiveTimeOutTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Milliseconds to wait for an answer on each port during auto-connect. TryNextPort reads it
    ''' through Val, so text such as "1500ms" counts as 1500, and an empty or non-numeric value is
    ''' raised to 1.
    ''' </summary>
    Friend WithEvents AutoConnDelay1TextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Interval 300 ms. Each tick writes the status query character, so status reports keep
    ''' arriving for as long as the port is open.
    ''' </summary>
    Friend WithEvents GetSatTimer As System.Windows.Forms.Timer
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GoDownButton As System.Windows.Forms.Button
    Friend WithEvents GoUpButton As System.Windows.Forms.Button
    Friend WithEvents GoRightButton As System.Windows.Forms.Button
    Friend WithEvents GoLeftButton As System.Windows.Forms.Button
    Friend WithEvents GoZDownButton As System.Windows.Forms.Button
    Friend WithEvents GoZUpButton As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DebugTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Interval 50 ms. Received data is read only in this tick, on the UI thread, so handling a
    ''' reply can never overlap with another reply or with a click handler.
    ''' </summary>
    Friend WithEvents SafeReceiveTimer As System.Windows.Forms.Timer
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents CyStartButton As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents SendDelayTimer As System.Windows.Forms.Timer
    Friend WithEvents ShowLocTimer As System.Windows.Forms.Timer
    Friend WithEvents Debug2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReceiveTimeOutATimer As System.Windows.Forms.Timer
    Friend WithEvents Debug3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' The machine-position boxes show the MPos values of the latest status report that included
    ''' them.
    ''' </summary>
    Friend WithEvents MpzTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MpyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MpxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Sends all setting boxes, plus the direction mask and the soft-limit flag, as one queue of
    ''' "$n=value" lines.
    ''' </summary>
    Friend WithEvents SaveConfigButton As System.Windows.Forms.Button
    Friend WithEvents LoadConfigButton As System.Windows.Forms.Button
    ''' <summary>
    ''' In each direction group, the B button means the axis bit is set in setting $3: X is bit 1, Y
    ''' is 2 and Z is 4. The A button means the bit is clear.
    ''' </summary>
    Friend WithEvents RadioXB As System.Windows.Forms.RadioButton
    Friend WithEvents RadioXA As System.Windows.Forms.RadioButton
    Friend WithEvents GroupZS As System.Windows.Forms.GroupBox
    Friend WithEvents RadioZA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioZB As System.Windows.Forms.RadioButton
    Friend WithEvents GroupYS As System.Windows.Forms.GroupBox
    Friend WithEvents RadioYA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioYB As System.Windows.Forms.RadioButton
    Friend WithEvents GroupXS As System.Windows.Forms.GroupBox
    Friend WithEvents StepCXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents AccelXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents MaxSpeedXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents AccelZTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MaxSpeedZTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents StepCZTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents AccelYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents MaxSpeedYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents StepCYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents FeedFixRateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents GroupFeedFix As System.Windows.Forms.GroupBox
    Friend WithEvents FeedNowButton As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents FeedFixRateLabel As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' Jog distance in millimetres, parsed with invariant culture, so a comma decimal such as "0,5"
    ''' is rejected. A negative value reverses the direction of every jog button.
    ''' </summary>
    Friend WithEvents JogStepTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EnforcementSendCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RadioAbs2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAbs1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents FeedDefaultNoButton As System.Windows.Forms.Button
    Friend WithEvents FeedDefaultYesButton As System.Windows.Forms.Button
    Friend WithEvents FeedDefaultTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Setting PictureBox.Image does not dispose the image it replaces. An image loaded with
    ''' Image.FromFile keeps its file locked until that image is disposed, so the same file cannot
    ''' be overwritten while it is shown.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents AdjustSaveButton As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents AdjustHelpButton As System.Windows.Forms.Button
    Friend WithEvents AdjustCancelButton As System.Windows.Forms.Button
    ''' <summary>
    ''' GoMHomeButton, GoWHomeButton and CleanAlarmButton keep their command line in Tag, set in
    ''' InitializeComponent. They go through the queue like any typed command.
    ''' </summary>
    Friend WithEvents GoMHomeButton As System.Windows.Forms.Button
    Friend WithEvents GoWHomeButton As System.Windows.Forms.Button
    Friend WithEvents AdjustLoadButton As System.Windows.Forms.Button
    Friend WithEvents CleanAlarmButton As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The WebBrowser control hosts the Internet Explorer engine and needs an STA thread.
    ''' Navigation is asynchronous, so Document is not ready until DocumentCompleted fires, and that
    ''' event can fire more than once for a page with frames.
    ''' </summary>
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBoxAd As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents SpsSwitchCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents AdOffTimer As System.Windows.Forms.Timer
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Filters the file choice to common picture formats, with an all-files fallback.
    ''' </summary>
    Friend WithEvents OpenImageDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A TrackBar Value always stays between Minimum and Maximum. Assigning a value outside that
    ''' range throws ArgumentOutOfRangeException, and lowering Maximum below the current Value pulls
    ''' Value down with it. This holds for every TrackBar on the form.
    ''' </summary>
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents OpenPicButton As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents ChdButton As System.Windows.Forms.Button
    ''' <summary>
    ''' TrackBarR, TrackBarG and TrackBarB range from 0 to 100 and set the red, green and blue
    ''' weights ShowGrey uses to build the grey picture. They start at 30, 59 and 11. Only their
    ''' ratio matters, because ShowGrey divides each one by their sum.
    ''' </summary>
    Friend WithEvents TrackBarB As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarG As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarR As System.Windows.Forms.TrackBar
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    ''' <summary>
    ''' The colour labels are rewritten with their track bar's current value each time ShowGrey
    ''' runs.
    ''' </summary>
    Friend WithEvents BlueLabel As System.Windows.Forms.Label
    Friend WithEvents GreenLabel As System.Windows.Forms.Label
    Friend WithEvents RedLabel As System.Windows.Forms.Label
    Friend WithEvents SavePicButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Offers PNG only, matching the format SavePicButton_Click writes in.
    ''' </summary>
    Friend WithEvents SaveImageDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' ProgressBar.Value must lie between Minimum and Maximum, or ArgumentOutOfRangeException is
    ''' thrown. Progress from BackgroundWorker1 has to arrive through ReportProgress rather than by
    ''' setting Value from DoWork.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Disabled while BackgroundWorker1 runs and enabled again in RunWorkerCompleted, so a second
    ''' RunWorkerAsync is never started while the worker is busy.
    ''' </summary>
    Friend WithEvents MakeGButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Shows _resultImage, the grey picture that Make G-code and Save picture use. It is not the
    ''' original picture.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The Text of Label43, Label106 and Label107 is put into the error message when the matching
    ''' box does not parse, so renaming these captions changes that message.
    ''' </summary>
    Friend WithEvents Label43 As System.Windows.Forms.Label
    ''' <summary>
    ''' Feed rate written as the F word on every G1 line of generated engraving code.
    ''' </summary>
    Friend WithEvents PrintSpeedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents AdjustGoOnButton As System.Windows.Forms.Button
    Friend WithEvents AdjustPushButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents LimitXATextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents LimitXBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LimitZBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LimitZATextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents LimitYBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LimitYATextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    ''' <summary>
    ''' Mirrors controller setting $20. It is ticked when a read value is non-zero, and written back
    ''' as 1 or 0.
    ''' </summary>
    Friend WithEvents SoftLimitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SoftLimitButton As System.Windows.Forms.Button
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents SizeCheckButton As System.Windows.Forms.Button
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TrackBar3 As System.Windows.Forms.TrackBar
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents RegCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    ''' <summary>
    ''' Read-only display of _pcid, filled once in the Load handler.
    ''' </summary>
    Friend WithEvents PcidTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents UserNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents FeedAddTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' The typed command is sent as a one-line queue. Each accepted command is inserted at the top
    ''' of the drop-down list, so sending the same text twice lists it twice.
    ''' </summary>
    Friend WithEvents SendComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DebugReportCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch controls. ProgressChanged and
    ''' RunWorkerCompleted run on the UI thread when RunWorkerAsync is called from it. An exception
    ''' thrown in DoWork does not surface by itself; it arrives in RunWorkerCompleted as e.Error,
    ''' and reading e.Result then rethrows it. Calling RunWorkerAsync while IsBusy is True throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents StartLineTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Chooses the font for text rendered by PutTxtButton_Click. Cancelling the dialog aborts that
    ''' action.
    ''' </summary>
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    ''' <summary>
    ''' Text drawn into a new picture. It must be non-empty before the font dialog is shown.
    ''' </summary>
    Friend WithEvents PutTxtTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PutTxtButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    ''' <summary>
    ''' StepIdleDelayTextBox, JunctionDeviationTextBox and ArcToleranceTextBox hold settings $1, $11
    ''' and $12. SettingBoxes maps them both for reading and for writing.
    ''' </summary>
    Friend WithEvents StepIdleDelayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents ArcToleranceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents JunctionDeviationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    ''' <summary>
    ''' Range 0 to 1000, starting at 100. Ticking the low-spindle box sends its value as the S word.
    ''' Make G-code also uses it as the S value for pure black pixels. Moving the slider on its own
    ''' sends nothing.
    ''' </summary>
    Friend WithEvents SpindlePwmTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' MaxSTextBox and LowSTextBox hold settings $30 and $31 through SettingBoxes.
    ''' </summary>
    Friend WithEvents MaxSTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents LowSTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents SaveCodeButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Uses the same filter as OpenCodeDialog, copied in InitializeComponent.
    ''' </summary>
    Friend WithEvents SaveCodeDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents PwmCodeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents LaComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents SetStartButton As System.Windows.Forms.Button
    Friend WithEvents AutoCen3Button As System.Windows.Forms.Button
    Friend WithEvents AutoCen2Button As System.Windows.Forms.Button
    Friend WithEvents AutoCen1Button As System.Windows.Forms.Button
    Friend WithEvents AutoCenButton As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ReceiveBuffTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TtlCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ConnRcvTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents KeepRunTimer As System.Windows.Forms.Timer
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents AutoCentTimer As System.Windows.Forms.Timer
    Friend WithEvents AutoCentXdTimer As System.Windows.Forms.Timer
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents StartFixCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioLt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCc As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLc As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTc As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLb As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBc As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRc As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRb As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents TrackBar4 As System.Windows.Forms.TrackBar
    Friend WithEvents XhTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents ALoopTimer As System.Windows.Forms.Timer
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Label107 As System.Windows.Forms.Label
    ''' <summary>
    ''' PrintHTextBox and PrintWTextBox give the engraving size in millimetres. DoWork divides them
    ''' by the picture's pixel height and width to get the size of one pixel on the workpiece.
    ''' </summary>
    Friend WithEvents PrintHTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents PrintWTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Button43 As System.Windows.Forms.Button
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button49 As System.Windows.Forms.Button
    Friend WithEvents Button47 As System.Windows.Forms.Button
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Button50 As System.Windows.Forms.Button
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button48 As System.Windows.Forms.Button
    Friend WithEvents Button53 As System.Windows.Forms.Button
    Friend WithEvents Button54 As System.Windows.Forms.Button
    Friend WithEvents Button55 As System.Windows.Forms.Button
    Friend WithEvents Button56 As System.Windows.Forms.Button
    Friend WithEvents Button57 As System.Windows.Forms.Button
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents HdSendTimer As System.Windows.Forms.Timer
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents TrackBar5 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar6 As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button61 As System.Windows.Forms.Button
    Friend WithEvents Button62 As System.Windows.Forms.Button
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents TrackBar7 As System.Windows.Forms.TrackBar
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    ''' <summary>
    ''' LineShape objects are drawn only while they belong to a ShapeContainer's Shapes collection.
    ''' The container covers its parent control and paints the lines itself.
    ''' </summary>
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents Button64 As System.Windows.Forms.Button
    Friend WithEvents TextBox48 As System.Windows.Forms.TextBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Disposing _components stops and releases the four timers that InitializeComponent created
    ''' with it. Disposing _serialPort closes the port if it is still open. The Finally block makes
    ''' sure the base Form still tears down its window and child controls even if one of these
    ''' Dispose calls throws.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
            If disposing AndAlso _serialPort IsNot Nothing Then _serialPort.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Every control on the form is positioned through this helper. It sets the caption, the
    ''' top-left corner and the width, then adds the control to the parent, so a control shows up
    ''' only on the surface it is placed on. Height is not set here; taller controls get it in a
    ''' separate line afterwards. Tab pages are placed with width 0 because the TabControl sizes its
    ''' pages itself.
    ''' </summary>
    Private Sub Place(ByVal parent As System.Windows.Forms.Control, ByVal control As System.Windows.Forms.Control, ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer)
        control.Text = text
        control.Location = New System.Drawing.Point(x, y)
        control.Width = width
        parent.Controls.Add(control)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.GroupXS = New System.Windows.Forms.GroupBox()
        Me.GroupYS = New System.Windows.Forms.GroupBox()
        Me.GroupZS = New System.Windows.Forms.GroupBox()
        Me.SendButton = New System.Windows.Forms.Button()
        Me.ScanButton = New System.Windows.Forms.Button()
        Me.OpenCloseButton = New System.Windows.Forms.Button()
        Me.AutoConnectButton = New System.Windows.Forms.Button()
        Me.CleanButton = New System.Windows.Forms.Button()
        Me.ClearXButton = New System.Windows.Forms.Button()
        Me.ClearYButton = New System.Windows.Forms.Button()
        Me.ClearZButton = New System.Windows.Forms.Button()
        Me.GoUpButton = New System.Windows.Forms.Button()
        Me.GoDownButton = New System.Windows.Forms.Button()
        Me.GoLeftButton = New System.Windows.Forms.Button()
        Me.GoRightButton = New System.Windows.Forms.Button()
        Me.GoZUpButton = New System.Windows.Forms.Button()
        Me.GoZDownButton = New System.Windows.Forms.Button()
        Me.GoMHomeButton = New System.Windows.Forms.Button()
        Me.GoWHomeButton = New System.Windows.Forms.Button()
        Me.CleanAlarmButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.PushButton = New System.Windows.Forms.Button()
        Me.CyStartButton = New System.Windows.Forms.Button()
        Me.OpenFileButton = New System.Windows.Forms.Button()
        Me.SaveCodeButton = New System.Windows.Forms.Button()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.SizeCheckButton = New System.Windows.Forms.Button()
        Me.OpenPicButton = New System.Windows.Forms.Button()
        Me.SavePicButton = New System.Windows.Forms.Button()
        Me.PutTxtButton = New System.Windows.Forms.Button()
        Me.MakeGButton = New System.Windows.Forms.Button()
        Me.LoadConfigButton = New System.Windows.Forms.Button()
        Me.SaveConfigButton = New System.Windows.Forms.Button()
        Me.PortNameComboBox = New System.Windows.Forms.ComboBox()
        Me.BaudrateComboBox = New System.Windows.Forms.ComboBox()
        Me.SendComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.ConnectionStatusLabel = New System.Windows.Forms.Label()
        Me.CncStatusLabel = New System.Windows.Forms.Label()
        Me.ActualSpeedLabel = New System.Windows.Forms.Label()
        Me.RedLabel = New System.Windows.Forms.Label()
        Me.GreenLabel = New System.Windows.Forms.Label()
        Me.BlueLabel = New System.Windows.Forms.Label()
        Me.AutoConnDelay1TextBox = New System.Windows.Forms.TextBox()
        Me.ReceiveTextBox = New System.Windows.Forms.TextBox()
        Me.MpxTextBox = New System.Windows.Forms.TextBox()
        Me.MpyTextBox = New System.Windows.Forms.TextBox()
        Me.MpzTextBox = New System.Windows.Forms.TextBox()
        Me.WpxTextBox = New System.Windows.Forms.TextBox()
        Me.WpyTextBox = New System.Windows.Forms.TextBox()
        Me.WpzTextBox = New System.Windows.Forms.TextBox()
        Me.JogStepTextBox = New System.Windows.Forms.TextBox()
        Me.StartLineTextBox = New System.Windows.Forms.TextBox()
        Me.PutTxtTextBox = New System.Windows.Forms.TextBox()
        Me.PrintWTextBox = New System.Windows.Forms.TextBox()
        Me.PrintHTextBox = New System.Windows.Forms.TextBox()
        Me.PrintSpeedTextBox = New System.Windows.Forms.TextBox()
        Me.StepCXTextBox = New System.Windows.Forms.TextBox()
        Me.StepCYTextBox = New System.Windows.Forms.TextBox()
        Me.StepCZTextBox = New System.Windows.Forms.TextBox()
        Me.MaxSpeedXTextBox = New System.Windows.Forms.TextBox()
        Me.MaxSpeedYTextBox = New System.Windows.Forms.TextBox()
        Me.MaxSpeedZTextBox = New System.Windows.Forms.TextBox()
        Me.AccelXTextBox = New System.Windows.Forms.TextBox()
        Me.AccelYTextBox = New System.Windows.Forms.TextBox()
        Me.AccelZTextBox = New System.Windows.Forms.TextBox()
        Me.StepIdleDelayTextBox = New System.Windows.Forms.TextBox()
        Me.JunctionDeviationTextBox = New System.Windows.Forms.TextBox()
        Me.ArcToleranceTextBox = New System.Windows.Forms.TextBox()
        Me.MaxSTextBox = New System.Windows.Forms.TextBox()
        Me.LowSTextBox = New System.Windows.Forms.TextBox()
        Me.PcidTextBox = New System.Windows.Forms.TextBox()
        Me.LowSpindleCheckBox = New System.Windows.Forms.CheckBox()
        Me.SoftLimitCheckBox = New System.Windows.Forms.CheckBox()
        Me.RadioXA = New System.Windows.Forms.RadioButton()
        Me.RadioXB = New System.Windows.Forms.RadioButton()
        Me.RadioYA = New System.Windows.Forms.RadioButton()
        Me.RadioYB = New System.Windows.Forms.RadioButton()
        Me.RadioZA = New System.Windows.Forms.RadioButton()
        Me.RadioZB = New System.Windows.Forms.RadioButton()
        Me.TrackBarR = New System.Windows.Forms.TrackBar()
        Me.TrackBarG = New System.Windows.Forms.TrackBar()
        Me.TrackBarB = New System.Windows.Forms.TrackBar()
        Me.SpindlePwmTrackBar = New System.Windows.Forms.TrackBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.SafeReceiveTimer = New System.Windows.Forms.Timer(Me._components)
        Me.GetSatTimer = New System.Windows.Forms.Timer(Me._components)
        Me.AutoConnTimeOutTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ConfigTimeOutTimer = New System.Windows.Forms.Timer(Me._components)
        Me.OpenCodeDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveCodeDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenImageDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveImageDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Place(Me, Me.TabControl1, "", 4, 4, 892)
        Me.TabControl1.Height = 572
        Place(Me.TabControl1, Me.TabPage1, "Control", 0, 0, 0)
        Place(Me.TabControl1, Me.TabPage2, "G-code", 0, 0, 0)
        Place(Me.TabControl1, Me.TabPage3, "Picture", 0, 0, 0)
        Place(Me.TabControl1, Me.TabPage4, "Settings", 0, 0, 0)
        Place(Me, Me.ConnectionStatusLabel, "", 8, 588, 884)
        '
        'TabPage1: connection, position, jog, spindle and console
        '
        Place(Me.TabPage1, Me.GroupBox3, "Connection", 8, 6, 430)
        Me.GroupBox3.Height = 116
        Place(Me.GroupBox3, Me.Label1, "Port", 10, 24, 50)
        Place(Me.GroupBox3, Me.PortNameComboBox, "", 64, 20, 180)
        Place(Me.GroupBox3, Me.ScanButton, "Scan", 254, 19, 80)
        Place(Me.GroupBox3, Me.Label2, "Baud", 10, 54, 50)
        Place(Me.GroupBox3, Me.BaudrateComboBox, "", 64, 50, 180)
        Place(Me.GroupBox3, Me.OpenCloseButton, "Open", 254, 49, 80)
        Place(Me.GroupBox3, Me.AutoConnectButton, "Auto connect", 10, 81, 110)
        Place(Me.GroupBox3, Me.Label3, "Wait (ms)", 130, 85, 70)
        Place(Me.GroupBox3, Me.AutoConnDelay1TextBox, "1000", 200, 82, 60)
        Place(Me.TabPage1, Me.GroupBox4, "Position", 8, 126, 430)
        Me.GroupBox4.Height = 144
        Place(Me.GroupBox4, Me.CncStatusLabel, "", 10, 22, 160)
        Place(Me.GroupBox4, Me.ActualSpeedLabel, "", 180, 22, 240)
        Place(Me.GroupBox4, Me.Label6, "Machine", 10, 53, 70)
        Place(Me.GroupBox4, Me.MpxTextBox, "", 84, 50, 90)
        Place(Me.GroupBox4, Me.MpyTextBox, "", 180, 50, 90)
        Place(Me.GroupBox4, Me.MpzTextBox, "", 276, 50, 90)
        Place(Me.GroupBox4, Me.Label8, "Work", 10, 83, 70)
        Place(Me.GroupBox4, Me.WpxTextBox, "", 84, 80, 90)
        Place(Me.GroupBox4, Me.WpyTextBox, "", 180, 80, 90)
        Place(Me.GroupBox4, Me.WpzTextBox, "", 276, 80, 90)
        Place(Me.GroupBox4, Me.ClearXButton, "Zero X", 84, 110, 90)
        Place(Me.GroupBox4, Me.ClearYButton, "Zero Y", 180, 110, 90)
        Place(Me.GroupBox4, Me.ClearZButton, "Zero Z", 276, 110, 90)
        Me.MpxTextBox.ReadOnly = True
        Me.MpyTextBox.ReadOnly = True
        Me.MpzTextBox.ReadOnly = True
        Me.WpxTextBox.ReadOnly = True
        Me.WpyTextBox.ReadOnly = True
        Me.WpzTextBox.ReadOnly = True
        Me.ClearXButton.Tag = "G92 X0"
        Me.ClearYButton.Tag = "G92 Y0"
        Me.ClearZButton.Tag = "G92 Z0"
        Place(Me.TabPage1, Me.GroupBox7, "Jog and machine", 8, 274, 430)
        Me.GroupBox7.Height = 176
        Place(Me.GroupBox7, Me.GoUpButton, "Y+", 84, 20, 60)
        Place(Me.GroupBox7, Me.GoLeftButton, "X-", 14, 50, 60)
        Place(Me.GroupBox7, Me.GoRightButton, "X+", 154, 50, 60)
        Place(Me.GroupBox7, Me.GoDownButton, "Y-", 84, 80, 60)
        Place(Me.GroupBox7, Me.GoZUpButton, "Z+", 244, 20, 60)
        Place(Me.GroupBox7, Me.GoZDownButton, "Z-", 244, 80, 60)
        Place(Me.GroupBox7, Me.Label29, "Step (mm)", 320, 24, 100)
        Place(Me.GroupBox7, Me.JogStepTextBox, "1", 320, 50, 90)
        Place(Me.GroupBox7, Me.GoMHomeButton, "Home", 10, 140, 64)
        Place(Me.GroupBox7, Me.GoWHomeButton, "To zero", 78, 140, 64)
        Place(Me.GroupBox7, Me.CleanAlarmButton, "Unlock", 146, 140, 64)
        Place(Me.GroupBox7, Me.ResetButton, "Reset", 214, 140, 64)
        Place(Me.GroupBox7, Me.PushButton, "Hold", 282, 140, 64)
        Place(Me.GroupBox7, Me.CyStartButton, "Resume", 350, 140, 68)
        Me.GoMHomeButton.Tag = "$H"
        Me.GoWHomeButton.Tag = "G90 G0 X0 Y0"
        Me.CleanAlarmButton.Tag = "$X"
        Me.ResetButton.Tag = ChrW(24)
        Me.PushButton.Tag = "!"
        Me.CyStartButton.Tag = "~"
        Place(Me.TabPage1, Me.GroupBox6, "Spindle / laser", 8, 454, 430)
        Me.GroupBox6.Height = 84
        Place(Me.GroupBox6, Me.LowSpindleCheckBox, "Low spindle on", 10, 22, 130)
        Place(Me.GroupBox6, Me.Label89, "Power (0-1000)", 10, 52, 130)
        Place(Me.GroupBox6, Me.SpindlePwmTrackBar, "", 150, 22, 270)
        Me.SpindlePwmTrackBar.Maximum = 1000
        Me.SpindlePwmTrackBar.TickFrequency = 100
        Me.SpindlePwmTrackBar.Value = 100
        Place(Me.TabPage1, Me.GroupBox2, "Console", 448, 6, 428)
        Me.GroupBox2.Height = 532
        Place(Me.GroupBox2, Me.SendComboBox, "", 10, 20, 240)
        Place(Me.GroupBox2, Me.SendButton, "Send", 256, 19, 78)
        Place(Me.GroupBox2, Me.CleanButton, "Clear", 340, 19, 78)
        Place(Me.GroupBox2, Me.ReceiveTextBox, "", 10, 52, 408)
        Me.ReceiveTextBox.Multiline = True
        Me.ReceiveTextBox.ReadOnly = True
        Me.ReceiveTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ReceiveTextBox.Height = 470
        '
        'TabPage2: the code list
        '
        Place(Me.TabPage2, Me.OpenFileButton, "Open...", 8, 8, 90)
        Place(Me.TabPage2, Me.SaveCodeButton, "Save...", 104, 8, 90)
        Place(Me.TabPage2, Me.StartButton, "Start", 200, 8, 90)
        Place(Me.TabPage2, Me.Label83, "From line", 300, 12, 70)
        Place(Me.TabPage2, Me.StartLineTextBox, "1", 372, 9, 60)
        Place(Me.TabPage2, Me.SizeCheckButton, "Size check", 440, 8, 100)
        Place(Me.TabPage2, Me.ProgressBar1, "", 550, 9, 324)
        Place(Me.TabPage2, Me.ListView1, "", 8, 40, 866)
        Me.ListView1.Height = 496
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.FullRowSelect = True
        Me.ListView1.MultiSelect = False
        Me.ListView1.HideSelection = False
        Me.ListView1.Columns.Add("Line", 60)
        Me.ListView1.Columns.Add("Code", 780)
        '
        'TabPage3: picture to engraving code
        '
        Place(Me.TabPage3, Me.OpenPicButton, "Open picture...", 8, 8, 120)
        Place(Me.TabPage3, Me.SavePicButton, "Save picture...", 134, 8, 120)
        Place(Me.TabPage3, Me.Label5, "Text", 440, 12, 40)
        Place(Me.TabPage3, Me.PutTxtTextBox, "", 484, 9, 250)
        Place(Me.TabPage3, Me.PutTxtButton, "Text to picture...", 740, 8, 134)
        Place(Me.TabPage3, Me.PictureBox1, "", 8, 40, 420)
        Place(Me.TabPage3, Me.PictureBox2, "", 440, 40, 434)
        Me.PictureBox1.Height = 300
        Me.PictureBox2.Height = 300
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Place(Me.TabPage3, Me.RedLabel, "", 8, 360, 90)
        Place(Me.TabPage3, Me.TrackBarR, "", 100, 352, 328)
        Place(Me.TabPage3, Me.GreenLabel, "", 8, 410, 90)
        Place(Me.TabPage3, Me.TrackBarG, "", 100, 402, 328)
        Place(Me.TabPage3, Me.BlueLabel, "", 8, 460, 90)
        Place(Me.TabPage3, Me.TrackBarB, "", 100, 452, 328)
        Me.TrackBarR.Maximum = 100
        Me.TrackBarG.Maximum = 100
        Me.TrackBarB.Maximum = 100
        Me.TrackBarR.TickFrequency = 10
        Me.TrackBarG.TickFrequency = 10
        Me.TrackBarB.TickFrequency = 10
        Me.TrackBarR.Value = 30
        Me.TrackBarG.Value = 59
        Me.TrackBarB.Value = 11
        Place(Me.TabPage3, Me.Label106, "Width (mm)", 440, 360, 110)
        Place(Me.TabPage3, Me.PrintWTextBox, "50", 554, 357, 80)
        Place(Me.TabPage3, Me.Label107, "Height (mm)", 440, 390, 110)
        Place(Me.TabPage3, Me.PrintHTextBox, "50", 554, 387, 80)
        Place(Me.TabPage3, Me.Label43, "Feed (mm/min)", 440, 420, 110)
        Place(Me.TabPage3, Me.PrintSpeedTextBox, "1000", 554, 417, 80)
        Place(Me.TabPage3, Me.MakeGButton, "Make G-code", 554, 452, 120)
        '
        'TabPage4: the controller's settings
        '
        Place(Me.TabPage4, Me.LoadConfigButton, "Read settings", 8, 8, 120)
        Place(Me.TabPage4, Me.SaveConfigButton, "Write settings", 134, 8, 120)
        Place(Me.TabPage4, Me.Label7, "X steps/mm ($100)", 8, 51, 140)
        Place(Me.TabPage4, Me.StepCXTextBox, "", 150, 48, 80)
        Place(Me.TabPage4, Me.Label17, "X max rate ($110)", 8, 81, 140)
        Place(Me.TabPage4, Me.MaxSpeedXTextBox, "", 150, 78, 80)
        Place(Me.TabPage4, Me.Label18, "X accel ($120)", 8, 111, 140)
        Place(Me.TabPage4, Me.AccelXTextBox, "", 150, 108, 80)
        Place(Me.TabPage4, Me.Label21, "Y steps/mm ($101)", 296, 51, 140)
        Place(Me.TabPage4, Me.StepCYTextBox, "", 438, 48, 80)
        Place(Me.TabPage4, Me.Label20, "Y max rate ($111)", 296, 81, 140)
        Place(Me.TabPage4, Me.MaxSpeedYTextBox, "", 438, 78, 80)
        Place(Me.TabPage4, Me.Label19, "Y accel ($121)", 296, 111, 140)
        Place(Me.TabPage4, Me.AccelYTextBox, "", 438, 108, 80)
        Place(Me.TabPage4, Me.Label24, "Z steps/mm ($102)", 584, 51, 140)
        Place(Me.TabPage4, Me.StepCZTextBox, "", 726, 48, 80)
        Place(Me.TabPage4, Me.Label23, "Z max rate ($112)", 584, 81, 140)
        Place(Me.TabPage4, Me.MaxSpeedZTextBox, "", 726, 78, 80)
        Place(Me.TabPage4, Me.Label22, "Z accel ($122)", 584, 111, 140)
        Place(Me.TabPage4, Me.AccelZTextBox, "", 726, 108, 80)
        Place(Me.TabPage4, Me.GroupXS, "X direction ($3)", 8, 140, 222)
        Place(Me.GroupXS, Me.RadioXA, "Normal", 10, 20, 90)
        Place(Me.GroupXS, Me.RadioXB, "Inverted", 110, 20, 100)
        Place(Me.TabPage4, Me.GroupYS, "Y direction ($3)", 296, 140, 222)
        Place(Me.GroupYS, Me.RadioYA, "Normal", 10, 20, 90)
        Place(Me.GroupYS, Me.RadioYB, "Inverted", 110, 20, 100)
        Place(Me.TabPage4, Me.GroupZS, "Z direction ($3)", 584, 140, 222)
        Place(Me.GroupZS, Me.RadioZA, "Normal", 10, 20, 90)
        Place(Me.GroupZS, Me.RadioZB, "Inverted", 110, 20, 100)
        Me.GroupXS.Height = 52
        Me.GroupYS.Height = 52
        Me.GroupZS.Height = 52
        Me.RadioXA.Checked = True
        Me.RadioYA.Checked = True
        Me.RadioZA.Checked = True
        Place(Me.TabPage4, Me.GroupBox8, "Motion", 8, 206, 430)
        Me.GroupBox8.Height = 140
        Place(Me.GroupBox8, Me.Label85, "Step idle delay, ms ($1)", 10, 25, 220)
        Place(Me.GroupBox8, Me.StepIdleDelayTextBox, "", 232, 22, 80)
        Place(Me.GroupBox8, Me.Label87, "Junction deviation, mm ($11)", 10, 55, 220)
        Place(Me.GroupBox8, Me.JunctionDeviationTextBox, "", 232, 52, 80)
        Place(Me.GroupBox8, Me.Label86, "Arc tolerance, mm ($12)", 10, 85, 220)
        Place(Me.GroupBox8, Me.ArcToleranceTextBox, "", 232, 82, 80)
        Place(Me.GroupBox8, Me.SoftLimitCheckBox, "Soft limits ($20)", 10, 110, 220)
        Place(Me.TabPage4, Me.GroupBox19, "Spindle", 448, 206, 428)
        Me.GroupBox19.Height = 140
        Place(Me.GroupBox19, Me.Label91, "Max spindle speed ($30)", 10, 25, 220)
        Place(Me.GroupBox19, Me.MaxSTextBox, "", 232, 22, 80)
        Place(Me.GroupBox19, Me.Label90, "Min spindle speed ($31)", 10, 55, 220)
        Place(Me.GroupBox19, Me.LowSTextBox, "", 232, 52, 80)
        Place(Me.TabPage4, Me.Label77, "PC id", 8, 363, 60)
        Place(Me.TabPage4, Me.PcidTextBox, "", 70, 360, 240)
        Me.PcidTextBox.ReadOnly = True
        '
        'Components
        '
        Me.SafeReceiveTimer.Interval = 50
        Me.GetSatTimer.Interval = 300
        Me.ConfigTimeOutTimer.Interval = 2000
        Me.OpenCodeDialog.Filter = "G-code|*.nc;*.gc;*.gcode;*.ngc;*.txt|All files|*.*"
        Me.SaveCodeDialog.Filter = Me.OpenCodeDialog.Filter
        Me.OpenImageDialog.Filter = "Pictures|*.png;*.bmp;*.jpg;*.jpeg;*.gif|All files|*.*"
        Me.SaveImageDialog.Filter = "PNG picture|*.png"
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'CncControllerForm
        '
        Me.ClientSize = New System.Drawing.Size(900, 616)
        Me.Text = "CncControl"
        Me.ResumeLayout(False)
    End Sub
#End Region

#Region " Form Define "
    ''' <summary>
    ''' This field is not declared WithEvents, so DataReceived and ErrorReceived handlers must be
    ''' attached with AddHandler rather than a Handles clause. SerialPort raises DataReceived on a
    ''' thread-pool thread, never the UI thread, so controls touched from that handler must be
    ''' reached through Invoke or BeginInvoke. Open throws UnauthorizedAccessException when another
    ''' process already holds the port.
    ''' </summary>
    Private _serialPort As SerialPort
    ''' <summary>
    ''' StringBuilder is not thread-safe. If it is appended from the serial receive thread and read
    ''' or cleared from UI code, both sides need the same lock, or the work has to be moved onto one
    ''' thread.
    ''' </summary>
    Private _receiveBuffer As StringBuilder
    ''' <summary>
    ''' String fields start as Nothing. Visual Basic functions such as Len and Trim treat Nothing as
    ''' empty, while instance members such as Length or Split throw NullReferenceException on it.
    ''' </summary>
    Private _lastCommand As String
    Private _lastResponse As String
    Private _pendingCommand As String
    Private _tempString As String
    ''' <summary>
    ''' Every array field here is Nothing until it is assigned, so reading Length or an element
    ''' before then throws NullReferenceException. Visual Basic arrays are sized by upper bound:
    ''' ReDim a(n) gives n + 1 elements, and ReDim Preserve may only change the last dimension.
    ''' </summary>
    Private _stepCounts As Integer()
    Private _pointIndex As Integer
    Private _segmentIndex As Integer
    ''' <summary>
    ''' Lines of the current send job. Nothing means idle, and SendQueue refuses a new job while
    ''' this is set. It is cleared at the end of a job and by StopPrinting, ClosePort, a reset and
    ''' the settings time-out, so that later ok replies are ignored.
    ''' </summary>
    Private _commandQueue As String()
    ''' <summary>
    ''' Index into _commandQueue of the line awaiting its reply. After CommandDone increments it, it
    ''' also equals the number of lines acknowledged, which is what the progress bar shows.
    ''' </summary>
    Private _queueIndex As Integer
    Private _statusText As String
    Private _currentSpeed As Single
    Private _retryCount As Integer
    Private _fileName As String
    ''' <summary>
    ''' Set only after SerialPort.Open succeeded and cleared in ClosePort. Send methods and the
    ''' open/close toggle check this flag, not the port object.
    ''' </summary>
    Private _isConnected As Boolean
    ''' <summary>
    ''' Single keeps about seven significant digits, so 1234.567 survives as written but 12345.678
    ''' reads back as 12345.68. Single.ToString follows the current culture, which can write a comma
    ''' as the decimal separator.
    ''' </summary>
    Private _xPosition As Single
    Private _yPosition As Single
    Private _gridRow As Integer
    Private _gridColumn As Integer
    Private _isCentering As Boolean
    Private _feedRate As Single
    Private _gcodeLine As String
    Private _xValues As Single()
    Private _yValues As Single()
    Private _zValues As Single()
    Private _speedValues As Single()
    Private _isWaiting As Boolean
    ''' <summary>
    ''' True from the auto-connect button until a reply line containing "Grbl" arrives or every port
    ''' has been tried. HandleLine checks it before treating such a line as a match.
    ''' </summary>
    Private _isAutoConnecting As Boolean
    Private _timeoutCount As Integer
    ''' <summary>
    ''' True while a "$$" request is outstanding. HandleLine then routes "$" lines to ShowSetting,
    ''' and the first ok or error line ends the read.
    ''' </summary>
    Private _isLoadingConfig As Boolean
    ''' <summary>
    ''' Visual Basic checks Integer arithmetic for overflow unless the project turns that off. A
    ''' counter that passes 2,147,483,647 therefore throws OverflowException instead of wrapping.
    ''' </summary>
    Private _sendCount As Integer
    ''' <summary>
    ''' Incremented for every complete line taken from the receive buffer, status reports included.
    ''' </summary>
    Private _receiveCount As Integer
    Private _lostCount As Integer
    ''' <summary>
    ''' Image and Bitmap wrap unmanaged GDI+ memory that is freed only by Dispose or finalization.
    ''' Large images that are replaced again and again keep that memory until they are disposed. A
    ''' Bitmap built from a stream needs the stream to stay open for as long as the bitmap is used.
    ''' </summary>
    Private _originalImage As Image
    Private _previewImage As Image
    ''' <summary>
    ''' The grey image shown in PictureBox2. The form owns it: ShowGrey disposes the previous one
    ''' after replacing it. Make G-code and Save picture read it, and MakeGButton_Click hands the
    ''' worker a copy rather than this instance.
    ''' </summary>
    Private _resultImage As Image
    Private _sourceBitmap As Bitmap
    Private _outputBitmap As Bitmap
    Private _pixelCount As Integer
    ''' <summary>
    ''' A Graphics object draws onto the surface it was created from, and it is no longer valid once
    ''' that bitmap or control is disposed. It is not thread-safe, and it holds a device context
    ''' until it is disposed.
    ''' </summary>
    Private _graphics As Graphics
    Private _lineXs As Single()
    Private _lineYs As Single()
    Private _lineZs As Single()
    Private _lineLength As Single
    ''' <summary>
    ''' A Pen holds a GDI+ handle that is released only on Dispose.
    ''' </summary>
    Private _pen As Pen
    Private _scaleX As Single
    Private _scaleY As Single
    Private _offsetX As Single
    Private _offsetY As Single
    Private _cellWidth As Single
    Private _cellHeight As Single
    Private _zoomFactor As Single
    Private _minX As Single
    Private _minY As Single
    Private _maxX As Single
    Private _maxY As Single
    Private _margin As Single
    Private _pathXs As Single()
    Private _pathYs As Single()
    Private _pathZs As Single()
    Private _arcRadius As Single
    Private _configPath As String
    Private _dataFolder As String
    Private _machineModel As String
    ''' <summary>
    ''' An unset Date holds Date.MinValue. An elapsed-time check against this field before the first
    ''' send therefore sees a gap of many centuries.
    ''' </summary>
    Private _lastSendTime As Date
    Private _programName As String
    Private _presetNames As String()
    Private _isAdjusting As Boolean
    ''' <summary>
    ''' True from a successful Start until StopPrinting. While it is set, CommandDone moves the
    ''' progress bar and the selected row, and ends the job through StopPrinting instead of just
    ''' clearing the queue.
    ''' </summary>
    Private _isPrinting As Boolean
    Private _isSoftLimitOn As Boolean
    Private _isSpindleOn As Boolean
    Private _replyText As String
    Private _replyLines As String()
    Private _userName As String
    Private _userNames As String()
    ''' <summary>
    ''' Holds the text returned in the Load handler and shown in PcidTextBox.
    ''' </summary>
    Private _pcid As String
    ''' <summary>
    ''' The program shown in ListView1. LoadCode sets it from a file or from generated code, and
    ''' Start, Save and Size check read it. It stays Nothing until the first load.
    ''' </summary>
    Private _codeLines As String()
    Private _isRegistered As Boolean
    Private _isDebugMode As Boolean
    Private _lineCount As Integer
    Private _isHomed As Boolean
    Private _homeCommand As String
    Private _jogCommand As String
    Private _adjustCommand As String
    Private _statusCommand As String
    Private _alarmCommand As String
    Private _xStepCount As Integer
    Private _yStepCount As Integer
    Private _zStepCount As Integer
    Private _feedCount As Integer
    Private _arcTolerance As Single
    ''' <summary>
    ''' Index into PortNameComboBox.Items of the port being tried. It starts at -1 so the first
    ''' increment in TryNextPort gives 0. When every port fails, it ends equal to the item count.
    ''' </summary>
    Private _autoConnectTries As Integer
    Private _recentFiles As String()
    Private _lastFile As String
    Private _gcodeLines As String()
    Private _gcodeIndex As Integer
    Private _isFeedFixed As Boolean
    Private _isHdSending As Boolean
    Private _isSafeReceive As Boolean
    Private _isCycleStart As Boolean
    Private _xCounts As Integer()
    Private _yCounts As Integer()
    Private _lastMouseDown As Point
    Private _lastMouseUp As Point
    Private _startX As Single
    Private _startY As Single
    Private _gridXs As Integer()
    Private _gridYs As Integer()
    Private _gridCount As Integer
    Private _sizeCheckCommand As String
    Private _isAutoCentering As Boolean
    Private _isLimitChecking As Boolean
    Private _isPwmOn As Boolean
    Private _pwmValue As Integer
    Private _spindleSpeed As Integer
    Private _pwmValues As Integer()
    Private _lastSentLine As String
    Private _sendCounts As Integer()
    Private _sentLines As String()
    Private _pendingLines As Integer
    Private _ackCount As Integer
    Private _isAckWaiting As Boolean
    ''' <summary>
    ''' Reset to 0 at each Start. CommandDone adds one for every reply other than exactly "ok", and
    ''' StopPrinting reports the total.
    ''' </summary>
    Private _errorCount As Integer
    Private _errorCodes As Integer()
    Private _lastErrorCode As Integer
    Private _isKeepRunning As Boolean
    Private _isAutoStopped As Boolean
#End Region

    ''' <summary>
    ''' The Win32 call returns the previous execution state, or zero when it fails. Flags passed
    ''' together with ES_CONTINUOUS stay in force for the calling thread until a later call changes
    ''' them. That means a call that keeps the computer awake during a job needs a matching call
    ''' that clears the flags afterwards. The Integer parameter only matches the unsigned 32-bit
    ''' flag word in size, so a flag with the top bit set has to be passed as a negative Integer.
    ''' </summary>
    Private Declare Function SetThreadExecutionState Lib "Kernel32" (ByVal esFlags As Integer) As Integer

    ''' <summary>
    ''' StartButton_Click combines ES_CONTINUOUS with ES_SYSTEM_REQUIRED, keeping the system awake
    ''' while a job runs. StopPrinting passes ES_CONTINUOUS alone, which clears the earlier request.
    ''' The hex literal is Integer -2147483648, the negative form the declaration's comment
    ''' requires.
    ''' </summary>
    Private Const ES_CONTINUOUS As Integer = &H80000000
    Private Const ES_SYSTEM_REQUIRED As Integer = &H1
    ''' <summary>
    ''' Last work-coordinate offset seen in a status report, one value per axis. It starts at zero
    ''' and is kept between reports, because a report without a WCO field still needs an offset to
    ''' compute work positions.
    ''' </summary>
    Private _workOffset As Single() = {0, 0, 0}

    ''' <summary>
    ''' Fills the baud list and picks 115200 as the starting rate. It then lists the ports by
    ''' calling the Scan handler directly. ShowGrey is called only to write the initial colour
    ''' labels; it returns early because no picture is loaded yet.
    ''' </summary>
    Private Sub CncControllerForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.BaudrateComboBox.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.BaudrateComboBox.Text = "115200"
        ' Calling the handler with ScanButton as sender means start-up and the Scan button fill
        ' the port list the same way.
        ScanButton_Click(Me.ScanButton, EventArgs.Empty)
        ShowGrey()
        ' The argument 0 is passed as written, and the returned text is kept in _pcid and shown
        ' read-only on the settings tab.
        _pcid = Cls_PhysicalDrive.GetSerialNumber(0)
        Me.PcidTextBox.Text = _pcid
    End Sub

    ''' <summary>
    ''' Formats numbers for lines sent to the controller: invariant culture, so the separator is
    ''' always a dot, at most three decimals, and no trailing zeros. For example, 2 becomes "2",
    ''' 12.5 stays "12.5" and 1.23456 becomes "1.235".
    ''' </summary>
    Private Shared Function CodeNumber(ByVal value As Single) As String
        Return value.ToString("0.###", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Parses with invariant culture and NumberStyles.Float, which allows surrounding spaces, a
    ''' sign, a decimal point and an exponent, but no thousands separator. So "1,5" fails. On
    ''' failure TryParse sets value to 0 and the function returns False, so callers must check the
    ''' result rather than the number.
    ''' </summary>
    Private Shared Function ReadNumber(ByVal box As System.Windows.Forms.TextBox, ByRef value As Single) As Boolean
        Return Single.TryParse(box.Text, NumberStyles.Float, CultureInfo.InvariantCulture, value)
    End Function

    ''' <summary>
    ''' Every user-facing message goes through here, so ConnectionStatusLabel only ever shows the
    ''' most recent one.
    ''' </summary>
    Private Sub Say(ByVal message As String)
        Me.ConnectionStatusLabel.Text = message
    End Sub

#Region " Connection and console "
    ''' <summary>
    ''' Re-lists the ports each time. The order of this list also defines the order in which
    ''' auto-connect tries the ports.
    ''' </summary>
    Private Sub ScanButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ScanButton.Click
        Dim ports As String() = SerialPort.GetPortNames()
        ' Array.Sort compares the names as culture-aware text, not as numbers, so "COM10" sorts
        ' before "COM2".
        Array.Sort(ports)
        Me.PortNameComboBox.Items.Clear()
        Me.PortNameComboBox.Items.AddRange(ports)
        ' With no ports, nothing is selected and the message reads "0 ports found".
        If ports.Length > 0 Then Me.PortNameComboBox.SelectedIndex = 0
        Say(ports.Length & " ports found")
    End Sub

    ''' <summary>
    ''' Builds a new port each time, so a failed attempt leaves no half-configured object behind.
    ''' Port-name and baud-rate problems all surface inside the Try and are reported through Say.
    ''' The function then returns False with _isConnected unchanged.
    ''' </summary>
    Private Function OpenPort(ByVal portName As String) As Boolean
        Try
            ' Val reads the leading number of the combo text. Non-numeric text gives 0, and the
            ' BaudRate setter rejects it inside the Try.
            _serialPort = New SerialPort(portName) With {.BaudRate = CInt(Val(Me.BaudrateComboBox.Text))}
            _serialPort.Open()
        Catch ex As Exception
            _serialPort = Nothing
            Say(ex.Message)
            Return False
        End Try
        ' Everything that depends on an open port is set up only after Open succeeded. This
        ' includes a fresh receive buffer, so leftovers from an earlier connection never mix with
        ' the new one.
        _isConnected = True
        _receiveBuffer = New StringBuilder()
        Me.SafeReceiveTimer.Start()
        Me.GetSatTimer.Start()
        Me.OpenCloseButton.Text = "Close"
        Say("Connected to " & portName)
        Return True
    End Function

    ''' <summary>
    ''' The timers stop first, so no later tick reads from a closed port or a cleared _serialPort.
    ''' Dropping the queue means replies still in flight are ignored. A running program is stopped
    ''' so the Start button and the system's awake state are restored. It expects an open port in
    ''' _serialPort.
    ''' </summary>
    Private Sub ClosePort()
        Me.SafeReceiveTimer.Stop()
        Me.GetSatTimer.Stop()
        _serialPort.Close()
        _serialPort = Nothing
        _isConnected = False
        _commandQueue = Nothing
        If _isPrinting Then StopPrinting("Stopped")
        Me.OpenCloseButton.Text = "Open"
        Say("Closed")
    End Sub

    ''' <summary>
    ''' OpenPort reports its own failure through Say, so its result is not needed here.
    ''' </summary>
    Private Sub OpenCloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenCloseButton.Click
        If _isConnected Then
            ClosePort()
        Else
            OpenPort(Me.PortNameComboBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Any open connection is closed first so each candidate port starts from a clean state. The
    ''' try index starts one below the first item because TryNextPort increments before it uses it.
    ''' </summary>
    Private Sub AutoConnectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AutoConnectButton.Click
        If _isConnected Then ClosePort()
        _isAutoConnecting = True
        _autoConnectTries = -1
        TryNextPort()
    End Sub

    ''' <summary>
    ''' Advances through the port list until one port opens, then writes a single character and
    ''' waits for a reply. Ports that fail to open are skipped at once, with no wait. The index
    ''' check comes before OpenPort, so Items is never read past its end. With three ports that all
    ''' fail, the indices 0, 1 and 2 are tried, then 3 is at least 3 and the message says "on 3
    ''' ports".
    ''' </summary>
    Private Sub TryNextPort()
        Do
            _autoConnectTries += 1
            If _autoConnectTries >= Me.PortNameComboBox.Items.Count Then
                _isAutoConnecting = False
                Say("No controller answered on " & _autoConnectTries & " ports")
                Return
            End If
        Loop Until OpenPort(Me.PortNameComboBox.Items(_autoConnectTries).ToString())
        ' The character written is the same one ResetButton keeps in its Tag. An answer to it that
        ' contains "Grbl" is what HandleLine accepts as the controller.
        _serialPort.Write(ChrW(24))
        ' Timer.Interval rejects values below 1, so an empty or zero delay box is raised to 1 ms.
        ' For example, "" reads as Val 0 and becomes 1.
        Me.AutoConnTimeOutTimer.Interval = Math.Max(1, CInt(Val(Me.AutoConnDelay1TextBox.Text)))
        Me.AutoConnTimeOutTimer.Start()
    End Sub

    ''' <summary>
    ''' Runs only when no matching reply arrived within the delay. The timer stops before anything
    ''' else so it cannot tick again while the next port is set up. TryNextPort then restarts it
    ''' with the delay read again.
    ''' </summary>
    Private Sub AutoConnTimeOutTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles AutoConnTimeOutTimer.Tick
        Me.AutoConnTimeOutTimer.Stop()
        ClosePort()
        TryNextPort()
    End Sub

    ''' <summary>
    ''' Adds only a line feed to the text and counts the send. Every queued line goes out through
    ''' here, while the status query and the realtime buttons write to the port directly.
    ''' </summary>
    Private Sub WriteLine(ByVal line As String)
        _serialPort.Write(line & vbLf)
        _sendCount += 1
    End Sub

    ''' <summary>
    ''' Sends the lines one at a time: each next one goes when the board answers the one before.
    ''' </summary>
    Private Function SendQueue(ByVal lines As String()) As Boolean
        ' The queue refuses to start while another job is pending, because replies are matched to
        ' lines only by order. The caller must pass at least one line, since the first one is
        ' written at once. Every caller in this form passes a non-empty array.
        If Not _isConnected Then
            Say("Not connected")
            Return False
        End If
        If _commandQueue IsNot Nothing Then
            Say("Busy: waiting for the controller")
            Return False
        End If
        _commandQueue = lines
        _queueIndex = 0
        WriteLine(lines(0))
        Return True
    End Function

    ''' <summary>
    ''' Called for each ok or error line. It advances the queue by one and writes the next line only
    ''' after the reply to the previous one, so the controller never has more than one queued line
    ''' outstanding. A reply that arrives when no queue is set, for example after a reset or a
    ''' time-out, changes nothing.
    ''' </summary>
    Private Sub CommandDone(ByVal reply As String)
        If _commandQueue Is Nothing Then Return
        ' Any completion line other than exactly "ok" counts as an error, and the queue still
        ' moves on to the next line.
        If reply <> "ok" Then _errorCount += 1
        _queueIndex += 1
        If _isPrinting Then
            Me.ProgressBar1.Value = _queueIndex
            Dim row As ListViewItem = Me.ListView1.Items(_codeLines.Length - _commandQueue.Length + _queueIndex - 1)
            row.Selected = True
            row.EnsureVisible()
        End If
        ' When the last reply arrives, a program run ends through StopPrinting. Any other job just
        ' clears the queue, so the next SendQueue is accepted.
        If _queueIndex < _commandQueue.Length Then
            WriteLine(_commandQueue(_queueIndex))
        ElseIf _isPrinting Then
            StopPrinting("Done")
        Else
            _commandQueue = Nothing
        End If
    End Sub

    ''' <summary>
    ''' An empty command is ignored. The text goes into the history only when the queue accepted it,
    ''' so refused sends are not remembered.
    ''' </summary>
    Private Sub SendButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendButton.Click
        If Me.SendComboBox.Text = "" Then Return
        If SendQueue({Me.SendComboBox.Text}) Then Me.SendComboBox.Items.Insert(0, Me.SendComboBox.Text)
    End Sub

    ''' <summary>
    ''' Clears only the visible log. The receive buffer, the counters and the queue are left as they
    ''' are.
    ''' </summary>
    Private Sub CleanButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CleanButton.Click
        Me.ReceiveTextBox.Clear()
    End Sub

    ''' <summary>
    ''' Reads whatever text has arrived since the last tick and appends it to the buffer. It then
    ''' takes out every complete line ending in CR LF and handles them one by one. A partial line
    ''' stays in the buffer until its ending arrives. For example, "ok\r\n&lt;Idle|MP" is handled as
    ''' "ok", and "&lt;Idle|MP" is kept.
    ''' </summary>
    Private Sub SafeReceiveTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SafeReceiveTimer.Tick
        ' ReadExisting returns the bytes decoded with the port's Encoding, which is ASCII unless
        ' it was changed.
        If _serialPort.BytesToRead > 0 Then _receiveBuffer.Append(_serialPort.ReadExisting())
        Do While _isConnected
            Dim text As String = _receiveBuffer.ToString()
            Dim lineEnd As Integer = text.IndexOf(vbCrLf)
            If lineEnd < 0 Then Exit Do
            ' Removes the line together with its two-character CR LF ending, so the next IndexOf
            ' starts at the following line. A line ending in a bare line feed is never split off
            ' here.
            _receiveBuffer.Remove(0, lineEnd + 2)
            HandleLine(text.Substring(0, lineEnd))
        Loop
    End Sub

    ''' <summary>
    ''' Every complete line passes through here. Status reports are parsed and not logged. All other
    ''' lines are logged and then checked, in order, for the auto-connect match, a settings value
    ''' and a command completion.
    ''' </summary>
    Private Sub HandleLine(ByVal line As String)
        _receiveCount += 1
        If line.StartsWith("<") Then
            ' Strips the angle brackets at both ends and splits on "|". For example,
            ' "<Idle|MPos:1,2,3>" becomes {"Idle", "MPos:1,2,3"}.
            ShowStatus(line.Trim("<"c, ">"c).Split("|"c))
            Return
        End If
        Me.ReceiveTextBox.AppendText(line & vbCrLf)
        If _isAutoConnecting AndAlso line.Contains("Grbl") Then
            Me.AutoConnTimeOutTimer.Stop()
            _isAutoConnecting = False
            ' The matching port's index is _autoConnectTries, because TryNextPort opened Items at
            ' that same index.
            Me.PortNameComboBox.SelectedIndex = _autoConnectTries
            Say("Controller found on " & _serialPort.PortName)
        End If
        ' Settings arrive as "$n=value" lines. Dropping the "$" and splitting on "=" turns
        ' "$110=500.000" into {"110", "500.000"} for ShowSetting.
        If _isLoadingConfig AndAlso line.StartsWith("$") Then ShowSetting(line.Substring(1).Split("="c))
        ' The same ok or error line that ends a settings read also completes the "$$" entry in the
        ' queue, so both checks run for one line.
        If line = "ok" OrElse line.StartsWith("error:") Then
            If _isLoadingConfig Then
                Me.ConfigTimeOutTimer.Stop()
                _isLoadingConfig = False
                Say("Settings read: " & line)
            End If
            CommandDone(line)
        End If
    End Sub

    ''' <summary>
    ''' Writes the query character straight to the port, with no line end. It skips the queue, so it
    ''' is neither counted nor waits for an ok, and it runs while a program is being sent.
    ''' </summary>
    Private Sub GetSatTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles GetSatTimer.Tick
        _serialPort.Write("?")
    End Sub

    ''' <summary>
    ''' Reads the state name and the MPos, WCO and FS fields from a split status report, ignoring
    ''' any other field. A number that fails to parse throws FormatException out of the receive
    ''' tick.
    ''' </summary>
    Private Sub ShowStatus(ByVal fields As String())
        Me.CncStatusLabel.Text = fields(0)
        Dim machine As Single() = Nothing
        For Each field As String In fields
            Dim name As String = field.Split(":"c)(0)
            If name <> "MPos" AndAlso name <> "WCO" AndAlso name <> "FS" Then Continue For
            ' The values after the colon are split on commas and parsed with invariant culture.
            ' For example, "MPos:10.000,5.000,-1.000" gives {10, 5, -1}.
            Dim values As Single() = Array.ConvertAll(field.Substring(name.Length + 1).Split(","c), Function(v) Single.Parse(v, CultureInfo.InvariantCulture))
            Select Case name
                Case "MPos" : machine = values
                Case "WCO" : _workOffset = values
                ' FS needs at least two values: the first is shown as feed and the second as
                ' spindle.
                Case "FS" : Me.ActualSpeedLabel.Text = "Feed " & CodeNumber(values(0)) & "  Spindle " & CodeNumber(values(1))
            End Select
        Next
        ' Without MPos the position boxes keep their last values, though the state and speed
        ' labels were already updated.
        If machine Is Nothing Then Return
        Dim boxes As System.Windows.Forms.TextBox() = {Me.MpxTextBox, Me.MpyTextBox, Me.MpzTextBox, Me.WpxTextBox, Me.WpyTextBox, Me.WpzTextBox}
        For axis As Integer = 0 To 2
            boxes(axis).Text = CodeNumber(machine(axis))
            ' Work position is machine position minus the stored offset. For example, MPos X 10
            ' with WCO X 2 shows 10 in the machine box and 8 in the work box.
            boxes(axis + 3).Text = CodeNumber(machine(axis) - _workOffset(axis))
        Next
    End Sub
#End Region

#Region " Machine commands "
    ''' <summary>
    ''' One handler serves all six jog buttons. The sender picks the axis and the sign, and the move
    ''' goes out as a relative rapid followed by a return to absolute mode. With step "2.5" and the
    ''' X- button, it sends "G91 G0 X-2.5" and then "G90".
    ''' </summary>
    Private Sub Jog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GoUpButton.Click, GoDownButton.Click, GoLeftButton.Click, GoRightButton.Click, GoZUpButton.Click, GoZDownButton.Click
        Dim stepSize As Single
        If Not ReadNumber(Me.JogStepTextBox, stepSize) Then
            Say("The jog step is not a number")
            Return
        End If
        ' The minus buttons negate the step, so a negative step in the text box turns every
        ' direction around.
        If sender Is Me.GoDownButton OrElse sender Is Me.GoLeftButton OrElse sender Is Me.GoZDownButton Then stepSize = -stepSize
        Dim axis As String = "X"
        If sender Is Me.GoUpButton OrElse sender Is Me.GoDownButton Then axis = "Y"
        If sender Is Me.GoZUpButton OrElse sender Is Me.GoZDownButton Then axis = "Z"
        ' Queued as two lines, so G90 is written only after the controller acknowledged the move.
        ' The next absolute command therefore never runs in relative mode.
        SendQueue({"G91 G0 " & axis & CodeNumber(stepSize), "G90"})
    End Sub

    ''' <summary>
    ''' The command is whatever text the clicked button holds in Tag. New buttons of this kind only
    ''' need a Tag and an entry in this Handles list.
    ''' </summary>
    Private Sub MachineCommand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearXButton.Click, ClearYButton.Click, ClearZButton.Click, GoMHomeButton.Click, GoWHomeButton.Click, CleanAlarmButton.Click
        SendQueue({CStr(CType(sender, System.Windows.Forms.Button).Tag)})
    End Sub

    ''' <summary>
    ''' These buttons write their Tag straight to the port with no line end and without the queue,
    ''' so they take effect even while a job waits for replies.
    ''' </summary>
    Private Sub Realtime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click, PushButton.Click, CyStartButton.Click
        If Not _isConnected Then
            Say("Not connected")
            Return
        End If
        ' Reset drops the queue and stops a running program before writing, so replies to lines
        ' sent before the reset are not matched to the queue. Hold and resume leave the queue in
        ' place, so the program continues after resume.
        If sender Is Me.ResetButton Then
            _commandQueue = Nothing
            If _isPrinting Then StopPrinting("Reset")
        End If
        _serialPort.Write(CStr(CType(sender, System.Windows.Forms.Button).Tag))
    End Sub

    Private Sub LowSpindleCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LowSpindleCheckBox.CheckedChanged
        ' Sends "M3 S" with the track bar value when the box is ticked, and "M5" when it is
        ' cleared. A value of 100 gives "M3 S100". If the queue refuses the send, the check box
        ' still shows the new state.
        SendQueue({If(Me.LowSpindleCheckBox.Checked, "M3 S" & Me.SpindlePwmTrackBar.Value, "M5")})
    End Sub
#End Region

#Region " G-code list "
    ''' <summary>
    ''' Stores the array as the current program and rebuilds the list so that row i shows line i
    ''' numbered from 1, which is the mapping CommandDone relies on. BeginUpdate and EndUpdate keep
    ''' the list from repainting after every added row.
    ''' </summary>
    Private Sub LoadCode(ByVal lines As String())
        _codeLines = lines
        Me.ListView1.BeginUpdate()
        Me.ListView1.Items.Clear()
        For i As Integer = 0 To lines.Length - 1
            Me.ListView1.Items.Add(New ListViewItem(New String() {(i + 1).ToString(), lines(i)}))
        Next
        Me.ListView1.EndUpdate()
    End Sub

    Private Sub OpenFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenFileButton.Click
        If Me.OpenCodeDialog.ShowDialog() <> DialogResult.OK Then Return
        ' ReadAllLines keeps empty lines as empty entries, so they are queued and sent like any
        ' other line.
        LoadCode(File.ReadAllLines(Me.OpenCodeDialog.FileName))
        Say(_codeLines.Length & " lines read")
    End Sub

    ''' <summary>
    ''' Writes the current program, whether it came from a file or from Make G-code, with one entry
    ''' per line.
    ''' </summary>
    Private Sub SaveCodeButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveCodeButton.Click
        If _codeLines Is Nothing Then
            Say("The code list is empty")
        ElseIf Me.SaveCodeDialog.ShowDialog() = DialogResult.OK Then
            File.WriteAllLines(Me.SaveCodeDialog.FileName, _codeLines)
            Say("Saved " & Me.SaveCodeDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' The same button stops a running program. Otherwise it validates the program and the start
    ''' line, sends the lines from that point as one queue, and marks the run as printing.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartButton.Click
        If _isPrinting Then
            StopPrinting("Stopped")
            Return
        End If
        If _codeLines Is Nothing OrElse _codeLines.Length = 0 Then
            Say("The code list is empty")
            Return
        End If
        ' Turns the one-based line number into an index. "abc" reads as 0, gives -1 and is
        ' rejected. With 100 lines, 101 gives 100 and is rejected too.
        Dim first As Integer = CInt(Val(Me.StartLineTextBox.Text)) - 1
        If first < 0 OrElse first >= _codeLines.Length Then
            Say("The start line must be 1 to " & _codeLines.Length)
            Return
        End If
        _errorCount = 0
        ' SendQueue writes the first line before _isPrinting and the progress bar are set. Replies
        ' are handled only in a later timer tick on this same thread, so both are ready before the
        ' first ok is processed.
        If Not SendQueue(_codeLines.Skip(first).ToArray()) Then Return
        _isPrinting = True
        ' The maximum is the number of lines actually queued, which matches the acknowledged count
        ' that CommandDone writes into Value.
        Me.ProgressBar1.Maximum = _commandQueue.Length
        Me.ProgressBar1.Value = 0
        Me.StartButton.Text = "Stop"
        SetThreadExecutionState(ES_CONTINUOUS Or ES_SYSTEM_REQUIRED)
    End Sub

    ''' <summary>
    ''' Ends a run for every reason: the last reply, Stop, Reset or closing the port. Clearing the
    ''' queue makes any later replies no-ops. Passing ES_CONTINUOUS alone removes the stay-awake
    ''' request made at Start. The message reads, for example, "Done, 0 errors".
    ''' </summary>
    Private Sub StopPrinting(ByVal message As String)
        _isPrinting = False
        _commandQueue = Nothing
        Me.StartButton.Text = "Start"
        SetThreadExecutionState(ES_CONTINUOUS)
        Say(message & ", " & _errorCount & " errors")
    End Sub

    ''' <summary>
    ''' Collects every X and Y value in the program and then traces the bounding rectangle with
    ''' rapid moves in absolute mode. The path starts and ends at the lower-left corner.
    ''' </summary>
    Private Sub SizeCheckButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SizeCheckButton.Click
        Dim xs As New List(Of Single), ys As New List(Of Single)
        ' A program that was never loaded is treated as an empty list, which leads to the "no X
        ' and Y moves" message.
        For Each line As String In If(_codeLines, New String() {})
            ' Matches an X or Y word, upper-cased first, followed by an optional minus and a
            ' number with an optional decimal part. "G1 x12.5 Y-3" yields X 12.5 and Y -3, and
            ' "X.5" yields 0.5.
            For Each word As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(line.ToUpperInvariant(), "([XY])\s*(-?[0-9]*\.?[0-9]+)")
                Dim value As Single = Single.Parse(word.Groups(2).Value, CultureInfo.InvariantCulture)
                If word.Groups(1).Value = "X" Then xs.Add(value) Else ys.Add(value)
            Next
        Next
        If xs.Count = 0 OrElse ys.Count = 0 Then
            Say("The code list has no X and Y moves")
            Return
        End If
        Dim left As String = "G0 X" & CodeNumber(xs.Min()), right As String = "G0 X" & CodeNumber(xs.Max())
        Dim bottom As String = " Y" & CodeNumber(ys.Min()), top As String = " Y" & CodeNumber(ys.Max())
        ' With X from 0 to 50 and Y from -3 to 20 the queue is: G90, "G0 X0 Y-3", "G0 X0 Y20", "G0
        ' X50 Y20", "G0 X50 Y-3", and "G0 X0 Y-3".
        SendQueue({"G90", left & bottom, left & top, right & top, right & bottom, left & bottom})
    End Sub
#End Region

#Region " Controller settings "
    ''' <summary>
    ''' Single table of the numbered settings kept in text boxes, used both when reading and when
    ''' writing. A new pair therefore appears in both directions. $3 and $20 are handled separately
    ''' because they map to radio buttons and a check box. A new dictionary is built on each call.
    ''' </summary>
    Private Function SettingBoxes() As Dictionary(Of Integer, System.Windows.Forms.TextBox)
        Return New Dictionary(Of Integer, System.Windows.Forms.TextBox) From {
            {1, Me.StepIdleDelayTextBox}, {11, Me.JunctionDeviationTextBox}, {12, Me.ArcToleranceTextBox},
            {30, Me.MaxSTextBox}, {31, Me.LowSTextBox}, {100, Me.StepCXTextBox}, {101, Me.StepCYTextBox},
            {102, Me.StepCZTextBox}, {110, Me.MaxSpeedXTextBox}, {111, Me.MaxSpeedYTextBox}, {112, Me.MaxSpeedZTextBox},
            {120, Me.AccelXTextBox}, {121, Me.AccelYTextBox}, {122, Me.AccelZTextBox}}
    End Function

    ''' <summary>
    ''' The flag and the time-out are set only after the queue accepted "$$". Replies are processed
    ''' on a later tick, so no settings line can arrive before the flag is on.
    ''' </summary>
    Private Sub LoadConfigButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LoadConfigButton.Click
        If Not SendQueue({"$$"}) Then Return
        _isLoadingConfig = True
        Me.ConfigTimeOutTimer.Start()
    End Sub

    ''' <summary>
    ''' Gives up the settings read after the time-out. Values already received stay in their boxes,
    ''' and the queue is cleared so the next command is accepted.
    ''' </summary>
    Private Sub ConfigTimeOutTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ConfigTimeOutTimer.Tick
        Me.ConfigTimeOutTimer.Stop()
        _isLoadingConfig = False
        _commandQueue = Nothing
        Say("The controller did not answer $$")
    End Sub

    ''' <summary>
    ''' Ignores anything that is not exactly "number=value". A number with a text box gets the raw
    ''' value text, and $20 and $3 are decoded into the check box and radio buttons.
    ''' </summary>
    Private Sub ShowSetting(ByVal parts As String())
        Dim key As Integer
        If parts.Length <> 2 OrElse Not Integer.TryParse(parts(0), key) Then Return
        Dim boxes As Dictionary(Of Integer, System.Windows.Forms.TextBox) = SettingBoxes()
        If boxes.ContainsKey(key) Then boxes(key).Text = parts(1)
        If key = 20 Then Me.SoftLimitCheckBox.Checked = Val(parts(1)) <> 0
        If key <> 3 Then Return
        Dim inverted As System.Windows.Forms.RadioButton() = {Me.RadioXB, Me.RadioYB, Me.RadioZB}
        Dim normal As System.Windows.Forms.RadioButton() = {Me.RadioXA, Me.RadioYA, Me.RadioZA}
        For axis As Integer = 0 To 2
            ' Bit n of the $3 value sets the direction of axis n. For "$3=5", binary 101, X and Z
            ' become inverted and Y stays normal. Checking one radio button clears the other one
            ' in its group box.
            If (CInt(Val(parts(1))) >> axis And 1) = 1 Then inverted(axis).Checked = True Else normal(axis).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' All boxes are validated before anything is sent, and the first bad one aborts with nothing
    ''' written. Values go through CodeNumber, so 0.0104 is written as "0.01". With every box
    ''' filled, 16 lines are queued: 14 settings, then $3 and $20.
    ''' </summary>
    Private Sub SaveConfigButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveConfigButton.Click
        Dim lines As New List(Of String)
        For Each setting As KeyValuePair(Of Integer, System.Windows.Forms.TextBox) In SettingBoxes()
            Dim value As Single
            If Not ReadNumber(setting.Value, value) Then
                Say("Setting $" & setting.Key & " is not a number")
                Return
            End If
            lines.Add("$" & setting.Key & "=" & CodeNumber(value))
        Next
        ' Builds the direction bits the same way ShowSetting reads them. X and Z inverted give 1
        ' Or 4 = 5.
        Dim mask As Integer = If(Me.RadioXB.Checked, 1, 0) Or If(Me.RadioYB.Checked, 2, 0) Or If(Me.RadioZB.Checked, 4, 0)
        lines.Add("$3=" & mask)
        lines.Add("$20=" & If(Me.SoftLimitCheckBox.Checked, 1, 0))
        If SendQueue(lines.ToArray()) Then Say("Writing " & lines.Count & " settings")
    End Sub
#End Region

#Region " Picture to G-code "
    ''' <summary>
    ''' Takes ownership of the picture. The new image is shown before the old one is disposed, so
    ''' the picture box never holds a disposed image. The grey result is then rebuilt from it.
    ''' </summary>
    Private Sub ShowPicture(ByVal picture As Image)
        Dim old As Image = _originalImage
        _originalImage = picture
        Me.PictureBox1.Image = picture
        If old IsNot Nothing Then old.Dispose()
        ShowGrey()
    End Sub

    ''' <summary>
    ''' Runs for each colour slider change and after every new picture. The labels are always
    ''' refreshed, but without a picture no grey image is built.
    ''' </summary>
    Private Sub ShowGrey() Handles TrackBarR.ValueChanged, TrackBarG.ValueChanged, TrackBarB.ValueChanged
        Me.RedLabel.Text = "Red " & Me.TrackBarR.Value
        Me.GreenLabel.Text = "Green " & Me.TrackBarG.Value
        Me.BlueLabel.Text = "Blue " & Me.TrackBarB.Value
        If _originalImage Is Nothing Then Return
        ' The weights are divided by their sum, so they always add up to 1 and the grey value
        ' never exceeds the brightest channel. The defaults 30, 59 and 11 give 0.30, 0.59 and
        ' 0.11. If all three are 0, the sum is raised to 1 and every weight is 0, so the picture
        ' turns black.
        Dim total As Single = Math.Max(1, Me.TrackBarR.Value + Me.TrackBarG.Value + Me.TrackBarB.Value)
        Dim r As Single = Me.TrackBarR.Value / total, g As Single = Me.TrackBarG.Value / total, b As Single = Me.TrackBarB.Value / total
        ' Rows of the colour matrix are the input channels. Each colour row puts its weight into
        ' all three output columns, so red, green and blue out are all equal to the weighted sum,
        ' and alpha passes through. A pixel of (200, 100, 50) with the default weights gives 60 +
        ' 59 + 5.5 = 124.5 in each channel.
        Dim weights As New Imaging.ColorMatrix(New Single()() {New Single() {r, r, r, 0, 0}, New Single() {g, g, g, 0, 0},
            New Single() {b, b, b, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}})
        Dim grey As New Bitmap(_originalImage.Width, _originalImage.Height)
        Using graphics As Graphics = Graphics.FromImage(grey), attributes As New Imaging.ImageAttributes()
            attributes.SetColorMatrix(weights)
            graphics.DrawImage(_originalImage, New Rectangle(0, 0, grey.Width, grey.Height), 0, 0, grey.Width, grey.Height, GraphicsUnit.Pixel, attributes)
        End Using
        ' The previous grey image is disposed only after the picture box shows the new one.
        Dim old As Image = _resultImage
        _resultImage = grey
        Me.PictureBox2.Image = grey
        If old IsNot Nothing Then old.Dispose()
    End Sub

    Private Sub OpenPicButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenPicButton.Click
        If Me.OpenImageDialog.ShowDialog() <> DialogResult.OK Then Return
        ' The decoded picture is copied into a new Bitmap before the Using blocks dispose the
        ' stream and the decoded image. The copy needs neither of them, and the file is left
        ' unlocked.
        Using stream As New FileStream(Me.OpenImageDialog.FileName, FileMode.Open, FileAccess.Read), picture As Image = Image.FromStream(stream)
            ShowPicture(New Bitmap(picture))
        End Using
    End Sub

    Private Sub SavePicButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SavePicButton.Click
        If _resultImage Is Nothing Then
            Say("Open a picture first")
        ElseIf Me.SaveImageDialog.ShowDialog() = DialogResult.OK Then
            ' Saves the grey result, not the original, always in PNG format.
            _resultImage.Save(Me.SaveImageDialog.FileName, Imaging.ImageFormat.Png)
        End If
    End Sub

    Private Sub PutTxtButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PutTxtButton.Click
        ' An empty text is rejected first because measuring it gives a zero size, which Bitmap
        ' would not accept.
        If Me.PutTxtTextBox.Text = "" Then
            Say("Type a text first")
            Return
        End If
        If Me.FontDialog1.ShowDialog() <> DialogResult.OK Then Return
        ' The bitmap gets exactly the measured size. The text is drawn black on white at the
        ' top-left, and ShowPicture then makes it both the original and the grey source.
        Dim size As Size = TextRenderer.MeasureText(Me.PutTxtTextBox.Text, Me.FontDialog1.Font)
        Dim picture As New Bitmap(size.Width, size.Height)
        Using graphics As Graphics = Graphics.FromImage(picture)
            graphics.Clear(Color.White)
            TextRenderer.DrawText(graphics, Me.PutTxtTextBox.Text, Me.FontDialog1.Font, New Point(0, 0), Color.Black)
        End Using
        ShowPicture(picture)
    End Sub

    Private Sub MakeGButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MakeGButton.Click
        If _resultImage Is Nothing Then
            Say("Open a picture first")
            Return
        End If
        ' The three boxes are read in a fixed order into numbers: width, height and feed. DoWork
        ' depends on that order, and the error message uses the matching caption label.
        Dim boxes As System.Windows.Forms.TextBox() = {Me.PrintWTextBox, Me.PrintHTextBox, Me.PrintSpeedTextBox}
        Dim captions As System.Windows.Forms.Label() = {Me.Label106, Me.Label107, Me.Label43}
        Dim numbers(2) As Single
        For i As Integer = 0 To 2
            If Not ReadNumber(boxes(i), numbers(i)) Then
                Say(captions(i).Text & " is not a number")
                Return
            End If
        Next
        ' Disables the button before the worker starts, because RunWorkerAsync throws while the
        ' worker is busy.
        Me.MakeGButton.Enabled = False
        ' Worker progress arrives as percentages, so the shared progress bar gets a maximum of 100
        ' here. Start sets it back to a line count.
        Me.ProgressBar1.Maximum = 100
        ' Passes a copy of the grey image, which the worker disposes when done, together with the
        ' sizes and the current slider value as power. The copy leaves _resultImage free to be
        ' replaced or disposed while the worker runs. The array order bitmap, numbers, power is
        ' what DoWork unpacks.
        Me.BackgroundWorker1.RunWorkerAsync(New Object() {New Bitmap(_resultImage), numbers, Me.SpindlePwmTrackBar.Value})
    End Sub

    ''' <summary>
    ''' Turns the grey picture into raster engraving lines, one row of pixels at a time. Each row
    ''' starts with a rapid move to X0 at that row's height, followed by a G1 move to the end of
    ''' each run of pixels with the same power. The header is G90, G21 and M4, and the program ends
    ''' with M5 and a rapid back to X0 Y0.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim arguments As Object() = CType(e.Argument, Object())
        Dim numbers As Single() = CType(arguments(1), Single())
        Dim power As Integer = CInt(arguments(2))
        Dim lines As New List(Of String) From {"G90", "G21", "M4"}
        Using picture As Bitmap = CType(arguments(0), Bitmap)
            ' Size of one pixel on the workpiece. A picture 400 pixels wide engraved at 50 mm
            ' gives 0.125 mm per pixel.
            Dim pixelWidth As Single = numbers(0) / picture.Width, pixelHeight As Single = numbers(1) / picture.Height
            For row As Integer = 0 To picture.Height - 1
                ' One extra slot beyond the last column holds a sentinel, so the final run of each
                ' row is always closed by a move.
                Dim levels(picture.Width) As Integer
                For column As Integer = 0 To picture.Width - 1
                    ' The level comes from the red channel, which equals the grey value. Black
                    ' gives full power, white gives 0, and the multiplication happens before the
                    ' integer division. With power 1000 and red 128, this is 1000 * 127 \ 255 =
                    ' 498.
                    levels(column) = power * (255 - picture.GetPixel(column, row).R) \ 255
                Next
                ' -1 is never a real level, so the last column always differs from the sentinel
                ' and emits its move.
                levels(picture.Width) = -1
                ' Row 0 is the top of the picture and gets the highest Y, so the engraving is not
                ' mirrored vertically. With a height of 100 pixels at 0.5 mm each, row 0 is at Y
                ' 49.5.
                lines.Add("G0 X0 Y" & CodeNumber((picture.Height - 1 - row) * pixelHeight))
                For column As Integer = 0 To picture.Width - 1
                    ' A move is emitted only where the next pixel's level changes, running to the
                    ' right edge of the current pixel at the current level. For 4 pixels of 10 mm
                    ' with levels 0, 0, 500, 500, this gives "G1 X20 S0" and then "G1 X40 S500".
                    If levels(column + 1) <> levels(column) Then lines.Add("G1 X" & CodeNumber((column + 1) * pixelWidth) & " S" & levels(column) & " F" & CodeNumber(numbers(2)))
                Next
                ' Integer percentage of rows done. The last row always reports exactly 100, and
                ' with 300 rows the first one reports 0.
                BackgroundWorker1.ReportProgress((row + 1) * 100 \ picture.Height)
            Next
        End Using
        lines.Add("M5")
        lines.Add("G0 X0 Y0")
        ' The generated lines are returned through Result, because this handler must not touch the
        ' code list or any control.
        e.Result = lines.ToArray()
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' Runs on the UI thread. The percentages stay within the 0 to 100 range set in
        ' MakeGButton_Click.
        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Always enables the button again. A failure in DoWork shows its message and leaves the
    ''' current program untouched. Success replaces the program and list with the generated lines,
    ''' ready for Start or Save.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.MakeGButton.Enabled = True
        If e.Error IsNot Nothing Then
            Say(e.Error.Message)
        Else
            LoadCode(CType(e.Result, String()))
            Say(_codeLines.Length & " lines made")
        End If
    End Sub
#End Region

End Class
