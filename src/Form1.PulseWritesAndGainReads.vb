' Sends per-input settings to a device over a serial port and reads two settings back, then
' updates the form's buttons and numeric controls with the outcome. Each of the five functions
' builds the same text frame in this order: the form's MAC string, the serial number as four
' digits, a four-character filler, the input number as four digits, a register string held in a
' form field, the value as four digits, and the caller's cod suffix. The three write functions
' open the port themselves, send the frame, wait 50 ms and read the reply into the shared
' returnStr and lenghStr fields. The two read functions pass the frame to RX_DATI and then inspect
' those same fields. A reply is accepted only if it is 43 characters long, echoes the frame's four
' characters at position 29 and carries the expected acknowledgment string at position 37. The
' matching button turns silver on success and red on a mismatch, while a reply of any other length
' leaves it unchanged.
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the minimum pulse time for one input (1 to 4). When the device acknowledges it, the
    ''' function labels that input's button with valore, re-enables two related buttons and records
    ''' the input's numeric control value in val_min_time_impulse. No return value is assigned, so
    ''' callers receive Nothing.
    ''' </summary>
    Function Scrivi_tempo_minimo_impulso_allarme(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim valore_codificato1 As String = ""
        Dim serial_number_codificato As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_codificato As String = ""
        Dim valore_codificato2 As String = ""
        ' Four-digit zero padding works because Str puts a leading space before a non-negative
        ' number, so Mid(...,2,k) takes only the digits: 7 becomes "0007" and 42 becomes "0042".
        ' Above 9999 only the first four digits survive, so 12345 is sent as "1234".
        If serial_number < 10 Then serial_number_codificato = "000" + Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_number_codificato = "00" + Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_number_codificato = "0" + Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_number_codificato = Mid(Str(serial_number), 2, 4)
        ' A fixed four-character filler sits between the serial number and the input number in
        ' each frame built here.
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_codificato = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_codificato = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_codificato = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_codificato = Mid(Str(ingresso), 2, 4)
        ' The value gets the same padding as the serial number and travels as four decimal digits.
        If valore < 10 Then valore_codificato2 = "000" + Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_codificato2 = "00" + Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_codificato2 = "0" + Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_codificato2 = Mid(Str(valore), 2, 4)
        ' The echo check below compares characters 29 to 32 of this frame, so what lands there
        ' depends on the lengths of MAC and the register string before the value.
        valore_codificato1 = Me.MAC + serial_number_codificato + riempitivo + ingresso_codificato + indirizzo_tempo_minimo_impulso + valore_codificato2 + cod
        ' The port is opened for each call and closed when the Using block ends, so each write
        ' holds it only for this one exchange. Nothing here catches an exception from
        ' OpenSerialPort, so any such exception reaches the caller.
        Using SerialPort1 As SerialPort = My.Computer.Ports.OpenSerialPort((porta_comunicazione), TX_SPEED, Parity.None)
            SerialPort1.WriteLine(valore_codificato1)
            ' The fixed 50 ms pause is the only wait for the reply. ReadExisting returns just what
            ' has arrived by then, so a slower or partial reply has a length other than 43 and is
            ' ignored.
            My_delay(50)
            ' returnStr and lenghStr are form-level fields, so they keep this reply after the call
            ' and are shared with the read functions below.
            returnStr = SerialPort1.ReadExisting
            lenghStr = Len(returnStr)
            ' Any reply that is not exactly 43 characters is ignored entirely: no button changes
            ' colour, so the previous state stays visible.
            If lenghStr = 43 Then
                ' The frame variable is reused to hold only its four characters from position 29,
                ' for the echo comparison.
                valore_codificato1 = Mid(valore_codificato1, 29, 4)
                ' Success needs both a matching echo and the acknowledgment at positions 37 to 40
                ' equal to Ok_write_data; VB's And evaluates both sides.
                If (valore_codificato1 = Mid(returnStr, 29, 4)) And (Ok_write_data = Mid(returnStr, 37, 4)) Then
                    ' Only inputs 1 to 4 have controls, so any other input number updates nothing
                    ' in either branch.
                    Select Case ingresso
                        Case 1
                            Button42.Text = "min. pulse time " & valore
                            Button42.BackColor = System.Drawing.Color.Silver
                            Button80.Enabled = True
                            Button81.Enabled = True
                            ' This stores the numeric control's current value, not valore, so the
                            ' two agree only if the caller passed that control's value.
                            val_min_time_impulse(1) = NumericUpDown3.Value
                        Case 2
                            Button50.Text = "min. pulse time " & valore
                            Button50.BackColor = System.Drawing.Color.Silver
                            Button85.Enabled = True
                            Button82.Enabled = True
                            val_min_time_impulse(2) = NumericUpDown10.Value
                        Case 3
                            Button56.Text = "min. pulse time " & valore
                            Button56.BackColor = System.Drawing.Color.Silver
                            Button86.Enabled = True
                            Button83.Enabled = True
                            val_min_time_impulse(3) = NumericUpDown16.Value
                        Case 4
                            Button62.Text = "min. pulse time " & valore
                            Button62.BackColor = System.Drawing.Color.Silver
                            Button87.Enabled = True
                            Button84.Enabled = True
                            val_min_time_impulse(4) = NumericUpDown22.Value
                    End Select
                Else
                    ' A 43-character reply that fails either check marks the input's button red
                    ' without changing its text.
                    Select Case ingresso
                        Case 1
                            Button42.BackColor = System.Drawing.Color.Red
                        Case 2
                            Button50.BackColor = System.Drawing.Color.Red
                        Case 3
                            Button56.BackColor = System.Drawing.Color.Red
                        Case 4
                            Button62.BackColor = System.Drawing.Color.Red
                    End Select
                End If

            End If
        End Using
    End Function

    ''' <summary>
    ''' Writes the number of pulses for one input, using the same frame, 50 ms exchange and
    ''' 43-character reply check as the minimum pulse time write. On success it only relabels the
    ''' input's button and turns it silver.
    ''' </summary>
    Function Scrivi_numero_impulsi_allarme(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim valore_codificato1 As String = ""
        Dim serial_number_codificato As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_codificato As String = ""
        Dim valore_codificato2 As String = ""
        If serial_number < 10 Then serial_number_codificato = "000" + Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_number_codificato = "00" + Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_number_codificato = "0" + Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_number_codificato = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_codificato = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_codificato = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_codificato = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_codificato = Mid(Str(ingresso), 2, 4)
        If valore < 10 Then valore_codificato2 = "000" + Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_codificato2 = "00" + Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_codificato2 = "0" + Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_codificato2 = Mid(Str(valore), 2, 4)
        ' The frame differs from the minimum pulse time write only in the register string
        ' indirizzo_numero_impulsi.
        valore_codificato1 = Me.MAC + serial_number_codificato + riempitivo + ingresso_codificato + indirizzo_numero_impulsi + valore_codificato2 + cod
        Using SerialPort1 As SerialPort = My.Computer.Ports.OpenSerialPort((porta_comunicazione), TX_SPEED, Parity.None)
            SerialPort1.WriteLine(valore_codificato1)
            My_delay(50)
            returnStr = SerialPort1.ReadExisting
            lenghStr = Len(returnStr)
            ' As in the other writes, a reply of another length leaves the buttons untouched.
            If lenghStr = 43 Then
                valore_codificato1 = Mid(valore_codificato1, 29, 4)
                If (valore_codificato1 = Mid(returnStr, 29, 4)) And (Ok_write_data = Mid(returnStr, 37, 4)) Then
                    Select Case ingresso
                        Case 1
                            Button45.BackColor = System.Drawing.Color.Silver
                            Button45.Text = "N. of pulses " & valore
                        Case 2
                            Button46.BackColor = System.Drawing.Color.Silver
                            Button46.Text = "N. of pulses " & valore
                        Case 3
                            Button52.BackColor = System.Drawing.Color.Silver
                            Button52.Text = "N. of pulses " & valore
                        Case 4
                            Button58.BackColor = System.Drawing.Color.Silver
                            Button58.Text = "N. of pulses " & valore
                    End Select
                Else
                    ' Red marks a 43-character reply whose echo or acknowledgment did not match.
                    Select Case ingresso
                        Case 1
                            Button45.BackColor = System.Drawing.Color.Red
                        Case 2
                            Button46.BackColor = System.Drawing.Color.Red
                        Case 3
                            Button52.BackColor = System.Drawing.Color.Red
                        Case 4
                            Button58.BackColor = System.Drawing.Color.Red
                    End Select
                End If
            End If

        End Using
    End Function

    ''' <summary>
    ''' Writes the pulse counting time for one input with the same exchange and checks, using the
    ''' register string indirizzo_tempo_conteggio_impulsi. On success the input's button shows "time
    ''' count" followed by valore.
    ''' </summary>
    Function Scrivi_tempo_conteggio_impulsi_allarme(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim valore_codificato1 As String = ""
        Dim serial_number_codificato As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_codificato As String = ""
        Dim valore_codificato2 As String = ""
        If serial_number < 10 Then serial_number_codificato = "000" + Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_number_codificato = "00" + Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_number_codificato = "0" + Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_number_codificato = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_codificato = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_codificato = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_codificato = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_codificato = Mid(Str(ingresso), 2, 4)
        If valore < 10 Then valore_codificato2 = "000" + Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_codificato2 = "00" + Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_codificato2 = "0" + Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_codificato2 = Mid(Str(valore), 2, 4)
        valore_codificato1 = Me.MAC + serial_number_codificato + riempitivo + ingresso_codificato + indirizzo_tempo_conteggio_impulsi + valore_codificato2 + cod
        Using SerialPort1 As SerialPort = My.Computer.Ports.OpenSerialPort((porta_comunicazione), TX_SPEED, Parity.None)
            SerialPort1.WriteLine(valore_codificato1)
            My_delay(50)
            returnStr = SerialPort1.ReadExisting
            lenghStr = Len(returnStr)
            If lenghStr = 43 Then
                valore_codificato1 = Mid(valore_codificato1, 29, 4)
                If (valore_codificato1 = Mid(returnStr, 29, 4)) And (Ok_write_data = Mid(returnStr, 37, 4)) Then
                    Select Case ingresso
                        Case 1
                            Button44.BackColor = System.Drawing.Color.Silver
                            Button44.Text = "time count " & valore
                        Case 2
                            Button48.BackColor = System.Drawing.Color.Silver
                            Button48.Text = "time count " & valore
                        Case 3
                            Button54.BackColor = System.Drawing.Color.Silver
                            Button54.Text = "time count " & valore
                        Case 4
                            Button60.BackColor = System.Drawing.Color.Silver
                            Button60.Text = "time count " & valore
                    End Select
                Else
                    Select Case ingresso
                        Case 1
                            Button44.BackColor = System.Drawing.Color.Red
                        Case 2
                            Button48.BackColor = System.Drawing.Color.Red
                        Case 3
                            Button54.BackColor = System.Drawing.Color.Red
                        Case 4
                            Button60.BackColor = System.Drawing.Color.Red
                    End Select
                End If

            End If
        End Using
    End Function

    ''' <summary>
    ''' Reads the amplifier gain of one input and shows it on the input's button and numeric
    ''' control. valore still fills the four value digits of the request, but the result comes from
    ''' the reply's digits at 33 to 36. Like the others, this function returns Nothing.
    ''' </summary>
    Function Leggi_guadagno_segnale(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim valore_codificato1 As String = ""
        Dim serial_number_codificato As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_codificato As String = ""
        Dim valore_codificato2 As String = ""
        If serial_number < 10 Then serial_number_codificato = "000" + Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_number_codificato = "00" + Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_number_codificato = "0" + Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_number_codificato = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_codificato = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_codificato = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_codificato = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_codificato = Mid(Str(ingresso), 2, 4)
        If valore < 10 Then valore_codificato2 = "000" + Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_codificato2 = "00" + Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_codificato2 = "0" + Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_codificato2 = Mid(Str(valore), 2, 4)
        ' The request uses the gain register string. Unlike the writes, the exchange goes through
        ' RX_DATI instead of opening the port here.
        valore_codificato1 = Me.MAC + serial_number_codificato + riempitivo + ingresso_codificato + indirizzo_guadagno_amplificatore + valore_codificato2 + cod
        ' The checks below read the form-level lenghStr and returnStr after RX_DATI returns, so
        ' they act on whatever reply those fields hold at that point.
        RX_DATI(valore_codificato1)
        If lenghStr = 43 Then
            valore_codificato1 = Mid(valore_codificato1, 29, 4)
            ' A read is accepted against Ok_read_data, not against the write acknowledgment.
            If (valore_codificato1 = Mid(returnStr, 29, 4)) And (Ok_read_data = Mid(returnStr, 37, 4)) Then
                Dim valore_lettura As Short
                Dim x1 As Short
                ' Val parses the four reply characters at 33 to 36 as a decimal number, and the
                ' result is stored in a Short. Text that does not start with digits parses as 0.
                x1 = Val(Mid(returnStr, 33, 4))
                valore_lettura = x1
                Select Case ingresso
                    Case 1
                        Button40.BackColor = System.Drawing.Color.Silver
                        ' Raw codes 100 to 104 map to gains -1 to -5, and 0 also maps to -1. For
                        ' example, "0102" parses to 102 and is shown as -3. Any other code, such
                        ' as 5, is shown unchanged.
                        Select Case x1
                            Case 0, 100
                                valore_lettura = -1
                            Case 101
                                valore_lettura = -2
                            Case 102
                                valore_lettura = -3
                            Case 103
                                valore_lettura = -4
                            Case 104
                                valore_lettura = -5
                        End Select
                        Button40.Text = "Gain " & valore_lettura
                        ' Setting NumericUpDown.Value throws ArgumentOutOfRangeException if the
                        ' mapped gain lies outside the control's Minimum to Maximum range. Those
                        ' limits must therefore cover -5 as well as any raw codes passed through
                        ' unchanged.
                        NumericUpDown1.Value = valore_lettura
                    Case 2
                        Button47.BackColor = System.Drawing.Color.Silver
                        Select Case x1
                            Case 0, 100
                                valore_lettura = -1
                            Case 101
                                valore_lettura = -2
                            Case 102
                                valore_lettura = -3
                            Case 103
                                valore_lettura = -4
                            Case 104
                                valore_lettura = -5
                        End Select
                        Button47.Text = "Gain " & valore_lettura
                        NumericUpDown12.Value = valore_lettura
                    Case 3
                        Button53.BackColor = System.Drawing.Color.Silver
                        Select Case x1
                            Case 0, 100
                                valore_lettura = -1
                            Case 101
                                valore_lettura = -2
                            Case 102
                                valore_lettura = -3
                            Case 103
                                valore_lettura = -4
                            Case 104
                                valore_lettura = -5
                        End Select
                        Button53.Text = "Gain " & valore_lettura
                        NumericUpDown18.Value = valore_lettura
                    Case 4
                        Button59.BackColor = System.Drawing.Color.Silver
                        Select Case x1
                            Case 0, 100
                                valore_lettura = -1
                            Case 101
                                valore_lettura = -2
                            Case 102
                                valore_lettura = -3
                            Case 103
                                valore_lettura = -4
                            Case 104
                                valore_lettura = -5
                        End Select
                        Button59.Text = "Gain " & valore_lettura
                        NumericUpDown24.Value = valore_lettura
                End Select
            Else
                ' A 43-character reply with a wrong echo or acknowledgment turns the gain button
                ' red and leaves the numeric control as it was.
                Select Case ingresso
                    Case 1
                        Button40.BackColor = System.Drawing.Color.Red
                    Case 2
                        Button47.BackColor = System.Drawing.Color.Red
                    Case 3
                        Button53.BackColor = System.Drawing.Color.Red
                    Case 4
                        Button59.BackColor = System.Drawing.Color.Red
                End Select
            End If

        End If
    End Function

    ''' <summary>
    ''' Reads the alarm sensitivity level of one input through RX_DATI. It copies the reply's value
    ''' digits straight to the input's button and numeric control, without the remapping that the
    ''' gain read applies.
    ''' </summary>
    Function Leggi_sensibilità_allarme(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim valore_codificato1 As String = ""
        Dim serial_number_codificato As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_codificato As String = ""
        Dim valore_codificato2 As String = ""
        If serial_number < 10 Then serial_number_codificato = "000" + Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_number_codificato = "00" + Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_number_codificato = "0" + Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_number_codificato = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_codificato = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_codificato = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_codificato = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_codificato = Mid(Str(ingresso), 2, 4)
        If valore < 10 Then valore_codificato2 = "000" + Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_codificato2 = "00" + Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_codificato2 = "0" + Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_codificato2 = Mid(Str(valore), 2, 4)
        ' The frame layout is the same, with the sensitivity register string in the register
        ' position.
        valore_codificato1 = Me.MAC + serial_number_codificato + riempitivo + ingresso_codificato + indirizzo_valore_sensibilità + valore_codificato2 + cod
        RX_DATI(valore_codificato1)
        If lenghStr = 43 Then
            valore_codificato1 = Mid(valore_codificato1, 29, 4)
            If (valore_codificato1 = Mid(returnStr, 29, 4)) And (Ok_read_data = Mid(returnStr, 37, 4)) Then
                Select Case ingresso
                    Case 1
                        ' Str adds a leading space before a non-negative value, so a reply value
                        ' of "0075" is shown as "Alarm level  75" with two spaces.
                        Button41.Text = "Alarm level " & Str(Val(Mid(returnStr, 33, 4)))
                        Button41.BackColor = System.Drawing.Color.Silver
                        ' The reply digits are parsed again for the control. A value outside the
                        ' control's Minimum to Maximum range throws instead of being clipped.
                        NumericUpDown2.Value = Val(Mid(returnStr, 33, 4))
                    Case 2
                        Button51.Text = "Alarm level " & Str(Val(Mid(returnStr, 33, 4)))
                        Button51.BackColor = System.Drawing.Color.Silver
                        NumericUpDown11.Value = Val(Mid(returnStr, 33, 4))
                    Case 3
                        Button57.Text = "Alarm level " & Str(Val(Mid(returnStr, 33, 4)))
                        Button57.BackColor = System.Drawing.Color.Silver
                        NumericUpDown17.Value = Val(Mid(returnStr, 33, 4))
                    Case 4
                        Button63.Text = "Alarm level " & Str(Val(Mid(returnStr, 33, 4)))
                        Button63.BackColor = System.Drawing.Color.Silver
                        NumericUpDown23.Value = Val(Mid(returnStr, 33, 4))
                End Select
            Else
                ' On a mismatch the button turns red and the control keeps its previous value.
                Select Case ingresso
                    Case 1
                        Button41.BackColor = System.Drawing.Color.Red
                    Case 2
                        Button51.BackColor = System.Drawing.Color.Red
                    Case 3
                        Button57.BackColor = System.Drawing.Color.Red
                    Case 4
                        Button63.BackColor = System.Drawing.Color.Red
                End Select
            End If

        End If
    End Function


End Class
