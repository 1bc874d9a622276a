' Stand-in for the GRBL 1.1 controller board: opens a pseudo-terminal, links its other end at the
' path given on the command line (e.g. /dev/ttyUSB0) and answers there as the board would.
' Realtime "?", "!", "~" and Ctrl-X; lines "$$", "$n=v", "$H", "$X" and G0/G1/G21/G90/G91/G92 with
' X Y Z F, M3/M4/M5 with S. Positions follow the code it is sent; nothing moves physically. Each line
' received is printed on the standard output.
Module GrblStandIn
    ''' <summary>
    ''' Main links a pseudo-terminal at the given path and loops forever. Realtime bytes act at
    ''' once, and other bytes build a line that Execute and Move answer. Those two keep the
    ''' position, offsets, feed and spindle in module fields that Status reports.
    ''' </summary>
    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal link As String) As Integer
    Private Declare Function read Lib "libc" (ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr

    Private ReadOnly _settings As New SortedDictionary(Of Integer, Single) From {
        {1, 25}, {3, 0}, {11, 0.01}, {12, 0.002}, {20, 0}, {30, 1000}, {31, 0},
        {100, 250}, {101, 250}, {102, 250}, {110, 500}, {111, 500}, {112, 500}, {120, 10}, {121, 10}, {122, 10}}
    Private ReadOnly _machine As Single() = {0, 0, 0}
    Private ReadOnly _workOffset As Single() = {0, 0, 0}
    Private _relative As Boolean
    Private _held As Boolean
    Private _feed As Single
    Private _spindleValue As Single
    Private _spindleOn As Boolean
    Private _terminal As Integer

    Sub Main(ByVal args As String())
        _terminal = posix_openpt(&H102) ' O_RDWR Or O_NOCTTY
        grantpt(_terminal)
        unlockpt(_terminal)
        IO.File.Delete(args(0))
        If symlink(Marshal.PtrToStringAnsi(ptsname(_terminal)), args(0)) <> 0 Then Throw New IO.IOException("cannot link " & args(0))
        Dim buffer(255) As Byte
        Dim line As New Text.StringBuilder()
        Do
            Dim count As Integer = read(_terminal, buffer, New IntPtr(buffer.Length)).ToInt32()
            If count <= 0 Then Threading.Thread.Sleep(20) ' nobody has the port open
            For i As Integer = 0 To count - 1
                Dim c As Char = ChrW(buffer(i))
                Select Case c
                    Case "?"c : Answer(Status())
                    Case "!"c : _held = True
                    Case "~"c : _held = False
                    Case ChrW(24)
                        line.Clear()
                        _held = False
                        Answer("", "Grbl 1.1h ['$' for help]")
                    Case ControlChars.Lf
                        Console.WriteLine(line.ToString())
                        Answer(Execute(line.ToString().Trim().ToUpperInvariant()))
                        line.Clear()
                    Case ControlChars.Cr
                    Case Else : line.Append(c)
                End Select
            Next
        Loop
    End Sub

    Private Sub Answer(ByVal ParamArray lines As String())
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, lines) & vbCrLf)
        write(_terminal, bytes, New IntPtr(bytes.Length))
    End Sub

    Private Function Number(ByVal value As Single) As String
        Return value.ToString("0.000", CultureInfo.InvariantCulture)
    End Function

    Private Function Status() As String
        ' GRBL 1.1 reports a completed hold as "Hold:0" and includes WCO only in some reports;
        ' this stub writes "Hold" and always includes WCO.
        Return "<" & If(_held, "Hold", "Idle") & "|MPos:" & String.Join(",", Array.ConvertAll(_machine, AddressOf Number)) &
            "|FS:" & _feed.ToString(CultureInfo.InvariantCulture) & "," & If(_spindleOn, _spindleValue, 0).ToString(CultureInfo.InvariantCulture) &
            "|WCO:" & String.Join(",", Array.ConvertAll(_workOffset, AddressOf Number)) & ">"
    End Function

    Private Function Execute(ByVal line As String) As String()
        If line = "$$" Then
            Dim answer As New List(Of String)
            For Each setting In _settings
                answer.Add("$" & setting.Key & "=" & Number(setting.Value))
            Next
            answer.Add("ok")
            Return answer.ToArray()
        End If
        If line = "$H" Then Array.Clear(_machine, 0, 3)
        If line = "$H" OrElse line = "$X" OrElse line = "" Then Return {"ok"}
        If line.StartsWith("$") Then
            Dim parts As String() = line.Substring(1).Split("="c)
            Dim key As Integer, value As Single
            If parts.Length <> 2 OrElse Not Integer.TryParse(parts(0), key) OrElse Not _settings.ContainsKey(key) Then Return {"error:3"}
            If Not Single.TryParse(parts(1), NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return {"error:2"}
            _settings(key) = value
            Return {"ok"}
        End If
        Return {Move(line)}
    End Function

    Private Function Move(ByVal line As String) As String
        Dim words As New Dictionary(Of Char, Single)
        Dim setOffset As Boolean
        Dim position As Integer = 0
        Do While position < line.Length
            Dim letter As Char = line(position)
            Dim start As Integer = position + 1
            position = start
            Do While position < line.Length AndAlso ("0123456789.-+".IndexOf(line(position)) >= 0)
                position += 1
            Loop
            Dim value As Single
            If Not Char.IsLetter(letter) Then Return "error:1"
            If Not Single.TryParse(line.Substring(start, position - start), NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return "error:2"
            Do While position < line.Length AndAlso line(position) = " "c
                position += 1
            Loop
            ' Any G or M code not listed here, such as G2 or G54, which GRBL 1.1 runs, gets
            ' error:20 in this stub; G1 with no feed ever set is accepted, where GRBL answers
            ' error:22.
            Select Case letter & value.ToString(CultureInfo.InvariantCulture)
                Case "G0", "G1", "G21"
                Case "G90" : _relative = False
                Case "G91" : _relative = True
                Case "G92" : setOffset = True
                Case "M3", "M4" : _spindleOn = True
                Case "M5" : _spindleOn = False
                Case Else
                    If "XYZFS".IndexOf(letter) < 0 Then Return "error:20"
                    words(letter) = value
            End Select
        Loop
        If words.ContainsKey("F"c) Then _feed = words("F"c)
        If words.ContainsKey("S"c) Then _spindleValue = words("S"c)
        For axis As Integer = 0 To 2
            Dim value As Single
            If Not words.TryGetValue("XYZ"(axis), value) Then Continue For
            If setOffset Then
                _workOffset(axis) = _machine(axis) - value
            ElseIf _relative Then
                _machine(axis) += value
            Else
                _machine(axis) = value + _workOffset(axis)
            End If
        Next
        Return "ok"
    End Function
End Module
