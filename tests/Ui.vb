Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real Form1 the way a person would: every test body runs on one long-lived UI
''' thread, the form is shown so that its own Form1_Load runs, controls are found by name and
''' clicked, and message boxes are answered by the test while the program waits for them.
''' </summary>
Public Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread

    ''' <summary>The text of each dialog the test answered, newest last.</summary>
    Public ReadOnly Answered As New List(Of String)

    ''' <summary>Runs body on the UI thread and rethrows what it threw.</summary>
    Public Sub Run(body As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(Sub()
                                          Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                          For Each item In work.GetConsumingEnumerable()
                                              item()
                                          Next
                                      End Sub) With {.IsBackground = True}
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Answered.Clear()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             For Each open In Application.OpenForms.Cast(Of Form)().ToList()
                                 open.Dispose()
                             Next
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>The serial number the stand-in board was started with (stubs/with-board).</summary>
    Public Function BoardSerial() As Integer
        Dim options = Split(If(Environment.GetEnvironmentVariable("BOARD_OPTIONS"), ""))
        Dim i = Array.IndexOf(options, "--serial")
        Return If(i >= 0, CInt(options(i + 1)), 42)
    End Function

    ''' <summary>
    ''' Starts the program in a fresh working folder (optionally holding the colour file) and
    ''' shows Form1, answering the message box that a missing colour file brings.
    ''' </summary>
    Public Function Start(Optional colourFile As Byte() = Nothing) As Form1
        Dim folder = Path.Combine(Path.GetTempPath(), "ws2019t4-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        If colourFile IsNot Nothing Then File.WriteAllBytes(Path.Combine(folder, "WS2019T4_Data.bin"), colourFile)
        Environment.CurrentDirectory = folder
        Dim form As New Form1()
        Using Answer("OK")
            form.Show()
        End Using
        Pump(200)
        Return form
    End Function

    ''' <summary>Starts the program and clicks Connect, so that every setting has been read.</summary>
    Public Function Connected() As Form1
        Dim form = Start(DefaultColours)
        Click(form, "Button2")
        Assert.Equal("Connected", Find(Of Button)(form, "Button2").Text)
        Return form
    End Function

    ''' <summary>The colour file's default record: SlateGray, DimGray, Silver, grid on.</summary>
    Public ReadOnly DefaultColours As Byte() = {&H90, &H80, &H70, &HFF, &H69, &H69, &H69, &HFF, &HC0, &HC0, &HC0, &HFF, 1}

    Public Function Find(Of T As Control)(form As Form, name As String) As T
        Dim found = form.Controls.Find(name, True)
        Assert.True(found.Length = 1, name & " is not on the form")
        Return DirectCast(found(0), T)
    End Function

    Public Function Text(form As Form, name As String) As String
        Return Find(Of Control)(form, name).Text
    End Function

    Public Function Back(form As Form, name As String) As Color
        Return Find(Of Control)(form, name).BackColor
    End Function

    Public Sub Click(form As Form, name As String)
        Dim button = Find(Of Button)(form, name)
        Assert.True(button.Enabled, name & " is disabled")
        button.PerformClick()
        Pump(50)
    End Sub

    ''' <summary>Raises a mouse-down through the control's own OnMouseDown, as a press on it would.</summary>
    Public Sub MouseDown(form As Form, name As String, button As MouseButtons, Optional x As Integer = 5, Optional y As Integer = 5)
        RaiseMouse(form, name, "OnMouseDown", button, x, y)
    End Sub

    Public Sub MouseUp(form As Form, name As String)
        RaiseMouse(form, name, "OnMouseUp", MouseButtons.Left, 5, 5)
    End Sub

    Private Sub RaiseMouse(form As Form, name As String, method As String, button As MouseButtons, x As Integer, y As Integer)
        Dim target = Find(Of Control)(form, name)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(target, {New MouseEventArgs(button, 1, x, y, 0)})
        Pump(50)
    End Sub

    ''' <summary>Lets the program's timers and paints run for the given time.</summary>
    Public Sub Pump(milliseconds As Integer)
        Dim until = Environment.TickCount + milliseconds
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While Environment.TickCount < until
    End Sub

    ''' <summary>Pumps until the condition holds, failing after the timeout.</summary>
    Public Sub PumpUntil(condition As Func(Of Boolean), Optional timeout As Integer = 30000)
        Dim until = Environment.TickCount + timeout
        Do Until condition()
            Assert.True(Environment.TickCount < until, "timed out waiting for the program")
            Pump(20)
        Loop
    End Sub

    ''' <summary>
    ''' While the returned object lives, each dialog that opens (a message box, a colour dialog)
    ''' is answered with the button whose text is buttonText; before that, onOpen may act on the
    ''' dialog. The text of each dialog answered is kept in Answered.
    ''' </summary>
    Public Function Answer(buttonText As String, Optional onOpen As Action(Of Form) = Nothing) As DialogAnswer
        Return New DialogAnswer(buttonText, onOpen)
    End Function

    Public Class DialogAnswer
        Implements IDisposable
        Private ReadOnly timer As New Windows.Forms.Timer() With {.Interval = 100}

        Public Sub New(buttonText As String, onOpen As Action(Of Form))
            AddHandler timer.Tick,
                Sub()
                    For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                        Dim button = AllControls(dialog).OfType(Of Button)().
                            FirstOrDefault(Function(b) b.Text.Replace("&", "") = buttonText)
                        If button Is Nothing Then Continue For
                        Answered.Add(dialog.Text & ": " & String.Join(" ", dialog.GetType().
                            GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
                            Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) f.GetValue(dialog))))
                        If onOpen IsNot Nothing Then onOpen(dialog)
                        button.PerformClick()
                    Next
                End Sub
            timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Module

Public Module Board
    ''' <summary>The frames the stand-in board has received so far that contain text, from its log.</summary>
    Public Function BoardFrames(text As String) As List(Of String)
        Using reader As New StreamReader(New FileStream(Environment.GetEnvironmentVariable("BOARD_LOG"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return Split(reader.ReadToEnd(), vbLf).Where(Function(l) l.StartsWith("<- ") And l.Contains(text)).ToList()
        End Using
    End Function

    ''' <summary>
    ''' Opens the board's line beside the program and sends the board a probe, whose reply is left
    ''' unread on the line for the program to take in with its own next read.
    ''' </summary>
    Public Function StrayProbe(port As String) As IO.Ports.SerialPort
        Dim line As New IO.Ports.SerialPort(port, 115200)
        line.Open()
        line.WriteLine("ff8012130804196000000000000000000000srch;" & vbCr)
        Return line
    End Function
End Module
