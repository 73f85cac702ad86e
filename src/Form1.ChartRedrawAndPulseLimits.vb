' Redraws an oscilloscope-style trace on PictureBox1, saves the colour and grid settings to a
' binary file, and sends per-channel maximum pulse time and one-shot time values to a board over a
' serial port. The two redraw handlers reload raw samples from DATA_RX_SAVED into data_rx_value,
' rescale them in place for the current MODO_LAVORO, and then draw the grid, the threshold line
' and the trace; Button77 redraws whatever data_rx_value already holds. The write functions build
' a frame of zero-padded fields, open the port, wait 50 ms and check the reply. The click handlers
' turn their button red before calling a write function, and the function turns it Silver only
' when the board confirms. The handlers share Grid_enable, MODO_LAVORO, Penna10, Penna20,
' data_rx_value, returnStr and the val_*_time_impulse arrays.
Imports System.IO
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Toggles Grid_enable, saves the settings, and redraws from data_rx_value as left by the last
    ''' redraw. The samples are not reloaded here, so they keep the scaling of the mode that was
    ''' active when they were last rescaled.
    ''' </summary>
    Private Sub Button77_Click(sender As Object, e As EventArgs) Handles Button77.Click
        ' Drawing done through CreateGraphics is not kept by the control, so anything that
        ' repaints PictureBox1 erases the trace until a handler draws it again.
        Dim grafico As Graphics = PictureBox1.CreateGraphics
        Dim i As Long
        Dim x As Long
        Dim y0, y2, x0 As Short
        Dim penna As New Pen(Color.Red, 1)

        Dim val_x_trace As UInt16
        ' Sets the number of samples drawn. With velocità_oscilloscopio = 2, samples 1 to 2000 are
        ' drawn and x reaches 2000 / 2 = 1000 pixels. A product above 65535 does not fit UInt16
        ' and throws an overflow.
        val_x_trace = velocità_oscilloscopio * 1000

        ' The button text shows the new state: when Grid_enable becomes 0, the text reads "Grid
        ' Off".
        If Grid_enable = 1 Then
            Grid_enable = 0
            Button77.Text = "Grid Off"
        Else
            Button77.Text = "Grid On"
            Grid_enable = 1
        End If
        '-----------------------------------------------------------------------
        'salvataggio configurazione colori in file
        Dim My_path As String = ""
        ' My_path is empty, so the file name is resolved against the process's current directory.
        Dim file_color As String = "WS2019T4_Data.bin"
        '----------------------------------------------------------------------- 

        Dim fsc As New FileStream(My_path & file_color,
                                 FileMode.OpenOrCreate, FileAccess.Write)
        Dim brc As New BinaryWriter(fsc)
        ' Seeks to offset 0 so each save writes the record at the start of the file instead of
        ' appending to it.
        brc.BaseStream.Seek(0, SeekOrigin.Begin)
        ' The colours are stored as ARGB integers together with the grid flag, and the record is
        ' handed to SaveRecord. The same four fields are saved by Button78.
        Dim color_config As New Set_color_ws2019t4
        color_config.Back_Color = GroupBox1.BackColor.ToArgb
        color_config.Grid_Color = Penna10.Color.ToArgb
        color_config.Trace_Color = Penna20.Color.ToArgb
        color_config.Grid_Enable = Grid_enable
        SaveRecord(brc, color_config)
        brc.Close()
        fsc.Close()
        '--------------------------------------------------
        grafico.Clear(Color.Black)
        ' Draws 12 horizontal grid lines at the sensitivity levels divided by 10. For example, a
        ' level of 1500 gives y = 150. Assigning the Double quotient to a Short rounds it.
        If Grid_enable = 1 Then
            For id = 1 To 12
                y2 = matrice_valore_sensibilità(id) / 10
                grafico.DrawLine(Penna10, 0, y2, 1000, y2)
            Next
            ' Draws vertical lines every 40 pixels from x = 0 to x = 1000, which is 26 lines, each
            ' 250 pixels tall.
            For ig = 0 To 1000 Step 40
                grafico.DrawLine(Penna10, ig, 0, ig, 250)
            Next
        End If

        ' Picks the threshold height from the sensitivity table, indexed by the NumericUpDown of
        ' the selected input. If ingresso_scelto is not 1 to 4, y2 keeps the last value it was
        ' given in the grid loop, or 0 if the grid is off.
        Select Case ingresso_scelto
            Case 1
                y2 = matrice_valore_sensibilità(NumericUpDown2.Value) / 10

            Case 2
                y2 = matrice_valore_sensibilità(NumericUpDown11.Value) / 10

            Case 3
                y2 = matrice_valore_sensibilità(NumericUpDown17.Value) / 10

            Case 4
                y2 = matrice_valore_sensibilità(NumericUpDown23.Value) / 10
        End Select
        grafico.DrawLine(penna, 0, y2, 1000, y2)

        ' Joins consecutive samples with line segments. x0 and y0 carry the previous point, so
        ' each segment runs from sample i-1 to sample i.
        For i = 2 To val_x_trace

            ' Several samples fall on the same pixel column when velocità_oscilloscopio is above
            ' 1. For example, with a speed of 4, samples 8 to 11 all map to x = 2.
            x = Int(i / velocità_oscilloscopio)
            ' Screen y grows downward, so a value at or below y2 is a point drawn at or above the
            ' threshold line. Such segments are red only when MODO_LAVORO is 1; otherwise every
            ' segment uses Penna20.
            If data_rx_value(i) <= y2 Then
                If MODO_LAVORO = 1 Then
                    grafico.DrawLine(penna, x0, y0, x, data_rx_value(i))
                Else
                    grafico.DrawLine(Penna20, x0, y0, x, data_rx_value(i))
                End If
            Else
                grafico.DrawLine(Penna20, x0, y0, x, data_rx_value(i))
            End If
            x0 = Int(i / velocità_oscilloscopio)
            y0 = data_rx_value(i)
        Next
        grafico.Dispose()
        penna.Dispose()

    End Sub

    ''' <summary>
    ''' Stores the mouse X in X_picturebox1 and shows both coordinates in Label2. The coordinates
    ''' are relative to GroupBox2, because it is the control raising the event.
    ''' </summary>
    Private Sub GroupBox2_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox2.MouseMove
        Dim x_mouse As Integer = e.X
        X_picturebox1 = x_mouse
        Dim y_mouse As Integer = e.Y

        Label2.Text = x_mouse & "  " & y_mouse

    End Sub

    ''' <summary>
    ''' Lets the user pick the trace colour, then saves the settings and redraws. If the dialog is
    ''' cancelled, Penna20 stays as it was, but the save and the redraw still run.
    ''' </summary>
    Private Sub Button78_Click(sender As Object, e As EventArgs) Handles Button78.Click
        Dim myDialogResult As DialogResult

        myDialogResult = Me.ColorDialog1.ShowDialog()
        If myDialogResult = DialogResult.OK Then
            ' The old pen is disposed before Penna20 is pointed at the new one, so its GDI
            ' resources are released.
            Penna20.Dispose()
            Penna20 = New Pen(ColorDialog1.Color)
        End If
        '-----------------------------------------------------------------------
        'salvataggio configurazione colori in file
        Dim My_path As String = ""
        Dim file_color As String = "WS2019T4_Data.bin"
        '----------------------------------------------------------------------- 

        Dim fsc As New FileStream(My_path & file_color,
                                 FileMode.OpenOrCreate, FileAccess.Write)
        Dim brc As New BinaryWriter(fsc)
        brc.BaseStream.Seek(0, SeekOrigin.Begin)
        Dim color_config As New Set_color_ws2019t4
        color_config.Back_Color = GroupBox1.BackColor.ToArgb
        color_config.Grid_Color = Penna10.Color.ToArgb
        color_config.Trace_Color = Penna20.Color.ToArgb
        color_config.Grid_Enable = Grid_enable
        SaveRecord(brc, color_config)
        brc.Close()
        fsc.Close()
        '--------------------------------------------------------------------------------------    
        '--------------------------------------------------

        Dim grafico As Graphics = PictureBox1.CreateGraphics
        Dim i As Long
        Dim x As Long
        Dim y0, posizione_y, x0 As Short
        Dim penna As New Pen(Color.Red, 1)

        Dim val_x_trace As UInt16
        val_x_trace = velocità_oscilloscopio * 1000
        Dim penna_dimgray As New Pen(Color.DimGray)
        '-----------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------

        data_rx_value(1) = DATA_RX_SAVED(1)
        Dim seg As Byte
        For i = 1 To val_x_trace - 1
            data_rx_value(i + 1) = DATA_RX_SAVED(i + 1)
        Next

        ' Each mode has its own scaling. In mode 10, the value is halved and then divided by 10,
        ' with Int flooring both steps, so 2500 becomes 1250 and then 125, the height of the red
        ' centre line. In any other mode, the distance d from 2500 is taken and the height is
        ' Int((2500 - d) / 10). Both 3000 and 2000 give d = 500 and a height of 200, and 2500
        ' gives 250, the bottom edge. A larger deviation therefore plots higher.
        For i = 1 To val_x_trace
            If MODO_LAVORO = 10 Then
                data_rx_value(i) = Int(data_rx_value(i) / 2)
                data_rx_value(i) = Int(data_rx_value(i) / 10)
            Else
                ' Exactly one of the three tests is true for any value, so seg is always set
                ' before the Select reads it.
                If data_rx_value(i) > 2500 Then seg = 1
                If data_rx_value(i) < 2500 Then seg = 2
                If data_rx_value(i) = 2500 Then seg = 3

                Select Case seg
                    Case 1
                        data_rx_value(i) = data_rx_value(i) - 2500
                    Case 2
                        data_rx_value(i) = 2500 - data_rx_value(i)
                    Case 3
                        data_rx_value(i) = 0
                End Select

                data_rx_value(i) = Int((2500 - data_rx_value(i)) / 10)

            End If

        Next


        '-----------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------
        If MODO_LAVORO = 1 Then

            grafico.Clear(Color.Black)
            If Grid_enable = 1 Then
                For idx = 1 To 12
                    posizione_y = matrice_valore_sensibilità(idx) / 10
                    grafico.DrawLine(Penna10, 0, posizione_y, 1000, posizione_y)
                Next
                For ig = 0 To 1000 Step 40
                    grafico.DrawLine(Penna10, ig, 0, ig, 250)
                Next
            End If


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
            grafico.DrawLine(penna, 0, posizione_y, 1000, posizione_y)


            ' Starts the trace at sample 1, so the first segment runs from (0, sample 1) to sample
            ' 2.
            y0 = data_rx_value(1)
            For i = 2 To val_x_trace

                x = Int(i / velocità_oscilloscopio)
                If data_rx_value(i) <= posizione_y Then
                    grafico.DrawLine(penna, x0, y0, x, data_rx_value(i))
                Else
                    grafico.DrawLine(Penna20, x0, y0, x, data_rx_value(i))
                End If
                x0 = Int(i / velocità_oscilloscopio)
                y0 = data_rx_value(i)
            Next
            grafico.Dispose()
        End If
        '-----------------------------------------------------MODO 10
        If MODO_LAVORO = 10 Then

            grafico.Clear(Color.Black)
            '-----------------------------------------------------------------------------------
            grafico.DrawLine(Penna10, 0, 5, 1000, 5)
            grafico.DrawLine(Penna10, 0, 45, 1000, 45)
            grafico.DrawLine(Penna10, 0, 85, 1000, 85)

            grafico.DrawLine(penna, 0, 125, 1000, 125)

            grafico.DrawLine(Penna10, 0, 165, 1000, 165)
            grafico.DrawLine(Penna10, 0, 205, 1000, 205)
            grafico.DrawLine(Penna10, 0, 245, 1000, 245)

            For ig = 0 To 1000 Step 40
                grafico.DrawLine(penna_dimgray, ig, 0, ig, 250)
            Next
            '-----------------------------------------------------------'

            y0 = data_rx_value(1)
            For i = 2 To val_x_trace

                x = Int(i / velocità_oscilloscopio)
                ' posizione_y is not assigned on this path, so it holds the Short default of 0.
                ' Only samples scaled to 0 or below use the red pen.
                If data_rx_value(i) <= posizione_y Then
                    grafico.DrawLine(penna, x0, y0, x, data_rx_value(i))
                Else
                    grafico.DrawLine(Penna20, x0, y0, x, data_rx_value(i))
                End If
                x0 = Int(i / velocità_oscilloscopio)
                y0 = data_rx_value(i)
            Next
            grafico.Dispose()

        End If


        penna.Dispose()
        penna_dimgray.Dispose()
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click

    End Sub

    ''' <summary>
    ''' Switches MODO_LAVORO between 1 and 10, then reloads, rescales and redraws the samples, the
    ''' same way Button78 does. Any mode other than 10 becomes 1, and the button text names the new
    ''' mode.
    ''' </summary>
    Private Sub Button79_Click(sender As Object, e As EventArgs) Handles Button79.Click
        If MODO_LAVORO = 10 Then
            MODO_LAVORO = 1
            Button79.Text = "Modo 1"
        Else
            MODO_LAVORO = 10
            Button79.Text = "Modo 10"
        End If
        '----------------------------------------------------------------------
        '-----------------------------------------------
        Dim grafico As Graphics = PictureBox1.CreateGraphics
        Dim i As Long
        Dim x As Long
        Dim y0, posizione_y, x0 As Short
        Dim penna As New Pen(Color.Red, 1)

        Dim val_x_trace As UInt16
        val_x_trace = velocità_oscilloscopio * 1000
        Dim penna_dimgray As New Pen(Color.DimGray)
        '-----------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------

        data_rx_value(1) = DATA_RX_SAVED(1)
        Dim seg As Byte
        For i = 1 To val_x_trace - 1
            data_rx_value(i + 1) = DATA_RX_SAVED(i + 1)
        Next

        For i = 1 To val_x_trace
            ' The mode is read again for each sample. Here it is the value just toggled above.
            If MODO_LAVORO = 10 Then
                data_rx_value(i) = Int(data_rx_value(i) / 2)
                data_rx_value(i) = Int(data_rx_value(i) / 10)
            Else
                If data_rx_value(i) > 2500 Then seg = 1
                If data_rx_value(i) < 2500 Then seg = 2
                If data_rx_value(i) = 2500 Then seg = 3

                Select Case seg
                    Case 1
                        data_rx_value(i) = data_rx_value(i) - 2500
                    Case 2
                        data_rx_value(i) = 2500 - data_rx_value(i)
                    Case 3
                        data_rx_value(i) = 0
                End Select

                data_rx_value(i) = Int((2500 - data_rx_value(i)) / 10)

            End If

        Next


        '-----------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------
        If MODO_LAVORO = 1 Then

            grafico.Clear(Color.Black)
            If Grid_enable = 1 Then
                For idx = 1 To 12
                    posizione_y = matrice_valore_sensibilità(idx) / 10
                    grafico.DrawLine(Penna10, 0, posizione_y, 1000, posizione_y)
                Next
                For ig = 0 To 1000 Step 40
                    grafico.DrawLine(Penna10, ig, 0, ig, 250)
                Next
            End If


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
            grafico.DrawLine(penna, 0, posizione_y, 1000, posizione_y)


            ' Mode 1 trace: segments at or above the selected threshold line are drawn red, and
            ' the rest use Penna20.
            y0 = data_rx_value(1)
            For i = 2 To val_x_trace

                x = Int(i / velocità_oscilloscopio)
                If data_rx_value(i) <= posizione_y Then
                    grafico.DrawLine(penna, x0, y0, x, data_rx_value(i))
                Else
                    grafico.DrawLine(Penna20, x0, y0, x, data_rx_value(i))
                End If
                x0 = Int(i / velocità_oscilloscopio)
                y0 = data_rx_value(i)
            Next
            grafico.Dispose()
        End If
        '-----------------------------------------------------MODO 10
        If MODO_LAVORO = 10 Then

            grafico.Clear(Color.Black)
            '-----------------------------------------------------------------------------------
            grafico.DrawLine(Penna10, 0, 5, 1000, 5)
            grafico.DrawLine(Penna10, 0, 45, 1000, 45)
            grafico.DrawLine(Penna10, 0, 85, 1000, 85)

            grafico.DrawLine(penna, 0, 125, 1000, 125)

            grafico.DrawLine(Penna10, 0, 165, 1000, 165)
            grafico.DrawLine(Penna10, 0, 205, 1000, 205)
            grafico.DrawLine(Penna10, 0, 245, 1000, 245)

            For ig = 0 To 1000 Step 40
                grafico.DrawLine(penna_dimgray, ig, 0, ig, 250)
            Next
            '-----------------------------------------------------------'

            y0 = data_rx_value(1)
            ' In mode 10 this handler also leaves posizione_y at 0, so only samples scaled to 0 or
            ' below are drawn red.
            For i = 2 To val_x_trace

                x = Int(i / velocità_oscilloscopio)
                If data_rx_value(i) <= posizione_y Then
                    grafico.DrawLine(penna, x0, y0, x, data_rx_value(i))
                Else
                    grafico.DrawLine(Penna20, x0, y0, x, data_rx_value(i))
                End If
                x0 = Int(i / velocità_oscilloscopio)
                y0 = data_rx_value(i)
            Next
            grafico.Dispose()

        End If

        penna.Dispose()
        penna_dimgray.Dispose()
    End Sub

    ''' <summary>
    ''' Acts only when enable_time_max_pulse_ch1 is 1. The button is set to red first, and the write
    ''' function turns it Silver only if the board confirms. The 2000 ms wait gives that exchange
    ''' time before the colour is checked.
    ''' </summary>
    Private Sub Button80_Click(sender As Object, e As EventArgs) Handles Button80.Click
        If enable_time_max_pulse_ch1 = 1 Then
            Me.Cursor = Cursors.WaitCursor
            Button80.BackColor = System.Drawing.Color.Red
            Dim x As Short
            x = NumericUpDown26.Value
            Scrivi_tempo_massimo_impulso_allarme(numero_di_serie_scheda, 1, x,
                                                 codice_scrittura_dati)
            My_delay(2000)
            ' A Silver button after the call means the write was confirmed, so the NumericUpDown
            ' is greyed to match.
            If Button80.BackColor = Color.Silver Then
                Button80.BackColor = Color.Silver
                NumericUpDown26.BackColor = Color.Silver
            End If
            Me.Cursor = Cursors.Default
        End If


    End Sub

    ''' <summary>
    ''' Sends the maximum pulse time for one input and reports the outcome only through the form. On
    ''' a confirmed reply it updates the controls and val_max_time_impulse; otherwise it leaves the
    ''' button red. The Function returns no value.
    ''' </summary>
    Function Scrivi_tempo_massimo_impulso_allarme(serial_number As UInt16, ingresso As UInt16,
                                         valore As UInt16, cod As String)
        '#
        '#Code MAC
        '#
        '#M 8G60 7F82 00A2 0003 0113 0A12 KRR<cr>
        'M 8G60 7F82 00A2 0003 0113 0A12 KRR
        'M - 1 is the sign of detection of a frame
        '8G60 - 4 is the serial number of the device or main card
        '7F82 - 4 is the low byte code of the funciton to call
        '00A2 - 4 is the high byte code of the funciton to call
        '0003 - 4 is the serial number of the boards I want to call
        '0113 - 4 is the board Function Command
        '0A12 - 4 is the board function value
        'KRR - 3 is the Code write data function
        '<cr> 1 is the carriage return

        Dim data1 As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim input As String = ""
        Dim valore_str As String = ""

        ' Str puts a leading space before a non-negative number, so Mid from position 2 strips it
        ' before zero padding. For example, 37 becomes " 37", then "37", then "0037". A value
        ' above 9999 keeps only its first four digits, so 12345 becomes "1234".
        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then input = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then input = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then input = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then input = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)

        ' The frame is built from MAC, the four-digit serial number, the "XXXX" filler, the
        ' four-digit input, the command address, the four-digit value and the write code, in that
        ' order.
        data1 = MAC & serial_str & riempitivo & input & indirizzo_tempo_massimo_impulso &
                      valore_str & cod


        ' The port is opened for this one exchange, and the Using block closes it on every path,
        ' including an exception. WriteLine appends the port's NewLine string to the frame.
        Using Tx_port As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            Tx_port.WriteLine(data1)
            ' ReadExisting returns only what has arrived in the 50 ms wait. A slow or partial
            ' reply fails the length test, and the button stays red.
            My_delay(50)
            returnStr = Tx_port.ReadExisting
            ' returnStr and lenghStr are form-level fields, so they still hold this reply after
            ' the function returns.
            lenghStr = Len(returnStr)
            ' A reply of any length other than 43 characters changes nothing on the form.
            If lenghStr = 43 Then

                ' The reply is accepted only if two checks pass. Its four characters at position
                ' 29 must match the same slice of the sent frame, and its four characters at
                ' position 37 must equal Ok_write_data.
                data1 = Mid(data1, 29, 4)
                If data1 = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    ' On success, the input's button shows the value, turns Silver and enables its
                    ' companion buttons. The stored value comes from that input's NumericUpDown,
                    ' not from the valore argument. An input outside 1 to 4 matches no case, so
                    ' nothing changes.
                    Select Case ingresso
                        Case 1
                            Button80.Text = "max pulse time " & valore
                            Button80.BackColor = Color.Silver
                            Button42.Enabled = True 'enable messaggio diagnostico
                            Button81.Enabled = True 'enable flag one shot
                            val_max_time_impulse(1) = Convert.ToInt16(NumericUpDown26.Value)
                        Case 2
                            Button85.Text = "max pulse time " & valore
                            Button85.BackColor = Color.Silver
                            Button50.Enabled = True
                            Button82.Enabled = True
                            val_max_time_impulse(2) = Convert.ToInt16(NumericUpDown31.Value)
                        Case 3
                            Button86.Text = "max pulse time " & valore
                            Button86.BackColor = Color.Silver
                            Button56.Enabled = True
                            Button83.Enabled = True
                            val_max_time_impulse(3) = Convert.ToInt16(NumericUpDown32.Value)
                        Case 4
                            Button87.Text = "max pulse time " & valore
                            Button87.BackColor = Color.Silver
                            Button62.Enabled = True
                            Button84.Enabled = True
                            val_max_time_impulse(4) = Convert.ToInt16(NumericUpDown33.Value)
                    End Select

                Else
                    ' A 43-character reply that fails either check marks the input's button red.
                    Select Case ingresso
                        Case 1
                            Button80.BackColor = Color.Red
                        Case 2
                            Button85.BackColor = Color.Red
                        Case 3
                            Button86.BackColor = Color.Red
                        Case 4
                            Button87.BackColor = Color.Red
                    End Select
                End If

            End If
        End Using
        '----------------------------------------------------------------       
    End Function

    ''' <summary>
    ''' Sends the one-shot time for one input. The framing, padding, 50 ms wait and reply checks are
    ''' the same as for the maximum pulse time; only the command address differs, and the result is
    ''' stored in val_oneshot_time_impulse.
    ''' </summary>
    Function Scrivi_tempo_one_shot_impulso_allarme(serial_number As UInt16, ingresso As UInt16,
                                         valore As UInt16, cod As String)
        '#
        '#Code MAC
        '#
        '#M 8G60 7F82 00A2 0003 0113 0A12 KRR<cr>
        'M 8G60 7F82 00A2 0003 0113 0A12 KRR
        'M - 1 is the sign of detection of a frame
        '8G60 - 4 is the serial number of the device or main card
        '7F82 - 4 is the low byte code of the funciton to call
        '00A2 - 4 is the high byte code of the funciton to call
        '0003 - 4 is the serial number of the boards I want to call
        '0113 - 4 is the board Function Command
        '0A12 - 4 is the board function value
        'KRR - 3 is the Code write data function
        '<cr> 1 is the carriage return

        Dim data1 As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim input As String = ""
        Dim valore_str As String = ""

        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then input = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then input = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then input = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then input = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)

        data1 = MAC & serial_str & riempitivo & input & indirizzo_tempo_one_shot_impulso &
                      valore_str & cod


        Using Tx_port As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            Tx_port.WriteLine(data1)
            My_delay(50)
            returnStr = Tx_port.ReadExisting
            lenghStr = Len(returnStr)
            If lenghStr = 43 Then

                data1 = Mid(data1, 29, 4)
                If data1 = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    ' On success, the input's one-shot button shows the value and turns Silver,
                    ' and its maximum pulse button is re-enabled. The stored value comes from
                    ' NumericUpDown27 to NumericUpDown30.
                    Select Case ingresso
                        Case 1
                            Button81.Text = "One Shot Time " & valore
                            Button81.BackColor = Color.Silver
                            Button42.Enabled = True 'enable messaggio diagnostico
                            Button80.Enabled = True
                            val_oneshot_time_impulse(1) = Convert.ToInt16(NumericUpDown27.Value)
                        Case 2
                            Button82.Text = "One Shot Time " & valore
                            Button82.BackColor = Color.Silver
                            Button50.Enabled = True
                            Button85.Enabled = True
                            val_oneshot_time_impulse(2) = Convert.ToInt16(NumericUpDown28.Value)
                        Case 3
                            Button83.Text = "One Shot Time " & valore
                            Button83.BackColor = Color.Silver
                            Button56.Enabled = True
                            Button86.Enabled = True
                            val_oneshot_time_impulse(3) = Convert.ToInt16(NumericUpDown29.Value)
                        Case 4
                            Button84.Text = "One Shot Time " & valore
                            Button84.BackColor = Color.Silver
                            Button62.Enabled = True
                            Button87.Enabled = True
                            val_oneshot_time_impulse(4) = Convert.ToInt16(NumericUpDown30.Value)
                    End Select

                Else
                    Select Case ingresso
                        Case 1
                            Button81.BackColor = Color.Red
                        Case 2
                            Button82.BackColor = Color.Red
                        Case 3
                            Button83.BackColor = Color.Red
                        Case 4
                            Button84.BackColor = Color.Red
                    End Select
                End If

            End If
        End Using
        '----------------------------------------------------------------       
    End Function

    ''' <summary>
    ''' Sends input 1's one-shot time with no enable check, unlike Button80. The button is set red
    ''' first, and the write function turns it Silver only on a confirmed reply.
    ''' </summary>
    Private Sub Button81_Click(sender As Object, e As EventArgs) Handles Button81.Click
        Me.Cursor = Cursors.WaitCursor
        Button81.BackColor = System.Drawing.Color.Red
        Dim x As Short
        ' NumericUpDown27.Value is a Decimal, so assigning it to a Short rounds it. It is then
        ' passed to a UInt16 parameter, where a negative value would not convert.
        x = NumericUpDown27.Value
        Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 1, x,
                                                 codice_scrittura_dati)
        My_delay(2000)
        If Button81.BackColor = Color.Silver Then
            Button81.BackColor = Color.Silver
            NumericUpDown27.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same sequence as Button81, for input 2's one-shot time, using NumericUpDown28.
    ''' </summary>
    Private Sub Button82_Click(sender As Object, e As EventArgs) Handles Button82.Click
        Me.Cursor = Cursors.WaitCursor
        Button82.BackColor = System.Drawing.Color.Red
        Dim x As Short
        x = NumericUpDown28.Value
        Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 2, x,
                                                 codice_scrittura_dati)
        My_delay(2000)
        If Button82.BackColor = Color.Silver Then
            Button82.BackColor = Color.Silver
            NumericUpDown28.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default

    End Sub
End Class
