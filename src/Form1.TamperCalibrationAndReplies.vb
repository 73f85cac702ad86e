' Builds fixed-width ASCII command frames for a board on a serial port, sends each one, and checks
' the reply. The reply must be exactly 43 characters long, echo four characters of the command at
' position 29, and carry an OK code at position 37. Every function opens the port itself through
' `porta_comunicazione` and `TX_SPEED`, and leaves the raw reply in the shared `returnStr` and
' `lenghStr`. Button handlers paint a button red before the exchange, and `Calibra_tamper` paints
' it silver again only on a valid acknowledgement. `NumericUpDown` handlers paint edited values
' red. `Timer2` polls the alarm state, and the color and grid settings are written to
' `WS2019T4_Data.bin`.
Imports System.IO
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Scrive matrice impulsi misurati WS2019T4 RS232"

    ''' <summary>
    ''' Sends one read request for `ingresso` with index `valore` and parses the numeric field of
    ''' the reply. When `valore` is 0, that number is also stored in `MAX_VAL_TIMES`. A reply that
    ''' is missing, the wrong length or does not match changes nothing but `returnStr` and
    ''' `lenghStr`.
    ''' </summary>
    Public Function Leggi_N_tempi_impulsi_misurati(serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, cod As String)

        Dim comando As String = ""
        Dim serial_number_scheda As String = ""
        Dim ingresso_scheda As String = ""
        Dim riempitivo As String = ""
        Dim valore_str As String = ""
        Dim val_max_tempi_imp As Short = 0

        ' Zero-pads to four digits. `Str` of a non-negative number starts with a space, so
        ' `Mid(..., 2, n)` drops it: 42 gives " 42", then "42", then "0042". A value above 9999
        ' keeps only its first four digits, so 12345 gives "1234".
        If serial_number < 10 Then
            serial_number_scheda = "000" + Mid(Str(serial_number), 2, 1)
        End If
        If serial_number > 9 And serial_number < 100 Then
            serial_number_scheda = "00" + Mid(Str(serial_number), 2, 2)
        End If
        If serial_number > 99 And serial_number < 1000 Then
            serial_number_scheda = "0" + Mid(Str(serial_number), 2, 3)
        End If
        If serial_number > 999 Then
            serial_number_scheda = Mid(Str(serial_number), 2, 4)
        End If

        ' The four-character filler keeps the later fields at fixed offsets in the frame, and so
        ' keeps the echo check at position 29 lined up.
        riempitivo = "XXXX"

        If ingresso < 10 Then
            ingresso_scheda = "000" + Mid(Str(ingresso), 2, 1)
        End If
        If ingresso > 9 And ingresso < 100 Then
            ingresso_scheda = "00" + Mid(Str(ingresso), 2, 2)
        End If
        If ingresso > 99 And ingresso < 1000 Then
            ingresso_scheda = "0" + Mid(Str(ingresso), 2, 3)
        End If
        If ingresso > 999 Then
            ingresso_scheda = Mid(Str(ingresso), 2, 4)
        End If

        If valore < 10 Then
            valore_str = "000" + Mid(Str(valore), 2, 1)
        End If
        If valore > 9 And valore < 100 Then
            valore_str = "00" + Mid(Str(valore), 2, 2)
        End If
        If valore > 99 And valore < 1000 Then
            valore_str = "0" + Mid(Str(valore), 2, 3)
        End If
        If valore > 999 Then
            valore_str = Mid(Str(valore), 2, 4)
        End If

        ' Frame order: `MAC`, serial, filler, input, address of the pulse-time table, value, then
        ' the read/write code. The reply is checked against offsets within this layout.
        comando = MAC + serial_number_scheda + riempitivo + ingresso_scheda + indirizzo_tempo_impulsi_misurati + valore_str + cod

        ' `Using` closes the port after each exchange, so every call reopens it and no other code
        ' can hold it open at the same time.
        Using myPort As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            myPort.WriteLine(comando)
            ' `ReadExisting` returns only bytes already received, so the whole reply must arrive
            ' during this pause or the length test fails.
            My_delay(100)
            returnStr = myPort.ReadExisting()
            lenghStr = Len(returnStr)

            ' Only a reply of exactly 43 characters is parsed. Characters 29–32 of the sent frame
            ' must come back unchanged, and characters 37–40 must equal `Ok_read_data`.
            If lenghStr = 43 Then
                comando = Mid(comando, 29, 4)
                If comando = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then

                    ' Characters 33–36 hold the value. `Val` stops at the first non-numeric
                    ' character, so "0123" yields 123.
                    val_max_tempi_imp = Val(Mid(returnStr, 33, 4))
                    If valore = 0 Then MAX_VAL_TIMES = val_max_tempi_imp

                Else

                End If
            Else

            End If
        End Using


    End Function

