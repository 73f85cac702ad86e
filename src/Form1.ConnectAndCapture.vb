' Connects the form to a device with four input channels over a serial port and plots one captured
' trace per channel on PictureBox1. Button2_Click checks the port, reads calibration values and
' then each channel's settings through the form's Leggi_* routines, and only afterwards enables
' the editing controls. Buttons 4, 10, 11 and 12 run, for one channel each, an offset calculation,
' a signal read, a gain write and then Leggi_oscilloscopio. Leggi_oscilloscopio opens the port
' itself, sends one request, gathers a fixed-length reply within a time budget, turns each sample
' into a pixel row and draws it. Form-level fields carry the shared state, among them
' porta_comunicazione, numero_di_serie_scheda, MODO_LAVORO, Grid_enable, velocità_oscilloscopio,
' returnStr and data_rx_value.
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connect handler. GetSerialPortNames runs first, and the whole read sequence below depends on
    ''' the value porta_comunicazione has after that call.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Me.Cursor = Cursors.WaitCursor
        GetSerialPortNames()
        Me.Cursor = Cursors.Default
        Me.Cursor = Cursors.WaitCursor
        Button2.Text = "Connect"

        ' Reads run only when porta_comunicazione differs from "COM". Otherwise the button is left
        ' red with the text "Connect" and no control is enabled.
        If porta_comunicazione <> "COM" Then
            ' The button stays red while the reads are in progress and turns orange with the text
            ' "Connected" once they finish.
            Button2.BackColor = Color.Red

            ' Calibration block: every call passes codice_lettura_dati_calib. For each channel 1
            ' to 4 the offset is read before the input signal, and My_delay(50) separates
            ' consecutive requests.
            Leggi_fondo_scala_adc(codice_lettura_dati_calib)
            My_delay(50)

            Leggi_offset_segnali(1, codice_lettura_dati_calib)
            My_delay(50)

            Leggi_segnali_ingresso(1, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
            My_delay(50)

            Leggi_offset_segnali(2, codice_lettura_dati_calib)
            My_delay(50)
            Leggi_segnali_ingresso(2, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
            My_delay(50)

            Leggi_offset_segnali(3, codice_lettura_dati_calib)
            My_delay(50)
            Leggi_segnali_ingresso(3, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
            My_delay(50)

            Leggi_offset_segnali(4, codice_lettura_dati_calib)
            My_delay(50)
            Leggi_segnali_ingresso(4, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
            My_delay(50)
            Leggi_v_power_input(codice_lettura_dati_calib)
            My_delay(50)
            Leggi_v_cpu(codice_lettura_dati_calib)
            My_delay(50)
            Leggi_v_ref_amp(codice_lettura_dati_calib)

            Button2.BackColor = Color.Orange
            Button2.Text = "Connected"

            ' The serial number label is filled between the calibration reads and the settings
            ' reads, which all take numero_di_serie_scheda as their first argument.
            Label4.Text = "Serial number  ........................................." & numero_di_serie_scheda

            ' Settings reads pass codice_lettura_dati rather than the calibration code, with 1 and
            ' 0 as the next two arguments for the version reads.
            Leggi_versione_hw(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            Leggi_versione_fw(numero_di_serie_scheda, 1, 0, codice_lettura_dati)

            ' Per-channel settings block: each read is followed by a silver background on the
            ' NumericUpDown for that value. Channels 2 to 4 repeat the same sequence of reads with
            ' their own controls. Leggi_enable_disable_T_MAX_PULSE_chX is the one read here with
            ' no control recoloured after it.
            Leggi_guadagno_segnale(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown1.BackColor = Color.Silver
            Leggi_sensibilità_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown2.BackColor = Color.Silver
            Leggi_t_minimo_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown3.BackColor = Color.Silver
            Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown26.BackColor = Color.Silver
            Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown27.BackColor = Color.Silver
            Leggi_n_impulsi_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown6.BackColor = Color.Silver
            Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown5.BackColor = Color.Silver
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            NumericUpDown34.BackColor = Color.Silver

            Leggi_guadagno_segnale(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown12.BackColor = Color.Silver
            Leggi_sensibilità_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown11.BackColor = Color.Silver
            Leggi_t_minimo_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown10.BackColor = Color.Silver
            Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown31.BackColor = Color.Silver
            Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown28.BackColor = Color.Silver
            Leggi_n_impulsi_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown7.BackColor = Color.Silver
            Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown8.BackColor = Color.Silver
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            NumericUpDown35.BackColor = Color.Silver

            Leggi_guadagno_segnale(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown18.BackColor = Color.Silver
            Leggi_sensibilità_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown17.BackColor = Color.Silver
            Leggi_t_minimo_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown16.BackColor = Color.Silver
            Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown32.BackColor = Color.Silver
            Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown29.BackColor = Color.Silver
            Leggi_n_impulsi_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown13.BackColor = Color.Silver
            Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown14.BackColor = Color.Silver
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            NumericUpDown36.BackColor = Color.Silver

            Leggi_guadagno_segnale(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown24.BackColor = Color.Silver
            Leggi_sensibilità_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown23.BackColor = Color.Silver
            Leggi_t_minimo_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown22.BackColor = Color.Silver
            Leggi_t_massimo_impulso_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown33.BackColor = Color.Silver
            Leggi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            Leggi_t_one_shot_impulso_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown30.BackColor = Color.Silver
            Leggi_n_impulsi_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown19.BackColor = Color.Silver
            Leggi_t_conteggio_impulsi_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown20.BackColor = Color.Silver
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            NumericUpDown37.BackColor = Color.Silver

            ' Channel enable flags and alarm output contact modes are read for all four channels
            ' only after every per-channel value is loaded. The tamper contact mode is read once,
            ' with channel 1.
            Leggi_enable_disable_ch_X(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            Leggi_enable_disable_ch_X(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            Leggi_enable_disable_ch_X(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            Leggi_enable_disable_ch_X(numero_di_serie_scheda, 4, 0, codice_lettura_dati)

            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            Leggi_modo_lavoro_contatto_uscita_allarme_tamper(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            ' NumericUpDown4, 9, 15 and 21 get their silver background only here. The other
            ' controls in this list were already recoloured above.
            NumericUpDown4.BackColor = Color.Silver
            NumericUpDown9.BackColor = Color.Silver
            NumericUpDown15.BackColor = Color.Silver
            NumericUpDown21.BackColor = Color.Silver
            NumericUpDown26.BackColor = Color.Silver
            NumericUpDown27.BackColor = Color.Silver
            NumericUpDown31.BackColor = Color.Silver
            NumericUpDown28.BackColor = Color.Silver
            NumericUpDown32.BackColor = Color.Silver
            NumericUpDown29.BackColor = Color.Silver
            NumericUpDown33.BackColor = Color.Silver
            NumericUpDown30.BackColor = Color.Silver
            NumericUpDown34.BackColor = Color.Silver
            NumericUpDown35.BackColor = Color.Silver
            NumericUpDown36.BackColor = Color.Silver
            NumericUpDown37.BackColor = Color.Silver
            Button27.BackColor = Color.Silver
            Button64.BackColor = Color.Silver
            Button69.BackColor = Color.Silver
            Button74.BackColor = Color.Silver

            ' The setting groups, the per-channel buttons and the grid are enabled only in this
            ' branch, so they stay as they were when no port is found.
            GroupBox4.Enabled = True
            GroupBox9.Enabled = True
            GroupBox10.Enabled = True
            GroupBox12.Enabled = True
            NumericUpDown25.Enabled = True
            Button13.Enabled = True
            Button14.Enabled = True
            Button15.Enabled = True
            Button16.Enabled = True
            Button39.Enabled = True
            Button76.Enabled = True
            Button77.Enabled = True
            Button78.Enabled = True

            DataGridView1.Enabled = True

        Else
            Button2.Text = "Connect"
            Button2.BackColor = Color.Red
            Me.Cursor = Cursors.Default
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Re-reads channel 2's input signal and shows Label3 red while the read runs. There is no
    ''' Handles clause, so the routine runs only if it is attached to an event with AddHandler. The
    ''' two routines below do the same for channels 3 and 4 with Label8 and Label9.
    ''' </summary>
    Private Sub ProgressBar2_Click(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Label3.BackColor = Color.Red
        Leggi_segnali_ingresso(2, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Label3.BackColor = Color.Transparent
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ProgressBar3_Click(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Label8.BackColor = Color.Red
        Leggi_segnali_ingresso(3, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Label8.BackColor = Color.Transparent
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ProgressBar4_Click(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Label9.BackColor = Color.Red
        Leggi_segnali_ingresso(4, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Label9.BackColor = Color.Transparent
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Channel 1 capture: the button turns red, then the offset calculation, a read of the signal,
    ''' a gain write and a capture run in that order. The button is orange when all of them finish.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Cursor = Cursors.WaitCursor
        Button4.BackColor = Color.Red
        ' The offset calculation is a write with the calibration write code and value 0.
        ' My_delay(500), ten times the gap used between reads on connect, separates it from the
        ' read-back that follows.
        Calcola_offset_segnali(1, indirizzo_calcola_offset_segnale_sensore, 0, codice_scrittura_dati_calib)
        My_delay(500)
        Leggi_segnali_ingresso(1, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        ' The channel's gain is always written as 99 before the trace is captured, whatever value
        ' the gain control holds.
        Scrivi_guadagno_segnale(numero_di_serie_scheda, 1, 99, codice_scrittura_dati)
        Leggi_oscilloscopio(1)
        Me.Cursor = Cursors.Default
        Button4.BackColor = Color.Orange
    End Sub
    ''' <summary>
    ''' Same sequence as Button4_Click for channel 2. Button11 and Button12 repeat it for channels 3
    ''' and 4.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Me.Cursor = Cursors.WaitCursor
        Button10.BackColor = Color.Red
        Calcola_offset_segnali(2, indirizzo_calcola_offset_segnale_sensore, 0, codice_scrittura_dati_calib)
        My_delay(500)
        Leggi_segnali_ingresso(2, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Scrivi_guadagno_segnale(numero_di_serie_scheda, 2, 99, codice_scrittura_dati)
        Leggi_oscilloscopio(2)
        Me.Cursor = Cursors.Default
        Button10.BackColor = Color.Orange
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Me.Cursor = Cursors.WaitCursor
        Button11.BackColor = Color.Red
        Calcola_offset_segnali(3, indirizzo_calcola_offset_segnale_sensore, 0, codice_scrittura_dati_calib)
        My_delay(500)
        Leggi_segnali_ingresso(3, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Scrivi_guadagno_segnale(numero_di_serie_scheda, 3, 99, codice_scrittura_dati)
        Leggi_oscilloscopio(3)
        Me.Cursor = Cursors.Default
        Button11.BackColor = Color.Orange
    End Sub
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Me.Cursor = Cursors.WaitCursor
        Button12.BackColor = Color.Red
        Calcola_offset_segnali(4, indirizzo_calcola_offset_segnale_sensore, 0, codice_scrittura_dati_calib)
        My_delay(500)
        Leggi_segnali_ingresso(4, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
        Scrivi_guadagno_segnale(numero_di_serie_scheda, 4, 99, codice_scrittura_dati)
        Leggi_oscilloscopio(4)
        Me.Cursor = Cursors.Default
        Button12.BackColor = Color.Orange
    End Sub

    ''' <summary>
    ''' Forwards to Leggi_segnali_ingresso with the fixed signal address and calibration read code.
    ''' It has no Return, so callers get the default Nothing.
    ''' </summary>
    Function Read_sensor_signal(sensor As UInt16)
        Leggi_segnali_ingresso(sensor, indirizzo_valore_segnale_sensore, codice_lettura_dati_calib)
    End Function

    ''' <summary>
    ''' Captures one trace for numero_ingresso. It draws the background, grid and threshold lines,
    ''' sends one request on its own port connection, then waits until the reply reaches the
    ''' expected length or the time budget for the current speed runs out. An exact-length reply is
    ''' split into samples and scaled to rows 0 to 250, and the samples are plotted as joined
    ''' segments. Any other length shows an error box.
    ''' </summary>
    Function Leggi_oscilloscopio(numero_ingresso As Integer)
        Dim contatore_oscilloscopio As Long
        Dim contatore2 As Long
        Dim valore_v_grid As String = ""
        Dim sign_class As Short
        Dim init_array_valori_temporali(11) As Long
        ' Drawing goes straight onto PictureBox1 through CreateGraphics. Nothing is stored in the
        ' control's Image, so a repaint of the box wipes the trace.
        Dim grafica As System.Drawing.Graphics = PictureBox1.CreateGraphics
        Dim Penna_rossa As Pen = New Pen(Color.Red, 1)
        Dim grigia_pen As Pen = New Pen(Color.DimGray)
        Dim start_oscilloscope As Short
        Dim end_oscilloscope As Short
        Dim indice_trasmissione As Integer = 0
        Dim indice_ricezione As Integer = 0
        Dim dato_invio_grid As String
        Dim grid_valore As Short
        Dim contatore_oscilloscopio_start As Long
        Dim contatore_oscilloscopio_stop As Long
        Dim valore_trasmit As UShort
        Dim riga_soglia As Short

        init_array_valori_temporali(1) = 3070
        init_array_valori_temporali(2) = 4140
        init_array_valori_temporali(3) = 6210
        init_array_valori_temporali(4) = 8280
        init_array_valori_temporali(5) = 9850
        init_array_valori_temporali(6) = 11420
        init_array_valori_temporali(7) = 13096
        init_array_valori_temporali(8) = 15092
        init_array_valori_temporali(9) = 16902
        init_array_valori_temporali(10) = 18797

        ' These controls are disabled for the length of the capture. The Finally block turns them
        ' back on even when the port cannot be opened.
        GroupBox1.Enabled = False
        GroupBox4.Enabled = False
        GroupBox9.Enabled = False
        GroupBox10.Enabled = False
        Button75.Enabled = False
        Button76.Enabled = False
        Button77.Enabled = False
        Button78.Enabled = False

        grafica.Clear(Color.Black)

        ' In mode 10 the samples are centred on row 125, so a red midline is drawn there.
        If MODO_LAVORO = 10 Then
            grafica.DrawLine(Penna_rossa, 0, 125, 1000, 125)
        End If

        ' The threshold row uses the same divide-by-10 scale as the samples: a table value of 1500
        ' gives row 150. When Grid_enable is 1 and MODO_LAVORO is not 1, this is the value the
        ' plot loop compares against, since no later branch reassigns it. Any channel outside 1 to
        ' 4 leaves it at 0.
        Select Case numero_ingresso

            Case 1
                riga_soglia = matrice_valore_sensibilità(NumericUpDown2.Value) / 10

            Case 2
                riga_soglia = matrice_valore_sensibilità(NumericUpDown11.Value) / 10

            Case 3
                riga_soglia = matrice_valore_sensibilità(NumericUpDown17.Value) / 10

            Case 4
                riga_soglia = matrice_valore_sensibilità(NumericUpDown23.Value) / 10

        End Select


        ' With the grid on in mode 1, every sensitivity level is drawn as a reference line, then
        ' the channel's threshold in red. With the grid off, only the red threshold line is drawn.
        ' With the grid on in any other mode, no threshold line is drawn.
        If Grid_enable = 1 Then
            If MODO_LAVORO = 1 Then
                ' Draws one line for each of the twelve table levels 1 to 12, each on the same
                ' divide-by-10 scale.
                For grid_valore = 1 To 12
                    riga_soglia = matrice_valore_sensibilità(grid_valore) / 10
                    grafica.DrawLine(Penna10, 0, riga_soglia, 1000, riga_soglia)
                Next

                ' The grid loop above left riga_soglia at the twelfth sensitivity level, so the
                ' selected channel's threshold is looked up again before its line is drawn.
                Select Case numero_ingresso

                    Case 1
                        riga_soglia = matrice_valore_sensibilità(NumericUpDown2.Value) / 10

                    Case 2
                        riga_soglia = matrice_valore_sensibilità(NumericUpDown11.Value) / 10

                    Case 3
                        riga_soglia = matrice_valore_sensibilità(NumericUpDown17.Value) / 10

                    Case 4
                        riga_soglia = matrice_valore_sensibilità(NumericUpDown23.Value) / 10

                End Select


                grafica.DrawLine(Penna_rossa, 0, riga_soglia, 1000, riga_soglia)

            End If
        Else

            Select Case numero_ingresso

                Case 1
                    riga_soglia = matrice_valore_sensibilità(NumericUpDown2.Value) / 10

                Case 2
                    riga_soglia = matrice_valore_sensibilità(NumericUpDown11.Value) / 10

                Case 3
                    riga_soglia = matrice_valore_sensibilità(NumericUpDown17.Value) / 10

                Case 4
                    riga_soglia = matrice_valore_sensibilità(NumericUpDown23.Value) / 10

            End Select

            grafica.DrawLine(Penna_rossa, 0, riga_soglia, 1000, riga_soglia)

        End If

        ' Clears the sample grid before a new capture.
        DataGridView1.Rows.Clear()
        DataGridView1.Refresh()

        If MODO_LAVORO = 10 Then
            grafica.DrawLine(Penna10, 0, 5, 1000, 5)
            grafica.DrawLine(Penna10, 0, 45, 1000, 45)
            grafica.DrawLine(Penna10, 0, 85, 1000, 85)
            grafica.DrawLine(Penna_rossa, 0, 125, 1000, 125)
            grafica.DrawLine(Penna10, 0, 165, 1000, 165)
            grafica.DrawLine(Penna10, 0, 205, 1000, 205)
            grafica.DrawLine(Penna10, 0, 245, 1000, 245)

            For grid_valore = 0 To 1000 Step 40
                grafica.DrawLine(grigia_pen, grid_valore, 0, grid_valore, 250)
            Next
        Else
            ' In other modes the vertical lines are drawn only when Grid_enable is 1.
            If Grid_enable = 1 Then

                For grid_valore = 0 To 1000 Step 40
                    grafica.DrawLine(Penna10, grid_valore, 0, grid_valore, 250)
                Next

            End If
        End If

        ' The port is opened at TX_SPEED with no parity for this one capture. The Using block
        ' closes it before the samples are parsed.
        Try
            ' There is no Catch, so a failure to open the port or a read error passes to the
            ' caller once the Finally block has restored the controls.
            Using comPort As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
                ' The channel number is padded to four digits. Str puts a leading space before a
                ' non-negative number, and Mid from position 2 skips it: 3 gives " 3", then "3",
                ' then "0003".
                If numero_ingresso < 10 Then
                    valore_v_grid = "000" & Mid(Str(numero_ingresso), 2, 1)
                End If
                If numero_ingresso > 9 And numero_ingresso < 100 Then
                    valore_v_grid = "00" & Mid(Str(numero_ingresso), 2, 2)
                End If
                If numero_ingresso > 99 And numero_ingresso < 1000 Then
                    valore_v_grid = "0" & Mid(Str(numero_ingresso), 2, 3)
                End If
                If numero_ingresso > 999 Then
                    valore_v_grid = Mid(Str(numero_ingresso), 2, 4)
                End If

                ' returnStr starts with whatever ReadExisting returns at this point, and the
                ' receive loop appends to it.
                returnStr = comPort.ReadExisting
                ' Requested sample count: speed 3 gives 3000. Speeds 10 and 11 give 10000 and
                ' 11000, which the check below caps at 9999.
                valore_trasmit = velocità_oscilloscopio * 1000

                If valore_trasmit > 9999 Then
                    valore_trasmit = 9999
                End If

                ' Formats the count as four digits for the request. 3000 takes the second branch
                ' and stays "3000".
                If valore_trasmit > 99 And valore_trasmit < 1000 Then
                    dato_invio_grid = "0" & Mid(Str(valore_trasmit), 2, 3)
                End If
                If valore_trasmit > 999 Then
                    dato_invio_grid = Mid(Str(valore_trasmit), 2, 4)
                End If

                dato_invio_grid = "0005" & dato_invio_grid
                ' Each sample takes six characters in the reply, plus one more character overall,
                ' so 3000 samples mean an expected reply length of 18001. The progress bar is
                ' scaled to that length.
                indice_trasmissione = valore_trasmit * 6 + 1
                ProgressBar1.Value = 0
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = indice_trasmissione
                contatore_oscilloscopio_start = Environment.TickCount
                ' Request layout: MAC and "55556666", then the 4-digit channel, then "0005", then the
                ' 4-digit sample count, then oscilloscope_data_request.
                dato_invio = MAC & "55556666" & valore_v_grid & dato_invio_grid & oscilloscope_data_request
                ' Clears bytes not yet read just before the request is sent.
                comPort.DiscardInBuffer()
                ' Entries 1 to 10 hold a time budget in milliseconds for each speed setting, counted
                ' from the start tick modulo 2^32, so the counter's wrap does not stop the wait.
                ' Speed 3 gives 6210. Entries 0 and 11 stay 0, so with those speeds the loop ends
                ' after one pass; any speed outside 0 to 11 is out of the array's range.
                comPort.WriteLine(dato_invio)

                ' Reads until the buffered text reaches the expected length or the speed's time
                ' budget is spent, whichever comes first.
                Do
                    returnStr &= comPort.ReadExisting
                    contatore_oscilloscopio_stop = Environment.TickCount
                    indice_ricezione = Len(returnStr)
                    ' Math.Min keeps Value within Maximum, because a larger Value makes the
                    ' ProgressBar throw ArgumentOutOfRangeException when the reply runs long.
                    ProgressBar1.Value = Math.Min(indice_ricezione, indice_trasmissione)

                    If init_array_valori_temporali(velocità_oscilloscopio) < ((contatore_oscilloscopio_stop - contatore_oscilloscopio_start) And &HFFFFFFFFL) Then

                        Exit Do

                    End If


                Loop While indice_ricezione < indice_trasmissione

                ProgressBar1.Value = Math.Min(indice_ricezione, indice_trasmissione)
            End Using

            ' Only a reply of exactly the expected length is parsed. A short reply from a timeout,
            ' or a longer one, goes to the error box.
            If indice_ricezione = indice_trasmissione Then
                ' Sample 1 is the first four characters, and sample k+1 starts at character k*6+1.
                ' With 3000 samples the last one starts at 17995. DATA_RX_SAVED gets each raw
                ' value before the next loop rewrites data_rx_value in place.
                data_rx_value(1) = Mid(returnStr, 1, 4)
                DATA_RX_SAVED(1) = data_rx_value(1)
                For contatore_oscilloscopio = 1 To valore_trasmit - 1
                    data_rx_value(contatore_oscilloscopio + 1) = Mid(returnStr, contatore_oscilloscopio * 6 + 1, 4)
                    DATA_RX_SAVED(contatore_oscilloscopio + 1) = data_rx_value(contatore_oscilloscopio + 1)
                Next

                ' Converts each raw value in place into a pixel row between 0 and 250.
                For contatore_oscilloscopio = 1 To valore_trasmit

                    If MODO_LAVORO = 10 Then
                        ' Mode 10 maps raw 0 to 5000 linearly onto rows 0 to 250, with Int
                        ' flooring after each step. Raw 2500 gives 1250 and then 125, the midline.
                        ' Raw 2501 gives 1250.5, floored to 1250, and then also 125.
                        data_rx_value(contatore_oscilloscopio) = Int(data_rx_value(contatore_oscilloscopio) / 2)
                        data_rx_value(contatore_oscilloscopio) = Int(data_rx_value(contatore_oscilloscopio) / 10)

                    Else

                        ' Other modes take the distance from 2500 in either direction. Raw 3000
                        ' and raw 2000 both give 500, and raw 2500 gives 0.
                        If data_rx_value(contatore_oscilloscopio) > 2500 Then
                            sign_class = 1
                        End If

                        If data_rx_value(contatore_oscilloscopio) < 2500 Then
                            sign_class = 2
                        End If

                        If data_rx_value(contatore_oscilloscopio) = 2500 Then
                            sign_class = 3
                        End If

                        Select Case sign_class

                            Case 1
                                data_rx_value(contatore_oscilloscopio) = data_rx_value(contatore_oscilloscopio) - 2500

                            Case 2
                                data_rx_value(contatore_oscilloscopio) = 2500 - data_rx_value(contatore_oscilloscopio)

                            Case 3

                                data_rx_value(contatore_oscilloscopio) = 0

                        End Select

                        ' The distance becomes a row, and a larger deviation gives a row nearer
                        ' the top. Distance 500 gives row 200, and distance 0 gives row 250, the
                        ' bottom.
                        data_rx_value(contatore_oscilloscopio) = Int((2500 - data_rx_value(contatore_oscilloscopio)) / 10)

                    End If

                Next

                ' The first segment starts at x 1 at sample 1's row. Every later segment starts
                ' where the previous one ended.
                start_oscilloscope = 1
                end_oscilloscope = data_rx_value(1)

                For contatore_oscilloscopio = 2 To valore_trasmit

                    ' x is the sample index divided by the speed, so the trace fills about 1000
                    ' pixels. At speed 3, sample 3000 lands at x 1000. At speed 11, the 9999
                    ' samples end at x 909.
                    contatore2 = Int(contatore_oscilloscopio / velocità_oscilloscopio)

                    ' riga_soglia is the threshold row on the same scale as the samples. A row at
                    ' or above the line means the sample reached the threshold, and in mode 1 only
                    ' those segments use the red pen.
                    If data_rx_value(contatore_oscilloscopio) <= riga_soglia Then

                        If MODO_LAVORO = 1 Then
                            grafica.DrawLine(Penna_rossa, start_oscilloscope, end_oscilloscope, contatore2, data_rx_value(contatore_oscilloscopio))
                        Else
                            grafica.DrawLine(Penna20, start_oscilloscope, end_oscilloscope, contatore2, data_rx_value(contatore_oscilloscopio))
                        End If

                    Else
                        grafica.DrawLine(Penna20, start_oscilloscope, end_oscilloscope, contatore2, data_rx_value(contatore_oscilloscopio))

                    End If

                    ' The current point becomes the start of the next segment. This gives the same
                    ' x as contatore2.
                    start_oscilloscope = Int(contatore_oscilloscopio / velocità_oscilloscopio)
                    end_oscilloscope = data_rx_value(contatore_oscilloscopio)

                Next

            Else
                ' Shown for any reply whose length differs from valore_trasmit * 6 + 1. Nothing is
                ' drawn for that capture.
                MsgBox("wrong serial data", MsgBoxStyle.Critical, "WS 2019 T4")
            End If
        Finally
            ' Runs on success, on a length mismatch and on an exception alike. It re-enables the
            ' controls disabled at the start and releases the drawing objects.
            GroupBox1.Enabled = True
            GroupBox4.Enabled = True
            GroupBox9.Enabled = True
            GroupBox10.Enabled = True
            Button75.Enabled = True
            Button76.Enabled = True
            Button77.Enabled = True
            Button78.Enabled = True
            grafica.Dispose()
            Penna_rossa.Dispose()
            grigia_pen.Dispose()
        End Try


        ' Leaves the progress bar at the received length, capped at the expected length, including
        ' after a short reply.
        ProgressBar1.Value = Math.Min(indice_ricezione, indice_trasmissione)

    End Function


End Class
