' Reads measured pulse times for one of four input channels and writes per-channel gain and alarm
' sensitivity values to a device over a serial port. Button13 to Button16 store their channel in
' ingresso_scelto and show its alarm level. Then, depending on Button39's text, they either run
' one read through Leggi_oscilloscopio and Show_mesured_times, or set Stato_Button13 to 2 and
' enable Timer1. The two write functions build a command from zero-padded four-digit fields, send
' it and wait 50 ms with My_delay. They update the channel's button only when a 43-character reply
' arrives. Because My_delay pumps messages, handlers lock competing controls and Timer1 during a
' single read.
Imports System
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-channel switch for the upper bound in Show_mesured_times. With 1, only times from
    ''' val_min_time_impulse up to but excluding val_max_time_impulse turn orange. With 0, every
    ''' time at or above the minimum turns orange. With any other value, no row turns orange. The
    ''' next three fields do the same for channels 2 to 4.
    ''' </summary>
    Public enable_time_max_pulse_ch1 As Byte
    Public enable_time_max_pulse_ch2 As Byte
    Public enable_time_max_pulse_ch3 As Byte
    Public enable_time_max_pulse_ch4 As Byte
    ''' <summary>
    ''' Number of times Show_mesured_times requests and colours. DataGridView1 must hold at least
    ''' this many rows when the colouring loop runs. The method resets it to 0, so it must be set
    ''' again before each call.
    ''' </summary>
    Public MAX_VAL_TIMES As Byte
    ''' <summary>
    ''' Selected channel, 1 to 4, written by the Button13 to Button16 handlers. It also indexes the
    ''' threshold arrays val_min_time_impulse, val_max_time_impulse and val_oneshot_time_impulse.
    ''' </summary>
    Public ingresso_scelto As Byte

    ''' <summary>
    ''' Requests the selected channel's times with index 0 and then indexes 1 to MAX_VAL_TIMES. It
    ''' colours rows 0 to MAX_VAL_TIMES - 1 by comparing column 1 with the channel's thresholds,
    ''' then sorts the grid by that column, largest first.
    ''' </summary>
    Public Function Show_mesured_times()
        DataGridView1.Rows.Clear()
        DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Descending)

        Leggi_N_tempi_impulsi_misurati(numero_di_serie_scheda, ingresso_scelto, 0, codice_lettura_dati)
        My_delay(100)
        ' With MAX_VAL_TIMES at 0, this loop and the colouring loop both run zero times.
        For n = 1 To MAX_VAL_TIMES
            Leggi_tempo_impulsi_misurati(numero_di_serie_scheda, ingresso_scelto, n, codice_lettura_dati)
        Next

        ' Each row starts DarkGreen and the checks below overwrite it, so the last matching check
        ' decides the colour. Example with minimum 10, maximum 50, one-shot 80 and the upper bound
        ' enabled: 30 turns orange, 60 stays green, and 90 skips orange but turns red.
        For n = 0 To MAX_VAL_TIMES - 1
            DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.DarkGreen
            ' An ingresso_scelto outside 1 to 4 matches no case, so only the red check can change
            ' the row.
            Select Case ingresso_scelto
                Case 1
                    Select Case enable_time_max_pulse_ch1
                        Case 1
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) And (DataGridView1.Item(1, n).Value < val_max_time_impulse(ingresso_scelto)) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                        Case 0
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                    End Select
                Case 2
                    Select Case enable_time_max_pulse_ch2
                        Case 1
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) And (DataGridView1.Item(1, n).Value < val_max_time_impulse(ingresso_scelto)) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                        Case 0
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                    End Select
                Case 3
                    Select Case enable_time_max_pulse_ch3
                        Case 1
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) And (DataGridView1.Item(1, n).Value < val_max_time_impulse(ingresso_scelto)) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                        Case 0
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                    End Select
                Case 4
                    Select Case enable_time_max_pulse_ch4
                        Case 1
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) And (DataGridView1.Item(1, n).Value < val_max_time_impulse(ingresso_scelto)) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                        Case 0
                            If DataGridView1.Item(1, n).Value >= val_min_time_impulse(ingresso_scelto) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Orange
                    End Select
            End Select

            ' Runs after the orange checks for every channel, so reaching the one-shot threshold
            ' makes the row red whatever the band result was.
            If DataGridView1.Item(1, n).Value >= val_oneshot_time_impulse(ingresso_scelto) Then DataGridView1.Rows(n).DefaultCellStyle.BackColor = Color.Red
        Next

        MAX_VAL_TIMES = 0
        ' The indexes used in the colouring loop refer to the row order before this sort.
        DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        Label5.Text = "Channel  n." & ingresso_scelto

    End Function

    ''' <summary>
    ''' Waits at least mSec milliseconds, at most 65535 because mSec is a UShort, while the form
    ''' keeps processing messages. Callers use it to pause before reads and to give the device time
    ''' to reply before ReadExisting.
    ''' </summary>
    Public Function My_delay(ByVal mSec As UShort)

        Dim tick_inizio As Long = Environment.TickCount
        ' Application.DoEvents keeps the form painting and lets clicks and Timer1 ticks run inside
        ' this wait, so every caller can be re-entered before it resumes. The elapsed time is
        ' taken modulo 2^32, so the wait also ends when the tick counter wraps to negative.
        Do Until ((Environment.TickCount - tick_inizio) And &HFFFFFFFFL) >= mSec
            Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Clears PictureBox1 to blue through a Graphics from CreateGraphics. Drawing made this way is
    ''' not kept, so the control's next repaint replaces it.
    ''' </summary>
    Public Function Disegna_linea_picturebox()
        Dim myPen As Pen
        Dim formGraphics As Graphics
        formGraphics = PictureBox1.CreateGraphics()
        myPen = New Pen(System.Drawing.Color.Red, 1)
        formGraphics.Clear(Color.Blue)
        formGraphics.Dispose()
        myPen.Dispose()
    End Function

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint

    End Sub

    ''' <summary>
    ''' Channel 2 button. Its three If blocks are tested in turn, not as alternatives: a Single
    ''' read, starting Run mode, and a request while running. After a Single read the button is
    ''' Silver again, but while Button39 still reads Single the Run test stays false.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click

        ingresso_scelto = 2
        Show_n_alarm_level(ingresso_scelto)
        Me.Cursor = Cursors.WaitCursor
        ' A single read starts only while the button is Silver and Stato_Button13 is 0. The other
        ' channel buttons, Button39 and Timer1 are switched off first, because My_delay lets
        ' queued clicks and ticks run before this handler returns.
        If Button14.BackColor = Color.Silver And Button39.Text = "Single" And Stato_Button13 = 0 Then
            Button39.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Button14.BackColor = Color.Red
            Timer1.Enabled = False
            Button13.Enabled = False
            Button15.Enabled = False
            Button16.Enabled = False
            My_delay(200)

            ' Finally restores the buttons, Stato_Button13 and the cursor even if the read or the
            ' grid update throws, so the form is not left with the channels locked.
            Try
                Leggi_oscilloscopio(2)
                Show_mesured_times()
            Finally
                Button14.BackColor = Color.Silver
                Stato_Button13 = 0
                Button39.Enabled = True
                Button13.Enabled = True
                Button15.Enabled = True
                Button16.Enabled = True
                Me.Cursor = Cursors.Default
            End Try
        End If
        ' Starts Run mode. The button turns Red as the running marker, the other channels and
        ' Button39 are locked, Stato_Button13 becomes 2, and Stato_Button13X is cleared before
        ' Timer1 starts.
        If Button14.BackColor = Color.Silver And Button39.Text = "Run" Then
            Button39.Enabled = False
            Button14.BackColor = Color.Red
            Button13.Enabled = False
            Button15.Enabled = False
            Button16.Enabled = False
            Stato_Button13 = 2
            Stato_Button13X = 0
            Timer1.Enabled = True
        End If
        ' A click while running takes effect only when Stato_Button13X is 1. The Run start above
        ' clears that flag, so the click that starts Run mode cannot also enter this branch.
        If Button14.BackColor = Color.Red And Button39.Text = "Run" And Stato_Button13X = 1 Then
            Stato_Button13 = 4
            Stato_Button13X = 0
        End If
    End Sub

    ''' <summary>
    ''' Channel 1 counterpart of Button14_Click, with the same three branches.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click

        ingresso_scelto = 1
        Show_n_alarm_level(ingresso_scelto)
        Me.Cursor = Cursors.WaitCursor
        If Button13.BackColor = Color.Silver And Button39.Text = "Single" And Stato_Button13 = 0 Then
            Button13.BackColor = Color.Red
            Button39.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Timer1.Enabled = False
            Button14.Enabled = False
            Button15.Enabled = False
            Button16.Enabled = False
            My_delay(200)

            Try
                Leggi_oscilloscopio(1)
                Show_mesured_times()
            Finally
                Stato_Button13 = 0
                Button39.Enabled = True
                Button14.Enabled = True
                Button15.Enabled = True
                Button16.Enabled = True
                Me.Cursor = Cursors.Default
                Button13.BackColor = Color.Silver
            End Try
        End If
        If Button13.BackColor = Color.Silver And Button39.Text = "Run" Then
            Button13.BackColor = Color.Red
            Button39.Enabled = False
            Button14.Enabled = False
            Button15.Enabled = False
            Button16.Enabled = False
            Stato_Button13 = 2
            Stato_Button13X = 0
            Timer1.Enabled = True
        End If
        If Button13.BackColor = Color.Red And Button39.Text = "Run" And Stato_Button13X = 1 Then
            Stato_Button13 = 4
            Stato_Button13X = 0
        End If

    End Sub

    ''' <summary>
    ''' Shows the alarm level of channel 1 to 4, taken from NumericUpDown2, 11, 17 or 23. For any
    ''' other channel valore_corrente stays 0. The control's Decimal value is converted to Short, so
    ''' a fraction is rounded.
    ''' </summary>
    Public Function Show_n_alarm_level(ByVal alarm_level As Short)
        Dim valore_corrente As Short
        Select Case alarm_level
            Case 1
                valore_corrente = NumericUpDown2.Value
            Case 2
                valore_corrente = NumericUpDown11.Value
            Case 3
                valore_corrente = NumericUpDown17.Value
            Case 4
                valore_corrente = NumericUpDown23.Value
        End Select
        Label6.Text = "Alarm Level ch " & alarm_level & " = " & valore_corrente

    End Function

    ''' <summary>
    ''' Channel 3 counterpart of Button14_Click.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click

        ingresso_scelto = 3
        Show_n_alarm_level(ingresso_scelto)
        Me.Cursor = Cursors.WaitCursor
        If Button15.BackColor = Color.Silver And Button39.Text = "Single" And Stato_Button13 = 0 Then
            Button39.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Button15.BackColor = Color.Red
            Timer1.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
            Button16.Enabled = False
            My_delay(200)
            Try
                Leggi_oscilloscopio(3)
                Show_mesured_times()
            Finally
                Button15.BackColor = Color.Silver
                Stato_Button13 = 0
                Button39.Enabled = True
                Button13.Enabled = True
                Button14.Enabled = True
                Button16.Enabled = True
                Me.Cursor = Cursors.Default
            End Try
        End If
        If Button15.BackColor = Color.Silver And Button39.Text = "Run" Then
            Button39.Enabled = False
            Button15.BackColor = Color.Red
            Button13.Enabled = False
            Button14.Enabled = False
            Button16.Enabled = False
            Stato_Button13 = 2
            Stato_Button13X = 0
            Timer1.Enabled = True
        End If
        If Button15.BackColor = Color.Red And Button39.Text = "Run" And Stato_Button13X = 1 Then
            Stato_Button13 = 4
            Stato_Button13X = 0
        End If

    End Sub

    ''' <summary>
    ''' Channel 4 counterpart of Button14_Click.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click

        ingresso_scelto = 4
        Show_n_alarm_level(ingresso_scelto)
        Me.Cursor = Cursors.WaitCursor
        If Button16.BackColor = Color.Silver And Button39.Text = "Single" And Stato_Button13 = 0 Then
            Button39.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Button16.BackColor = Color.Red
            Timer1.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
            Button15.Enabled = False
            My_delay(200)
            Try
                Leggi_oscilloscopio(4)
                Show_mesured_times()
            Finally
                Button16.BackColor = Color.Silver
                Stato_Button13 = 0
                Button39.Enabled = True
                Button13.Enabled = True
                Button14.Enabled = True
                Button15.Enabled = True
                Me.Cursor = Cursors.Default
            End Try
        End If
        If Button16.BackColor = Color.Silver And Button39.Text = "Run" Then
            Button39.Enabled = False
            Button16.BackColor = Color.Red
            Button13.Enabled = False
            Button14.Enabled = False
            Button15.Enabled = False
            Stato_Button13 = 2
            Stato_Button13X = 0
            Timer1.Enabled = True
        End If
        If Button16.BackColor = Color.Red And Button39.Text = "Run" And Stato_Button13X = 1 Then
            Stato_Button13 = 4
            Stato_Button13X = 0
        End If

    End Sub

    ''' <summary>
    ''' Sends a gain value for one channel. On a valid reply it shows the gain the device echoes on
    ''' that channel's button and NumericUpDown. A mismatched or refused reply turns the button red,
    ''' and a reply whose length is not 43 changes nothing.
    ''' </summary>
    Public Function Scrivi_guadagno_segnale(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim write_command_string As String = ""
        Dim serial_number_string As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_string As String = ""
        Dim valore_string As String = ""
        'formattiamo dati in formato stringa
        If serial_number < 10 Then serial_number_string = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_number_string = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_number_string = "0" & Mid(Str(serial_number), 2, 3)
        ' Numbers above 9999 keep only their first four digits, so 12345 is sent as 1234. Every
        ' UShort therefore yields exactly four characters, and the channel and value fields below
        ' do the same.
        If serial_number > 999 Then serial_number_string = Mid(Str(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_string = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_string = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_string = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_string = Mid(Str(ingresso), 2, 4)


        If valore < 10 Then valore_string = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_string = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_string = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_string = Mid(Str(valore), 2, 4)


        ' The fields are joined with no separators. Each field's position in the frame therefore
        ' depends on the lengths of MAC and indirizzo_guadagno_amplificatore.
        write_command_string = MAC & serial_number_string & riempitivo & ingresso_string & indirizzo_guadagno_amplificatore & valore_string & cod

        'ricavo le due variabili impostate, serial number e guadagno nche' compaiano sulla schermata
        Dim NumberStringX As String
        Dim valore_impostato As Int16
        ' Using closes and disposes the port when the block ends, even after an exception, so each
        ' call opens the port afresh.
        Using com1 As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            com1.WriteLine(write_command_string)
            'lettura
            My_delay(50)
            ' ReadExisting returns only what arrived during the 50 ms wait, without blocking.
            ' returnStr and lenghStr are not local, so they keep this reply after the call.
            returnStr = com1.ReadExisting()
            lenghStr = Len(returnStr)
            ' A reply of any other length, including an empty one, skips every update, and the
            ' button keeps its previous colour and text.
            If lenghStr = 43 Then
                ' Characters 29 to 32 of the sent command must reappear at the same place in the
                ' reply. The reply's characters 37 to 40 must also equal Ok_write_data. Otherwise
                ' the button turns red.
                NumberStringX = Mid(write_command_string, 29, 4)


                If NumberStringX = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    ' Val reads characters 33 to 36 as a number, so 0102 gives 102. Text that does
                    ' not start with a digit gives 0.
                    valore_impostato = Val(Mid(returnStr, 33, 4))

                    Select Case ingresso
                        Case 1
                            Button40.BackColor = Color.Silver
                            ' Reply codes 100 to 104 map to gains -1 to -5, and 0 also maps to -1.
                            ' Any other code is shown unchanged, so 102 displays Gain -3.
                            Select Case valore_impostato
                                Case 0
                                    valore_impostato = -1
                                Case 100
                                    valore_impostato = -1
                                Case 101
                                    valore_impostato = -2
                                Case 102
                                    valore_impostato = -3
                                Case 103
                                    valore_impostato = -4
                                Case 104
                                    valore_impostato = -5
                            End Select
                            Button40.Text = "Gain " & valore_impostato
                            ' Setting Value outside the control's Minimum to Maximum range throws,
                            ' so the mapped gain must fit those limits.
                            NumericUpDown1.Value = valore_impostato
                        Case 2
                            Button47.BackColor = Color.Silver
                            Select Case valore_impostato
                                Case 0
                                    valore_impostato = -1
                                Case 100
                                    valore_impostato = -1
                                Case 101
                                    valore_impostato = -2
                                Case 102
                                    valore_impostato = -3
                                Case 103
                                    valore_impostato = -4
                                Case 104
                                    valore_impostato = -5
                            End Select
                            Button47.Text = "Gain " & valore_impostato
                            NumericUpDown12.Value = valore_impostato
                        Case 3
                            Button53.BackColor = Color.Silver
                            Select Case valore_impostato
                                Case 0
                                    valore_impostato = -1
                                Case 100
                                    valore_impostato = -1
                                Case 101
                                    valore_impostato = -2
                                Case 102
                                    valore_impostato = -3
                                Case 103
                                    valore_impostato = -4
                                Case 104
                                    valore_impostato = -5
                            End Select
                            Button53.Text = "Gain " & valore_impostato
                            NumericUpDown18.Value = valore_impostato
                        Case 4
                            Button59.BackColor = Color.Silver
                            Select Case valore_impostato
                                Case 0
                                    valore_impostato = -1
                                Case 100
                                    valore_impostato = -1
                                Case 101
                                    valore_impostato = -2
                                Case 102
                                    valore_impostato = -3
                                Case 103
                                    valore_impostato = -4
                                Case 104
                                    valore_impostato = -5
                            End Select
                            Button59.Text = "Gain " & valore_impostato
                            NumericUpDown24.Value = valore_impostato
                    End Select


                Else
                    Select Case ingresso
                        Case 1
                            Button40.BackColor = Color.Red
                        Case 2
                            Button47.BackColor = Color.Red
                        Case 3
                            Button53.BackColor = Color.Red
                        Case 4
                            Button59.BackColor = Color.Red
                    End Select
                End If

            End If
        End Using

    End Function

    ''' <summary>
    ''' Sends an alarm sensitivity value for one channel. It uses the same framing, timing and reply
    ''' checks as Scrivi_guadagno_segnale, but with indirizzo_valore_sensibilità and Button41, 51,
    ''' 57 or 63.
    ''' </summary>
    Public Function Scrivi_sensibilità_allarme(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim write_command_string As String = ""
        Dim serial_number_string As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_string As String = ""
        Dim valore_string As String = ""
        'formattiamo dati in formato stringa
        If serial_number < 10 Then serial_number_string = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_number_string = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_number_string = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_number_string = Mid(Str(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_string = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_string = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_string = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_string = Mid(Str(ingresso), 2, 4)


        If valore < 10 Then valore_string = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_string = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_string = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_string = Mid(Str(valore), 2, 4)

        write_command_string = MAC & serial_number_string & riempitivo & ingresso_string & indirizzo_valore_sensibilità & valore_string & cod

        'ricavo le due variabili impostate, serial number e guadagno nche' compaiano sulla schermata
        Dim NumberStringX As String
        Using com1 As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            com1.WriteLine(write_command_string)
            'lettura
            My_delay(50)
            returnStr = com1.ReadExisting()
            lenghStr = Len(returnStr)
            If lenghStr = 43 Then
                NumberStringX = Mid(write_command_string, 29, 4)


                ' On success the button shows the requested valore, not the value at characters 33
                ' to 36 of the reply.
                If NumberStringX = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    Select Case ingresso
                        Case 1
                            Button41.BackColor = Color.Silver
                            Button41.Text = "Alarm level " & valore
                        Case 2
                            Button51.BackColor = Color.Silver
                            Button51.Text = "Alarm level " & valore
                        Case 3
                            Button57.BackColor = Color.Silver
                            Button57.Text = "Alarm level " & valore
                        Case 4
                            Button63.BackColor = Color.Silver
                            Button63.Text = "Alarm level " & valore
                    End Select
                Else
                    ' Red marks a 43-character reply that failed the echo or OK check. A channel
                    ' outside 1 to 4 gets no visible result.
                    Select Case ingresso
                        Case 1
                            Button41.BackColor = Color.Red
                        Case 2
                            Button51.BackColor = Color.Red
                        Case 3
                            Button57.BackColor = Color.Red
                        Case 4
                            Button63.BackColor = Color.Red
                    End Select
                End If

            End If
        End Using

    End Function


End Class