#End Region

    ''' <summary>
    ''' Red marks the read as in progress. Whatever `Leggi_v_power_input` does to the button decides
    ''' the colour left afterwards.
    ''' </summary>
    Private Sub Button70_Click(sender As Object, e As EventArgs) Handles Button70.Click

        Me.Cursor = Cursors.WaitCursor
        Button70.BackColor = Color.Red
        Leggi_v_power_input(codice_lettura_dati_calib)
        If Button70.BackColor = Color.Silver Then
            Button70.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button71_Click(sender As Object, e As EventArgs) Handles Button71.Click

        Me.Cursor = Cursors.WaitCursor
        Button71.BackColor = Color.Red
        Leggi_v_cpu(codice_lettura_dati_calib)
        If Button71.BackColor = Color.Silver Then Button71.BackColor = Color.Silver
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Red flags a value edited but not yet sent. The matching send handler restores silver only
    ''' after the board accepts it, as the `Button43` to `Button61` handlers do for their value
    ''' boxes.
    ''' </summary>
    Private Sub NumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown2.ValueChanged
        NumericUpDown2.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown6.ValueChanged
        NumericUpDown6.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown5_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown5.ValueChanged
        NumericUpDown5.BackColor = Color.Red
    End Sub


    Private Sub NumericUpDown12_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown12.ValueChanged
        NumericUpDown12.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown11.ValueChanged
        NumericUpDown11.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' Editing this value also disables `Button85` and `Button82`. `NumericUpDown16` and
    ''' `NumericUpDown22` do the same for their own button pairs, so those actions stay unavailable
    ''' until something elsewhere enables them again.
    ''' </summary>
    Private Sub NumericUpDown10_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown10.ValueChanged
        NumericUpDown10.BackColor = Color.Red
        If Button85.Enabled Then Button85.Enabled = False
        If Button82.Enabled Then Button82.Enabled = False
    End Sub


    Private Sub NumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown7.ValueChanged
        NumericUpDown7.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown8_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown8.ValueChanged
        NumericUpDown8.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown18_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown18.ValueChanged
        NumericUpDown18.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown17_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown17.ValueChanged
        NumericUpDown17.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown16_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown16.ValueChanged
        NumericUpDown16.BackColor = Color.Red
        If Button86.Enabled Then Button86.Enabled = False
        If Button83.Enabled Then Button83.Enabled = False
    End Sub

    Private Sub NumericUpDown13_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown13.ValueChanged
        NumericUpDown13.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown14_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown14.ValueChanged
        NumericUpDown14.BackColor = Color.Red
    End Sub


    Private Sub NumericUpDown23_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown23.ValueChanged
        NumericUpDown23.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown22_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown22.ValueChanged
        NumericUpDown22.BackColor = Color.Red
        If Button87.Enabled Then Button87.Enabled = False
        If Button84.Enabled Then Button84.Enabled = False
    End Sub

    Private Sub NumericUpDown19_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown19.ValueChanged
        NumericUpDown19.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown20_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown20.ValueChanged
        NumericUpDown20.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' Toggles the polling mode that `Timer2_Tick` reads: "Single" stops after one poll, "Run"
    ''' keeps polling on every tick.
    ''' </summary>
    Private Sub Button72_Click(sender As Object, e As EventArgs) Handles Button72.Click
        If Button72.Text = "Single" Then
            Button72.Text = "Run"
        Else
            Button72.Text = "Single"
        End If
    End Sub


    ''' <summary>
    ''' One polling cycle. `Button26` flashes while the tamper alarm state and then the signal alarm
    ''' state are read for input 4, 100 ms apart.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick

        If Button26.BackColor = Color.Red Then
            Button26.BackColor = Color.Silver
        Else
            Button26.BackColor = Color.Red
        End If
        Leggi_stato_allarmi_tamper(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        My_delay(100)
        Leggi_stato_allarmi_segnali(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
        Button26.BackColor = Color.Silver

        ' The beep marks each completed poll when sound is switched on with `Button73`.
        If sound_on_off = 1 Then Beep()

        ' In single mode the timer stops itself and clicks `Button26`, so one tick produces
        ' exactly one poll.
        If Button72.Text = "Single" Then
            Timer2.Enabled = False
            Button26.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Sends the enable/disable value for channel 1 from `NumericUpDown4`. `Button49`, `Button55`
    ''' and `Button61` do the same for channels 2–4 with `NumericUpDown9`, `NumericUpDown15` and
    ''' `NumericUpDown21`.
    ''' </summary>
    Private Sub Button43_Click(sender As Object, e As EventArgs) Handles Button43.Click

        Me.Cursor = Cursors.WaitCursor
        ' Records which channel button started the write, in the shared `button_tamper_pressed`.
        button_tamper_pressed = 1
        Button43.BackColor = Color.Red
        Scrivi_enable_disable_ch_X(numero_di_serie_scheda, 1, NumericUpDown4.Value, codice_scrittura_dati)
        My_delay(2000)
        ' If the button has turned silver by the end of the 2-second wait, the value box and this
        ' channel's calibrate button (`Button27`) are reset to silver too. Otherwise they keep
        ' their red marking.
        If Button43.BackColor = Color.Silver Then
            Button43.BackColor = Color.Silver
            NumericUpDown4.BackColor = Color.Silver
            Button27.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub NumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown4.ValueChanged
        NumericUpDown4.BackColor = Color.Red
    End Sub

    Private Sub Button49_Click(sender As Object, e As EventArgs) Handles Button49.Click

        Me.Cursor = Cursors.WaitCursor
        button_tamper_pressed = 2
        Button49.BackColor = Color.Red
        Scrivi_enable_disable_ch_X(numero_di_serie_scheda, 2, NumericUpDown9.Value, codice_scrittura_dati)
        My_delay(2000)
        If Button49.BackColor = Color.Silver Then
            Button49.BackColor = Color.Silver
            NumericUpDown9.BackColor = Color.Silver
            Button64.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click

        Me.Cursor = Cursors.WaitCursor
        button_tamper_pressed = 3
        Button55.BackColor = Color.Red
        Scrivi_enable_disable_ch_X(numero_di_serie_scheda, 3, NumericUpDown15.Value, codice_scrittura_dati)
        My_delay(2000)
        If Button55.BackColor = Color.Silver Then
            Button55.BackColor = Color.Silver
            NumericUpDown15.BackColor = Color.Silver
            Button69.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click

        Me.Cursor = Cursors.WaitCursor
        button_tamper_pressed = 4
        Button61.BackColor = Color.Red
        Scrivi_enable_disable_ch_X(numero_di_serie_scheda, 4, NumericUpDown21.Value, codice_scrittura_dati)
        My_delay(2000)
        If Button61.BackColor = Color.Silver Then
            Button61.BackColor = Color.Silver
            NumericUpDown21.BackColor = Color.Silver
            Button74.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub NumericUpDown9_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown9.ValueChanged
        NumericUpDown9.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown15_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown15.ValueChanged
        NumericUpDown15.BackColor = Color.Red
    End Sub

    Private Sub NumericUpDown21_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown21.ValueChanged
        NumericUpDown21.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' `sound_on_off` is 1 for on and 0 for off. The button shows the new state, which
    ''' `Timer2_Tick` reads to decide whether to beep.
    ''' </summary>
    Private Sub Button73_Click(sender As Object, e As EventArgs) Handles Button73.Click

        If sound_on_off = 1 Then
            sound_on_off = 0
            Button73.Text = "Sound Off"
        Else
            sound_on_off = 1
            Button73.Text = "Sound On"
        End If

    End Sub

    ''' <summary>
    ''' Maps a click height in `PictureBox1` to an alarm level in 20-pixel bands. For example, Y =
    ''' 57 falls in 41–60, giving level 3.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown

        Dim posizione_y As Short = e.Y


        ' Y = 0, or anything above 240, matches no case, so the label keeps its previous text.
        Select Case posizione_y

            Case 1 To 20
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 1"
            Case 21 To 40
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 2"
            Case 41 To 60
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 3"
            Case 61 To 80
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 4"
            Case 81 To 100
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 5"
            Case 101 To 120
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 6"
            Case 121 To 140
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 7"
            Case 141 To 160
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 8"
            Case 161 To 180
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 9"
            Case 181 To 200
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 10"
            Case 201 To 220
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 11"
            Case 221 To 240
                Label6.Text = "Alarm Level ch " & ingresso_scelto & " = 12"

        End Select



    End Sub


#Region "RX dati RS232"

    ''' <summary>
    ''' Sends `TX_COMAND` and collects reply bytes until 43 have arrived or the timeout expires.
    ''' Whatever has arrived is left in `returnStr`, with its length in `lenghStr`.
    ''' </summary>
    Public Function RX_DATI(ByVal TX_COMAND As String)
        lenghStr = 0

        Using myPort As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)

            myPort.WriteLine(TX_COMAND)

            My_delay(50)

            ' Each attempt waits at most about one second, measured with Environment.TickCount from
            ' the attempt's start and taken modulo 2^32, so the counter's wrap does not stop the wait.
            Dim Time1 As Long = Environment.TickCount
            Dim Time As Long
            returnStr = ""
            Do
                ' Bytes are appended on each pass, because the reply can arrive in several pieces.
                returnStr &= myPort.ReadExisting()
                Time = Environment.TickCount
                If ((Time - Time1) And &HFFFFFFFFL) > 1000 Then Exit Do
                lenghStr = Len(returnStr)
            Loop Until lenghStr >= 43
            ' On a short first reply, the buffer is cleared and `dato_invio` is sent, not
            ' `TX_COMAND`. A second one-second wait follows.
            If lenghStr < 43 Then
                returnStr = ""

                myPort.WriteLine(dato_invio)


                Time1 = Environment.TickCount

                Do
                    returnStr &= myPort.ReadExisting()
                    Time = Environment.TickCount
                    ' If the second wait also times out, `lenghStr` is forced to 0, so callers see
                    ' a failed exchange even when some bytes arrived.
                    If ((Time - Time1) And &HFFFFFFFFL) > 1000 Then lenghStr = 0 : Exit Do
                    lenghStr = Len(returnStr)
                Loop Until lenghStr >= 43

            End If

        End Using

    End Function
#End Region

    ''' <summary>
    ''' Starts calibration of tamper input 3 with value 0. The button stays red unless
    ''' `Calibra_tamper` gets a valid acknowledgement and turns it silver.
    ''' </summary>
    Private Sub Button69_Click(sender As Object, e As EventArgs) Handles Button69.Click

        Me.Cursor = Cursors.WaitCursor
        Button69.BackColor = Color.Red
        Dim valore As Short = 0
        Calibra_tamper(numero_di_serie_scheda, 3, valore, codice_scrittura_dati)
        My_delay(1000)
        If Button69.BackColor = Color.Silver Then
            Button69.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click

        Me.Cursor = Cursors.WaitCursor
        Button27.BackColor = Color.Red
        Dim valore As Short = 0
        Calibra_tamper(numero_di_serie_scheda, 1, valore, codice_scrittura_dati)
        My_delay(1000)
        If Button27.BackColor = Color.Silver Then
            Button27.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

#Region "Scrive Tamper"

    ''' <summary>
    ''' Sends a calibration command for tamper input 1–4 and colours that input's calibrate button
    ''' from the reply: silver when accepted, red when the echo or OK code does not match. With no
    ''' reply, or one of the wrong length, the colour is left unchanged.
    ''' </summary>
    Public Function Calibra_tamper(serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, cod As String)

        Dim comando As String = ""
        Dim serial_number_scheda As String = ""
        Dim ingresso_scheda As String = ""
        Dim riempitivo As String = ""
        Dim valore_str As String = ""
        Dim indirizzo_com As String = ""

        If serial_number < 10 Then
            serial_number_scheda = "000" + Mid(Str(serial_number), 2, 1)
        End If
        If serial_number > 9 And serial_number < 100 Then
            serial_number_scheda = "00" + Mid(Str(serial_number), 2, 2)
        End If
        If serial_number > 99 And serial_number < 1000 Then
            serial_number_scheda = "0" + Mid(Str(serial_number), 2, 3)
        End If
        If serial_number > 999 Then
            serial_number_scheda = Mid(Str(serial_number), 2, 4)
        End If

        riempitivo = "XXXX"

        ' Each input has its own command address. Any `ingresso` outside 1–4 leaves
        ' `indirizzo_com` empty, so the frame is sent without an address field.
        Select Case ingresso ' Tamper
            Case 1
                indirizzo_com = indirizzo_calibra_tamper_1
            Case 2
                indirizzo_com = indirizzo_calibra_tamper_2
            Case 3
                indirizzo_com = indirizzo_calibra_tamper_3
            Case 4
                indirizzo_com = indirizzo_calibra_tamper_4
        End Select

        If ingresso < 10 Then
            ingresso_scheda = "000" + Mid(Str(ingresso), 2, 1)
        End If
        If ingresso > 9 And ingresso < 100 Then
            ingresso_scheda = "00" + Mid(Str(ingresso), 2, 2)
        End If
        If ingresso > 99 And ingresso < 1000 Then
            ingresso_scheda = "0" + Mid(Str(ingresso), 2, 3)
        End If
        If ingresso > 999 Then
            ingresso_scheda = Mid(Str(ingresso), 2, 4)
        End If


        ' Same four-digit padding as the serial number. All callers pass 0, giving "0000".
        If valore < 10 Then
            valore_str = "000" + Mid(Str(valore), 2, 1)
        End If
        If valore > 9 And valore < 100 Then
            valore_str = "00" + Mid(Str(valore), 2, 2)
        End If
        If valore > 99 And valore < 1000 Then
            valore_str = "0" + Mid(Str(valore), 2, 3)
        End If
        If valore > 999 Then
            valore_str = Mid(Str(valore), 2, 4)
        End If

        ' Same frame layout as the read command, with the calibration address, and a write code
        ' from the callers.
        comando = MAC + serial_number_scheda + riempitivo + ingresso_scheda + indirizzo_com + valore_str + cod

        Using myPort As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            myPort.WriteLine(comando)
            ' The wait is 2000 ms, against 100 ms for reads, before a single `ReadExisting`. A
            ' reply that arrives later is not seen.
            My_delay(2000)
            returnStr = myPort.ReadExisting()
            lenghStr = Len(returnStr)

            If lenghStr = 43 Then
                comando = Mid(comando, 29, 4)
                ' A write is accepted only if the command echo matches and characters 37–40 equal
                ' `Ok_write_data`.
                If comando = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    Select Case ingresso
                        Case 1
                            Button27.BackColor = Color.Silver
                        Case 2
                            Button64.BackColor = Color.Silver
                        Case 3
                            Button69.BackColor = Color.Silver
                        Case 4
                            Button74.BackColor = Color.Silver
                    End Select

                Else
                    ' A wrong echo or status turns the button red, even if its click handler
                    ' already did.
                    Select Case ingresso
                        Case 1
                            Button27.BackColor = Color.Red
                        Case 2
                            Button64.BackColor = Color.Red
                        Case 3
                            Button69.BackColor = Color.Red
                        Case 4
                            Button74.BackColor = Color.Red
                    End Select
                End If
            End If
        End Using
    End Function

