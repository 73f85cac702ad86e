' Reads alarm status, pulse counts and reset results from a device over a serial port, and shows
' them as control colours and values on the form. Each device function builds one ASCII command
' from the shared MAC prefix and three four-digit fields, sends it, and accepts a reply only if it
' is exactly 43 characters long and carries the expected echo and acknowledgement codes. Replies
' go into the shared returnStr and lenghStr fields, which the checks read afterwards. The button
' handlers for channels 1 to 3 reset a channel, rewrite its one-shot time to 400, and then read
' all its settings back.
Imports System.IO.Ports

Partial Public Class Form1
    Inherits Form

#Region "Form1 Excution"

    ''' <summary>
    ''' Reads a status word whose low four bits drive Label65 to Label68: red when the bit is set,
    ''' Silver when it is clear. A reply that fails the echo or acknowledgement check turns Button26
    ''' red. A reply of any length other than 43 changes nothing on screen.
    ''' </summary>
    Function Leggi_stato_allarmi_tamper(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)

        Dim codice As String = ""
        Dim serial As String = ""
        Dim riempitivo As String = ""
        Dim selettore As String = ""
        Dim dato As String = ""

        ' Str puts a leading space before a non-negative number, so Mid from position 2 removes it
        ' before zero-padding to four digits; for example 42 gives " 42", then "42", then "0042".
        If serial_number < 10 Then serial = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial = "0" & Mid(Str(serial_number), 2, 3)
        ' UInt16 goes up to 65535, but this branch keeps only the first four digits, so 12345 is
        ' sent as "1234"; the fields therefore carry 0 to 9999 exactly.
        If serial_number > 999 Then serial = Mid(Str(serial_number), 2, 4)


        ' The four fixed filler characters keep every field that follows at the same offset in
        ' every command.
        riempitivo = "XXXX"

        If ingresso < 10 Then selettore = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then selettore = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then selettore = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then selettore = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then dato = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then dato = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then dato = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then dato = Mid(Str(valore), 2, 4)


        ' Field order is MAC, serial, filler, selector, the read-address value for this request,
        ' data, then the caller's code; every function in this file builds its frame in this same
        ' order.
        codice = MAC & serial & riempitivo & selettore & indirizzo_lettura_stato_tamper & dato & cod

        ' The port is opened for this one exchange and closed when the Using block ends, so no
        ' port stays open between calls.
        Using sp1 = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            sp1.WriteLine(codice)
            ' ReadExisting returns only bytes already buffered, so the reply must arrive within
            ' this pause; a partial reply has the wrong length and is ignored.
            My_delay(50)
            returnStr = sp1.ReadExisting

            lenghStr = Len(returnStr)

            ' Exactly 43 characters is the only reply shape parsed; shorter or longer replies,
            ' including an empty one, skip both the update and the red error colour.
            If lenghStr = 43 Then
                ' codice is reused here to hold characters 29 to 32 of the sent command, which the
                ' device must echo back at the same position.
                codice = Mid(codice, 29, 4)

                ' Both checks must pass: the echo at 29 to 32, and characters 37 to 40 equal to
                ' Ok_read_data.
                If codice = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then

                    ' Characters 33 to 36 hold the value as decimal text; Val turns "0005" into 5.
                    stato_allarmi_tamper = Val(Mid(returnStr, 33, 4))

                    Dim value As Byte
                    ' Each bit is tested on its own; for a status of 5 (binary 0101), Label65 and
                    ' Label67 turn red and Label66 and Label68 turn Silver.
                    value = stato_allarmi_tamper And 1

                    If value = 1 Then Label65.BackColor = Color.Red Else Label65.BackColor = Color.Silver
                    value = stato_allarmi_tamper And 2
                    If value = 2 Then Label66.BackColor = Color.Red Else Label66.BackColor = Color.Silver
                    value = stato_allarmi_tamper And 4
                    If value = 4 Then Label67.BackColor = Color.Red Else Label67.BackColor = Color.Silver
                    value = stato_allarmi_tamper And 8
                    If value = 8 Then Label68.BackColor = Color.Red Else Label68.BackColor = Color.Silver

                Else
                    ' A success in this function never resets Button26, so the red colour stays
                    ' until Leggi_stato_allarmi_segnali gets a good reply.
                    Button26.BackColor = Color.Red

                End If
            End If
        End Using

    End Function


    ''' <summary>
    ''' Same exchange as the tamper read, but with indirizzo_lettura_stato_allarmi in the address
    ''' field; bits 0 to 3 drive Label69 to Label72, and stato_allarmi keeps the parsed value.
    ''' </summary>
    Function Leggi_stato_allarmi_segnali(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)

        Dim codice As String = ""
        Dim serial As String = ""
        Dim riempitivo As String = ""
        Dim selettore As String = ""
        Dim dato As String = ""

        If serial_number < 10 Then serial = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial = Mid(Str(serial_number), 2, 4)


        riempitivo = "XXXX"

        If ingresso < 10 Then selettore = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then selettore = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then selettore = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then selettore = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then dato = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then dato = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then dato = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then dato = Mid(Str(valore), 2, 4)


        codice = MAC & serial & riempitivo & selettore & indirizzo_lettura_stato_allarmi & dato & cod

        Using sp1 = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            sp1.WriteLine(codice)
            My_delay(50)
            returnStr = sp1.ReadExisting

            lenghStr = Len(returnStr)

            If lenghStr = 43 Then
                codice = Mid(codice, 29, 4)

                If codice = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then

                    ' This is the only place in this file that clears Button26, so a valid reply
                    ' here also clears an earlier tamper-read failure.
                    Button26.BackColor = Color.Silver

                    stato_allarmi = Val(Mid(returnStr, 33, 4))

                    Dim value As Byte
                    value = stato_allarmi And 1
                    If value = 1 Then Label69.BackColor = Color.Red Else Label69.BackColor = Color.Silver
                    value = stato_allarmi And 2
                    If value = 2 Then Label70.BackColor = Color.Red Else Label70.BackColor = Color.Silver
                    value = stato_allarmi And 4
                    If value = 4 Then Label71.BackColor = Color.Red Else Label71.BackColor = Color.Silver
                    value = stato_allarmi And 8
                    If value = 8 Then Label72.BackColor = Color.Red Else Label72.BackColor = Color.Silver

                Else
                    Button26.BackColor = Color.Red

                End If
            End If
        End Using
    End Function


    ''' <summary>
    ''' Reads the pulse count for channel ingresso, shows it on that channel's button and numeric
    ''' control, and turns the button red when the reply fails the checks.
    ''' </summary>
    Function Leggi_n_impulsi_allarme(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)

        Dim codice As String = ""
        Dim serial As String = ""
        Dim riempitivo As String = ""
        Dim selettore As String = ""
        Dim dato As String = ""

        If serial_number < 10 Then serial = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial = Mid(Str(serial_number), 2, 4)


        riempitivo = "XXXX"

        If ingresso < 10 Then selettore = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then selettore = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then selettore = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then selettore = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then dato = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then dato = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then dato = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then dato = Mid(Str(valore), 2, 4)


        codice = MAC & serial & riempitivo & selettore & indirizzo_numero_impulsi & dato & cod

        ' Unlike its neighbours, this function does not open the port itself; it hands the frame
        ' to RX_DATI.
        RX_DATI(codice)

        ' The checks read the shared returnStr and lenghStr fields, so they see whatever those
        ' fields hold once RX_DATI returns.
        If lenghStr = 43 Then
            codice = Mid(codice, 29, 4)

            If codice = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then

                ' Channels 1 to 4 map to Button45/NumericUpDown6, Button46/NumericUpDown7,
                ' Button52/NumericUpDown13 and Button58/NumericUpDown19; any other ingresso
                ' updates nothing.
                Select Case ingresso
                    Case 1
                        Button45.Text = "N. of pulses " & Str(Val(Mid(returnStr, 33, 4)))
                        Button45.BackColor = Color.Silver
                        ' A count outside the control's Minimum to Maximum range makes this
                        ' assignment throw ArgumentOutOfRangeException.
                        NumericUpDown6.Value = Val(Mid(returnStr, 33, 4))

                    Case 2
                        Button46.Text = "N. of pulses " & Str(Val(Mid(returnStr, 33, 4)))
                        Button46.BackColor = Color.Silver
                        NumericUpDown7.Value = Val(Mid(returnStr, 33, 4))

                    Case 3
                        Button52.Text = "N. of pulses " & Str(Val(Mid(returnStr, 33, 4)))
                        Button52.BackColor = Color.Silver
                        NumericUpDown13.Value = Val(Mid(returnStr, 33, 4))

                    Case 4
                        Button58.Text = "N. of pulses " & Str(Val(Mid(returnStr, 33, 4)))
                        Button58.BackColor = Color.Silver
                        NumericUpDown19.Value = Val(Mid(returnStr, 33, 4))

                End Select

            Else
                ' The channel button turns red only for a 43-character reply that fails the
                ' checks; a reply of any other length leaves the button as it was.
                Select Case ingresso
                    Case 1
                        Button45.BackColor = Color.Red
                    Case 2
                        Button46.BackColor = Color.Red
                    Case 3
                        Button52.BackColor = Color.Red
                    Case 4
                        Button58.BackColor = Color.Red
                End Select

            End If
        End If
    End Function


    ''' <summary>
    ''' Sends the default-reset command for channel ingresso and records the outcome in
    ''' OK_RESET(ingresso), which the click handlers read afterwards to decide whether to read the
    ''' settings back.
    ''' </summary>
    Function Scrivi_reset_data_default(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)

        Dim codice As String = ""
        Dim serial As String = ""
        Dim riempitivo As String = ""
        Dim selettore As String = ""
        Dim dato As String = ""

        ' The flag is cleared first, so a reply of the wrong length, which skips both branches
        ' below, still reads as a failed reset.
        OK_RESET(ingresso) = 0

        If serial_number < 10 Then serial = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial = Mid(Str(serial_number), 2, 4)


        riempitivo = "XXXX"

        If ingresso < 10 Then selettore = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then selettore = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then selettore = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then selettore = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then dato = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then dato = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then dato = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then dato = Mid(Str(valore), 2, 4)


        codice = MAC & serial & riempitivo & selettore & indirizzo_reset_data_default & dato & cod

        Using sp1 = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            sp1.WriteLine(codice)
            ' The pause here is 1000 ms instead of the 50 ms used for reads, giving the device
            ' longer to answer before the buffer is read.
            My_delay(1000)
            returnStr = sp1.ReadExisting

            lenghStr = Len(returnStr)

            If lenghStr = 43 Then
                codice = Mid(codice, 29, 4)

                ' A write is acknowledged by Ok_write_data rather than Ok_read_data at characters
                ' 37 to 40.
                If codice = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    Select Case ingresso
                        Case 1
                            Button18.BackColor = Color.Silver
                            ' Each case sets only its own flag, so for ingresso 1 to 4 the flag
                            ' and the button always change together.
                            OK_RESET(1) = 1
                        Case 2
                            Button19.BackColor = Color.Silver
                            OK_RESET(2) = 1
                        Case 3
                            Button20.BackColor = Color.Silver
                            OK_RESET(3) = 1
                        Case 4
                            Button21.BackColor = Color.Silver
                            OK_RESET(4) = 1
                    End Select


                Else
                    Select Case ingresso
                        Case 1
                            Button18.BackColor = Color.Red
                            OK_RESET(1) = 0
                        Case 2
                            Button19.BackColor = Color.Red
                            OK_RESET(2) = 0
                        Case 3
                            Button20.BackColor = Color.Red
                            OK_RESET(3) = 0
                        Case 4
                            Button21.BackColor = Color.Red
                            OK_RESET(4) = 0
                    End Select
                End If
            End If
        End Using
    End Function


    ''' <summary>
    ''' Channel 1 sequence: reset to defaults, read every setting back if the reset succeeded, then
    ''' always write a one-shot time of 400 and enable the related buttons.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click

        Cursor = Cursors.WaitCursor
        ' The button stays red unless the reset succeeds, because a reply of the wrong length
        ' leaves the colour untouched.
        Button18.BackColor = Color.Red

        ' False converts to 0, so the data field is sent as "0000".
        Scrivi_reset_data_default(numero_di_serie_scheda, 1, False, codice_scrittura_dati)

        My_delay(1000)

        ' OK_RESET(1) was set to 1 by Scrivi_reset_data_default only when the reply passed both
        ' checks.
        If OK_RESET(1) = 1 Then
            Cursor = Cursors.Default
            Button18.BackColor = Color.Silver
            My_delay(1000)
            Button18.BackColor = Color.Silver

            ' PerformClick runs the Button22 handler before this line continues, so the read-back
            ' finishes before the one-shot write below.
            Button22.PerformClick()
        End If

        ' This write runs whether or not the reset succeeded.
        Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 1, 400, codice_scrittura_dati)

        ' NumericUpDown27 is set to 400 only when Button81 is Silver at this point.
        If Button81.BackColor = Color.Silver Then
            Button81.BackColor = Color.Silver
            NumericUpDown27.Value = 400
            NumericUpDown27.BackColor = Color.Silver
        End If

        ' These buttons are enabled even after a failed reset.
        Button42.Enabled = True
        Button80.Enabled = True

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the nine channel 1 settings in a fixed order, then resets the colours of the related
    ''' controls and enables the buttons tied to this channel.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        Cursor = Cursors.WaitCursor
        Button22.BackColor = Color.Red
        Leggi_guadagno_segnale(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        ' The 40 ms gap after each read separates one serial exchange from the next.
        My_delay(40)
        Leggi_sensibilità_allarme(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_minimo_allarme(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        My_delay(40)
        Leggi_n_impulsi_allarme(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        My_delay(40)
        Leggi_enable_disable_ch_X(numero_di_serie_scheda, 1, False, codice_lettura_dati)
        My_delay(40)
        Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 1, False, codice_lettura_dati)

        Button22.BackColor = Color.Silver

        ' These colours are set to Silver whatever the reads returned, and NumericUpDown26 and
        ' NumericUpDown27 are included.
        NumericUpDown1.BackColor = Color.Silver
        NumericUpDown2.BackColor = Color.Silver
        NumericUpDown3.BackColor = Color.Silver
        NumericUpDown6.BackColor = Color.Silver
        NumericUpDown5.BackColor = Color.Silver
        NumericUpDown4.BackColor = Color.Silver
        NumericUpDown26.BackColor = Color.Silver
        NumericUpDown27.BackColor = Color.Silver

        Button42.Enabled = True
        Button80.Enabled = True
        Button81.Enabled = True

        ' With the pause, the button is set Silver a second time after about a second.
        My_delay(1000)

        Button22.BackColor = Color.Silver

        Cursor = Cursors.Default

    End Sub



    ''' <summary>
    ''' Same sequence as Button18 for channel 2, using Button23 for the read-back, Button82 and
    ''' NumericUpDown28 for the one-shot time, and Button50 and Button85 for enabling.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click

        Cursor = Cursors.WaitCursor
        Button19.BackColor = Color.Red

        Scrivi_reset_data_default(numero_di_serie_scheda, 2, False, codice_scrittura_dati)

        My_delay(1000)

        If OK_RESET(2) = 1 Then
            Cursor = Cursors.Default
            Button19.BackColor = Color.Silver
            My_delay(1000)
            Button19.BackColor = Color.Silver

            Button23.PerformClick()
        End If

        ' As for channel 1, the 400 write runs even when OK_RESET(2) is 0.
        Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 2, 400, codice_scrittura_dati)

        If Button82.BackColor = Color.Silver Then
            NumericUpDown28.Value = 400
            Button82.BackColor = Color.Silver
            NumericUpDown28.BackColor = Color.Silver
        End If

        Button50.Enabled = True
        Button85.Enabled = True

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Channel 2 version of the Button22 read-back; it resets its own numeric controls and enables
    ''' Button50, Button85 and Button82.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        Cursor = Cursors.WaitCursor
        Button23.BackColor = Color.Red
        Leggi_guadagno_segnale(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_sensibilità_allarme(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_minimo_allarme(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_n_impulsi_allarme(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_enable_disable_ch_X(numero_di_serie_scheda, 2, False, codice_lettura_dati)
        My_delay(40)
        Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 2, False, codice_lettura_dati)

        Button23.BackColor = Color.Silver

        NumericUpDown12.BackColor = Color.Silver
        NumericUpDown11.BackColor = Color.Silver
        NumericUpDown10.BackColor = Color.Silver
        NumericUpDown7.BackColor = Color.Silver
        NumericUpDown8.BackColor = Color.Silver
        NumericUpDown9.BackColor = Color.Silver
        NumericUpDown31.BackColor = Color.Silver
        NumericUpDown28.BackColor = Color.Silver

        Button50.Enabled = True
        Button85.Enabled = True
        Button82.Enabled = True

        My_delay(1000)

        Button23.BackColor = Color.Silver

        Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Channel 3 version of the reset sequence, using Button24, Button83, NumericUpDown29, Button56
    ''' and Button86.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Cursor = Cursors.WaitCursor
        Button20.BackColor = Color.Red

        Scrivi_reset_data_default(numero_di_serie_scheda, 3, False, codice_scrittura_dati)

        My_delay(1000)

        If OK_RESET(3) = 1 Then
            Cursor = Cursors.Default
            Button20.BackColor = Color.Silver
            My_delay(1000)
            Button20.BackColor = Color.Silver

            Button24.PerformClick()
        End If

        ' Runs whatever the value of OK_RESET(3); NumericUpDown29 changes only if Button83 is
        ' Silver afterwards.
        Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 3, 400, codice_scrittura_dati)

        If Button83.BackColor = Color.Silver Then
            NumericUpDown29.Value = 400
            Button83.BackColor = Color.Silver
            NumericUpDown29.BackColor = Color.Silver
        End If


        Button56.Enabled = True
        Button86.Enabled = True

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Channel 3 read-back, in the same call order and with the same 40 ms gaps as the channel 1
    ''' and channel 2 handlers.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click

        Cursor = Cursors.WaitCursor
        Button24.BackColor = Color.Red
        Leggi_guadagno_segnale(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_sensibilità_allarme(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_minimo_allarme(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_n_impulsi_allarme(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_enable_disable_ch_X(numero_di_serie_scheda, 3, False, codice_lettura_dati)
        My_delay(40)
        Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 3, False, codice_lettura_dati)

        Button24.BackColor = Color.Silver

        NumericUpDown18.BackColor = Color.Silver
        NumericUpDown17.BackColor = Color.Silver
        NumericUpDown16.BackColor = Color.Silver
        NumericUpDown13.BackColor = Color.Silver
        NumericUpDown14.BackColor = Color.Silver
        NumericUpDown15.BackColor = Color.Silver
        NumericUpDown32.BackColor = Color.Silver
        NumericUpDown29.BackColor = Color.Silver


        ' Enables the channel 3 buttons even if some reads failed, since the reads above leave no
        ' result here to check.
        Button56.Enabled = True
        Button86.Enabled = True
        Button83.Enabled = True

        My_delay(1000)

        Button24.BackColor = Color.Silver

        Cursor = Cursors.Default
    End Sub

#End Region


End Class
