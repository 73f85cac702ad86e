' Stand-in for the WS2019 T4 sensor board, not part of the program. The board is a device this
' project does not have, so this console program plays it on the far end of the serial line
' (socat runs it on a pseudo-terminal, see stubs/with-board). It reads the program's frames on
' standard input, one per line, and writes each reply on standard output in one flushed write.
' Every answer comes from its own state below; ../shared/board.md describes the frames, the
' addresses, the defaults and how the signal, the pulses and the alarm bits are computed.
' Each frame and each reply is also written to standard error, so that a run can be read.
Module Board

    Const MAC As String = "ff80121308041960"

    Class Channel
        Public Offset, Gain, Level, MinPulse, MaxPulse, OneShot, Pulses, CountTime As Integer
        Public Active, TMax, ContactMode, RelayTime, TamperCalibrated As Integer
        Public AlarmTest, TamperTest As Boolean
        Public Captures As Integer
        Public PulseList As New List(Of Integer)

        Public Sub New()
            Offset = 125
            RestoreDefaults()
        End Sub

        Public Sub RestoreDefaults()
            Gain = 50 : Level = 6 : MinPulse = 60 : MaxPulse = 200 : OneShot = 400
            Pulses = 3 : CountTime = 10 : Active = 1 : TMax = 1 : ContactMode = 0 : RelayTime = 5
        End Sub

        Public ReadOnly Property RestingLevel As Integer
            Get
                Return 2500 + 4 * (Offset - 125)
            End Get
        End Property
    End Class

    Dim serial As Integer = 42
    Dim hardware As Integer = 101
    Dim firmware As Integer = 203
    Dim supply As Integer = 1200
    Dim cpuSupply As Integer = 5000
    Dim ampReference As Integer = 2500
    Dim fullScale As Integer = 5000
    Dim tamperMode As Integer = 0
    Dim tamperAuxTest As Boolean
    Dim channels(4) As Channel

    Sub Main(args As String())
        For c = 1 To 4
            channels(c) = New Channel()
        Next
        For i = 0 To args.Length - 2 Step 2
            Dim v As Integer = CInt(args(i + 1))
            Select Case args(i)
                Case "--serial" : serial = InRange(v, 0, 9999, args(i))
                Case "--hardware" : hardware = InRange(v, 0, 9999, args(i))
                Case "--firmware" : firmware = InRange(v, 0, 9999, args(i))
                Case "--supply" : supply = InRange(v, 0, 9999, args(i))
                Case "--cpu-supply" : cpuSupply = InRange(v, 0, 9999, args(i))
                Case "--amp-reference" : ampReference = InRange(v, 0, 9999, args(i))
                Case "--full-scale" : fullScale = InRange(v, 4500, 5100, args(i))
                Case "--tamper-mode" : tamperMode = InRange(v, 0, 1, args(i))
                Case Else : Throw New ArgumentException("unknown option " & args(i))
            End Select
        Next

        ' One frame of each kind is answered before the line is served, so that compiling this
        ' code does not delay the first real replies past the program's short waits.
        For Each frame In {"srch;", "CRCR;", "rRrR;"}
            Answer(MAC & If(frame = "rRrR;", Digits(serial) & "XXXX", "55556666") & "000100040000" & frame)
        Next
        Console.Error.WriteLine("ready")

        Dim input = Console.OpenStandardInput()
        Dim output = Console.OpenStandardOutput()
        Dim line As New Text.StringBuilder()
        Do
            Dim b = input.ReadByte()
            If b < 0 Then Exit Do
            If b = 10 Then
                Dim frame = line.ToString()
                line.Clear()
                Dim reply = Answer(frame)
                Console.Error.WriteLine("<- " & Shown(frame))
                Console.Error.WriteLine("-> " & If(reply Is Nothing, "(no reply)", Shown(reply)))
                If reply IsNot Nothing Then
                    Dim bytes = Text.Encoding.ASCII.GetBytes(reply)
                    output.Write(bytes, 0, bytes.Length)
                    output.Flush()
                End If
            ElseIf b <> 13 Then
                line.Append(ChrW(b))
            End If
        Loop
    End Sub

    Function InRange(v As Integer, low As Integer, high As Integer, name As String) As Integer
        If v < low Or v > high Then Throw New ArgumentException(name & " must lie in " & low & "-" & high)
        Return v
    End Function

    Function Shown(text As String) As String
        If text.Length > 200 Then text = text.Substring(0, 200) & "... (" & text.Length & " characters)"
        Return text.Replace(vbCr, "<CR>").Replace(vbLf, "<LF>")
    End Function

    Function Digits(v As Integer) As String
        Return v.ToString("0000")
    End Function

    ''' <summary>The reply to one frame (without its CR and LF), or Nothing where the board stays silent.</summary>
    Function Answer(frame As String) As String
        If frame.Length <> 41 OrElse frame.Substring(0, 16) <> MAC Then Return Nothing
        Dim family = frame.Substring(16, 8)
        Dim fieldA = frame.Substring(24, 4)
        Dim address = frame.Substring(28, 4)
        Dim valueText = frame.Substring(32, 4)
        Dim code = frame.Substring(36, 5)
        Dim value As Integer
        If Not Integer.TryParse(valueText, value) Then Return Nothing
        Dim ch As Integer = 0
        Integer.TryParse(fieldA, ch)
        Dim channel As Channel = If(ch >= 1 And ch <= 4, channels(ch), Nothing)

        Select Case code
            Case "srch;"
                Return MAC & Digits(serial) & New String("0"c, 16) & "srch;"
            Case "DATA;"
                If family <> "55556666" Or address <> "0005" Or channel Is Nothing Then Return Nothing
                Return Capture(channel, ch, value)
            Case "CWCW;", "CRCR;"
                If family <> "55556666" Then Return Nothing
                Dim result = Calibration(address, channel, code = "CWCW;", value)
                If result < 0 Then Return Nothing
                Return frame.Substring(0, 32) & Digits(result) & "CACA;" & vbCrLf
            Case "wWwW;", "rRrR;"
                If family <> Digits(serial) & "XXXX" Then Return Nothing
                Dim status = If(code = "wWwW;", "wWOK", "rROK")
                Dim result = Data(address, channel, code = "wWwW;", value, status)
                If result < 0 Then Return Nothing
                Return frame.Substring(0, 32) & Digits(result) & status & ";" & vbCrLf
        End Select
        Return Nothing
    End Function

    ''' <summary>The calibration family: the value to send back, or -1 for no reply.</summary>
    Function Calibration(address As String, channel As Channel, write As Boolean, value As Integer) As Integer
        Select Case address
            Case "0001"
                If write Then serial = Math.Min(value, 9999)
                Return serial
            Case "0002"
                If write And value >= 4500 And value <= 5100 Then fullScale = value
                Return fullScale
            Case "0052" : Return supply
            Case "0053" : Return cpuSupply
            Case "0054" : Return ampReference
        End Select
        If channel Is Nothing Then Return -1
        Select Case address
            Case "0003"
                channel.Offset = 125
                Return channel.Offset
            Case "0004"
                If write And value <= 255 Then channel.Offset = value
                Return channel.Offset
            Case "0070" : Return Math.Max(0, Math.Min(5000, channel.RestingLevel))
        End Select
        Return -1
    End Function

    ''' <summary>
    ''' The data family: the value to send back, or -1 for no reply. A write outside a setting's
    ''' range changes nothing and turns status into WERR.
    ''' </summary>
    Function Data(address As String, channel As Channel, write As Boolean, value As Integer, ByRef status As String) As Integer
        Dim number = CInt(address)
        Select Case number
            Case 17 To 20
                Return Setting(channels(number - 16).TMax, 0, 1, write, value, status)
            Case 50 : Return firmware
            Case 51 : Return hardware
            Case 56 : Return Setting(tamperMode, 0, 1, write, value, status)
            Case 12, 13
                Dim bits = 0
                For c = 1 To 4
                    If If(number = 12, TamperBit(channels(c)), AlarmBit(channels(c))) Then bits = bits Or (1 << (c - 1))
                Next
                Return bits
            Case 100 To 110
                Dim target As Integer = number Mod 100
                If target = 5 Then Return -1
                If target = 0 Then tamperAuxTest = (value = 1)
                If target >= 1 And target <= 4 Then channels(target).AlarmTest = (value = 1)
                If target >= 6 And target <= 9 Then channels(target - 5).TamperTest = (value = 1)
                If target = 10 Then
                    tamperAuxTest = False
                    For c = 1 To 4
                        channels(c).AlarmTest = False
                        channels(c).TamperTest = False
                    Next
                End If
                Return value
            Case 21 To 24
                channels(number - 20).TamperCalibrated = 1
                Return value
        End Select
        If channel Is Nothing Then Return -1
        Select Case number
            Case 1 : Return Setting(channel.Active, 0, 1, write, value, status)
            Case 2 : Return Setting(channel.Gain, 1, 104, write, value, status)
            Case 3 : Return Setting(channel.Level, 1, 12, write, value, status)
            Case 4 : Return Setting(channel.MinPulse, 1, 300, write, value, status)
            Case 5 : Return Setting(channel.Pulses, 1, 255, write, value, status)
            Case 6 : Return Setting(channel.CountTime, 1, 255, write, value, status)
            Case 14 : Return Setting(channel.MaxPulse, 1, 500, write, value, status)
            Case 15 : Return Setting(channel.OneShot, 1, 999, write, value, status)
            Case 55 : Return Setting(channel.ContactMode, 0, 1, write, value, status)
            Case 57 : Return Setting(channel.RelayTime, 1, 30, write, value, status)
            Case 30
                channel.RestoreDefaults()
                Return value
            Case 40
                channel.PulseList.Clear()
                Return value
            Case 71
                If value = 0 Then Return Math.Min(channel.PulseList.Count, 255)
                Return If(value <= channel.PulseList.Count, Math.Min(channel.PulseList(value - 1), 9999), 0)
        End Select
        Return -1
    End Function

    Function Setting(ByRef stored As Integer, low As Integer, high As Integer, write As Boolean, value As Integer, ByRef status As String) As Integer
        If write Then
            If value >= low And value <= high Then stored = value Else status = "WERR"
        End If
        Return stored
    End Function

    Function TamperBit(channel As Channel) As Boolean
        Return channel.TamperTest Or tamperAuxTest Or channel.TamperCalibrated = 0
    End Function

    Function AlarmBit(channel As Channel) As Boolean
        If channel.AlarmTest Then Return True
        If channel.Active <> 1 Then Return False
        Dim counted = 0
        For Each length In channel.PulseList
            If length >= channel.OneShot Then Return True
            If length >= channel.MinPulse And (channel.TMax = 0 Or length < channel.MaxPulse) Then counted += 1
        Next
        Return counted >= channel.Pulses
    End Function

    ''' <summary>
    ''' N samples, one per ms: the resting level with pulses up and down in turn, placed by a
    ''' pseudo-random sequence seeded by the channel and the capture's number. The pulses are then
    ''' measured on these very samples at the channel's alarm level.
    ''' </summary>
    Function Capture(channel As Channel, ch As Integer, count As Integer) As String
        channel.Captures += 1
        Dim seed As UInteger = CUInt(ch * 7919 + channel.Captures * 104729)
        Dim height = If(channel.Gain <= 99, 25 * channel.Gain, 10)
        Dim samples(count - 1) As Integer
        For k = 0 To count - 1
            samples(k) = channel.RestingLevel
        Next
        If channel.Active = 1 Then
            Dim t = 0
            Dim up = True
            Do
                t += NextRandom(seed, 20, 400)
                Dim length = NextRandom(seed, 10, 600)
                For k = t To Math.Min(t + length, count) - 1
                    samples(k) = channel.RestingLevel + If(up, height, -height)
                Next
                t += length
                up = Not up
            Loop While t < count
        End If

        Dim threshold = 2500 - (100 + 200 * (channel.Level - 1))
        Dim text As New Text.StringBuilder(count * 6 + 1)
        Dim run = 0
        channel.PulseList.Clear()
        For k = 0 To count - 1
            Dim v = Math.Max(0, Math.Min(5000, samples(k)))
            text.Append(Digits(v)).Append(vbCrLf)
            If Math.Abs(v - 2500) >= threshold Then
                run += 1
            ElseIf run > 0 Then
                channel.PulseList.Add(run)
                run = 0
            End If
        Next
        If run > 0 Then channel.PulseList.Add(run)
        Return text.Append(";").ToString()
    End Function

    Function NextRandom(ByRef seed As UInteger, low As Integer, high As Integer) As Integer
        seed = CUInt((CULng(seed) * 1664525UL + 1013904223UL) And &HFFFFFFFFUL)
        Return low + CInt((seed >> 8) Mod CUInt(high - low + 1))
    End Function

End Module
