''' <summary>The settings jobs: Connect, a channel's Read and Reset, each setting, contacts, tamper, cleaning, voltages.</summary>
Public Class SettingsTests

    Private Shared Function Spin(form As Form, name As String) As NumericUpDown
        Return Find(Of NumericUpDown)(form, name)
    End Function

    ''' <summary>Sets a spinner, clicks its write button, then reads the channel back with its Read button.</summary>
    Private Shared Sub WriteAndReadBack(form As Form, spinner As String, value As Decimal, writeButton As String, readButton As String)
        Spin(form, spinner).Value = value
        Click(form, writeButton)
        ' A silver write button is taken as the board having accepted the write.
        Assert.Equal(Color.Silver, Back(form, writeButton))
        Dim box = Spin(form, spinner)
        ' Moves the spinner away from the written value, to its maximum if the value is the
        ' minimum and to its minimum otherwise, so only the read can bring it back. For example,
        ' writing -3 with a minimum of -10 leaves the spinner at -10 until the read.
        box.Value = If(value = box.Minimum, box.Maximum, box.Minimum)
        Click(form, readButton)
        Assert.Equal(value, Spin(form, spinner).Value)
    End Sub

    <Fact>
    Public Sub ConnectShowsEverySettingTheBoardHolds()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' Each text is compared exactly, spacing included, against the settings that
                   ' the board reports after Connect.
                   Assert.Equal("Serial number  ........................................." & BoardSerial(), Text(form, "Label4"))
                   Assert.EndsWith(" 1.01", Text(form, "Label12"))
                   Assert.EndsWith(" 2.03", Text(form, "Label80"))
                   Assert.Equal("V. In  12", Text(form, "Button70"))
                   Assert.Equal("V. Cpu  5", Text(form, "Button71"))
                   Assert.Equal("Gain 50", Text(form, "Button40"))
                   Assert.Equal(6D, Spin(form, "NumericUpDown2").Value)
                   Assert.Equal("min. pulse time  60", Text(form, "Button42"))
                   Assert.Equal("max pulse time  200", Text(form, "Button80"))
                   Assert.Equal(400D, Spin(form, "NumericUpDown27").Value)
                   Assert.Equal("N. of pulses  3", Text(form, "Button45"))
                   Assert.Equal("time count  10", Text(form, "Button44"))
                   Assert.Equal("Ch1  Active", Text(form, "Button43"))
                   Assert.Equal(" ch 1    N.C ", Text(form, "Button100"))
                   Assert.Equal("Tamper  N.C.", Text(form, "Button92"))
                   Assert.Equal(5D, Spin(form, "NumericUpDown34").Value)
                   Assert.True(Find(Of GroupBox)(form, "GroupBox4").Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ResetRestoresTheChannelDefaultsAndReadShowsThem()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Spin(form, "NumericUpDown24").Value = 20
                   Click(form, "Button59")
                   Spin(form, "NumericUpDown30").Value = 700
                   Click(form, "Button84")
                   Click(form, "Button25")
                   ' These texts confirm the two writes took effect before the reset. After the
                   ' reset the one-shot text has a single space before the number, while after a
                   ' read it has two; both are pinned as the program writes them.
                   Assert.Equal("Gain 20", Text(form, "Button59"))
                   Assert.Equal("One Shot Time  700", Text(form, "Button84"))

                   Click(form, "Button21")
                   Assert.Equal(Color.Silver, Back(form, "Button21"))
                   Assert.Equal("Gain 50", Text(form, "Button59"))
                   Assert.Equal(400D, Spin(form, "NumericUpDown30").Value)
                   Assert.Equal("One Shot Time 400", Text(form, "Button84"))
               End Sub)
    End Sub

    <Fact>
    Public Sub NegativeGainIsWrittenAsItsCodeAndReadBack()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown12", -3, "Button47", "Button23")
                   Assert.Equal("Gain -3", Text(form, "Button47"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AlarmLevelIsWrittenAndReadBack()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown17", 9, "Button57", "Button24")
                   Assert.Equal("Alarm level  9", Text(form, "Button57"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MinPulseIsWrittenAndReadBack()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown10", 80, "Button50", "Button23")
                   Assert.Equal("min. pulse time  80", Text(form, "Button50"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MaxPulseIsWrittenAndItsLimitDisabledAndEnabled()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown32", 300, "Button86", "Button24")
                   Assert.Equal("max pulse time  300", Text(form, "Button86"))

                   Using Answer("Yes")
                       MouseDown(form, "Button86", MouseButtons.Right)
                   End Using
                   ' Disabling the maximum is confirmed by reading channel 3 back: a red button
                   ' text and a disabled spinner. Enabling it again must restore black text and an
                   ' enabled spinner.
                   Assert.Contains(Answered, Function(t) t.Contains("Disable T Max ch3."))
                   Click(form, "Button24")
                   Assert.Equal(Color.Red, Find(Of Button)(form, "Button86").ForeColor)
                   Assert.False(Spin(form, "NumericUpDown32").Enabled)

                   Using Answer("Yes")
                       MouseDown(form, "Button86", MouseButtons.Right)
                   End Using
                   Assert.Contains(Answered, Function(t) t.Contains("Enable T Max ch3."))
                   Click(form, "Button24")
                   Assert.Equal(Color.Black, Find(Of Button)(form, "Button86").ForeColor)
                   Assert.True(Spin(form, "NumericUpDown32").Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub OneShotIsWrittenAndReadBack()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown28", 650, "Button82", "Button23")
                   Assert.Equal("One Shot Time  650", Text(form, "Button82"))
               End Sub)
    End Sub

    <Fact>
    Public Sub NumberOfPulsesIsWrittenAndReadBack()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown13", 7, "Button52", "Button24")
                   Assert.Equal("N. of pulses  7", Text(form, "Button52"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CountTimeIsWrittenAndReadBack()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown8", 30, "Button48", "Button23")
                   Assert.Equal("time count  30", Text(form, "Button48"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ChannelIsMadeInactiveAndActiveAgain()
        Ui.Run(Sub()
                   Dim form = Connected()
                   WriteAndReadBack(form, "NumericUpDown15", 0, "Button55", "Button24")
                   Assert.Equal("Ch3  Inactive", Text(form, "Button55"))
                   WriteAndReadBack(form, "NumericUpDown15", 1, "Button55", "Button24")
                   Assert.Equal("Ch3  Active", Text(form, "Button55"))
               End Sub)
    End Sub

    <Fact>
    Public Sub OutputContactIsReadAndChanged()
        Ui.Run(Sub()
                   Dim form = Connected()
                   MouseDown(form, "Button99", MouseButtons.Left)
                   Assert.Equal(" ch 2    N.C ", Text(form, "Button99"))
                   Using Answer("Yes")
                       MouseDown(form, "Button99", MouseButtons.Right)
                   End Using
                   Assert.Contains(Answered, Function(t) t.Contains("Change to N.O. ch2."))
                   ' The text is overwritten with "?" before each left-click read, so the assert
                   ' shows that the read wrote the text and not that it was left from before.
                   Find(Of Button)(form, "Button99").Text = "?"
                   MouseDown(form, "Button99", MouseButtons.Left)
                   Assert.Equal(" ch 2    N.O ", Text(form, "Button99"))
                   Using Answer("Yes")
                       MouseDown(form, "Button99", MouseButtons.Right)
                   End Using
                   MouseDown(form, "Button99", MouseButtons.Left)
                   Assert.Equal(" ch 2    N.C ", Text(form, "Button99"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TamperContactIsReadAndChanged()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Using Answer("Yes")
                       MouseDown(form, "Button92", MouseButtons.Right)
                   End Using
                   Assert.Contains(Answered, Function(t) t.Contains("Change to N.O. Tamper."))
                   Find(Of Button)(form, "Button92").Text = "?"
                   MouseDown(form, "Button92", MouseButtons.Left)
                   Assert.Equal("Tamper  N.O.", Text(form, "Button92"))
                   Using Answer("Yes")
                       MouseDown(form, "Button92", MouseButtons.Right)
                   End Using
                   MouseDown(form, "Button92", MouseButtons.Left)
                   Assert.Equal("Tamper  N.C.", Text(form, "Button92"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RelayTimeIsWrittenAndReadBack()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Spin(form, "NumericUpDown35").Value = 12
                   Using Answer("Yes")
                       MouseDown(form, "NumericUpDown35", MouseButtons.Right)
                   End Using
                   Assert.Contains(Answered, Function(t) t.Contains("Change relay time value ch 2."))
                   Assert.Equal(Color.Silver, Back(form, "NumericUpDown35"))
                   Spin(form, "NumericUpDown35").Value = 3
                   ' The right click with "Yes" writes 12 and the middle click reads it back. The
                   ' spinner is set to 3 in between, so getting 12 back shows that the value came
                   ' from the board.
                   MouseDown(form, "NumericUpDown35", MouseButtons.Middle)
                   Assert.Equal(12D, Spin(form, "NumericUpDown35").Value)
                   Assert.Equal(Color.Silver, Back(form, "NumericUpDown35"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SetTamperAndCleanAreAcceptedByTheBoard()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Click(form, "Button64")
                   Assert.Equal(Color.Silver, Back(form, "Button64"))
                   Click(form, "Button8")
                   Assert.Equal(Color.Silver, Back(form, "Button8"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SupplyVoltagesAreRead()
        Ui.Run(Sub()
                   ' This test starts the form with default colours instead of Connected and
                   ' clicks Button2 itself. Both texts are cleared to "?" so that only the voltage
                   ' reads can set them.
                   Dim form = Start(DefaultColours)
                   Click(form, "Button2")
                   Find(Of Button)(form, "Button70").Text = "?"
                   Find(Of Button)(form, "Button71").Text = "?"
                   Click(form, "Button70")
                   Click(form, "Button71")
                   Assert.Equal("V. In  12", Text(form, "Button70"))
                   Assert.Equal("V. Cpu  5", Text(form, "Button71"))
               End Sub)
    End Sub

    <Fact>
    Public Sub FactoryCalibrationCallsShowTheBoardsValues()
        Ui.Run(Sub()
                   Dim form = Connected()
                   Const Write = "CWCW;" & vbCr, Read = "CRCR;" & vbCr
                   ' The calibration methods are called directly with their command strings. Each
                   ' scroll bar is moved away first (4500, then 0) so that the read must restore
                   ' the written value.
                   form.Scrivi_fondo_scala_adc(4800, Write)
                   Find(Of HScrollBar)(form, "HScrollBar1").Value = 4500
                   form.Leggi_fondo_scala_adc(Read)
                   Assert.Equal("Full scale AD  4800", Text(form, "Button28"))
                   Assert.Equal(4800, Find(Of HScrollBar)(form, "HScrollBar1").Value)

                   form.Scrivi_offset_segnali(3, "0004", 200, Write)
                   Find(Of VScrollBar)(form, "VScrollBar3").Value = 0
                   form.Leggi_offset_segnali(3, Read)
                   Assert.Equal(200, Find(Of VScrollBar)(form, "VScrollBar3").Value)
                   ' Button67 is made red before the offset calculation, so the silver colour
                   ' after it shows the calculation completed. The result 125 appears on both the
                   ' scroll bar and the button text.
                   Find(Of Button)(form, "Button67").BackColor = Color.Red
                   form.Calcola_offset_segnali(3, "0003", 0, Write)
                   Assert.Equal(125, Find(Of VScrollBar)(form, "VScrollBar3").Value)
                   Assert.Equal("OffSet  ch3  125", Text(form, "Button67"))
                   Assert.Equal(Color.Silver, Back(form, "Button67"))

                   form.Leggi_v_ref_amp(Read)
                   Assert.Equal("Vref 2500", Text(form, "Button88"))
               End Sub)
    End Sub

    <Fact>
    Public Sub RefusedWriteLeavesItsButtonRed()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' The minimum pulse write for channel 2 is called with its own command string.
                   ' The assert expects Button50 to stay red, so the write was not confirmed.
                   form.Scrivi_tempo_minimo_impulso_allarme(CUShort(BoardSerial()), 2, 400, "wWwW;" & vbCr)
                   Assert.Equal(Color.Red, Back(form, "Button50"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MouseUpClampsKeepMinBelowMaxBelowOneShot()
        Ui.Run(Sub()
                   Dim form = Connected()
                   ' Each spinner is checked on mouse-up against its neighbours. The expected
                   ' values fit 199 = 200 − 1 below the maximum, 399 = 400 − 1 below the one-shot,
                   ' and 400 = 399 + 1 above the new maximum.
                   Spin(form, "NumericUpDown3").Value = 250
                   MouseUp(form, "NumericUpDown3")
                   Assert.Equal(199D, Spin(form, "NumericUpDown3").Value)
                   Spin(form, "NumericUpDown26").Value = 450
                   MouseUp(form, "NumericUpDown26")
                   Assert.Equal(399D, Spin(form, "NumericUpDown26").Value)
                   Spin(form, "NumericUpDown27").Value = 100
                   MouseUp(form, "NumericUpDown27")
                   Assert.Equal(400D, Spin(form, "NumericUpDown27").Value)
               End Sub)
    End Sub
End Class
