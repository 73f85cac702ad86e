Imports System.Reflection

''' <summary>The signal jobs: capture and draw a channel, its measured pulses, Run mode, speed, the chart's alarm level.</summary>
Public Class CaptureTests

    ''' <summary>The raw samples of the last capture, as the program keeps them.</summary>
    Private Shared Function Samples(form As Form1) As Long()
        ' Reads the private sample array by reflection and skips its first element. It keeps
        ' ProgressBar1.Maximum \ 6 samples, so a maximum of 6000 would keep 1000 of them.
        Dim saved = DirectCast(GetType(Form1).GetField("DATA_RX_SAVED", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), Long())
        Return saved.Skip(1).Take(Find(Of ProgressBar)(form, "ProgressBar1").Maximum \ 6).ToArray()
    End Function

    Private Shared Function Rows(form As Form) As DataGridViewRow()
        Return Find(Of DataGridView)(form, "DataGridView1").Rows.Cast(Of DataGridViewRow)().ToArray()
    End Function

    Private Shared Function Times(form As Form) As Integer()
        ' Column 1 of each grid row holds a pulse length; it is parsed as an integer so the
        ' lengths can be compared with lengths counted from the raw samples.
        Return Rows(form).Select(Function(r) CInt(r.Cells(1).Value)).ToArray()
    End Function

    ''' <summary>Writes a channel's alarm level through its button, as a user would before reading it.</summary>
    Friend Shared Sub SetAlarmLevel(form As Form, spinner As String, button As String, level As Integer)
        Find(Of NumericUpDown)(form, spinner).Value = level
        Click(form, button)
    End Sub

    <Fact>
    Public Sub SingleReadDrawsTheTraceAndListsItsPulsesLongestFirst()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' Setting level 10 first fixes the threshold that the pulse count below
                   ' recomputes. Button16 reads channel 4, matching its position in the button
                   ' list used by the locking test.
                   SetAlarmLevel(form, "NumericUpDown23", "Button63", 10)
                   Click(form, "Button16")
                   Assert.Equal(6001, Find(Of ProgressBar)(form, "ProgressBar1").Value)
                   Assert.Equal("Channel  n.4", Text(form, "Label5"))

                   ' The pulses listed are the runs of samples that reach level 10 (|v - 2500| >= 600).
                   Dim measured As New List(Of Integer), run = 0
                   ' Appending a centre value of 2500 closes a run that is still open at the last
                   ' sample. For example, samples ending 3200, 3200 add a run of 2 only because of
                   ' this extra value.
                   For Each v In Samples(form).Concat({2500L})
                       ' A sample counts toward a pulse when it is at least 600 away from 2500:
                       ' 1900 and 3100 count, but 1901 does not.
                       If Math.Abs(v - 2500) >= 600 Then
                           run += 1
                       ElseIf run > 0 Then
                           measured.Add(run)
                           run = 0
                       End If
                   Next
                   Assert.NotEmpty(measured)
                   ' The sequences are compared element by element, so the grid must list the
                   ' pulse lengths in the same order, longest first.
                   Assert.Equal(measured.OrderByDescending(Function(t) t), Times(form))

                   Dim minimum = Find(Of NumericUpDown)(form, "NumericUpDown22").Value
                   Dim maximum = Find(Of NumericUpDown)(form, "NumericUpDown33").Value
                   Dim oneShot = Find(Of NumericUpDown)(form, "NumericUpDown30").Value
                   For Each row In Rows(form)
                       Dim t = CInt(row.Cells(1).Value)
                       ' The colour rule is red at or above the one-shot time, orange from the
                       ' minimum up to but not including the maximum, and dark green otherwise.
                       ' With a minimum of 60, a maximum of 200 and a one-shot of 400, a length of
                       ' 400 is red, 150 is orange, and both 200 and 50 are dark green.
                       Dim expected = If(t >= oneShot, Color.Red, If(t >= minimum And t < maximum, Color.Orange, Color.DarkGreen))
                       Assert.Equal(expected, row.DefaultCellStyle.BackColor)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub RunModeCapturesAgainUntilTheReadButtonIsClickedAgain()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Click(form, "Button39")
                   Assert.Equal("Run", Text(form, "Button39"))
                   ' Run mode on Button39 makes channel 2's read (Button14) repeat. Counting
                   ' "DATA;" frames before and after shows that captures keep coming until the
                   ' second click.
                   Dim before = BoardFrames("DATA;").Count
                   Click(form, "Button14")
                   Assert.Equal(Color.Red, Back(form, "Button14"))
                   PumpUntil(Function() BoardFrames("DATA;").Count >= before + 2)
                   Click(form, "Button14")
                   ' The stop is awaited through the button colour rather than asserted at once,
                   ' and frames are counted only after the button is silver.
                   PumpUntil(Function() Back(form, "Button14") = Color.Silver)
                   Dim stopped = BoardFrames("DATA;").Count
                   Pump(1500)
                   Assert.Equal(stopped, BoardFrames("DATA;").Count)
                   Assert.True(Find(Of Button)(form, "Button13").Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub SpeedTenAsksForNineThousandNineHundredNinetyNineSamples()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Find(Of NumericUpDown)(form, "NumericUpDown25").Value = 10
                   Click(form, "Button13")
                   ' The frame checked is the most recent "DATA;" frame, which must end with the
                   ' sample request for speed 10. The progress value 59995 is 6 × 9999 + 1, which
                   ' fits the six-per-sample scale that Samples divides by.
                   Assert.EndsWith("000100059999DATA;", BoardFrames("DATA;").Last())
                   Assert.Equal(59995, Find(Of ProgressBar)(form, "ProgressBar1").Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChartClickShowsTheAlarmLevelOfThatHeight()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' The chart must be enabled before the click. The pattern accepts any
                   ' single-digit channel, so only the level read from the height, 8 at y = 150,
                   ' is fixed.
                   PumpUntil(Function() Find(Of PictureBox)(form, "PictureBox1").Enabled)
                   MouseDown(form, "PictureBox1", MouseButtons.Left, 300, 150)
                   Assert.Matches("^Alarm Level ch \d = 8$", Text(form, "Label6"))
               End Sub)
    End Sub

    <Fact>
    Public Sub InactiveChannelGivesAFlatTraceAndNoPulses()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' Channel 3 is written inactive through its own button, and its alarm level is
                   ' set, before Button15 captures it. A single distinct sample value means a flat
                   ' trace, and an empty grid means no pulses.
                   Find(Of NumericUpDown)(form, "NumericUpDown15").Value = 0
                   Click(form, "Button55")
                   SetAlarmLevel(form, "NumericUpDown17", "Button57", 12)
                   Click(form, "Button15")
                   Assert.Single(Samples(form).Distinct())
                   Assert.Empty(Rows(form))
               End Sub)
    End Sub

    <Fact>
    Public Sub CleanEmptiesTheChannelsPulseList()
        Ui.Run(Sub()
                   Dim form = Connected()
                   SetAlarmLevel(form, "NumericUpDown23", "Button63", 10)
                   Click(form, "Button16")
                   Assert.NotEmpty(Rows(form))
                   ' After Button17 turns silver, the grid is redrawn by calling
                   ' Show_mesured_times directly, because the clean alone is not checked through
                   ' the grid.
                   Click(form, "Button17")
                   Assert.Equal(Color.Silver, Back(form, "Button17"))
                   form.Show_mesured_times()
                   Assert.Empty(Rows(form))
               End Sub)
    End Sub

    <Fact>
    Public Sub ChannelAndModeButtonsAreLockedWhileASingleReadWaits()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Dim buttons = {"Button13", "Button14", "Button15", "Button16", "Button39"}
                   ' For each read, a 20 ms form timer keeps clicking every other enabled button
                   ' of the five while the read's click is running. The timer can only tick if the
                   ' read lets messages through.
                   For Each read In {"Button14", "Button13"}
                       Dim before = BoardFrames("DATA;").Count
                       Using clicker As New Windows.Forms.Timer() With {.Interval = 20}
                           AddHandler clicker.Tick,
                               Sub()
                                   For Each other In buttons.Where(Function(b) b <> read).Select(Function(b) Find(Of Button)(form, b))
                                       If other.Enabled Then other.PerformClick()
                                   Next
                               End Sub
                           clicker.Start()
                           Find(Of Button)(form, read).PerformClick()
                       End Using
                       ' The label must still show the read's own channel, for example Button14 at
                       ' index 1 gives "Channel  n.2". Exactly one new "DATA;" frame and an
                       ' unchanged "Single" mode show that none of the timer's clicks got through.
                       Assert.Equal("Channel  n." & (Array.IndexOf(buttons, read) + 1), Text(form, "Label5"))
                       Assert.Equal("Single", Text(form, "Button39"))
                       Assert.Equal(before + 1, BoardFrames("DATA;").Count)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub TextLeftOnTheLineGivesTheWrongDataMessage()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' Stray text is put on the form's port and given 300 ms before the read.
                   ' Answering "OK" dismisses the message that the read raises, and the recorded
                   ' box texts must include the wrong-data message.
                   Using StrayProbe(form.porta_comunicazione)
                       Pump(300)
                       Using Answer("OK")
                           Click(form, "Button16")
                       End Using
                   End Using
                   Assert.Contains(Answered, Function(t) t.Contains("wrong serial data"))
                   Assert.True(Find(Of GroupBox)(form, "GroupBox4").Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub APortThatFailsToOpenLeavesTheChartAndReadButtonsUsable()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' The port name is pointed at a path in the temp directory that does not exist,
                   ' so opening it fails and the click throws. The checks after that require the
                   ' controls to be enabled and Button16 to be silver again, not left locked in
                   ' the middle of a read.
                   form.porta_comunicazione = Path.Combine(Path.GetTempPath(), "no-such-port")
                   Assert.ThrowsAny(Of Exception)(Sub() Click(form, "Button16"))
                   For Each name In {"GroupBox1", "GroupBox4", "Button77", "Button13", "Button16", "Button39"}
                       Assert.True(Find(Of Control)(form, name).Enabled, name & " is left disabled")
                   Next
                   Assert.Equal(Color.Silver, Back(form, "Button16"))
               End Sub)
    End Sub
End Class