#End Region

    ''' <summary>
    ''' Starts calibration of tamper input 2, through the same flow as the other calibrate buttons.
    ''' </summary>
    Private Sub Button64_Click(sender As Object, e As EventArgs) Handles Button64.Click

        Me.Cursor = Cursors.WaitCursor
        Button64.BackColor = Color.Red
        Dim valore As Short = 0
        Calibra_tamper(numero_di_serie_scheda, 2, valore, codice_scrittura_dati)
        My_delay(1000)
        If Button64.BackColor = Color.Silver Then
            Button64.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button74_Click(sender As Object, e As EventArgs) Handles Button74.Click

        Me.Cursor = Cursors.WaitCursor
        Button74.BackColor = Color.Red
        Dim valore As Short = 0
        Calibra_tamper(numero_di_serie_scheda, 4, valore, codice_scrittura_dati)
        My_delay(1000)
        If Button74.BackColor = Color.Silver Then
            Button74.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

#Region "Salva colore WS2019T4"
    ''' <summary>
    ''' Applies a chosen background colour to the form and its panels, then saves the display
    ''' settings.
    ''' </summary>
    Private Sub Button75_Click(sender As Object, e As EventArgs) Handles Button75.Click
        ' Salva lo sfondo
        Dim ris As DialogResult

        ris = ColorDialog1.ShowDialog()

        Dim percorso As String = ""
        Dim file_name As String = "WS2019T4_Data.bin"

        If ris = Windows.Forms.DialogResult.OK Then

            Me.BackColor = ColorDialog1.Color
            GroupBox1.BackColor = ColorDialog1.Color
            GroupBox2.BackColor = ColorDialog1.Color
            GroupBox3.BackColor = ColorDialog1.Color
            GroupBox4.BackColor = ColorDialog1.Color
            GroupBox5.BackColor = ColorDialog1.Color
            GroupBox6.BackColor = ColorDialog1.Color
            GroupBox7.BackColor = ColorDialog1.Color
            GroupBox8.BackColor = ColorDialog1.Color
            GroupBox9.BackColor = ColorDialog1.Color
            GroupBox10.BackColor = ColorDialog1.Color
            GroupBox11.BackColor = ColorDialog1.Color
            GroupBox13.BackColor = ColorDialog1.Color
            GroupBox14.BackColor = ColorDialog1.Color
            DataGridView1.BackgroundColor = ColorDialog1.Color

            Label4.BackColor = ColorDialog1.Color
            Label12.BackColor = ColorDialog1.Color
            Label80.BackColor = ColorDialog1.Color
            ' `Label6` is set to silver instead of the chosen colour, keeping the alarm-level
            ' readout on a fixed background.
            Label6.BackColor = Color.Silver
            PictureBox2.BackColor = ColorDialog1.Color
            TextBox1.BackColor = ColorDialog1.Color

            Dim bwFile As BinaryWriter
            ' With an empty `percorso`, the file is resolved against the current working
            ' directory. `OpenOrCreate` does not shorten an existing file, so the record
            ' overwrites it from offset 0.
            Dim fsFile As New FileStream(percorso & file_name, FileMode.OpenOrCreate, FileAccess.Write)
            bwFile = New BinaryWriter(fsFile)
            bwFile.BaseStream.Seek(0, SeekOrigin.Begin) 'Imposto la posizione iniziale nel stream 
            ' One record holds the background ARGB, the grid pen colour (`Penna10`), the trace pen
            ' colour (`Penna20`) and the grid flag. `Button76` writes the same layout.
            Dim r As New Set_color_ws2019t4
            r.Back_Color = ColorDialog1.Color.ToArgb 'Assegno i dati da salvare 
            r.Grid_Color = Penna10.Color.ToArgb
            r.Trace_Color = Penna20.Color.ToArgb
            r.Grid_Enable = Grid_enable
            SaveRecord(bwFile, r)  'Salvo il record 
            bwFile.Close()      'Chiudo il file binario
            fsFile.Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Lets the user recolour the grid and redraws it directly on `PictureBox1`, then saves the
    ''' settings.
    ''' </summary>
    Private Sub Button76_Click(sender As Object, e As EventArgs) Handles Button76.Click

        Dim Penna_rossa As New Pen(Color.Red, 1)
        ' Lines drawn through `CreateGraphics` are not kept by the control, so any repaint of
        ' `PictureBox1` erases them.
        Dim drawing As Graphics = PictureBox1.CreateGraphics() ' create graphics 

        Dim posizione_y As Short

        If Grid_enable = 1 Then
            Dim ris As DialogResult

            ris = ColorDialog1.ShowDialog()

            If ris = DialogResult.OK Then
                ' If the dialog is cancelled, the existing `Penna10` keeps its colour. The grid is
                ' still drawn and saved with that colour.
                Penna10 = New Pen(ColorDialog1.Color)
            End If

            'Visualizzazione griglia
            For idx = 1 To 12

                ' Each of the 12 sensitivity levels becomes a horizontal line at a tenth of its
                ' stored value. Assigning to `Short` rounds, so 1205 gives 120.5, which rounds to
                ' 120.
                posizione_y = matrice_valore_sensibilità(idx) / 10
                drawing.DrawLine(Penna10, 0, posizione_y, 1000, posizione_y)

            Next

            ' Vertical lines every 40 pixels, from 0 to 1000, make 26 lines.
            For pos_x = 0 To 1000 Step 40
                drawing.DrawLine(Penna10, pos_x, 0, pos_x, 250)  ' draw line   
            Next

            ' The selected input's current level, taken from `NumericUpDown2`, `11`, `17` or `23`
            ' for inputs 1–4, is marked by a red line on top of the grid.
            If ingresso_scelto > 0 Then

                Select Case ingresso_scelto

                    Case 1
                        posizione_y = matrice_valore_sensibilità(NumericUpDown2.Value) / 10
                    Case 2
                        posizione_y = matrice_valore_sensibilità(NumericUpDown11.Value) / 10
                    Case 3
                        posizione_y = matrice_valore_sensibilità(NumericUpDown17.Value) / 10
                    Case 4
                        posizione_y = matrice_valore_sensibilità(NumericUpDown23.Value) / 10

                End Select

                drawing.DrawLine(Penna_rossa, 0, posizione_y, 1000, posizione_y)


            End If

        End If

        ' In mode 10 the horizontal lines are fixed: seven of them, 40 pixels apart from Y = 5 to
        ' 245. The red middle line is at 125, and this happens whether or not the grid is enabled.
        If MODO_LAVORO = 10 Then

            drawing.DrawLine(Penna10, 0, 5, 1000, 5)
            drawing.DrawLine(Penna10, 0, 45, 1000, 45)
            drawing.DrawLine(Penna10, 0, 85, 1000, 85)
            drawing.DrawLine(Penna_rossa, 0, 125, 1000, 125)
            drawing.DrawLine(Penna10, 0, 165, 1000, 165)
            drawing.DrawLine(Penna10, 0, 205, 1000, 205)
            drawing.DrawLine(Penna10, 0, 245, 1000, 245)
            For pos_x = 0 To 1000 Step 40
                drawing.DrawLine(Penna10, pos_x, 0, pos_x, 250)  ' draw line   
            Next
        Else
            'Visualizzazione griglia
            If Grid_enable = 1 Then
                For pos_x = 0 To 1000 Step 40
                    drawing.DrawLine(Penna10, pos_x, 0, pos_x, 250)  ' draw line   
                Next

            End If
        End If
        ' The `Graphics` object and the red pen are created here, so they are disposed here.
        ' `Penna10` stays alive because it is shared and saved.
        drawing.Dispose()
        Penna_rossa.Dispose()

        Dim percorso As String = ""
        Dim file_name As String = "WS2019T4_Data.bin"

        Dim bwFile As BinaryWriter
        Dim fsFile As New FileStream(percorso & file_name, FileMode.OpenOrCreate, FileAccess.Write)
        bwFile = New BinaryWriter(fsFile)
        bwFile.BaseStream.Seek(0, SeekOrigin.Begin) 'Imposto la posizione iniziale nel stream 
        Dim r As New Set_color_ws2019t4
        ' The saved background comes from `GroupBox1`, which `Button75` sets to the chosen colour,
        ' so the background stored earlier is written again unchanged.
        r.Back_Color = GroupBox1.BackColor.ToArgb 'Assegno i dati da salvare 
        r.Grid_Color = Penna10.Color.ToArgb
        r.Trace_Color = Penna20.Color.ToArgb
        r.Grid_Enable = Grid_enable
        SaveRecord(bwFile, r)  'Salvo il record 
        bwFile.Close()      'Chiudo il file binario
        fsFile.Close()

    End Sub


End Class
