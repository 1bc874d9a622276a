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
    Friend WithEvents ClearZButton As System.Windows.Forms.Button
    Friend WithEvents ClearYButton As System.Windows.Forms.Button
    Friend WithEvents ClearXButton As System.Windows.Forms.Button
    Friend WithEvents CleanButton As System.Windows.Forms.Button
    Friend WithEvents ConnectionStatusLabel As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AutoConnectButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Only a DialogResult.OK from ShowDialog means a file was chosen. On Cancel, FileName keeps
    ''' whatever it held before.
    ''' </summary>
    Friend WithEvents OpenCodeDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileButton As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents PushButton As System.Windows.Forms.Button
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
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
    Friend WithEvents ActualSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents LowSpindleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CncStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ConfigTimeOutTimer As System.Windows.Forms.Timer
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ReceiveTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReceiveLostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents AdjustStartButton As System.Windows.Forms.Button
    Friend WithEvents TjTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AdjustDwButton As System.Windows.Forms.Button
    Friend WithEvents ReceiveTimeOutTimer As System.Windows.Forms.Timer
    Friend WithEvents AutoConnDelay1TextBox As System.Windows.Forms.TextBox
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
    Friend WithEvents MpzTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MpyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MpxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SaveConfigButton As System.Windows.Forms.Button
    Friend WithEvents LoadConfigButton As System.Windows.Forms.Button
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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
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
    Friend WithEvents TrackBarB As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarG As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarR As System.Windows.Forms.TrackBar
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents BlueLabel As System.Windows.Forms.Label
    Friend WithEvents GreenLabel As System.Windows.Forms.Label
    Friend WithEvents RedLabel As System.Windows.Forms.Label
    Friend WithEvents SavePicButton As System.Windows.Forms.Button
    Friend WithEvents SaveImageDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' ProgressBar.Value must lie between Minimum and Maximum, or ArgumentOutOfRangeException is
    ''' thrown. Progress from BackgroundWorker1 has to arrive through ReportProgress rather than by
    ''' setting Value from DoWork.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MakeGButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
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
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents PutTxtButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents StepIdleDelayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents ArcToleranceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents JunctionDeviationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents SpindlePwmTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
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
    Private _commandQueue As String()
    Private _queueIndex As Integer
    Private _statusText As String
    Private _currentSpeed As Single
    Private _retryCount As Integer
    Private _fileName As String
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
    Private _isAutoConnecting As Boolean
    Private _timeoutCount As Integer
    Private _isLoadingConfig As Boolean
    ''' <summary>
    ''' Visual Basic checks Integer arithmetic for overflow unless the project turns that off. A
    ''' counter that passes 2,147,483,647 therefore throws OverflowException instead of wrapping.
    ''' </summary>
    Private _sendCount As Integer
    Private _receiveCount As Integer
    Private _lostCount As Integer
    ''' <summary>
    ''' Image and Bitmap wrap unmanaged GDI+ memory that is freed only by Dispose or finalization.
    ''' Large images that are replaced again and again keep that memory until they are disposed. A
    ''' Bitmap built from a stream needs the stream to stay open for as long as the bitmap is used.
    ''' </summary>
    Private _originalImage As Image
    Private _previewImage As Image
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
    Private _isPrinting As Boolean
    Private _isSoftLimitOn As Boolean
    Private _isSpindleOn As Boolean
    Private _replyText As String
    Private _replyLines As String()
    Private _userName As String
    Private _userNames As String()
    Private _pcid As String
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

End Class
