' Code for the main form's colour reset, oscilloscope grid drawing, hover tooltips, and the
' per-channel enable and disable of the "T Max pulse" setting on a board reached over a serial
' port. A right-click on Button80, 85, 86 or 87 asks for confirmation and then calls
' Scrivi_enable_disable_T_MAX_PULSE_chX with channel 1–4 and the value to write. That method
' builds a fixed-width ASCII frame, sends it, and accepts a reply only if it is 43 characters long
' with the expected echo and status. It then recolours the channel's button and NumericUpDown and
' sets the matching enable_time_max_pulse_chN field. A red ForeColor marks a disabled channel, and
' the same colour both chooses the next value to send and shows the value the board confirmed.
' Leggi_enable_disable_T_MAX_PULSE_chX applies the same parsing to a reply obtained through
' RX_DATI, which shares the returnStr and lenghStr fields with the write path.
Imports System.IO
Imports System.IO.Ports.SerialPort
Imports System.String
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrintDocument
Imports System.Timers


Partial Public Class Form1


    ''' <summary>
    ''' Only a right-click acts here. After a Yes answer the background is reset to SlateGray, the
    ''' record is saved to WS2019T4_Data.bin, and the new colour is repainted on the form's
    ''' containers and labels.
    ''' </summary>
    Private Sub Button75_MouseDown(sender As Object, e As MouseEventArgs) Handles Button75.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim response As MsgBoxResult
            response = MsgBox("Change to default color. Do you want to continue?", MsgBoxStyle.YesNo, "WS2019 T4")
            If response = MsgBoxResult.Yes Then

                Dim percorso As String = ""
                Dim NomeFile As String = "WS2019T4_Data.bin"
                ' OpenOrCreate with write access creates the file on first use. The seek below
                ' puts the record at byte 0, so each save overwrites the start of the file instead
                ' of appending.
                Dim stream As FileStream = New FileStream(percorso & NomeFile, FileMode.OpenOrCreate, FileAccess.Write)
                Dim writer As BinaryWriter = New BinaryWriter(stream)
                'posiziono il cursore all'inizio del file
                writer.BaseStream.Seek(0, SeekOrigin.Begin)
                'SCRITTURA DATI
                Dim record As New Set_color_ws2019t4
                ' Only the background changes. The grid and trace colours are copied from the
                ' current pens Penna10 and Penna20, and Grid_Enable comes from Grid_enable, so the
                ' saved record keeps the present oscilloscope settings alongside the reset
                ' background.
                record.Back_Color = Color.SlateGray.ToArgb
                record.Grid_Color = Penna10.Color.ToArgb
                record.Trace_Color = Penna20.Color.ToArgb
                record.Grid_Enable = Grid_enable
                ' The record is written and both objects are closed before any control is
                ' recoloured. If the write throws, the form keeps its old colours.
                SaveRecord(writer, record)
                writer.Close()
                stream.Close()

                ' Each control reads its colour back from the record through Color.FromArgb, so
                ' the screen shows exactly the ARGB value that was saved.
                Me.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox1.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox2.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox3.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox4.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox5.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox6.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox7.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox8.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox9.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox10.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox11.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox13.BackColor = Color.FromArgb(record.Back_Color)
                GroupBox14.BackColor = Color.FromArgb(record.Back_Color)
                DataGridView1.BackgroundColor = Color.FromArgb(record.Back_Color)
                Label4.BackColor = Color.FromArgb(record.Back_Color)
                Label12.BackColor = Color.FromArgb(record.Back_Color)
                Label80.BackColor = Color.FromArgb(record.Back_Color)
                ' Label6 gets Silver instead of the background colour, so it keeps standing apart
                ' from its surroundings.
                Label6.BackColor = Color.Silver
                PictureBox2.BackColor = Color.FromArgb(record.Back_Color)

                TextBox1.BackColor = Color.FromArgb(record.Back_Color)


            End If
        End If
    End Sub
    ''' <summary>
    ''' Acts as a one-shot timer. It draws the grid only when Grid_enable equals 1, then switches
    ''' Timer3 off in every case, so each start of the timer produces at most one drawing.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Dim Grafica As Graphics

        If Grid_enable = 1 Then
            PictureBox1.Enabled = True
            ' CreateGraphics paints straight onto the control's current surface, outside its Paint
            ' event, so any repaint of PictureBox1 wipes these lines until the timer runs again.
            ' The Graphics object is disposed once drawing ends.
            Grafica = PictureBox1.CreateGraphics
            Dim posizione_y As Int16
            ' Twelve horizontal lines come from indices 1 to 12 of matrice_valore_sensibilità, so
            ' the array must reach index 12. Each value is divided by 10 to give the y pixel. VB's
            ' / yields a Double, and assigning it to Int16 rounds halves to even: 1250 gives 125,
            ' 1255 gives 126, 1265 gives 126. A quotient outside the Int16 range raises an
            ' OverflowException.
            For a As Integer = 1 To 12
                posizione_y = matrice_valore_sensibilità(a) / 10
                Grafica.DrawLine(Penna10, 0, posizione_y, 1000, posizione_y)
            Next
            ' Vertical lines are drawn every 40 pixels from x = 0 through x = 1000 inclusive,
            ' which is 26 lines, each 250 pixels tall. The horizontal lines above span the same
            ' 0–1000 width.
            For a As Integer = 0 To 1000 Step 40
                Grafica.DrawLine(Penna10, a, 0, a, 250)

            Next
            Grafica.Dispose()
        End If
        Timer3.Enabled = False
    End Sub
    ''' <summary>
    ''' Each MouseHover handler below registers its control's text with ToolTip1. Calling it again
    ''' on every hover just reassigns the same string.
    ''' </summary>
    Private Sub Button29_MouseHover(sender As Object, e As EventArgs) Handles Button29.MouseHover
        ToolTip1.SetToolTip(Button29, "Output alarm test CH 1")
    End Sub

    Private Sub Button30_MouseHover(sender As Object, e As EventArgs) Handles Button30.MouseHover
        ToolTip1.SetToolTip(Button30, "Output alarm test CH 2")
    End Sub

    Private Sub Button31_MouseHover(sender As Object, e As EventArgs) Handles Button31.MouseHover
        ToolTip1.SetToolTip(Button31, "Output alarm test CH 3")
    End Sub

    Private Sub Button32_MouseHover(sender As Object, e As EventArgs) Handles Button32.MouseHover
        ToolTip1.SetToolTip(Button32, "Output alarm test CH 4")
    End Sub

    Private Sub Button33_MouseHover(sender As Object, e As EventArgs) Handles Button33.MouseHover
        ' Buttons 33–36 cover the tamper LED test for channels 1–4 in order, matching the alarm
        ' output tests on Buttons 29–32.
        ToolTip1.SetToolTip(Button33, "Test LED Alarm Tamper CH 1")
    End Sub

    Private Sub Button34_MouseHover(sender As Object, e As EventArgs) Handles Button34.MouseHover
        ToolTip1.SetToolTip(Button34, "Test LED Alarm Tamper CH 2")
    End Sub

    Private Sub Button35_MouseHover(sender As Object, e As EventArgs) Handles Button35.MouseHover
        ToolTip1.SetToolTip(Button35, "Test LED Alarm Tamper CH 3")
    End Sub

    Private Sub Button36_MouseHover(sender As Object, e As EventArgs) Handles Button36.MouseHover
        ToolTip1.SetToolTip(Button36, "Test LED Alarm Tamper CH 4")
    End Sub

    Private Sub Button37_MouseHover(sender As Object, e As EventArgs) Handles Button37.MouseHover
        ToolTip1.SetToolTip(Button37, "Output Alarm test Tamper")
    End Sub

    Private Sub Button70_MouseHover(sender As Object, e As EventArgs) Handles Button70.MouseHover
        ToolTip1.SetToolTip(Button70, "Read V.Input (12Vdc)")
    End Sub

    Private Sub Button71_MouseHover(sender As Object, e As EventArgs) Handles Button71.MouseHover
        ToolTip1.SetToolTip(Button71, "Read V.CPU (5Vdc)")
    End Sub

    Private Sub Button38_MouseHover(sender As Object, e As EventArgs) Handles Button38.MouseHover
        ToolTip1.SetToolTip(Button38, "Test output")
    End Sub

    Private Sub Button26_MouseHover(sender As Object, e As EventArgs) Handles Button26.MouseHover
        ToolTip1.SetToolTip(Button26, "Reading alarm status")
    End Sub

    Private Sub Button72_MouseHover(sender As Object, e As EventArgs) Handles Button72.MouseHover
        ToolTip1.SetToolTip(Button72, "Single/Continuous mode reading")
    End Sub

    Private Sub Button73_MouseHover(sender As Object, e As EventArgs) Handles Button73.MouseHover
        ToolTip1.SetToolTip(Button73, "Sound on off")
    End Sub

    Private Sub Button100_MouseHover(sender As Object, e As EventArgs) Handles Button100.MouseHover
        ' Buttons 100, 99, 98, 97 and 92 all share this text, which describes a left-click read
        ' and a right-click output-mode change.
        ToolTip1.SetToolTip(Button100, "Left button reads - right to change output mode")
    End Sub

    Private Sub Button99_MouseHover(sender As Object, e As EventArgs) Handles Button99.MouseHover
        ToolTip1.SetToolTip(Button99, "Left button reads - right to change output mode")
    End Sub

    Private Sub Button98_MouseHover(sender As Object, e As EventArgs) Handles Button98.MouseHover
        ToolTip1.SetToolTip(Button98, "Left button reads - right to change output mode")
    End Sub

    Private Sub Button97_MouseHover(sender As Object, e As EventArgs) Handles Button97.MouseHover
        ToolTip1.SetToolTip(Button97, "Left button reads - right to change output mode")
    End Sub

    Private Sub Button92_MouseHover(sender As Object, e As EventArgs) Handles Button92.MouseHover
        ToolTip1.SetToolTip(Button92, "Left button reads - right to change output mode")
    End Sub

  
    Private Sub NumericUpDown34_MouseHover(sender As Object, e As EventArgs) Handles NumericUpDown34.MouseHover
        ' NumericUpDown34 through NumericUpDown37 map one-to-one to alarm contacts 1–4.
        ToolTip1.SetToolTip(NumericUpDown34, "Working time contact alarm 1")
    End Sub

    Private Sub NumericUpDown35_MouseHover(sender As Object, e As EventArgs) Handles NumericUpDown35.MouseHover
        ToolTip1.SetToolTip(NumericUpDown35, "Working time contact alarm 2")
    End Sub

    Private Sub NumericUpDown36_MouseHover(sender As Object, e As EventArgs) Handles NumericUpDown36.MouseHover
        ToolTip1.SetToolTip(NumericUpDown36, "Working time contact alarm 3")
    End Sub

    Private Sub NumericUpDown37_MouseHover(sender As Object, e As EventArgs) Handles NumericUpDown37.MouseHover
        ToolTip1.SetToolTip(NumericUpDown37, "Working time contact alarm 4")
    End Sub

    Private Sub Button78_MouseHover(sender As Object, e As EventArgs) Handles Button78.MouseHover
        ToolTip1.SetToolTip(Button78, "Color wave shape oscilloscope")
    End Sub

    Private Sub Button76_MouseHover(sender As Object, e As EventArgs) Handles Button76.MouseHover
        ToolTip1.SetToolTip(Button76, "Oscilloscope grid color")
    End Sub

    Private Sub Button75_MouseHover(sender As Object, e As EventArgs) Handles Button75.MouseHover
        ToolTip1.SetToolTip(Button75, "Background color")
    End Sub

    Private Sub Button77_MouseHover(sender As Object, e As EventArgs) Handles Button77.MouseHover
        ToolTip1.SetToolTip(Button77, "Grid on - off")
    End Sub

    Private Sub Button17_MouseHover(sender As Object, e As EventArgs) Handles Button17.MouseHover
        ' The text states the scale of the acquisition rate: 1 is the highest rate and 10 the
        ' lowest.
        ToolTip1.SetToolTip(Button17, "Signal acquisition rate (1 = high, 10 = low)")
    End Sub

    Private Sub Button39_MouseHover(sender As Object, e As EventArgs) Handles Button39.MouseHover
        ToolTip1.SetToolTip(Button39, "Signal reading : single - continuous")
    End Sub

    Private Sub Button13_MouseHover(sender As Object, e As EventArgs) Handles Button13.MouseHover
        ToolTip1.SetToolTip(Button13, "Input signal reading 1")
    End Sub

    Private Sub Button14_MouseHover(sender As Object, e As EventArgs) Handles Button14.MouseHover
        ToolTip1.SetToolTip(Button14, "Input signal reading 2")
    End Sub

    Private Sub Button15_MouseHover(sender As Object, e As EventArgs) Handles Button15.MouseHover
        ToolTip1.SetToolTip(Button15, "Input signal reading 3")
    End Sub

    Private Sub Button16_MouseHover(sender As Object, e As EventArgs) Handles Button16.MouseHover
        ToolTip1.SetToolTip(Button16, "Input signal reading 4")
    End Sub

    Private Sub Label6_MouseHover(sender As Object, e As EventArgs) Handles Label6.MouseHover
        ToolTip1.SetToolTip(Label6, "Alarm level set")
    End Sub

    Private Sub PictureBox1_MouseHover(sender As Object, e As EventArgs) Handles PictureBox1.MouseHover
        ' PictureBox1 is the same surface that Timer3_Tick draws the grid on.
        ToolTip1.SetToolTip(PictureBox1, "Click to read Selected Point Alarm Level")
    End Sub
    Private Sub Label5_MouseHover(sender As Object, e As EventArgs) Handles Label5.MouseHover
        ' Label5 serves as a legend for the orange and red colour codes used for pulse values.
        ToolTip1.SetToolTip(Label5, "ORANGE = pulse => Min Val and <= Max Val : RED => ONE SHOT ")
    End Sub


    Private Sub Button100_Click(sender As Object, e As EventArgs) Handles Button100.Click

    End Sub
    Private Sub Button14_MouseDown(sender As Object, e As MouseEventArgs) Handles Button14.MouseDown

    End Sub
    ''' <summary>
    ''' Right-click toggle for channel 1. A black ForeColor means the setting is currently enabled,
    ''' so the prompt offers "Disable"; any other colour gives the "Enable" wording.
    ''' </summary>
    Private Sub Button80_MouseDown(sender As Object, e As MouseEventArgs) Handles Button80.MouseDown
        Dim valore As Int16
        valore = 0
        If e.Button = MouseButtons.Right Then
            Dim Messaggio_disable_alarm_ch1 As String
            If Button80.ForeColor = Color.Black Then
                Messaggio_disable_alarm_ch1 = "Disable T Max ch1. Do you want to continue?"
            Else
                Messaggio_disable_alarm_ch1 = "Enable T Max ch1. Do you want to continue?"
            End If

            Dim risposta As MsgBoxResult
            risposta = MsgBox(Messaggio_disable_alarm_ch1, MsgBoxStyle.YesNo, "WS2019 T4")
            If risposta = MsgBoxResult.Yes Then
                ' The wait cursor covers the blocking serial exchange, which includes at least the
                ' 100 ms pause inside the write method.
                Cursor = Cursors.WaitCursor

                ' Red is the state set when the board reports 0, so red sends 1 (enable) and
                ' anything else sends 0. The write method then recolours the button from the
                ' board's reply, so successive confirmed right-clicks alternate the state.
                If Button80.ForeColor = Color.Red Then ' se è rosso
                    valore = 1

                Else
                    valore = 0

                End If
                ' The channel is fixed at 1 for this button. All visible effects happen inside the
                ' called method, and its return value is not used.
                Scrivi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 1, valore, codice_scrittura_dati)

                Cursor = Cursors.Default

            End If


        End If
    End Sub

    ''' <summary>
    ''' Declared without As, so the function returns Object. It has no Return statement and
    ''' therefore yields Nothing; callers rely only on its side effects on the UI, the enable flags,
    ''' returnStr and lenghStr.
    ''' </summary>
    Public Function Scrivi_enable_disable_T_MAX_PULSE_chX(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)

        Dim messaggio_da_inviare As String = ""

        Dim str_serial_number As String = ""
        Dim riempitivo As String = ""
        Dim indirizzo_data_da_scrivere As String = ""
        Dim data_da_scrivere As String = ""

        ' Pads to four digits. Str of an unsigned value starts with a space for the sign, and Mid
        ' from position 2 skips it: 52 becomes " 52", then "52", then "0052", and 7 becomes
        ' "0007". Values above 9999 keep only their first four digits, so 12345 becomes "1234".
        If serial_number < 10 Then str_serial_number = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then str_serial_number = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then str_serial_number = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then str_serial_number = Mid(Str(serial_number), 2, 4)

        ' A fixed four-character filler separates the serial field from the channel field.
        riempitivo = "XXXX"

        ' The channel number is padded the same way, so 3 becomes "0003".
        If ingresso < 10 Then indirizzo_data_da_scrivere = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then indirizzo_data_da_scrivere = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then indirizzo_data_da_scrivere = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then indirizzo_data_da_scrivere = Mid(Str(ingresso), 2, 4)

        ' The data field uses the same padding. The right-click handlers pass only 0 or 1, giving
        ' "0000" or "0001".
        If valore < 10 Then data_da_scrivere = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then data_da_scrivere = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then data_da_scrivere = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then data_da_scrivere = Mid(Str(valore), 2, 4)

        ' The channel selects which register-address constant goes into the frame. The layout is
        ' MAC, four-digit serial, filler, four-digit channel, address, four-digit data, then cod.
        Select Case ingresso
            Case Is = 1
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch1 & data_da_scrivere & cod

            Case Is = 2
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch2 & data_da_scrivere & cod

            Case Is = 3
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch3 & data_da_scrivere & cod

            Case Is = 4
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch4 & data_da_scrivere & cod


        End Select

        ' The port is opened only for this exchange, and End Using releases it even if an
        ' exception is thrown during the write or read.
        Using sp = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, IO.Ports.Parity.None)
            sp.WriteLine(messaggio_da_inviare)
            ' ReadExisting returns only what has reached the buffer by the end of the 100 ms
            ' delay. A slower reply arrives short or empty and fails the length test below. The
            ' reply and its length are kept in the shared fields returnStr and lenghStr.
            My_delay(100)
            returnStr = sp.ReadExisting()
            lenghStr = Len(returnStr)

            ' Only a reply of exactly 43 characters is parsed. Any other length leaves the button,
            ' the NumericUpDown and the enable flag untouched, and no failure colour is shown.
            If lenghStr = 43 Then
                ' The variable is reused to hold characters 29–32 of the frame just sent. The
                ' reply must echo them at the same positions and carry Ok_write_data at positions
                ' 37–40, and both checks must pass.
                messaggio_da_inviare = Mid(messaggio_da_inviare, 29, 4)
                If messaggio_da_inviare = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    Select Case ingresso
                        Case Is = 1
                            ' Positions 33–36 of the reply carry the value the board reports, and
                            ' Val parses it, so "0001" becomes 1. A 0 turns the pair red, disables
                            ' the NumericUpDown and sets the flag to 0. A 1 turns the pair black,
                            ' enables it and sets the flag to 1. Any other number changes nothing.
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button80.ForeColor = Color.Red
                                NumericUpDown26.ForeColor = Color.Red
                                enable_time_max_pulse_ch1 = 0
                                NumericUpDown26.Enabled = False
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button80.ForeColor = Color.Black
                                NumericUpDown26.ForeColor = Color.Black
                                enable_time_max_pulse_ch1 = 1
                                NumericUpDown26.Enabled = True
                            End If

                        ' The pairing per channel is: 2 → Button85 and NumericUpDown31, 3 →
                        ' Button86 and NumericUpDown32, 4 → Button87 and NumericUpDown33, each
                        ' with its own enable_time_max_pulse field.
                        Case Is = 2
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button85.ForeColor = Color.Red
                                NumericUpDown31.ForeColor = Color.Red
                                enable_time_max_pulse_ch2 = 0
                                NumericUpDown31.Enabled = False
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button85.ForeColor = Color.Black
                                NumericUpDown31.ForeColor = Color.Black
                                enable_time_max_pulse_ch2 = 1
                                NumericUpDown31.Enabled = True
                            End If

                        Case Is = 3
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button86.ForeColor = Color.Red
                                NumericUpDown32.ForeColor = Color.Red
                                enable_time_max_pulse_ch3 = 0
                                NumericUpDown32.Enabled = False
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button86.ForeColor = Color.Black
                                NumericUpDown32.ForeColor = Color.Black

                                enable_time_max_pulse_ch3 = 1
                                NumericUpDown32.Enabled = True
                            End If

                        Case Is = 4
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button87.ForeColor = Color.Red
                                NumericUpDown33.ForeColor = Color.Red
                                enable_time_max_pulse_ch4 = 0
                                NumericUpDown33.Enabled = False
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button87.ForeColor = Color.Black
                                NumericUpDown33.ForeColor = Color.Black
                                enable_time_max_pulse_ch4 = 1
                                NumericUpDown33.Enabled = True
                            End If

                    End Select
                Else
                    ' A reply of the right length but with a wrong echo or status paints the
                    ' channel button's BackColor red. This is separate from the ForeColor that
                    ' shows the enable state, and nothing in this method restores it.
                    Select Case ingresso
                        Case Is = 1
                            Button80.BackColor = Color.Red
                        Case Is = 2
                            Button85.BackColor = Color.Red
                        Case Is = 3
                            Button86.BackColor = Color.Red
                        Case Is = 4
                            Button87.BackColor = Color.Red
                    End Select


                End If

            End If
        End Using

    End Function
    ''' <summary>
    ''' Builds the same frame as the write method from the same parameters, with valore encoded into
    ''' the data field, and sends it through RX_DATI instead of opening the port itself. It expects
    ''' Ok_read_data as the status and applies the reply to the UI exactly as the write path does.
    ''' </summary>
    Public Function Leggi_enable_disable_T_MAX_PULSE_chX(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)

        Dim messaggio_da_inviare As String = ""

        Dim str_serial_number As String = ""
        Dim riempitivo As String = ""
        Dim indirizzo_data_da_scrivere As String = ""
        Dim data_da_scrivere As String = ""

        If serial_number < 10 Then str_serial_number = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then str_serial_number = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then str_serial_number = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then str_serial_number = Mid(Str(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then indirizzo_data_da_scrivere = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then indirizzo_data_da_scrivere = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then indirizzo_data_da_scrivere = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then indirizzo_data_da_scrivere = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then data_da_scrivere = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then data_da_scrivere = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then data_da_scrivere = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then data_da_scrivere = Mid(Str(valore), 2, 4)

        Select Case ingresso
            Case Is = 1
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch1 & data_da_scrivere & cod

            Case Is = 2
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch2 & data_da_scrivere & cod

            Case Is = 3
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch3 & data_da_scrivere & cod

            Case Is = 4
                'B:numero scheda+indirizzo dove scrivere + dato da scriver+ codice di scrittura: V052150671=>B0521=006706=V0
                messaggio_da_inviare = MAC & str_serial_number & riempitivo & indirizzo_data_da_scrivere & indirizzo_enable_disable_T_Max_Pulse_ch4 & data_da_scrivere & cod


        End Select
        ' The checks that follow read returnStr and lenghStr, so they act on whatever those shared
        ' fields hold once RX_DATI returns.
        RX_DATI(messaggio_da_inviare)
        If lenghStr = 43 Then
            messaggio_da_inviare = Mid(messaggio_da_inviare, 29, 4)
            ' The echo test is the same as in the write method, characters 29–32 against the same
            ' positions in the reply, but the status at positions 37–40 must equal Ok_read_data.
            If messaggio_da_inviare = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                Select Case ingresso
                    Case Is = 1
                        ' On success, the colours, NumericUpDown enabling and
                        ' enable_time_max_pulse flags end up matching the board's reported value,
                        ' just as after a write.
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button80.ForeColor = Color.Red
                            NumericUpDown26.ForeColor = Color.Red
                            enable_time_max_pulse_ch1 = 0
                            NumericUpDown26.Enabled = False
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button80.ForeColor = Color.Black
                            NumericUpDown26.ForeColor = Color.Black
                            enable_time_max_pulse_ch1 = 1
                            NumericUpDown26.Enabled = True
                        End If

                    Case Is = 2
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button85.ForeColor = Color.Red
                            NumericUpDown31.ForeColor = Color.Red
                            enable_time_max_pulse_ch2 = 0
                            NumericUpDown31.Enabled = False
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button85.ForeColor = Color.Black
                            NumericUpDown31.ForeColor = Color.Black
                            enable_time_max_pulse_ch2 = 1
                            NumericUpDown31.Enabled = True
                        End If

                    Case Is = 3
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button86.ForeColor = Color.Red
                            NumericUpDown32.ForeColor = Color.Red
                            enable_time_max_pulse_ch3 = 0
                            NumericUpDown32.Enabled = False
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button86.ForeColor = Color.Black
                            NumericUpDown32.ForeColor = Color.Black

                            enable_time_max_pulse_ch3 = 1
                            NumericUpDown32.Enabled = True
                        End If

                    Case Is = 4
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button87.ForeColor = Color.Red
                            NumericUpDown33.ForeColor = Color.Red
                            enable_time_max_pulse_ch4 = 0
                            NumericUpDown33.Enabled = False
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button87.ForeColor = Color.Black
                            NumericUpDown33.ForeColor = Color.Black
                            enable_time_max_pulse_ch4 = 1
                            NumericUpDown33.Enabled = True
                        End If

                End Select
            Else
                ' On a failed check the channel button's BackColor turns red, the same failure
                ' marker the write path uses.
                Select Case ingresso
                    Case Is = 1
                        Button80.BackColor = Color.Red
                    Case Is = 2
                        Button85.BackColor = Color.Red
                    Case Is = 3
                        Button86.BackColor = Color.Red
                    Case Is = 4
                        Button87.BackColor = Color.Red
                End Select


            End If

        End If

    End Function
    ''' <summary>
    ''' Channel 2 counterpart of Button80_MouseDown, with the same prompt logic and the same
    ''' colour-to-value rule.
    ''' </summary>
    Private Sub Button85_MouseDown(sender As Object, e As MouseEventArgs) Handles Button85.MouseDown
        Dim valore As Int16
        valore = 0
        If e.Button = MouseButtons.Right Then
            Dim Messaggio_disable_alarm_ch2 As String
            If Button85.ForeColor = Color.Black Then
                Messaggio_disable_alarm_ch2 = "Disable T Max ch2. Do you want to continue?"
            Else
                Messaggio_disable_alarm_ch2 = "Enable T Max ch2. Do you want to continue?"
            End If

            Dim risposta As MsgBoxResult
            risposta = MsgBox(Messaggio_disable_alarm_ch2, MsgBoxStyle.YesNo, "WS2019 T4")
            If risposta = MsgBoxResult.Yes Then
                Cursor = Cursors.WaitCursor

                If Button85.ForeColor = Color.Red Then ' se è rosso
                    valore = 1

                Else
                    valore = 0

                End If
                ' The channel is fixed at 2. The reply decides Button85's colour and the state of
                ' NumericUpDown31.
                Scrivi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 2, valore, codice_scrittura_dati)

                Cursor = Cursors.Default

            End If


        End If
    End Sub

    ''' <summary>
    ''' Channel 3 counterpart, which drives Button86 and NumericUpDown32 through the write method.
    ''' </summary>
    Private Sub Button86_MouseDown(sender As Object, e As MouseEventArgs) Handles Button86.MouseDown
        Dim valore As Int16
        valore = 0
        If e.Button = MouseButtons.Right Then
            Dim Messaggio_disable_alarm_ch3 As String
            If Button86.ForeColor = Color.Black Then
                Messaggio_disable_alarm_ch3 = "Disable T Max ch3. Do you want to continue?"
            Else
                Messaggio_disable_alarm_ch3 = "Enable T Max ch3. Do you want to continue?"
            End If

            Dim risposta As MsgBoxResult
            risposta = MsgBox(Messaggio_disable_alarm_ch3, MsgBoxStyle.YesNo, "WS2019 T4")
            If risposta = MsgBoxResult.Yes Then
                Cursor = Cursors.WaitCursor

                If Button86.ForeColor = Color.Red Then ' se è rosso
                    valore = 1

                Else
                    valore = 0

                End If
                ' The channel is fixed at 3. A red Button86 sends 1 and any other colour sends 0.
                Scrivi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 3, valore, codice_scrittura_dati)

                Cursor = Cursors.Default

            End If


        End If
    End Sub

    ''' <summary>
    ''' Channel 4 counterpart, which drives Button87 and NumericUpDown33 through the write method.
    ''' </summary>
    Private Sub Button87_MouseDown(sender As Object, e As MouseEventArgs) Handles Button87.MouseDown
        Dim valore As Int16
        valore = 0
        If e.Button = MouseButtons.Right Then
            Dim Messaggio_disable_alarm_ch4 As String
            If Button87.ForeColor = Color.Black Then
                Messaggio_disable_alarm_ch4 = "Disable T Max ch4. Do you want to continue?"
            Else
                Messaggio_disable_alarm_ch4 = "Enable T Max ch4. Do you want to continue?"
            End If

            Dim risposta As MsgBoxResult
            risposta = MsgBox(Messaggio_disable_alarm_ch4, MsgBoxStyle.YesNo, "WS2019 T4")
            If risposta = MsgBoxResult.Yes Then
                Cursor = Cursors.WaitCursor

                If Button87.ForeColor = Color.Red Then ' se è rosso
                    valore = 1

                Else
                    valore = 0

                End If
                ' The channel is fixed at 4. A red Button87 sends 1 and any other colour sends 0.
                Scrivi_enable_disable_T_MAX_PULSE_chX(numero_di_serie_scheda, 4, valore, codice_scrittura_dati)

                Cursor = Cursors.Default

            End If


        End If
    End Sub

    ''' <summary>
    ''' Each tick swaps Button38 between Silver and Orange, so the button blinks while Timer4 runs.
    ''' Any starting colour other than Silver goes to Silver on the first tick.
    ''' </summary>
    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        If Button38.BackColor = Color.Silver Then
            Button38.BackColor = Color.Orange
        Else
            Button38.BackColor = Color.Silver
        End If
    End Sub



End Class
