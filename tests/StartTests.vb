''' <summary>
''' Tests Form1's startup through the Ui helpers, each on the shared UI thread with a fresh working
''' folder. The first test checks that the port search finds the board, enables Button2 and shows
''' its serial. The second lists a second port and slips a stray reply into the later port's probe,
''' then checks that the first port stays chosen. The third checks that a missing colour file is
''' written with defaults and that a saved record is applied at the next start.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub PortSearchFindsTheBoardAtStart()
        Ui.Run(Sub()
                   Dim form = Start(DefaultColours)
                   Assert.StartsWith("Found /dev/tty", Text(form, "Button1"))
                   Assert.True(Find(Of Button)(form, "Button2").Enabled)
                   ' BoardSerial reads --serial from BOARD_OPTIONS, falling back to 42.
                   Assert.Equal(BoardSerial(), Find(Of HScrollBar)(form, "HScrollBar6").Value)
                   Assert.Equal(CStr(BoardSerial()), Text(form, "Button3"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ALaterPortWithoutAValidReplyLeavesTheBoardFound()
        Ui.Run(Sub()
                   Dim form = Start(DefaultColours)
                   ' A second name for the board's line, so that the port search lists two ports.
                   Dim second = "/dev/ttyUSB9"
                   Process.Start("ln", "-s " & Environment.GetEnvironmentVariable("SERIALSHIM_LINE") & " " & second).WaitForExit()
                   Dim first = IO.Ports.SerialPort.GetPortNames()(0)
                   Try
                       Dim before = BoardFrames("srch;").Count
                       Dim stray As IO.Ports.SerialPort = Nothing
                       ' While the later port's probe waits, a stray reply joins its own.
                       Using injector As New Windows.Forms.Timer() With {.Interval = 20}
                           AddHandler injector.Tick,
                               Sub()
                                   ' The count reaches before + 2 once the program has sent srch;
                                   ' on both listed ports, so its later probe is pending; checking
                                   ' stray once keeps it to a single injection.
                                   If stray Is Nothing AndAlso BoardFrames("srch;").Count = before + 2 Then stray = StrayProbe(first)
                               End Sub
                           injector.Start()
                           form.GetSerialPortNames()
                       End Using
                       Assert.NotNull(stray)
                       stray.Dispose()
                   Finally
                       ' Runs even when an assertion fails, so later tests' port search lists one
                       ' port only.
                       File.Delete(second)
                   End Try
                   Assert.Equal(first, form.porta_comunicazione)
                   Assert.Equal("Found " & first, Text(form, "Button1"))
                   Assert.True(Find(Of Button)(form, "Button2").Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub MissingColourFileIsCreatedWithDefaultsAndAppliedAtNextStart()
        Ui.Run(Sub()
                   Dim first = Start()
                   Dim folder = Environment.CurrentDirectory
                   ' Start answers the missing-file box with OK, and its text is kept in Answered.
                   Assert.Contains(Answered, Function(t) t.Contains("File not present"))
                   Assert.Equal(DefaultColours, File.ReadAllBytes(Path.Combine(folder, "WS2019T4_Data.bin")))

                   ' The final 0 clears the grid flag, which shows as Grid Off.
                   Dim saved = {&H0, &H80, &H0, &HFF, &H69, &H69, &H69, &HFF, &HC0, &HC0, &HC0, &HFF, 0}.Select(Function(b) CByte(b)).ToArray()
                   Dim second = Start(saved)
                   Assert.Equal(Color.Green.ToArgb(), second.BackColor.ToArgb())
                   Assert.Equal("Grid Off", Text(second, "Button77"))
               End Sub)
    End Sub
End Class
