Imports System.IO.Ports
Imports Microsoft.VisualBasic.FileIO
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the nine alarm parameters one after another, each with the serial number, 4 as the
    ''' input and codice_lettura_dati, while Button25 is red. It then marks the matching fields as
    ''' current and enables Button62, Button87 and Button84.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Me.Cursor = Cursors.WaitCursor
        Button25.BackColor = Color.Red

        ' The reads run in a fixed order. Each waits 40 ms before the next so one serial exchange
        ' ends before the following one opens the port again.
        Leggi_guadagno_segnale(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_sensibilità_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_t_minimo_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_n_impulsi_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_enable_disable_ch_X(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Call My_delay(40)
        Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 4, 0, codice_lettura_dati)

        ' Turning these fields silver after the reads clears any red "edited" mark. ValueChanged
        ' handlers such as NumericUpDown24's set that mark when a value changes.
        Button25.BackColor = Color.Silver
        NumericUpDown24.BackColor = Color.Silver
        NumericUpDown23.BackColor = Color.Silver
        NumericUpDown22.BackColor = Color.Silver
        NumericUpDown19.BackColor = Color.Silver
        NumericUpDown20.BackColor = Color.Silver
        NumericUpDown21.BackColor = Color.Silver
        NumericUpDown33.BackColor = Color.Silver
        NumericUpDown30.BackColor = Color.Silver
        ' These three buttons are enabled only after a full read, and Button21 enables Button62
        ' and Button87 the same way.
        Button62.Enabled = True
        Button87.Enabled = True
        Button84.Enabled = True

        ' The wait cursor stays up for one more second after the reads before the default cursor
        ' returns.
        Call My_delay(1000)
        Button25.BackColor = Color.Silver

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the reset-to-defaults command for input 4. If OK_RESET(4) then equals 1, it rereads
    ''' every parameter through Button25. Either way it then writes 400 as the one-shot alarm time.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        Me.Cursor = Cursors.WaitCursor
        Button21.BackColor = Color.Red


        ' The one-second pause gives the reset exchange time to finish before OK_RESET is checked.
        Call Scrivi_reset_data_default(numero_di_serie_scheda, 4, 0, codice_scrittura_dati)
        Call My_delay(1000)

        ' OK_RESET is indexed by input number, so element 4 matches the input passed to the reset
        ' call.
        If OK_RESET(4) = 1 Then
            Me.Cursor = Cursors.Default
            Button21.BackColor = Color.Silver
            Call My_delay(1000)
            Button21.BackColor = Color.Silver
            ' PerformClick runs Button25_Click synchronously, so every field is refreshed before
            ' the one-shot write below.
            Button25.PerformClick()
        End If

        ' This write runs whether or not the reset was confirmed, so input 4 always ends with a
        ' one-shot time of 400 sent.
        Call Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 4, 400, codice_scrittura_dati)
        ' The field is set to 400 so it shows the value just written. Its colour is set after the
        ' value, so it ends silver even if a change handler turned it red.
        If Button84.BackColor = Color.Silver Then
            NumericUpDown30.Value = 400
            Button84.BackColor = Color.Silver
            NumericUpDown30.BackColor = Color.Silver

        End If

        ' Button84 is not re-enabled here; it is enabled only by Button25.
        Button62.Enabled = True
        Button87.Enabled = True

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Red marks a value edited on screen but not yet written to the board. The write buttons turn
    ''' it silver again.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        NumericUpDown1.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown24_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown24.ValueChanged
        NumericUpDown24.BackColor = Color.Red
    End Sub
    ''' <summary>
    ''' Sends the tamper aux alarm command and shows the acknowledgment on Button69: silver for
    ''' Ok_write_data, red for Error_write_data. It returns Nothing.
    ''' </summary>
    Function Calcola_allarme_tamper_aux(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)
        Dim str1 As String = ""
        Dim SSSS As String = ""
        Dim IIII As String = ""
        Dim XXXX As String = ""
        Dim VVVV As String = ""

        ' Str puts a leading space before a non-negative number, so Mid from position 2 drops it.
        ' For example 7 gives " 7", then "7", then "0007", and 123 gives "0123". Above 9999 only
        ' the first four digits are kept, so 12345 gives "1234".
        If serial_number < 10 Then SSSS = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then SSSS = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then SSSS = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then SSSS = Mid(Str(serial_number), 2, 4)

        ' The fixed "XXXX" fills the four-character slot between the serial number and the input
        ' number.
        XXXX = "XXXX"

        ' The input and value fields are zero-padded to four characters by the same rule as the
        ' serial number.
        If ingresso < 10 Then IIII = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then IIII = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then IIII = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then IIII = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then VVVV = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then VVVV = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then VVVV = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then VVVV = Mid(Str(valore), 2, 4)

        ' The frame fields run in this order: MAC, serial, filler, input, command address, value,
        ' then the read/write code. The echo check below depends on fixed positions within this
        ' layout.
        str1 = MAC + SSSS + XXXX + IIII + indirizzo_calcola_allarme_tamper_aux + VVVV + cod


        ' The port is opened for this one exchange and closed when the Using block ends, so each
        ' command pays the cost of opening the port.
        Using sp As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            sp.WriteLine(str1)
            ' The 500 ms wait lets the board's reply arrive before ReadExisting takes whatever is
            ' buffered. A slower reply would be read incomplete.
            Call My_delay(500)
            returnStr = sp.ReadExisting()

            ' returnStr and lenghStr are form-level fields, so the last reply stays visible to
            ' other code after this call. Only a 43-character reply is examined; any other length
            ' leaves Button69 unchanged.
            lenghStr = Len(returnStr)
            If lenghStr = 43 Then
                ' str1 is reused to hold characters 29 to 32 of the sent frame. These are compared
                ' with the same positions in the reply to confirm it answers this command.
                str1 = Mid(str1, 29, 4)
                If str1 = Mid(returnStr, 29, 4) Then
                    ' Characters 37 to 40 of the reply carry the status. A code that matches
                    ' neither Ok_write_data nor Error_write_data leaves Button69 as it was.
                    Select Case Mid(returnStr, 37, 4)
                        Case Is = Ok_write_data
                            Button69.BackColor = Color.Silver
                        Case Is = Error_write_data
                            Button69.BackColor = Color.Red
                    End Select

                End If
            End If

        End Using

    End Function

    ''' <summary>
    ''' Sends a test command built like Calcola_allarme_tamper_aux, with test_code in the command
    ''' slot. It reports the outcome through the shared test_ok field, not a return value. test_ok
    ''' becomes 1 only for a 43-character reply that echoes characters 29 to 32 of the frame and
    ''' carries Ok_read_data at 37 to 40. Callers set test_ok to 0 first because a reply of any
    ''' other length leaves it untouched.
    ''' </summary>
    Function Test_allarmi(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal test_code As String, ByVal valore As UInt16, ByVal cod As String)
        Dim str1 As String = ""
        Dim SSSS As String = ""
        Dim IIII As String = ""
        Dim TTTT As String = ""
        Dim XXXX As String = ""
        Dim VVVV As String = ""

        If serial_number < 10 Then SSSS = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then SSSS = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then SSSS = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then SSSS = Mid(Str(serial_number), 2, 4)

        XXXX = "XXXX"

        If ingresso < 10 Then IIII = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then IIII = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then IIII = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then IIII = Mid(Str(ingresso), 2, 4)

        ' test_code is inserted as given, with no padding, so the caller must supply a string of
        ' the right width.
        TTTT = test_code

        If valore < 10 Then VVVV = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then VVVV = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then VVVV = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then VVVV = Mid(Str(valore), 2, 4)

        str1 = MAC + SSSS + XXXX + IIII + TTTT + VVVV + cod


        Using sp As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            sp.WriteLine(str1)
            ' The reply wait here is only 50 ms, against 500 ms in Calcola_allarme_tamper_aux, so
            ' a slow board gives a short reply and test_ok stays 0.
            Call My_delay(50)
            returnStr = sp.ReadExisting()

            lenghStr = Len(returnStr)
            If lenghStr = 43 Then
                str1 = Mid(str1, 29, 4)
                ' Both the echo and the status must match; a correct echo with any other status
                ' sets test_ok to 0.
                If str1 = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                    test_ok = 1
                Else
                    test_ok = 0
                End If

            End If

        End Using

    End Function


    ''' <summary>
    ''' Button26 works as a toggle through its caption. "Alarm Read" starts reading and locks the
    ''' other controls; "Reading" stops. Button72's caption picks a single read or a repeating one
    ''' driven by Timer2.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Me.Cursor = Cursors.AppStarting
        ' The caption, not the colour, holds the start/stop state; the second If acts on the
        ' caption just set here.
        If Button26.Text = "Alarm Read" Then
            Button26.BackColor = Color.Red
            Button26.Text = "Reading"
            NumericUpDown25.Enabled = False
            Button39.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
            Button15.Enabled = False
            Button16.Enabled = False

            GroupBox1.Enabled = False
            GroupBox4.Enabled = False
            GroupBox10.Enabled = False
        Else
            Button26.Text = "Alarm Read"
        End If


        If Button26.Text = "Reading" Then

            ' In single mode the status is read once right here and everything is unlocked again.
            ' In any other mode Timer2 is started at one-second intervals and the controls stay
            ' locked until the next click.
            If Button72.Text = "Single" Then
                Timer2.Enabled = False
                Button26.BackColor = Color.Red

                ' The two-second pause runs before the first read, and the form is busy for the
                ' whole exchange.
                Call My_delay(2000)
                Leggi_stato_allarmi_tamper(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
                Call My_delay(100)
                ' Tamper states are read before signal states, with 100 ms between them so the two
                ' port openings do not overlap.
                Leggi_stato_allarmi_segnali(numero_di_serie_scheda, 4, 0, codice_lettura_dati)

                Button26.BackColor = Color.Silver
                Button26.Text = "Alarm Read"
                NumericUpDown25.Enabled = True
                Button39.Enabled = True
                Button13.Enabled = True
                Button14.Enabled = True
                Button15.Enabled = True
                Button16.Enabled = True
                GroupBox1.Enabled = True
                GroupBox4.Enabled = True
                GroupBox10.Enabled = True
                ' The beep marks the end of a single read and sounds only when sound_on_off is 1.
                If sound_on_off = 1 Then Beep()
                Me.Cursor = Cursors.Default
            Else
                ' In repeat mode the AppStarting cursor stays up, as a sign that polling is
                ' active, until the stop branch restores the default cursor.
                Timer2.Interval = 1000
                Timer2.Enabled = True
            End If

        Else
            ' The stop branch undoes the lock set on start, including GroupBox10, which
            ' Disable_all does not touch.
            Timer2.Enabled = False
            Button26.BackColor = Color.Silver
            NumericUpDown25.Enabled = True
            Button39.Enabled = True
            Button13.Enabled = True
            Button14.Enabled = True
            Button15.Enabled = True
            Button16.Enabled = True

            GroupBox1.Enabled = True
            GroupBox4.Enabled = True
            GroupBox10.Enabled = True
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Toggles the channel 2 alarm test. A silver button sends value 1 and turns red only if the
    ''' board confirms. A red button sends 0 and turns silver only on confirmation, so the colour
    ''' follows the board's last confirmed state.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        ' led_blinking_on keeps Timer4 from being enabled again while the blink is already
        ' running. Button38 clears it and stops the timer.
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If

        ' The controls stay disabled after the test, whatever the result. Only a confirmed
        ' maintenance reset in Button38 enables them again.
        Call Disable_all()
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button30.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch2, 1, codice_lettura_dati)
            If test_ok = 1 Then Button30.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch2, 0, codice_lettura_dati)
            If test_ok = 1 Then Button30.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_ch1.
    ''' </summary>
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()

        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button29.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch1, 1, codice_lettura_dati)
            If test_ok = 1 Then Button29.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch1, 0, codice_lettura_dati)
            If test_ok = 1 Then Button29.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Locks the acquisition and settings controls while an alarm test is active. Button38_Click
    ''' re-enables exactly this set: GroupBox9 and DataGridView1 but not GroupBox10.
    ''' </summary>
    Function Disable_all()
        NumericUpDown25.Enabled = False
        Button39.Enabled = False
        Button13.Enabled = False
        Button14.Enabled = False
        Button15.Enabled = False
        Button16.Enabled = False

        GroupBox1.Enabled = False
        GroupBox4.Enabled = False
        GroupBox9.Enabled = False
        DataGridView1.Enabled = False
    End Function

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_ch3.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button31.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch3, 1, codice_lettura_dati)
            If test_ok = 1 Then Button31.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch3, 0, codice_lettura_dati)
            If test_ok = 1 Then Button31.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_ch4.
    ''' </summary>
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button32.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch4, 1, codice_lettura_dati)
            If test_ok = 1 Then Button32.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_ch4, 0, codice_lettura_dati)
            If test_ok = 1 Then Button32.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_tamper_1.
    ''' </summary>
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button33.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_1, 1, codice_lettura_dati)
            If test_ok = 1 Then Button33.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_1, 0, codice_lettura_dati)
            If test_ok = 1 Then Button33.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_tamper_2.
    ''' </summary>
    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()

        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button34.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_2, 1, codice_lettura_dati)
            If test_ok = 1 Then Button34.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_2, 0, codice_lettura_dati)
            If test_ok = 1 Then Button34.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_tamper_3.
    ''' </summary>
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button35.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_3, 1, codice_lettura_dati)
            If test_ok = 1 Then Button35.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_3, 0, codice_lettura_dati)
            If test_ok = 1 Then Button35.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_tamper_4.
    ''' </summary>
    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button36.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_4, 1, codice_lettura_dati)
            If test_ok = 1 Then Button36.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_4, 0, codice_lettura_dati)
            If test_ok = 1 Then Button36.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same toggle as Button30_Click, for test_allarme_tamper_aux.
    ''' </summary>
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        If led_blinking_on = 0 Then
            led_blinking_on = 1
            Timer4.Enabled = True
        End If
        Call Disable_all()
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        If Button37.BackColor = Color.Silver Then
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_aux, 1, codice_lettura_dati)
            If test_ok = 1 Then Button37.BackColor = Color.Red
        Else
            Call Test_allarmi(numero_di_serie_scheda, 4, test_allarme_tamper_aux, 0, codice_lettura_dati)
            If test_ok = 1 Then Button37.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the maintenance-test reset. On confirmation it returns every test button to silver and
    ''' unlocks what Disable_all locked. On failure it turns Button38 red and leaves the controls
    ''' locked.
    ''' </summary>
    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        Me.Cursor = Cursors.WaitCursor
        test_ok = 0
        ' The value 1 is sent every time; this command has no on/off state.
        Call Test_allarmi(numero_di_serie_scheda, 4, reset_test_maintenance, 1, codice_lettura_dati)
        If test_ok = 1 Then
            Button38.BackColor = Color.Silver
            Button29.BackColor = Color.Silver
            Button30.BackColor = Color.Silver
            Button31.BackColor = Color.Silver
            Button32.BackColor = Color.Silver
            Button33.BackColor = Color.Silver
            Button34.BackColor = Color.Silver
            Button35.BackColor = Color.Silver
            Button36.BackColor = Color.Silver
            Button37.BackColor = Color.Silver

            NumericUpDown25.Enabled = True
            Button39.Enabled = True
            Button13.Enabled = True
            Button14.Enabled = True
            Button15.Enabled = True
            Button16.Enabled = True

            GroupBox1.Enabled = True
            GroupBox4.Enabled = True
            GroupBox9.Enabled = True
            DataGridView1.Enabled = True
        Else
            Button38.BackColor = Color.Red
        End If
        Me.Cursor = Cursors.Default
        ' The blink timer is stopped and its flag cleared whether or not the reset succeeded. The
        ' next test click therefore starts the blink again.
        Timer4.Enabled = False
        led_blinking_on = 0
    End Sub

    ''' <summary>
    ''' Flips the caption between "Single" and "Run"; Timer1_Tick reads that caption to decide when
    ''' to stop.
    ''' </summary>
    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click
        If Button39.Text = "Single" Then
            Button39.Text = "Run"
            Button39.BackColor = Color.Silver

        Else
            Button39.Text = "Single"
            Button39.BackColor = Color.Silver
        End If

    End Sub

    ''' <summary>
    ''' Timer1 is off while the channel reads run and is enabled again afterwards. Re-enabling
    ''' restarts the interval, so it counts from the end of each pass.
    ''' </summary>
    Private Sub Timer1_Tick_1(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        ' A red Button13 alone is not enough for channel 1; Stato_Button13 must also be 2.
        ' Channels 2 to 4 need only their button to be red.
        If Button13.BackColor = Color.Red And Stato_Button13 = 2 Then Call Leggi_oscilloscopio(1)
        If Button14.BackColor = Color.Red Then Call Leggi_oscilloscopio(2)
        If Button15.BackColor = Color.Red Then Call Leggi_oscilloscopio(3)
        If Button16.BackColor = Color.Red Then Call Leggi_oscilloscopio(4)

        Call Show_mesured_times()

        Timer1.Enabled = True
        Stato_Button13X = 1
        ' When Stato_Button13 reaches 4 and Button39 shows "Run", each red channel button is
        ' released. Its timer is stopped, it turns silver, the state returns to 0 and the other
        ' channel buttons are re-enabled. Every block is tested, so more than one red button is
        ' released in the same tick.
        If Stato_Button13 = 4 Then
            If Button39.Text = "Run" And Button13.BackColor = Color.Red Then
                Timer1.Enabled = False
                Button13.BackColor = Color.Silver
                Stato_Button13 = 0
                Me.Cursor = Cursors.Default
                Button14.Enabled = True
                Button15.Enabled = True
                Button16.Enabled = True
                Button39.Enabled = True
            End If

            If Button39.Text = "Run" And Button14.BackColor = Color.Red Then
                Timer1.Enabled = False
                Button14.BackColor = Color.Silver
                Stato_Button13 = 0

                Me.Cursor = Cursors.Default
                Button13.Enabled = True
                Button15.Enabled = True
                Button16.Enabled = True
                Button39.Enabled = True
            End If

            If Button39.Text = "Run" And Button15.BackColor = Color.Red Then
                Timer1.Enabled = False
                Button15.BackColor = Color.Silver
                Stato_Button13 = 0

                Me.Cursor = Cursors.Default
                Button13.Enabled = True
                Button14.Enabled = True
                Button16.Enabled = True
                Button39.Enabled = True
            End If

            If Button39.Text = "Run" And Button16.BackColor = Color.Red Then
                Timer1.Enabled = False
                Button16.BackColor = Color.Silver
                Stato_Button13 = 0

                Me.Cursor = Cursors.Default
                Button13.Enabled = True
                Button14.Enabled = True
                Button15.Enabled = True
                Button39.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the field as edited and disables Button80 and Button81 while it differs from the
    ''' board.
    ''' </summary>
    Private Sub NumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown3.ValueChanged
        NumericUpDown3.BackColor = Color.Red
        If Button80.Enabled = True Then Button80.Enabled = False
        If Button81.Enabled = True Then Button81.Enabled = False


    End Sub

    ''' <summary>
    ''' Writes NumericUpDown6's value for input 1 with a two-second wait. The field is marked
    ''' current only if Button45 is silver after the write.
    ''' </summary>
    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ris_scrittura As Short
        Button45.BackColor = Color.Red
        ' Convert.ToInt16 rounds a fractional Decimal and throws if the value is outside the Short
        ' range.
        ris_scrittura = Convert.ToInt16(NumericUpDown6.Value)
        Call Scrivi_numero_impulsi_allarme(numero_di_serie_scheda, 1, ris_scrittura, codice_scrittura_dati)
        Call My_delay(2000)

        ' Button45 was just set red, so this check passes only if something during the write or
        ' the delay set it back to silver.
        If Button45.BackColor = Color.Silver Then
            Button45.BackColor = Color.Silver
            NumericUpDown6.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the signal gain for input 1. Zero and negative values on screen are mapped to codes
    ''' from 100 upward before sending.
    ''' </summary>
    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ris_scrittura As Short
        Button40.BackColor = Color.Red

        If NumericUpDown1.Value <= 0 Then

            ' Worked cases: 0 and -1 both send 100, -3 sends 102 and -5 sends 104. A value below
            ' -5 matches no case, so ris_scrittura keeps its default of 0.
            Select Case NumericUpDown1.Value
                Case Is = 0, -1
                    ris_scrittura = 100
                Case Is = -2
                    ris_scrittura = 101
                Case Is = -3
                    ris_scrittura = 102
                Case Is = -4
                    ris_scrittura = 103
                Case Is = -5
                    ris_scrittura = 104
            End Select
        Else
            ' Positive values are sent unchanged; 7 on screen sends 7.
            ris_scrittura = Convert.ToInt16(NumericUpDown1.Value)
        End If

        Call Scrivi_guadagno_segnale(numero_di_serie_scheda, 1, ris_scrittura, codice_scrittura_dati)
        Call My_delay(2000)

        If Button40.BackColor = Color.Silver Then
            Button40.BackColor = Color.Silver
            NumericUpDown1.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same write pattern as Button45_Click, using NumericUpDown2 and the alarm sensitivity write.
    ''' </summary>
    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ris_scrittura As Short
        Button41.BackColor = Color.Red
        ris_scrittura = Convert.ToInt16(NumericUpDown2.Value)
        Call Scrivi_sensibilità_allarme(numero_di_serie_scheda, 1, ris_scrittura, codice_scrittura_dati)
        Call My_delay(2000)

        If Button41.BackColor = Color.Silver Then
            Button41.BackColor = Color.Silver
            NumericUpDown2.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same write pattern as Button45_Click, using NumericUpDown3 and the minimum alarm pulse time
    ''' write.
    ''' </summary>
    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ris_scrittura As Short
        Button42.BackColor = Color.Red
        ris_scrittura = Convert.ToInt16(NumericUpDown3.Value)
        Call Scrivi_tempo_minimo_impulso_allarme(numero_di_serie_scheda, 1, ris_scrittura, codice_scrittura_dati)
        Call My_delay(2000)
        If Button42.BackColor = Color.Silver Then
            Button42.BackColor = Color.Silver
            NumericUpDown3.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same write pattern as Button45_Click, using NumericUpDown5 and the alarm pulse counting time
    ''' write.
    ''' </summary>
    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ris_scrittura As Short
        Button44.BackColor = Color.Red
        ris_scrittura = Convert.ToInt16(NumericUpDown5.Value)
        Call Scrivi_tempo_conteggio_impulsi_allarme(numero_di_serie_scheda, 1, ris_scrittura, codice_scrittura_dati)
        Call My_delay(2000)
        If Button44.BackColor = Color.Silver Then
            Button44.BackColor = Color.Silver
            NumericUpDown5.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub


End Class
