' Sends per-channel settings, offsets and cleaning commands to a serial board, and reads back
' calibration values, each in response to a click on this window. Most handlers follow the same
' pattern: show the wait cursor, paint their button red, call a write or read routine with the
' board serial number (numero_di_serie_scheda), a channel from 1 to 4, a value and a command code,
' then wait before restoring the cursor. The button is silver at the end only if something
' repainted it during the call. The two functions at the end build a fixed-width text frame, open
' the port, write the frame and wait. They accept the reply only if it is exactly 43 characters
' long and passes field checks. Results travel through the shared fields returnStr and lenghStr
' and through the button colours.
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the signal gain for channel 2. The spin box value is mapped to a code, the code is
    ''' sent, and the handler then waits 2 s for the device before checking the button colour.
    ''' </summary>
    Private Sub Button47_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button47.Click
        Dim guadagno As Short
        Cursor = Cursors.WaitCursor
        Button47.BackColor = Color.Red
        ' Zero and negative spin values are turned into codes from 100 upward. For example, -3
        ' becomes 102, and both 0 and -1 become 100. A value below -5 matches no case, so guadagno
        ' keeps its default of 0.
        If NumericUpDown12.Value <= 0 Then
            Select Case NumericUpDown12.Value
                Case 0, -1
                    guadagno = 100
                Case -2
                    guadagno = 101
                Case -3
                    guadagno = 102
                Case -4
                    guadagno = 103
                Case -5
                    guadagno = 104
            End Select
        Else
            ' Convert.ToInt16 on a Decimal rounds to the nearest whole number, with halves going
            ' to the even neighbour, and throws if the value is outside the Short range.
            guadagno = Convert.ToInt16(NumericUpDown12.Value)
        End If
        Scrivi_guadagno_segnale(numero_di_serie_scheda, 2, guadagno, codice_scrittura_dati)
        ' My_delay(2000) gives the write routine's reply time to arrive before the colour is
        ' checked. Shortening it may leave the button red even when the write succeeds.
        My_delay(2000)
        ' The button is only ever red or silver at this point. If the call turned it silver, the
        ' spin box is also painted silver to show the value was stored. Otherwise both keep their
        ' colours, so the button stays red as a failure sign.
        If Button47.BackColor = Color.Silver Then
            Button47.BackColor = Color.Silver
            NumericUpDown12.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Refreshes the list of available serial ports.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Cursor = Cursors.WaitCursor
        GetSerialPortNames()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the alarm sensitivity from NumericUpDown11 for channel 2, using the same
    ''' red/wait/silver pattern as the gain handler.
    ''' </summary>
    Private Sub Button51_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button51.Click
        Cursor = Cursors.WaitCursor
        Button51.BackColor = Color.Red
        Scrivi_sensibilità_allarme(numero_di_serie_scheda, 2, Convert.ToInt16(NumericUpDown11.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button51.BackColor = Color.Silver Then
            Button51.BackColor = Color.Silver
            NumericUpDown11.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the minimum alarm pulse time for channel 2 from NumericUpDown10.
    ''' </summary>
    Private Sub Button50_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button50.Click
        Cursor = Cursors.WaitCursor
        Button50.BackColor = Color.Red
        Scrivi_tempo_minimo_impulso_allarme(numero_di_serie_scheda, 2, Convert.ToInt16(NumericUpDown10.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button50.BackColor = Color.Silver Then
            Button50.BackColor = Color.Silver
            NumericUpDown10.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the alarm pulse-counting time for channel 2 from NumericUpDown8.
    ''' </summary>
    Private Sub Button48_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button48.Click
        Cursor = Cursors.WaitCursor
        Button48.BackColor = Color.Red
        Scrivi_tempo_conteggio_impulsi_allarme(numero_di_serie_scheda, 2, Convert.ToInt16(NumericUpDown8.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button48.BackColor = Color.Silver Then
            Button48.BackColor = Color.Silver
            NumericUpDown8.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the number of alarm pulses for channel 2 from NumericUpDown7.
    ''' </summary>
    Private Sub Button46_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button46.Click
        Cursor = Cursors.WaitCursor
        Button46.BackColor = Color.Red
        Scrivi_numero_impulsi_allarme(numero_di_serie_scheda, 2, Convert.ToInt16(NumericUpDown7.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button46.BackColor = Color.Silver Then
            Button46.BackColor = Color.Silver
            NumericUpDown7.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the gain for channel 3 with the same mapping as Button47_Click: 0 and -1 become 100,
    ''' -5 becomes 104, and positive values are sent unchanged.
    ''' </summary>
    Private Sub Button53_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button53.Click
        Dim guadagno As Short
        Cursor = Cursors.WaitCursor
        Button53.BackColor = Color.Red
        If NumericUpDown18.Value <= 0 Then
            Select Case NumericUpDown18.Value
                Case 0, -1
                    guadagno = 100
                Case -2
                    guadagno = 101
                Case -3
                    guadagno = 102
                Case -4
                    guadagno = 103
                Case -5
                    guadagno = 104
            End Select
        Else
            guadagno = Convert.ToInt16(NumericUpDown18.Value)
        End If
        ' Channel 3 is hard-coded here. Each group of handlers owns one channel, and this group
        ' pairs with NumericUpDown13 through NumericUpDown18.
        Scrivi_guadagno_segnale(numero_di_serie_scheda, 3, guadagno, codice_scrittura_dati)
        My_delay(2000)
        If Button53.BackColor = Color.Silver Then
            Button53.BackColor = Color.Silver
            NumericUpDown18.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the alarm sensitivity for channel 3 from NumericUpDown17.
    ''' </summary>
    Private Sub Button57_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button57.Click
        Cursor = Cursors.WaitCursor
        Button57.BackColor = Color.Red
        Scrivi_sensibilità_allarme(numero_di_serie_scheda, 3, Convert.ToInt16(NumericUpDown17.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button57.BackColor = Color.Silver Then
            Button57.BackColor = Color.Silver
            NumericUpDown17.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the minimum alarm pulse time for channel 3 from NumericUpDown16.
    ''' </summary>
    Private Sub Button56_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button56.Click
        Cursor = Cursors.WaitCursor
        Button56.BackColor = Color.Red
        Scrivi_tempo_minimo_impulso_allarme(numero_di_serie_scheda, 3, Convert.ToInt16(NumericUpDown16.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button56.BackColor = Color.Silver Then
            Button56.BackColor = Color.Silver
            NumericUpDown16.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the alarm pulse-counting time for channel 3 from NumericUpDown14.
    ''' </summary>
    Private Sub Button54_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button54.Click
        Cursor = Cursors.WaitCursor
        Button54.BackColor = Color.Red
        Scrivi_tempo_conteggio_impulsi_allarme(numero_di_serie_scheda, 3, Convert.ToInt16(NumericUpDown14.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button54.BackColor = Color.Silver Then
            Button54.BackColor = Color.Silver
            NumericUpDown14.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the number of alarm pulses for channel 3 from NumericUpDown13.
    ''' </summary>
    Private Sub Button52_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button52.Click
        Cursor = Cursors.WaitCursor
        Button52.BackColor = Color.Red
        Scrivi_numero_impulsi_allarme(numero_di_serie_scheda, 3, Convert.ToInt16(NumericUpDown13.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button52.BackColor = Color.Silver Then
            Button52.BackColor = Color.Silver
            NumericUpDown13.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the gain for channel 4 with the same negative-to-code mapping. A spin value of -2,
    ''' for example, is sent as 101.
    ''' </summary>
    Private Sub Button59_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button59.Click
        Dim guadagno As Short
        Cursor = Cursors.WaitCursor
        Button59.BackColor = Color.Red
        If NumericUpDown24.Value <= 0 Then
            Select Case NumericUpDown24.Value
                Case 0, -1
                    guadagno = 100
                Case -2
                    guadagno = 101
                Case -3
                    guadagno = 102
                Case -4
                    guadagno = 103
                Case -5
                    guadagno = 104
            End Select
        Else
            guadagno = Convert.ToInt16(NumericUpDown24.Value)
        End If
        Scrivi_guadagno_segnale(numero_di_serie_scheda, 4, guadagno, codice_scrittura_dati)
        My_delay(2000)
        If Button59.BackColor = Color.Silver Then
            Button59.BackColor = Color.Silver
            NumericUpDown24.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the alarm sensitivity for channel 4 from NumericUpDown23.
    ''' </summary>
    Private Sub Button63_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button63.Click
        Cursor = Cursors.WaitCursor
        Button63.BackColor = Color.Red
        Scrivi_sensibilità_allarme(numero_di_serie_scheda, 4, Convert.ToInt16(NumericUpDown23.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button63.BackColor = Color.Silver Then
            Button63.BackColor = Color.Silver
            NumericUpDown23.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the minimum alarm pulse time for channel 4 from NumericUpDown22.
    ''' </summary>
    Private Sub Button62_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button62.Click
        Cursor = Cursors.WaitCursor
        Button62.BackColor = Color.Red
        Scrivi_tempo_minimo_impulso_allarme(numero_di_serie_scheda, 4, Convert.ToInt16(NumericUpDown22.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button62.BackColor = Color.Silver Then
            Button62.BackColor = Color.Silver
            NumericUpDown22.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the number of alarm pulses for channel 4 from NumericUpDown19.
    ''' </summary>
    Private Sub Button58_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button58.Click
        Cursor = Cursors.WaitCursor
        Button58.BackColor = Color.Red
        Scrivi_numero_impulsi_allarme(numero_di_serie_scheda, 4, Convert.ToInt16(NumericUpDown19.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button58.BackColor = Color.Silver Then
            Button58.BackColor = Color.Silver
            NumericUpDown19.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the alarm pulse-counting time for channel 4 from NumericUpDown20.
    ''' </summary>
    Private Sub Button60_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button60.Click
        Cursor = Cursors.WaitCursor
        Button60.BackColor = Color.Red
        Scrivi_tempo_conteggio_impulsi_allarme(numero_di_serie_scheda, 4, Convert.ToInt16(NumericUpDown20.Value), codice_scrittura_dati)
        My_delay(2000)
        If Button60.BackColor = Color.Silver Then
            Button60.BackColor = Color.Silver
            NumericUpDown20.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the ADC full-scale value taken from HScrollBar1, using the calibration write code.
    ''' There is no delay or colour check afterwards, so the button stays red unless the write
    ''' routine repaints it.
    ''' </summary>
    Private Sub Button28_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles Button28.Click
        Cursor = Cursors.WaitCursor
        Button28.BackColor = Color.Red
        Scrivi_fondo_scala_adc(HScrollBar1.Value, codice_scrittura_dati_calib)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the offset stored for channel 1, then reads the channel's input signal so the reading
    ''' reflects the new offset. The read must come after the write, or it shows the value from
    ''' before the change.
    ''' </summary>
    Private Sub Button65_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button65.Click
        Cursor = Cursors.WaitCursor
        Button65.BackColor = Color.Red
        ' valore_offset_segnale_sensori(1) holds whatever VScrollBar1_Scroll last stored. If the
        ' bar has not been moved, the value set elsewhere for that slot is sent.
        Scrivi_offset_segnali(1, indirizzo_offset_segnale_sensori, valore_offset_segnale_sensori(1), codice_scrittura_dati_calib)
        Leggi_segnali_ingresso(1, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each movement of the bar marks the offset button silver, stores the new position for channel
    ''' 1 and shows it on the button. Nothing is sent until the button is clicked.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles VScrollBar1.Scroll
        If Button65.BackColor <> Color.Silver Then
            Button65.BackColor = Color.Silver
        End If
        valore_offset_segnale_sensori(1) = VScrollBar1.Value
        ' The button caption doubles as the display of the pending offset. For example, a bar
        ' position of 37 reads "OffSet  ch1  37".
        Button65.Text = "OffSet  ch1  " & valore_offset_segnale_sensori(1)
    End Sub

    ''' <summary>
    ''' Same as Button65_Click for channel 2: write the stored offset, then read the input back.
    ''' </summary>
    Private Sub Button66_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button66.Click
        Cursor = Cursors.WaitCursor
        Button66.BackColor = Color.Red
        Scrivi_offset_segnali(2, indirizzo_offset_segnale_sensori, valore_offset_segnale_sensori(2), codice_scrittura_dati_calib)
        Leggi_segnali_ingresso(2, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the VScrollBar2 position as the pending offset for channel 2 and shows it on
    ''' Button66.
    ''' </summary>
    Private Sub VScrollBar2_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles VScrollBar2.Scroll
        If Button66.BackColor <> Color.Silver Then
            Button66.BackColor = Color.Silver
        End If
        valore_offset_segnale_sensori(2) = VScrollBar2.Value
        Button66.Text = "OffSet  ch2  " & valore_offset_segnale_sensori(2)
    End Sub

    ''' <summary>
    ''' Writes the channel 3 offset and reads the channel 3 input back.
    ''' </summary>
    Private Sub Button67_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button67.Click
        Cursor = Cursors.WaitCursor
        Button67.BackColor = Color.Red
        Scrivi_offset_segnali(3, indirizzo_offset_segnale_sensori, valore_offset_segnale_sensori(3), codice_scrittura_dati_calib)
        Leggi_segnali_ingresso(3, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the VScrollBar3 position as the pending offset for channel 3.
    ''' </summary>
    Private Sub VScrollBar3_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles VScrollBar3.Scroll
        If Button67.BackColor <> Color.Silver Then
            Button67.BackColor = Color.Silver
        End If
        valore_offset_segnale_sensori(3) = VScrollBar3.Value
        Button67.Text = "OffSet  ch3  " & valore_offset_segnale_sensori(3)
    End Sub

    ''' <summary>
    ''' Writes the channel 4 offset and reads the channel 4 input back.
    ''' </summary>
    Private Sub Button68_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button68.Click
        Cursor = Cursors.WaitCursor
        Button68.BackColor = Color.Red
        Scrivi_offset_segnali(4, indirizzo_offset_segnale_sensori, valore_offset_segnale_sensori(4), codice_scrittura_dati_calib)
        Leggi_segnali_ingresso(4, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the VScrollBar4 position as the pending offset for channel 4.
    ''' </summary>
    Private Sub VScrollBar4_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles VScrollBar4.Scroll
        If Button68.BackColor <> Color.Silver Then
            Button68.BackColor = Color.Silver
        End If
        valore_offset_segnale_sensori(4) = VScrollBar4.Value
        Button68.Text = "OffSet  ch4  " & valore_offset_segnale_sensori(4)
    End Sub

    ''' <summary>
    ''' Runs the power-input read with the calibration read code. The colour check afterwards only
    ''' keeps silver if the read set it.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        Cursor = Cursors.WaitCursor
        Button5.BackColor = Color.Red
        Leggi_v_power_input(codice_lettura_dati_calib)
        If Button5.BackColor = Color.Silver Then
            Button5.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the CPU read with the calibration read code, using the same colour convention as
    ''' Button5_Click.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        Cursor = Cursors.WaitCursor
        Button6.BackColor = Color.Red
        Leggi_v_cpu(codice_lettura_dati_calib)
        If Button6.BackColor = Color.Silver Then
            Button6.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the spin value into velocità_oscilloscopio. Convert.ToByte throws OverflowException
    ''' for values outside 0–255, so the control's range must stay within a byte.
    ''' </summary>
    Private Sub NumericUpDown25_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown25.ValueChanged
        velocità_oscilloscopio = Convert.ToByte(NumericUpDown25.Value)
    End Sub

    ''' <summary>
    ''' Sends a cleaning command for channel 1 with value 0. Pulisci_segnale_sensore already waits 6
    ''' s inside, so the extra 1 s here adds to the total time the cursor stays busy.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        Cursor = Cursors.WaitCursor
        Button7.BackColor = Color.Red
        Dim guadagno As Short = 0
        Pulisci_segnale_sensore(numero_di_serie_scheda, 1, guadagno, codice_scrittura_dati)
        My_delay(1000)
        If Button7.BackColor = Color.Silver Then
            Button7.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds and sends the cleaning frame for one channel. The frame is MAC, then the four-digit
    ''' serial, the filler "XXXX", the four-digit channel, the cleaning address, the four-digit
    ''' value and the command code. Afterwards the function recolours that channel's button from the
    ''' reply. It declares no return type and returns no value, so callers ignore the result.
    ''' </summary>
    Public Function Pulisci_segnale_sensore(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)

        Dim serial_ok As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""
        ' Str of a non-negative number starts with a space, which Mid(…, 2, n) drops before
        ' zero-padding to four digits. For example, serial 42 gives " 42", then "42", then "0042".
        ' A value above 9999 keeps only its first four digits, so 12345 becomes "1234".
        If serial_number < 10 Then
            serial_str = "000" + Mid(Str(serial_number), 2, 1)
        End If
        If serial_number > 9 And serial_number < 100 Then
            serial_str = "00" + Mid(Str(serial_number), 2, 2)
        End If
        If serial_number > 99 And serial_number < 1000 Then
            serial_str = "0" + Mid(Str(serial_number), 2, 3)
        End If
        If serial_number > 999 Then
            serial_str = Mid(Str(serial_number), 2, 4)
        End If
        ' The filler keeps the following fields at fixed positions in the frame.
        riempitivo = "XXXX"
        If ingresso < 10 Then
            ingresso_str = "000" + Mid(Str(ingresso), 2, 1)
        End If
        If ingresso > 9 And ingresso < 100 Then
            ingresso_str = "00" + Mid(Str(ingresso), 2, 2)
        End If
        If ingresso > 99 And ingresso < 1000 Then
            ingresso_str = "0" + Mid(Str(ingresso), 2, 3)
        End If
        If ingresso > 999 Then
            ingresso_str = Mid(Str(ingresso), 2, 4)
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


        ' Field order and widths fix the positions checked in the reply below. Changing any field
        ' length shifts position 29 and breaks the match.
        serial_ok = MAC + serial_str + riempitivo + ingresso_str + indirizzo_pulizia_segnale_sensore + valore_str + cod
        'Trasmetto il messaggio
        Using mycom = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            ' The port is opened per call inside Using, so it is closed even if writing or reading
            ' throws. The 6 s wait gives the device time to finish before whatever has arrived is
            ' read in one go.
            mycom.WriteLine(serial_ok)
            My_delay(6000)
            ' ReadExisting returns only what is already buffered. A late or partial reply fails
            ' the length test below and leaves the button red.
            returnStr = mycom.ReadExisting

            lenghStr = Len(returnStr)
            ' Only a 43-character reply is examined. Any other length changes no colour, so the
            ' caller's red stays.
            If (lenghStr = 43) Then
                serial_ok = Mid(serial_ok, 29, 4)
                ' Success requires that the reply's four characters at position 29 equal the
                ' frame's own characters at 29, and that the four characters at 37 equal
                ' Ok_write_data. Both come from the shared returnStr.
                If (serial_ok = Mid(returnStr, 29, 4)) And (Ok_write_data = Mid(returnStr, 37, 4)) Then
                    ' Channels 1–4 map to Button7, Button8, Button9 and Button17. Any other
                    ' channel number changes nothing.
                    Select Case ingresso
                        Case 1
                            Button7.BackColor = Color.Silver
                        Case 2
                            Button8.BackColor = Color.Silver
                        Case 3
                            Button9.BackColor = Color.Silver
                        Case 4
                            Button17.BackColor = Color.Silver
                    End Select
                Else

                    ' A 43-character reply that fails either check paints the channel's button
                    ' red.
                    Select Case ingresso
                        Case 1
                            Button7.BackColor = Color.Red
                        Case 2
                            Button8.BackColor = Color.Red
                        Case 3
                            Button9.BackColor = Color.Red
                        Case 4
                            Button17.BackColor = Color.Red
                    End Select
                End If
            End If

        End Using

    End Function

    ''' <summary>
    ''' Cleaning command for channel 2 with value 0. Button8 turns silver only if the reply check
    ''' inside Pulisci_segnale_sensore succeeds.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        Cursor = Cursors.WaitCursor
        Button8.BackColor = Color.Red
        Dim guadagno As Short = 0
        Pulisci_segnale_sensore(numero_di_serie_scheda, 2, guadagno, codice_scrittura_dati)
        My_delay(1000)
        If Button8.BackColor = Color.Silver Then
            Button8.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Cleaning command for channel 3 with value 0, reported on Button9.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click
        Cursor = Cursors.WaitCursor
        Button9.BackColor = Color.Red
        Dim guadagno As Short = 0
        Pulisci_segnale_sensore(numero_di_serie_scheda, 3, guadagno, codice_scrittura_dati)
        My_delay(1000)
        If Button9.BackColor = Color.Silver Then
            Button9.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Cleaning command for channel 4 with value 0, reported on Button17.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button17.Click
        Cursor = Cursors.WaitCursor
        Button17.BackColor = Color.Red
        Dim guadagno As Short = 0
        Pulisci_segnale_sensore(numero_di_serie_scheda, 4, guadagno, codice_scrittura_dati)
        My_delay(1000)
        If Button17.BackColor = Color.Silver Then
            Button17.BackColor = Color.Silver
        End If
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Requests the measured pulse time for one channel and index. The frame has the same layout as
    ''' the cleaning command but uses the pulse-time address. On a valid reply, it adds a row with
    ''' the requested index and the returned number to DataGridView1. It returns no value.
    ''' </summary>
    Public Function Leggi_tempo_impulsi_misurati(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)

        Dim serial_ok As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""
        Dim returnstr_num As Int16 = 0

        ' Pads the serial number, channel and value to four digits in the same way as
        ' Pulisci_segnale_sensore. For example, channel 3 becomes "0003" and index 125 becomes
        ' "0125".
        If serial_number < 10 Then
            serial_str = "000" + Mid(Str(serial_number), 2, 1)
        End If
        If serial_number > 9 And serial_number < 100 Then
            serial_str = "00" + Mid(Str(serial_number), 2, 2)
        End If
        If serial_number > 99 And serial_number < 1000 Then
            serial_str = "0" + Mid(Str(serial_number), 2, 3)
        End If
        If serial_number > 999 Then
            serial_str = Mid(Str(serial_number), 2, 4)
        End If
        riempitivo = "XXXX"
        If ingresso < 10 Then
            ingresso_str = "000" + Mid(Str(ingresso), 2, 1)
        End If
        If ingresso > 9 And ingresso < 100 Then
            ingresso_str = "00" + Mid(Str(ingresso), 2, 2)
        End If
        If ingresso > 99 And ingresso < 1000 Then
            ingresso_str = "0" + Mid(Str(ingresso), 2, 3)
        End If
        If ingresso > 999 Then
            ingresso_str = Mid(Str(ingresso), 2, 4)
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

        serial_ok = MAC + serial_str + riempitivo + ingresso_str + indirizzo_tempo_impulsi_misurati + valore_str + cod
        'Trasmetto il messaggio
        Using mycom = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            mycom.WriteLine(serial_ok)
            ' The string is converted to a number for this comparison, so "0000" counts as 0. The
            ' first request therefore waits 100 ms and later indexes wait 50 ms.
            If valore_str = 0 Then
                My_delay(100)
            Else
                My_delay(50)
            End If

            returnStr = mycom.ReadExisting

            lenghStr = Len(returnStr)
            ' As with the cleaning reply, only a 43-character answer is parsed, and any other
            ' length adds no row.
            If (lenghStr = 43) Then
                serial_ok = Mid(serial_ok, 29, 4)
                ' Checks the same echo at position 29 as the cleaning reply, but compares the
                ' characters at position 37 with Ok_read_data instead of the write
                ' acknowledgement.
                If (serial_ok = Mid(returnStr, 29, 4)) And (Ok_read_data = Mid(returnStr, 37, 4)) Then
                    ' The four characters at 33–36 carry the measured value. Val stops at the
                    ' first non-numeric character, so "0125" gives 125 and non-numeric text gives
                    ' 0. The result is then stored in an Int16.
                    returnstr_num = Val(Mid(returnStr, 33, 4))
                    ' Each valid reply appends one row of (requested index, measured value). The
                    ' grid is not cleared here, so repeated requests add rows after the existing
                    ' ones.
                    DataGridView1.Rows.Add(valore, returnstr_num)
                Else

                End If
            End If


        End Using

    End Function

End Class
