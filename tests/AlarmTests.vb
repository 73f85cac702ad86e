''' <summary>The alarm jobs: Alarm Read in Single and Run mode, Sound, the output tests, Set Tamper's effect.</summary>
Public Class AlarmTests

    ''' <summary>
    ''' Reads the tamper state and then the signal alarm state by calling the form's two read
    ''' methods directly rather than by clicking a button, so the alarm and tamper labels are
    ''' refreshed without touching Alarm Read's Single/Run mode.
    ''' </summary>
    Private Shared Sub ReadAlarms(form As Form1)
        form.Leggi_stato_allarmi_tamper(CUShort(BoardSerial()), 4, 0, "rRrR;" & vbCr)
        form.Leggi_stato_allarmi_segnali(CUShort(BoardSerial()), 4, 0, "rRrR;" & vbCr)
    End Sub

    <Fact>
    Public Sub SingleAlarmReadShowsTheAlarmsOfTheLastCapture()
        Ui.Run(Sub()
                   Dim form = Connected()
                   CaptureTests.SetAlarmLevel(form, "NumericUpDown23", "Button63", 10)
                   Click(form, "Button16")
                   Dim colours = Find(Of DataGridView)(form, "DataGridView1").Rows.Cast(Of DataGridViewRow)().
                       Select(Function(r) r.DefaultCellStyle.BackColor).ToList()
                   Dim pulses = Find(Of NumericUpDown)(form, "NumericUpDown19").Value
                   ' The expected alarm comes from the pulse list that the capture just filled:
                   ' any red row, or at least as many orange rows as NumericUpDown19 holds. For
                   ' example, with 3 pulses, two orange rows and no red row give Silver, while
                   ' three orange rows give Red.
                   Dim alarm = colours.Contains(Color.Red) OrElse colours.Where(Function(c) c = Color.Orange).Count() >= pulses

                   Click(form, "Button26")
                   Assert.Equal("Alarm Read", Text(form, "Button26"))
                   Assert.Equal(If(alarm, Color.Red, Color.Silver), Back(form, "Label72"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SetTamperClearsThatChannelsTamperBit()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Click(form, "Button26")
                   ' The tamper label of this channel must already be red after the first read;
                   ' otherwise Button74 would have nothing to clear and the second assert would
                   ' prove nothing.
                   Assert.Equal(Color.Red, Back(form, "Label68"))
                   Click(form, "Button74")
                   Click(form, "Button26")
                   Assert.Equal(Color.Silver, Back(form, "Label68"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RunModeReadsEachSecondUntilAlarmReadIsClickedAgain()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Click(form, "Button73")
                   Assert.Equal("Sound Off", Text(form, "Button73"))
                   Click(form, "Button72")
                   Assert.Equal("Run", Text(form, "Button72"))
                   ' Frames containing "0013" are counted before Run mode starts, so the wait
                   ' below needs at least two new ones to show that reads repeat.
                   Dim before = BoardFrames("0013").Count
                   Click(form, "Button26")
                   PumpUntil(Function() BoardFrames("0013").Count >= before + 2)
                   Assert.Equal("Reading", Text(form, "Button26"))
                   Click(form, "Button26")
                   Assert.Equal("Alarm Read", Text(form, "Button26"))
                   ' Checking that no frame arrives during 1.5 s shows that the repeated reading
                   ' really stopped, not just that the button text changed back.
                   Dim stopped = BoardFrames("0013").Count
                   Pump(1500)
                   Assert.Equal(stopped, BoardFrames("0013").Count)
                   Assert.True(Find(Of GroupBox)(form, "GroupBox4").Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub OutputTestsSwitchTheBoardsOutputsAndExitTurnsThemOff()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ReadAlarms(form)
                   ' These two colours are kept so that, once the outputs are switched off again,
                   ' the labels can be compared with what the board showed before the test.
                   Dim alarmBefore = Back(form, "Label70"), tamperBefore = Back(form, "Label67")

                   Click(form, "Button30")
                   Click(form, "Button35")
                   Assert.Equal(Color.Red, Back(form, "Button30"))
                   Assert.False(Find(Of GroupBox)(form, "GroupBox4").Enabled)
                   ReadAlarms(form)
                   Assert.Equal(Color.Red, Back(form, "Label70"))
                   Assert.Equal(Color.Red, Back(form, "Label67"))
                   ' Waits for Button38 to turn orange before going on; the second argument bounds
                   ' the wait.
                   PumpUntil(Function() Back(form, "Button38") = Color.Orange, 2000)

                   Click(form, "Button30")
                   Assert.Equal(Color.Silver, Back(form, "Button30"))
                   ReadAlarms(form)
                   Assert.Equal(alarmBefore, Back(form, "Label70"))

                   ' Leaving the test with Button38 must reset Button35 and re-enable GroupBox4.
                   ' The tamper label is then refreshed through Alarm Read, because ReadAlarms
                   ' does not go through that button.
                   Click(form, "Button38")
                   Assert.Equal(Color.Silver, Back(form, "Button35"))
                   Assert.True(Find(Of GroupBox)(form, "GroupBox4").Enabled)
                   Click(form, "Button26")
                   Assert.Equal(tamperBefore, Back(form, "Label67"))
               End Sub)
    End Sub
End Class
