' Main window of a serial configuration tool for a multi-channel board. On load it fills lookup
' tables and protocol strings, lays out controls for MODO_LAVORO, then probes each port that
' PortIsAvailable accepts for a board whose 41-character reply starts with the probe's first 16
' characters. Each exchange builds a fixed-width ASCII frame, writes it with WriteLine, waits a
' fixed delay and reads whatever has arrived. A reply is accepted only if it is 43 characters
' long, echoes an expected four-digit field and carries Ok_write_data_calib at characters 37-40;
' the four-digit value is then read from characters 33-36. The shared fields porta_comunicazione,
' returnStr and lenghStr pass the found port and the latest reply between methods, so no exchange
' can reach the board until GetSerialPortNames has set the port.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''''''''''''''' varibili applicazione ''''''''''''''''
    ' modo_lavoro = 1 ch1,ch2 1 seriale modo normale 9600 bps
    ' modo_lavoro = 2 ch1,ch2,ch3,ch4 1 seriale modo normale 9600 bps
    ' modo_lavoro = 3 ch1,ch2 ,telemetria valori impulsi 3 seriali 1200 bps
    ' modo_lavoro = 4 ch1,ch2,ch3,ch4 telemetria valori impulsi 3 seriali 1200 bps
    ' modo_lavoro= 5
    ' modo_lavoro= 6 ch1,ch2,ch3,ch4 telemetria segnali 3V reg 1 seriale modo normale 19200 bps + usb
    ' modo_lavoro= 8 identic0 a porgramma 6 ma solo 2 canali con bloccaggio 1/2 delle uscite canali 3-4-
    ' modo_lavoro = 7 segnali digitali filtrati 4 ch 3.3 volt 9600 bps 1 seriale+usb
    ' Modo_lavoro = 9   per calibrazione progetto T4
    Dim MODO_LAVORO As Byte

    ''' <summary>
    ''' Baud rate for every port opened here, including the probes in GetSerialPortNames. Form1_Load
    ''' sets it to 115200 before that call.
    ''' </summary>
    Dim TX_SPEED As Integer
    Dim numero_scheda As Byte
    Dim tipo_scheda As Byte

    Dim START_ACQ_CH1, START_ACQ_CH2, START_ACQ_CH3, START_ACQ_CH4 As Byte
    Dim STATO_CONNESSIONE As Integer
    Dim velocità_oscilloscopio As Integer

    Dim Grid_enable As Integer
    ''''''''''''''' varibili applicazione ''''''''''''''''
    ''''''''''''''''definizione codici''''''''''''''''''''
    Dim MAC As String
    ''' <summary>
    ''' A command code closes every frame. Each code is four characters plus ";" and a carriage
    ''' return, and WriteLine adds a newline after it. That makes a full frame 16+12+4+4+6+1 = 43
    ''' characters, the same length the reply checks demand.
    ''' </summary>
    Dim codice_scrittura_dati_calib As String
    Dim codice_lettura_dati_calib As String
    ''' <summary>
    ''' Acknowledgement that Button3_Click, Leggi_fondo_scala_adc, Scrivi_fondo_scala_adc and
    ''' Leggi_offset_segnali all expect at characters 37-40 of a 43-character reply.
    ''' </summary>
    Dim Ok_write_data_calib As String

    Dim oscilloscope_data_request As String


    Dim codice_scrittura_dati As String
    Dim codice_lettura_dati As String
    Dim Ok_write_data As String
    Dim Error_write_data As String
    Dim Ok_read_data As String

    ''''''''''''''''' definizione indirizzi''''''''''''''''''''''''''''''
    Dim indirizzo_scrittura_serial_number As String
    ''' <summary>
    ''' Address codes go into characters 29-32 of a frame. Several pairs hold the same code, for
    ''' example "0001", "0002", "0003", "0004" and "0020".
    ''' </summary>
    Dim indirizzo_scrittura_enable_disable_ch_X As String

    Dim indirizzo_fondo_scala_adc As String
    Dim indirizzo_guadagno_amplificatore As String

    Dim indirizzo_calcola_offset_segnale_sensore As String
    Dim indirizzo_valore_sensibilità As String


    Dim indirizzo_offset_segnale_sensori As String
    Dim indirizzo_tempo_minimo_impulso As String
    Dim indirizzo_numero_impulsi As String
    Dim indirizzo_tempo_conteggio_impulsi As String
    Dim indirizzo_modo_tamper_aux As String
    Dim indirizzo_lettura_stato_tamper As String
    Dim indirizzo_lettura_stato_allarmi As String
    Dim indirizzo_tempo_massimo_impulso As String
    Dim indirizzo_tempo_one_shot_impulso As String
    Dim indirizzo_enable_disable_T_Max_Pulse_ch1 As String
    Dim indirizzo_enable_disable_T_Max_Pulse_ch2 As String
    Dim indirizzo_enable_disable_T_Max_Pulse_ch3 As String
    Dim indirizzo_enable_disable_T_Max_Pulse_ch4 As String
    Dim indirizzo_calcola_allarme_tamper_aux As String
    Dim indirizzo_calibra_tamper_1 As String
    Dim indirizzo_calibra_tamper_2 As String
    Dim indirizzo_calibra_tamper_3 As String
    Dim indirizzo_calibra_tamper_4 As String
    Dim indirizzo_reset_data_default As String
    Dim indirizzo_pulizia_segnale_sensore As String
    Dim indirizzo_versione_fw As String
    Dim indirizzo_versione_hw As String
    Dim indirizzo_V_POWER As String
    Dim indirizzo_V_CPU As String
    Dim indirizzo_V_REF_AMP As String

    Dim indirizzo_modo_lavoro_contatti_allarme As String
    Dim indirizzo_modo_lavoro_contatto_allarme_tamper As String
    Dim indirizzo_tempo_lavoro_contatto_allarme As String


    Dim indirizzo_valore_segnale_sensore As String

    Dim indirizzo_tempo_impulsi_misurati As String

    Dim test_allarme_tamper_aux As String
    Dim test_allarme_ch1 As String
    Dim test_allarme_ch2 As String
    Dim test_allarme_ch3 As String
    Dim test_allarme_ch4 As String
    Dim test_wd As String
    Dim test_allarme_tamper_1 As String
    Dim test_allarme_tamper_2 As String
    Dim test_allarme_tamper_3 As String
    Dim test_allarme_tamper_4 As String
    Dim reset_test_maintenance As String
    Dim test_ok As Byte
    ''''''''''''''''''''' definizione indirizzi'''''''''''''''''''''''''''

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim Stato_Button13 As Byte
    Dim Stato_Button13X As Byte

    ''''''''''''''''''''''''''''''''''' dichiarazione varibili configurazione hw e sw''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim numero_di_serie_scheda As Integer 'puÛ arrivare fino a 65535
    Dim versione_hw As Integer
    Dim versione_fw As Double
    Dim stato_allarmi_tamper As Byte
    Dim stato_tamper As Byte
    Dim stato_allarmi As Byte
    Dim v_tamper_aux As Double
    Dim stato_trasmissione_maintenance As Byte
    Dim test_contatti_rele As Byte
    ''' <summary>
    ''' Arrays declared with (5) have indices 0 to 5, so channels 1-4 fit with spare slots at 0 and
    ''' 5.
    ''' </summary>
    Dim segnale_sensore(5) As UShort
    ''' <summary>
    ''' Arrays declared without a type hold Object elements, so the numbers stored in them are boxed
    ''' and converted again when read.
    ''' </summary>
    Dim guadagno_amplificatore(5)
    Dim matrice_Gain_Amplifier(34)
    Dim matrice_tempo_impulso(61)
    Dim tempo_minimo_impulso_ricevuto(5)
    Dim matrice_valore_sensibilità(13)
    Dim valore_sensibilità_ricevuto(5)
    Dim valore_numero_impulsi(5)
    Dim valore_tempo_conteggio_impulsi(5)
    Dim valore_offset_segnale_sensori(5)
    Dim matrice_modo_osclloscopio(11)
    Dim matrice_modo_lavoro_contatti_rele(6)  'NC=1  NA = 0
    Dim matrice_tempo_lavoro_contatto_allarme(5)  'NC=1  NA = 0
    '''''''''''''''''''''''''''''''''' dichiarazione varibili configurazione hw e sw ''''''''''''''''''''''''''''''''''''''''''''''''''''

    Dim returnStr As String = ""
    Dim lenghStr As Integer = 0
    Dim contatore_allarmi(5)
    ''' <summary>
    ''' Starts at (-200,-200), outside the 617 by 412 bitmap held in Image.
    ''' </summary>
    Dim PuntoCliccato As New System.Drawing.Point(-200, -200)
    Dim Image As New Bitmap(617, 412)
    Dim timeout_value(10)
    Dim OK_RESET(5) As Byte
    Dim Penna10 As New Pen(Color.DimGray)
    Dim Penna20 As New Pen(Color.Silver, 1)
    Dim Penna21 As New Pen(Color.Silver, 1)
    Dim Penna22 As New Pen(Color.Silver, 1)
    Dim Penna23 As New Pen(Color.Silver, 1)
    Dim val_min_time_impulse(5) As Short
    Dim val_max_time_impulse(5) As Short
    Dim val_oneshot_time_impulse(5) As Short
    Dim hold_updown_time_allarm_contast(5) As Short
    ''' <summary>
    ''' Each of these arrays has 10101 Long entries, indices 0 to 10100.
    ''' </summary>
    Dim data_rx_value(10100) As Long
    Dim DATA_RX_SAVED(10100) As Long
    Dim sound_on_off As Byte
    Dim led_blinking_on As Byte
    Dim button_tamper_pressed As Byte
    Dim Start_Read_Alrm_Status As Byte
    Dim valore_fondo_scala_adc As Integer
    Dim X_picturebox1 As Integer
    Dim dato_invio As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs in a fixed order. It sets the protocol strings and tables, adjusts the layout for
    ''' MODO_LAVORO, then probes the ports. That probe needs TX_SPEED and updates Button1-3 and
    ''' HScrollBar6. Timer3 is enabled last, after every field above has its starting value.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MODO_LAVORO is fixed to 1 here, so the mode 1 layout block always runs at load. The mode
        ' 10 block and the width check below change outcome only if this assignment changes.
        MODO_LAVORO = 1
        TX_SPEED = 115200
        numero_scheda = 1
        tipo_scheda = 4
        START_ACQ_CH1 = 0
        START_ACQ_CH2 = 0
        START_ACQ_CH3 = 0
        START_ACQ_CH4 = 0
        STATO_CONNESSIONE = 0
        velocità_oscilloscopio = 0
        Grid_enable = 1
        ''''''''''''''''definizione codici''''''''''''''''''''
        MAC = "ff80121308041960"
        codice_scrittura_dati_calib = "CWCW;" + Chr(13)
        codice_lettura_dati_calib = "CRCR;" + Chr(13)
        Ok_write_data_calib = "CACA"
        oscilloscope_data_request = "DATA;" + Chr(13)
        codice_scrittura_dati = "wWwW;" + Chr(13)
        codice_lettura_dati = "rRrR;" + Chr(13)
        Ok_write_data = "wWOK"
        Error_write_data = "WERR"
        Ok_read_data = "rROK"
        ''''''''''''''''' definizione indirizzi''''''''''''''''''''''''''''''
        indirizzo_scrittura_serial_number = "0001"
        indirizzo_scrittura_enable_disable_ch_X = "0001"
        indirizzo_fondo_scala_adc = "0002"
        indirizzo_guadagno_amplificatore = "0002"
        indirizzo_calcola_offset_segnale_sensore = "0003"
        indirizzo_valore_sensibilità = "0003"
        indirizzo_offset_segnale_sensori = "0004"
        indirizzo_tempo_minimo_impulso = "0004"
        indirizzo_numero_impulsi = "0005"
        indirizzo_tempo_conteggio_impulsi = "0006"
        indirizzo_modo_tamper_aux = "0011"
        indirizzo_lettura_stato_tamper = "0012"
        indirizzo_lettura_stato_allarmi = "0013"
        indirizzo_tempo_massimo_impulso = "0014"
        indirizzo_tempo_one_shot_impulso = "0015"
        indirizzo_enable_disable_T_Max_Pulse_ch1 = "0017"
        indirizzo_enable_disable_T_Max_Pulse_ch2 = "0018"
        indirizzo_enable_disable_T_Max_Pulse_ch3 = "0019"
        indirizzo_enable_disable_T_Max_Pulse_ch4 = "0020"
        indirizzo_calcola_allarme_tamper_aux = "0020"
        indirizzo_calibra_tamper_1 = "0021"
        indirizzo_calibra_tamper_2 = "0022"
        indirizzo_calibra_tamper_3 = "0023"
        indirizzo_calibra_tamper_4 = "0024"
        indirizzo_reset_data_default = "0030"
        indirizzo_pulizia_segnale_sensore = "0040"
        indirizzo_versione_fw = "0050"
        indirizzo_versione_hw = "0051"
        indirizzo_V_POWER = "0052"
        indirizzo_V_CPU = "0053"
        indirizzo_V_REF_AMP = "0054"
        indirizzo_modo_lavoro_contatti_allarme = "0055"
        indirizzo_modo_lavoro_contatto_allarme_tamper = "0056"
        matrice_modo_lavoro_contatti_rele(1) = 0
        matrice_modo_lavoro_contatti_rele(2) = 0
        matrice_modo_lavoro_contatti_rele(3) = 0
        matrice_modo_lavoro_contatti_rele(4) = 0
        matrice_modo_lavoro_contatti_rele(5) = 0
        indirizzo_tempo_lavoro_contatto_allarme = "0057"
        matrice_tempo_lavoro_contatto_allarme(1) = 0
        matrice_tempo_lavoro_contatto_allarme(2) = 0
        matrice_tempo_lavoro_contatto_allarme(3) = 0
        matrice_tempo_lavoro_contatto_allarme(4) = 0
        indirizzo_valore_segnale_sensore = "0070"
        indirizzo_tempo_impulsi_misurati = "0071"
        test_allarme_tamper_aux = "0100"
        test_allarme_ch1 = "0101"
        test_allarme_ch2 = "0102"
        test_allarme_ch3 = "0103"
        test_allarme_ch4 = "0104"
        test_wd = "0105"
        test_allarme_tamper_1 = "0106"
        test_allarme_tamper_2 = "0107"
        test_allarme_tamper_3 = "0108"
        test_allarme_tamper_4 = "0109"
        reset_test_maintenance = "0110"
        test_ok = 0
        Stato_Button13 = 0
        Stato_Button13X = 0
        ''''''''''''''''''''''''''''''''''' configurazione hw e sw''''''''''''''''''''''''''''''''''''''''''''''''''''
        numero_di_serie_scheda = 0
        versione_hw = 0
        versione_fw = 0
        stato_allarmi_tamper = 0
        stato_tamper = 0
        stato_allarmi = 0
        v_tamper_aux = 0
        stato_trasmissione_maintenance = 0
        test_contatti_rele = 0
        ' CByte needs NumericUpDown25.Value between 0 and 255, otherwise it raises
        ' OverflowException. Fractional values are rounded to the nearest whole number, with
        ' halves going to the even one.
        velocità_oscilloscopio = CByte(NumericUpDown25.Value)
        Start_Read_Alrm_Status = 0
        contatore_allarmi(1) = 0
        contatore_allarmi(2) = 0
        contatore_allarmi(3) = 0
        contatore_allarmi(4) = 0
        valore_fondo_scala_adc = 0
        V_CPU = 0
        V_POWER = 0
        valore_offset_segnale_sensori(0) = 0
        valore_offset_segnale_sensori(1) = 0
        valore_offset_segnale_sensori(2) = 0
        valore_offset_segnale_sensori(3) = 0
        valore_offset_segnale_sensori(4) = 0
        ' matrice_tempo_impulso(i) = 5*i, so index 1 holds 5 and index 60 holds 300. Indices 0 and
        ' 61 stay Nothing.
        For i As Integer = 1 To 60
            matrice_tempo_impulso(i) = 5 * i
        Next
        ' Gain choices sit at indices 1-32. Index 1 holds 101, and indices 2-32 rise from 1 to 99.
        ' Indices 0, 33 and 34 stay Nothing.
        matrice_Gain_Amplifier(1) = 101
        matrice_Gain_Amplifier(2) = 1
        matrice_Gain_Amplifier(3) = 2
        matrice_Gain_Amplifier(4) = 5
        matrice_Gain_Amplifier(5) = 10
        matrice_Gain_Amplifier(6) = 12
        matrice_Gain_Amplifier(7) = 15
        matrice_Gain_Amplifier(8) = 20
        matrice_Gain_Amplifier(9) = 22
        matrice_Gain_Amplifier(10) = 25
        matrice_Gain_Amplifier(11) = 30
        matrice_Gain_Amplifier(12) = 32
        matrice_Gain_Amplifier(13) = 35
        matrice_Gain_Amplifier(14) = 40
        matrice_Gain_Amplifier(15) = 42
        matrice_Gain_Amplifier(16) = 45
        matrice_Gain_Amplifier(17) = 50
        matrice_Gain_Amplifier(18) = 52
        matrice_Gain_Amplifier(19) = 55
        matrice_Gain_Amplifier(20) = 60
        matrice_Gain_Amplifier(21) = 62
        matrice_Gain_Amplifier(22) = 65
        matrice_Gain_Amplifier(23) = 70
        matrice_Gain_Amplifier(24) = 72
        matrice_Gain_Amplifier(25) = 75
        matrice_Gain_Amplifier(26) = 80
        matrice_Gain_Amplifier(27) = 82
        matrice_Gain_Amplifier(28) = 85
        matrice_Gain_Amplifier(29) = 90
        matrice_Gain_Amplifier(30) = 92
        matrice_Gain_Amplifier(31) = 95
        matrice_Gain_Amplifier(32) = 99
        ' Sensitivity steps are 100 + 200*(i-1), so index 1 holds 100 and index 12 holds 2300.
        ' Indices 0 and 13 stay Nothing.
        matrice_valore_sensibilità(1) = 100
        matrice_valore_sensibilità(2) = 300
        matrice_valore_sensibilità(3) = 500
        matrice_valore_sensibilità(4) = 700
        matrice_valore_sensibilità(5) = 900
        matrice_valore_sensibilità(6) = 1100
        matrice_valore_sensibilità(7) = 1300
        matrice_valore_sensibilità(8) = 1500
        matrice_valore_sensibilità(9) = 1700
        matrice_valore_sensibilità(10) = 1900
        matrice_valore_sensibilità(11) = 2100
        matrice_valore_sensibilità(12) = 2300
        For j As Integer = 1 To 60
            matrice_tempo_impulso(j) = 5 * j
        Next
        ' timeout_value(i) = 2*i, from 2.0 at index 1 to 20.0 at index 10. Index 0 stays Nothing.
        timeout_value(1) = 2.0
        timeout_value(2) = 4.0
        timeout_value(3) = 6.0
        timeout_value(4) = 8.0
        timeout_value(5) = 10.0
        timeout_value(6) = 12.0
        timeout_value(7) = 14.0
        timeout_value(8) = 16.0
        timeout_value(9) = 18.0
        timeout_value(10) = 20.0
        hold_updown_time_allarm_contast(1) = 0
        hold_updown_time_allarm_contast(2) = 0
        hold_updown_time_allarm_contast(3) = 0
        hold_updown_time_allarm_contast(4) = 0

        ' The mode 1 layout hides and disables GroupBox3 and GroupBox13, then moves the remaining
        ' controls. GroupBox12 gets its Location first and is then added to GroupBox4, so (788,13)
        ' becomes a position inside GroupBox4.
        If MODO_LAVORO = 1 Then
            Me.Text = "WallSensor 2019 T4                                                                                                                                         Daltalor "
            GroupBox3.Visible = False
            GroupBox13.Visible = False
            GroupBox3.Enabled = False
            GroupBox13.Enabled = False

            PictureBox1.Location = New System.Drawing.Point(6, 34)

            NumericUpDown25.Location = New System.Drawing.Point(6, 290)
            Button39.Location = New System.Drawing.Point(64, 288)
            Button13.Location = New System.Drawing.Point(140, 288)
            Button14.Location = New System.Drawing.Point(200, 288)
            Button15.Location = New System.Drawing.Point(260, 288)
            Button16.Location = New System.Drawing.Point(320, 288)
            GroupBox1.Location = New System.Drawing.Point(19, 565)

            GroupBox4.Location = New System.Drawing.Point(13, 5)
            GroupBox4.Size = New System.Drawing.Size(1182, 234)

            GroupBox5.Location = New System.Drawing.Point(15, 13)
            GroupBox6.Location = New System.Drawing.Point(210, 13)
            GroupBox7.Location = New System.Drawing.Point(390, 13)
            GroupBox8.Location = New System.Drawing.Point(585, 13)

            GroupBox12.Location = New System.Drawing.Point(788, 13)
            GroupBox4.Controls.Add(GroupBox12)
            GroupBox12.Size = New System.Drawing.Size(186, 217)

            Button99.Location = New System.Drawing.Point(9, 58)
            Button98.Location = New System.Drawing.Point(9, 102)
            Button97.Location = New System.Drawing.Point(9, 146)
            Button92.Location = New System.Drawing.Point(9, 192)

            GroupBox9.Location = New System.Drawing.Point(815, 325)
            GroupBox10.Location = New System.Drawing.Point(430, 325)

            GroupBox11.Location = New System.Drawing.Point(991, 13)
            GroupBox14.Location = New System.Drawing.Point(991, 133)

            NumericUpDown35.Location = New System.Drawing.Point(140, 58)
            NumericUpDown36.Location = New System.Drawing.Point(140, 102)
            NumericUpDown37.Location = New System.Drawing.Point(140, 146)

            Label7.Location = New System.Drawing.Point(100, 19)
            Label10.Location = New System.Drawing.Point(100, 62)
            Label11.Location = New System.Drawing.Point(100, 106)
            Label13.Location = New System.Drawing.Point(100, 150)

            Label5.Location = New System.Drawing.Point(1014, 16)

            Button75.Location = New System.Drawing.Point(1103, 288)
            Button76.Location = New System.Drawing.Point(855, 288)
            Button77.Location = New System.Drawing.Point(933, 288)
            Button78.Location = New System.Drawing.Point(777, 288)

            DataGridView1.Location = New System.Drawing.Point(1014, 34)

            GroupBox2.Location = New System.Drawing.Point(12, 240)
            GroupBox2.Size = New System.Drawing.Size(1182, 455)
            ProgressBar1.Location = New System.Drawing.Point(6, 22)
            ProgressBar1.Size = New System.Drawing.Size(1000, 10)
            ProgressBar1.BackColor = Color.Silver
            Label6.Location = New System.Drawing.Point(506, 288)

            PictureBox2.Location = New System.Drawing.Point(261, 342)
            TextBox1.Location = New System.Drawing.Point(261, 342)
        End If
        ' Mode 10 shows and enables the two group boxes that mode 1 hides.
        If MODO_LAVORO = 10 Then
            GroupBox3.Visible = True
            GroupBox13.Visible = True
            GroupBox3.Enabled = True
            GroupBox13.Enabled = True
            Me.Text = "WallSensor 2019 T4 by Dratatix Pelreria Engineering & Production"

        End If
        ' Probing comes after TX_SPEED is set and after the layout is done, because each candidate
        ' port is opened at TX_SPEED and the result is shown on Button1, Button2, Button3 and
        ' HScrollBar6.
        Call GetSerialPortNames()

        NumericUpDown1.BackColor = Color.Silver
        NumericUpDown2.BackColor = Color.Silver
        NumericUpDown3.BackColor = Color.Silver
        NumericUpDown5.BackColor = Color.Silver
        NumericUpDown6.BackColor = Color.Silver
        NumericUpDown12.BackColor = Color.Silver
        NumericUpDown11.BackColor = Color.Silver
        NumericUpDown10.BackColor = Color.Silver
        NumericUpDown7.BackColor = Color.Silver
        NumericUpDown8.BackColor = Color.Silver
        NumericUpDown13.BackColor = Color.Silver
        NumericUpDown14.BackColor = Color.Silver
        NumericUpDown16.BackColor = Color.Silver
        NumericUpDown17.BackColor = Color.Silver
        NumericUpDown18.BackColor = Color.Silver

        NumericUpDown24.BackColor = Color.Silver
        NumericUpDown23.BackColor = Color.Silver
        NumericUpDown22.BackColor = Color.Silver

        NumericUpDown19.BackColor = Color.Silver
        NumericUpDown20.BackColor = Color.Silver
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


        enable_time_max_pulse_ch1 = 1

        enable_time_max_pulse_ch2 = 1

        enable_time_max_pulse_ch3 = 1

        enable_time_max_pulse_ch4 = 1

        sound_on_off = 1
        MAX_VAL_TIMES = 0
        ' Every mode except 10 narrows the window to 1200 pixels.
        If Not MODO_LAVORO = 10 Then
            Me.Width = 1200
        End If
        ' recupera document se non c'é lo crea
        Call Cerca_cartella()
        ' Timer3 is started only after the port search and folder setup have finished.
        Timer3.Enabled = True

        led_blinking_on = 0
    End Sub
    ''' <summary>
    ''' Probes each port in turn with a search frame. Ports that PortIsAvailable rejects are
    ''' skipped. The loop never stops early, so if several ports answer correctly, the last one wins
    ''' porta_comunicazione and the serial number. If none answers, porta_comunicazione stays "COM"
    ''' and Button1 is left red for a new search.
    ''' </summary>
    Sub GetSerialPortNames()
        ' The probe starts with the same 16 characters as MAC, followed by zeros, "srch;" and a
        ' carriage return. WriteLine then adds a newline.
        Dim Stringa_test_open_connection As String = "ff8012130804196000000000000000000000srch;" + Chr(13)

        ' "COM" is the no-board-found marker. The ElseIf branches test for it, so a failed probe
        ' on a later port cannot undo an earlier match.
        porta_comunicazione = "COM"
        returnStr = ""
        ' Get a list of serial port names.

        For Each sp As String In My.Computer.Ports.SerialPortNames
            ' The port is first opened and closed in PortIsAvailable, so a port held elsewhere is
            ' skipped instead of making OpenSerialPort throw.
            If PortIsAvailable(sp) = True Then
                ' Using closes the port at the end of each iteration. Later exchanges reopen it by
                ' name from porta_comunicazione.
                Using MyPort As IO.Ports.SerialPort = My.Computer.Ports.OpenSerialPort(sp, TX_SPEED, IO.Ports.Parity.None)
                    MyPort.WriteLine(Stringa_test_open_connection)
                    ' ReadExisting returns only what arrived within the 300 ms wait. A slower or
                    ' partial reply fails the length test below and counts as no board.
                    My_delay(300)
                    returnStr = MyPort.ReadExisting()

                    lenghStr = Len(returnStr)
                    ' Only a reply of exactly 41 characters is examined. Any other length falls
                    ' through to the no-board branch.
                    If lenghStr = 41 Then
                        If Mid(returnStr, 1, 16) = Mid(Stringa_test_open_connection, 1, 16) Then
                            porta_comunicazione = sp

                            ' Characters 17-20 of the reply carry the serial number. Val reads
                            ' leading digits, so "0123" gives 123. The value must lie within
                            ' HScrollBar6's range, or the assignment raises
                            ' ArgumentOutOfRangeException.
                            numero_di_serie_scheda = Val(Mid(returnStr, 17, 4))

                            HScrollBar6.Value = numero_di_serie_scheda
                            Button3.Text = HScrollBar6.Value
                            Button1.ForeColor = Color.White
                            Button1.Text = "Found " + sp
                            Button1.BackColor = Color.Silver
                            Button1.Enabled = False
                            Button2.Enabled = True

                            Button3.BackColor = Color.Silver
                            Button2.BackColor = Color.LawnGreen
                        ElseIf porta_comunicazione = "COM" Then
                            Button1.Text = "Search Com Port"
                            Button1.BackColor = Color.Red
                            Button1.Enabled = True
                            Button2.Enabled = False
                        End If
                    ElseIf porta_comunicazione = "COM" Then
                        Button1.Text = "Search Com Port"
                        Button1.BackColor = Color.Red
                        Button1.Enabled = True
                        Button2.Enabled = False
                    End If
                End Using
            End If

        Next sp


    End Sub

    ''' <summary>
    ''' Opens a new SerialPort with default settings on the given name. Only
    ''' UnauthorizedAccessException, thrown when the port is in use, gives False. Any other
    ''' exception from Open reaches the caller. On success the port is closed again before returning
    ''' True.
    ''' </summary>
    Public Function PortIsAvailable(ByVal port As String) As Boolean
        Dim Tester As New System.IO.Ports.SerialPort
        Tester.PortName = port
        Try
            Tester.Open()
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
        Tester.Close()
        Return True
    End Function
    ''' <summary>
    ''' Updates only valore_fondo_scala_adc and Button28's caption. Nothing is sent to the board
    ''' from this handler.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        If Not Button28.BackColor = Color.Silver Then
            Button28.BackColor = Color.Silver
        End If
        valore_fondo_scala_adc = HScrollBar1.Value
        Button28.Text = "Full scale AD  " & valore_fondo_scala_adc
    End Sub
    ''' <summary>
    ''' CornflowerBlue marks a serial number chosen but not yet written. Button3_Click turns the
    ''' button Silver on an accepted reply or Red on a rejected one.
    ''' </summary>
    Private Sub HScrollBar6_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar6.Scroll
        If Not Button3.BackColor = Color.CornflowerBlue Then
            Button3.BackColor = Color.CornflowerBlue
        End If
        Button3.Text = HScrollBar6.Value.ToString()
    End Sub
    ''' <summary>
    ''' Writes the serial number from HScrollBar6 with the calibration write code. It waits 300 ms
    ''' and then checks the 43-character reply. If the reply has any other length, Button3 keeps its
    ''' colour and stays CornflowerBlue after a scroll. The wait cursor covers the whole exchange.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim valore As String = ""
        Dim ris As String = ""
        Cursor = Cursors.WaitCursor

        ' Str puts a leading space before a non-negative number, so Mid(...,2,n) drops it and the
        ' branches pad to four digits. For example 7 gives " 7", then "7", then "0007"; 45 gives
        ' "0045"; 1234 gives "1234". Above 9999 only the first four digits remain, so 12345 gives
        ' "1234".
        If HScrollBar6.Value < 10 Then
            valore = valore + "000" + Mid(Str(HScrollBar6.Value), 2, 1)
        End If
        If HScrollBar6.Value > 9 And HScrollBar6.Value < 100 Then
            valore = valore + "00" + Mid(Str(HScrollBar6.Value), 2, 2)
        End If
        If HScrollBar6.Value > 99 And HScrollBar6.Value < 1000 Then
            valore = valore + "0" + Mid(Str(HScrollBar6.Value), 2, 3)
        End If
        If HScrollBar6.Value > 999 Then
            valore = valore + Mid(Str(HScrollBar6.Value), 2, 4)
        End If

        ' Frame layout: MAC in characters 1-16, "55556666" in 17-24, "0001" in 25-28, the address
        ' in 29-32, the value in 33-36, the code plus carriage return in 37-42, and WriteLine's
        ' newline as character 43.
        ris = MAC + "555566660001" + indirizzo_scrittura_serial_number + valore + codice_scrittura_dati_calib

        Using MyPort As IO.Ports.SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, IO.Ports.Parity.None)
            MyPort.WriteLine(ris)
            My_delay(300)
            returnStr = MyPort.ReadExisting()
            lenghStr = Len(returnStr)
            If lenghStr = 43 Then
                ' This check compares the value field, characters 33-36, instead of the address.
                ' Success therefore means the board echoed the serial number just sent.
                ris = Mid(ris, 33, 4)
                If ris = Mid(returnStr, 33, 4) And Ok_write_data_calib = Mid(returnStr, 37, 4) Then
                    Button3.BackColor = Color.Silver
                Else
                    Button3.BackColor = Color.Red
                End If
            End If
        End Using
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sends the ADC full-scale address with value "0000" and the caller's command code, through
    ''' RX_DATI. The checks below use returnStr and lenghStr as they stand after that call. A reply
    ''' is accepted when it echoes the address at characters 29-32 and carries the acknowledgement
    ''' at 37-40. The value in characters 33-36 then updates the field, the scroll bar and Button28.
    ''' </summary>
    Function Leggi_fondo_scala_adc(ByVal cod As String)
        Dim ris As String = ""
        ris = MAC + "555566660001" + indirizzo_fondo_scala_adc + "0000" + cod
        RX_DATI(ris)

        If lenghStr = 43 Then
            ris = Mid(ris, 29, 4)
            If ris = Mid(returnStr, 29, 4) And Ok_write_data_calib = Mid(returnStr, 37, 4) Then
                valore_fondo_scala_adc = Val(Mid(returnStr, 33, 4))
                ' The value read from the board must lie within HScrollBar1's Minimum to Maximum,
                ' or this assignment raises ArgumentOutOfRangeException.
                HScrollBar1.Value = valore_fondo_scala_adc
                Button28.Text = "Full scale AD  " & valore_fondo_scala_adc
                Button28.BackColor = Color.Silver
            Else

                Button28.BackColor = Color.Red
            End If
        End If
    End Function
    ''' <summary>
    ''' Sends a new ADC full-scale value in its own port session. It waits 400 ms, longer than the
    ''' other exchanges, before reading. On success it shows the value the board echoes back. A
    ''' reply of any length other than 43 leaves Button28 unchanged.
    ''' </summary>
    Function Scrivi_fondo_scala_adc(ByVal valore As UShort, ByVal cod As String)
        Dim ris As String = ""
        Dim valore_in_trasmissione As String = ""

        ' Uses the same four-digit padding as Button3_Click. For example 250 gives "0250", and
        ' values above 9999 keep only their first four digits.
        If valore < 10 Then
            valore_in_trasmissione = "000" + Mid(Str(valore), 2, 1)
        End If
        If valore > 9 And valore < 100 Then
            valore_in_trasmissione = "00" + Mid(Str(valore), 2, 2)
        End If
        If valore > 99 And valore < 1000 Then
            valore_in_trasmissione = "0" + Mid(Str(valore), 2, 3)
        End If
        If valore > 999 Then
            valore_in_trasmissione = Mid(Str(valore), 2, 4)
        End If

        ris = MAC + "555566660001" + indirizzo_fondo_scala_adc + valore_in_trasmissione + cod

        Using MyPort As IO.Ports.SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, IO.Ports.Parity.None)
            'definisco comando adc
            MyPort.WriteLine(ris)
            My_delay(400)
            returnStr = MyPort.ReadExisting()

            lenghStr = Len(returnStr)

            If lenghStr = 43 Then
                ris = Mid(ris, 29, 4)
                ' The displayed value is the one echoed in characters 33-36, not the one
                ' requested. The scroll bar therefore ends on the board's stored value.
                If ris = Mid(returnStr, 29, 4) And Ok_write_data_calib = Mid(returnStr, 37, 4) Then
                    valore_fondo_scala_adc = Val(Mid(returnStr, 33, 4))
                    Button28.Text = "Full scale AD  " & valore_fondo_scala_adc
                    HScrollBar1.Value = valore_fondo_scala_adc
                    Button28.BackColor = Color.Silver
                Else
                    Button28.BackColor = Color.Red
                End If
            End If
        End Using

    End Function

    ''' <summary>
    ''' Reads the offset of one input channel. ingresso is padded to four digits and placed where
    ''' other frames carry "0001". On an accepted reply it stores the offset and updates that
    ''' channel's button and vertical scroll bar. Only channels 1-4 have controls.
    ''' </summary>
    Function Leggi_offset_segnali(ByVal ingresso As UShort, ByVal cod As String)
        Dim valore As String
        Dim risp As String = ""

        ' The channel number is padded like the other values, so 2 gives "0002" in characters
        ' 25-28.
        If ingresso < 10 Then
            valore = "000" + Mid(Str(ingresso), 2, 1)
        End If
        If ingresso > 9 And ingresso < 100 Then
            valore = "00" + Mid(Str(ingresso), 2, 2)
        End If
        If ingresso > 99 And ingresso < 1000 Then
            valore = "0" + Mid(Str(ingresso), 2, 3)
        End If
        If ingresso > 999 Then
            valore = Mid(Str(ingresso), 2, 4)
        End If

        ' The frame holds the channel in characters 25-28, the offset address in 29-32 and "0000"
        ' in 33-36. It is sent with the calibration read code.
        risp = MAC + "55556666" + valore + indirizzo_offset_segnale_sensori + "0000" + codice_lettura_dati_calib
        RX_DATI(risp)
        '-------------------------------------------------
        ' analisi risposta
        ' ff805555  666600 01 0012 0045 0000 CRCR; OK
        '(1-8)     (9-14)(15,16)(17,20) (21, 24)(25, 28)(29,33) 
        '--------------------------------------------------
        If lenghStr = 43 Then
            risp = Mid(risp, 29, 4)
            If risp = Mid(returnStr, 29, 4) And Ok_write_data_calib = Mid(returnStr, 37, 4) Then
                ' The offset is stored before the Select, so ingresso must index
                ' valore_offset_segnale_sensori (0-5). A value above 5 raises
                ' IndexOutOfRangeException. For 0 or 5 the value is stored but no control changes.
                valore_offset_segnale_sensori(ingresso) = Val(Mid(returnStr, 33, 4))
                Select Case ingresso
                    Case 1
                        Button65.Text = "OffSet  ch1  " & valore_offset_segnale_sensori(ingresso)
                        VScrollBar1.Value = valore_offset_segnale_sensori(ingresso)
                        Button65.BackColor = Color.Silver
                    Case 2
                        Button66.Text = "OffSet  ch2  " & valore_offset_segnale_sensori(ingresso)
                        VScrollBar2.Value = valore_offset_segnale_sensori(ingresso)
                        Button66.BackColor = Color.Silver
                    Case 3
                        Button67.Text = "OffSet  ch3  " & valore_offset_segnale_sensori(ingresso)
                        VScrollBar3.Value = valore_offset_segnale_sensori(ingresso)
                        Button67.BackColor = Color.Silver
                    Case 4
                        Button68.Text = "OffSet  ch4  " & valore_offset_segnale_sensori(ingresso)
                        VScrollBar4.Value = valore_offset_segnale_sensori(ingresso)
                        Button68.BackColor = Color.Silver
                End Select

            Else
                ' A rejected reply only marks that channel's button red. The stored offset and the
                ' scroll bar keep their earlier values.
                Select Case ingresso
                    Case 1
                        Button65.BackColor = Color.Red
                    Case 2
                        Button66.BackColor = Color.Red
                    Case 3
                        Button67.BackColor = Color.Red
                    Case 4
                        Button68.BackColor = Color.Red
                End Select

            End If

        End If
    End Function

End Class
