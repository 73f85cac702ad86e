' Reads and writes the relay time of four channels on a serial device. It also loads, saves and
' resets the trace-plot colours kept in a small binary file. Mouse presses on the four relay-time
' spinners drive the device exchange: the middle button reads and the right button writes after a
' Yes/No prompt. Both build the same fixed-width text command, and a 43-character reply is
' accepted only when its echoed field and status field match. A confirmed exchange turns the
' spinner silver and records the value in matrice_tempo_lavoro_contatto_allarme and
' hold_updown_time_allarm_contast, while a mismatching one turns it red. Cerca_cartella loads or
' creates WS2019T4_Data.bin using the Set_color_ws2019t4 layout that SaveRecord writes, and the
' two reset buttons rewrite that file and redraw PictureBox1 with the shared pens.
Imports System.Runtime.CompilerServices
Imports System.Security.Permissions
Imports System.IO
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Lettura tempo attuazione intervento contatto allarme----------
    Public Function Leggi_tempo_lavoro_contatto_allarme(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        ' Sends a read request for one channel and applies the reply. The command is MAC, the
        ' four-digit serial, the filler XXXX, the four-digit channel,
        ' indirizzo_tempo_lavoro_contatto_allarme, the four-digit value and cod, in that order;
        ' callers pass 0 as valore for a read. Only channels 1 to 4 map to a spinner; any other
        ' channel number still sends a command but changes nothing on screen. Callers ignore the
        ' return value.
        Dim comando As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        ' Str puts a leading space before a non-negative number, so Mid from position 2 drops it
        ' and the prefix zero-pads to four digits: serial 42 gives " 42", then "42", then "0042".
        ' Above 9999 only the first four digits are kept, so 12345 becomes "1234".
        If (serial_number < 10) Then serial_str = "000" + Mid(Str(serial_number), 2, 1)
        If (serial_number > 9 And serial_number < 100) Then serial_str = "00" + Mid(Str(serial_number), 2, 2)
        If (serial_number > 99 And serial_number < 1000) Then serial_str = "0" + Mid(Str(serial_number), 2, 3)
        If (serial_number > 999) Then serial_str = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        ' Channel and value use the same zero-padding; a read passes 0, so its value field is
        ' "0000".
        If (ingresso < 10) Then ingresso_str = "000" + Mid(Str(ingresso), 2, 1)
        If (ingresso > 9 And ingresso < 100) Then ingresso_str = "00" + Mid(Str(ingresso), 2, 2)
        If (ingresso > 99 And ingresso < 1000) Then ingresso_str = "0" + Mid(Str(ingresso), 2, 3)
        If (ingresso > 999) Then ingresso_str = Mid(Str(ingresso), 2, 4)
        If (valore < 10) Then valore_str = "000" + Mid(Str(valore), 2, 1)
        If (valore > 9 And valore < 100) Then valore_str = "00" + Mid(Str(valore), 2, 2)
        If (valore > 99 And valore < 1000) Then valore_str = "0" + Mid(Str(valore), 2, 3)
        If (valore > 999) Then valore_str = Mid(Str(valore), 2, 4)

        comando = MAC + serial_str + riempitivo + ingresso_str + indirizzo_tempo_lavoro_contatto_allarme + valore_str + cod

        ' After RX_DATI returns, the outcome is read from the shared returnStr and lenghStr
        ' fields.
        RX_DATI(comando)

        ' 43 characters is the only accepted reply length; any other length leaves the spinner
        ' colour and the stored values as they were, including a red set by the caller.
        If (lenghStr = 43) Then
            ' comando is reused to hold its four characters at position 29, which must reappear at
            ' the same position in the reply, while the four characters at position 37 of the
            ' reply must equal Ok_read_data.
            comando = Mid(comando, 29, 4)
            If (comando = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4)) Then
                Select Case ingresso
                    Case 1
                        NumericUpDown34.BackColor = Color.Silver
                        ' The value is the four characters at position 33 of the reply, parsed
                        ' with Val; a number outside the spinner's Minimum to Maximum range makes
                        ' this assignment throw ArgumentOutOfRangeException.
                        NumericUpDown34.Value = Val(Mid(returnStr, 33, 4))
                        matrice_tempo_lavoro_contatto_allarme(1) = NumericUpDown34.Value
                        ' hold_updown_time_allarm_contast keeps the last value the device
                        ' confirmed; the MouseDown handlers compare the spinner against it to flag
                        ' edits that were never sent.
                        hold_updown_time_allarm_contast(1) = Convert.ToInt16(NumericUpDown34.Value)
                    Case 2
                        NumericUpDown35.BackColor = Color.Silver
                        NumericUpDown35.Value = Val(Mid(returnStr, 33, 4))
                        matrice_tempo_lavoro_contatto_allarme(2) = NumericUpDown35.Value
                        hold_updown_time_allarm_contast(2) = Convert.ToInt16(NumericUpDown35.Value)
                    Case 3
                        NumericUpDown36.BackColor = Color.Silver
                        NumericUpDown36.Value = Val(Mid(returnStr, 33, 4))
                        matrice_tempo_lavoro_contatto_allarme(3) = NumericUpDown36.Value
                        hold_updown_time_allarm_contast(3) = Convert.ToInt16(NumericUpDown36.Value)
                    Case 4
                        NumericUpDown37.BackColor = Color.Silver
                        NumericUpDown37.Value = Val(Mid(returnStr, 33, 4))
                        matrice_tempo_lavoro_contatto_allarme(4) = NumericUpDown37.Value
                        hold_updown_time_allarm_contast(4) = Convert.ToInt16(NumericUpDown37.Value)
                End Select
            Else
                ' A 43-character reply whose echo or status field differs marks the channel red
                ' and keeps the previously stored values.
                Select Case ingresso
                    Case 1
                        NumericUpDown34.BackColor = Color.Red
                    Case 2
                        NumericUpDown35.BackColor = Color.Red
                    Case 3
                        NumericUpDown36.BackColor = Color.Red
                    Case 4
                        NumericUpDown37.BackColor = Color.Red
                End Select
            End If
        End If
    End Function

    ''' <summary>
    ''' Value changes do nothing here; an edited but unsent value is flagged red only on the next
    ''' mouse press over the spinner.
    ''' </summary>
    Private Sub NumericUpDown34_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown34.ValueChanged

    End Sub
    ''' <summary>
    ''' Every mouse press first flags the spinner red if its value differs from the last confirmed
    ''' one. Then the middle button reads the value from the device and the right button writes it
    ''' after confirmation; other buttons only perform the check.
    ''' </summary>
    Private Sub NumericUpDown34_MouseDown(sender As Object, e As MouseEventArgs) Handles NumericUpDown34.MouseDown
        Dim val16 As Int16 = 0
        If hold_updown_time_allarm_contast(1) <> NumericUpDown34.Value Then
            NumericUpDown34.BackColor = Color.Red
        End If
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            Me.Cursor = Cursors.WaitCursor
            ' Red is set before the read so that it stays if no usable reply arrives; a matching
            ' reply turns it silver.
            NumericUpDown34.BackColor = Color.Red
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            Me.Cursor = Cursors.Default
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim messaggio As String = "Change relay time value ch 1. Do you want to continue?"
            Dim titolo As String = "WS2019 T4"
            Dim stile As MsgBoxStyle = MsgBoxStyle.YesNo
            Dim risposta As MsgBoxResult = MsgBox(messaggio, stile, titolo)
            ' Answering No sends nothing.
            If risposta = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                ' The spinner's current value is sent, and on success Scrivi stores this same
                ' value rather than one parsed from the reply.
                val16 = Convert.ToInt16(NumericUpDown34.Value)
                Scrivi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 1, val16, codice_scrittura_dati)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the same command layout as the read, with the write code, but talks to the port
    ''' directly instead of through RX_DATI. It opens porta_comunicazione at tx_speed with no
    ''' parity, sends the command with WriteLine, waits through My_delay(50), then takes whatever
    ''' ReadExisting has buffered at that moment; bytes arriving later are not part of returnStr.
    ''' </summary>
    Public Function Scrivi_tempo_lavoro_contatto_allarme(ByVal serial_number As UShort, ByVal ingresso As UShort, ByVal valore As UShort, ByVal cod As String)
        Dim comando As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        If (serial_number < 10) Then serial_str = "000" + Mid(Str(serial_number), 2, 1)
        If (serial_number > 9 And serial_number < 100) Then serial_str = "00" + Mid(Str(serial_number), 2, 2)
        If (serial_number > 99 And serial_number < 1000) Then serial_str = "0" + Mid(Str(serial_number), 2, 3)
        If (serial_number > 999) Then serial_str = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        If (ingresso < 10) Then ingresso_str = "000" + Mid(Str(ingresso), 2, 1)
        If (ingresso > 9 And ingresso < 100) Then ingresso_str = "00" + Mid(Str(ingresso), 2, 2)
        If (ingresso > 99 And ingresso < 1000) Then ingresso_str = "0" + Mid(Str(ingresso), 2, 3)
        If (ingresso > 999) Then ingresso_str = Mid(Str(ingresso), 2, 4)
        If (valore < 10) Then valore_str = "000" + Mid(Str(valore), 2, 1)
        If (valore > 9 And valore < 100) Then valore_str = "00" + Mid(Str(valore), 2, 2)
        If (valore > 99 And valore < 1000) Then valore_str = "0" + Mid(Str(valore), 2, 3)
        If (valore > 999) Then valore_str = Mid(Str(valore), 2, 4)

        comando = MAC + serial_str + riempitivo + ingresso_str + indirizzo_tempo_lavoro_contatto_allarme + valore_str + cod

        ' Using closes and disposes the port when the block ends, also when an exception leaves
        ' it; opening throws if the port cannot be opened.
        Using com1 As System.IO.Ports.SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, tx_speed, Parity.None)
            com1.WriteLine(comando)
            My_delay(50)

            ' returnStr and lenghStr are shared fields, so this overwrites the last reply seen by
            ' the read path too.
            returnStr = com1.ReadExisting
            lenghStr = Len(returnStr)
            If (lenghStr = 43) Then
                comando = Mid(comando, 29, 4)
                ' Same echo check as the read, but the status field at position 37 must equal
                ' Ok_write_data.
                If (comando = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4)) Then
                    Select Case ingresso
                        Case 1
                            NumericUpDown34.BackColor = Color.Silver
                            ' The stored values come from the spinner, because the write reply is
                            ' only checked and never parsed for a value.
                            matrice_tempo_lavoro_contatto_allarme(1) = NumericUpDown34.Value
                            hold_updown_time_allarm_contast(1) = Convert.ToInt16(NumericUpDown34.Value)
                        Case 2
                            NumericUpDown35.BackColor = Color.Silver
                            matrice_tempo_lavoro_contatto_allarme(2) = NumericUpDown35.Value
                            hold_updown_time_allarm_contast(2) = Convert.ToInt16(NumericUpDown35.Value)
                        Case 3
                            NumericUpDown36.BackColor = Color.Silver
                            matrice_tempo_lavoro_contatto_allarme(3) = NumericUpDown36.Value
                            hold_updown_time_allarm_contast(3) = Convert.ToInt16(NumericUpDown36.Value)
                        Case 4
                            NumericUpDown37.BackColor = Color.Silver
                            matrice_tempo_lavoro_contatto_allarme(4) = NumericUpDown37.Value
                            hold_updown_time_allarm_contast(4) = Convert.ToInt16(NumericUpDown37.Value)
                    End Select
                Else
                    Select Case ingresso
                        Case 1
                            NumericUpDown34.BackColor = Color.Red
                        Case 2
                            NumericUpDown35.BackColor = Color.Red
                        Case 3
                            NumericUpDown36.BackColor = Color.Red
                        Case 4
                            NumericUpDown37.BackColor = Color.Red
                    End Select
                End If
            End If
        End Using
    End Function

    Private Sub NumericUpDown35_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown35.ValueChanged

    End Sub
    ''' <summary>
    ''' Channel 2 counterpart of the NumericUpDown34 handler, using slot 2 of
    ''' hold_updown_time_allarm_contast.
    ''' </summary>
    Private Sub NumericUpDown35_MouseDown(sender As Object, e As MouseEventArgs) Handles NumericUpDown35.MouseDown
        Dim val16 As Int16 = 0
        If hold_updown_time_allarm_contast(2) <> NumericUpDown35.Value Then
            NumericUpDown35.BackColor = Color.Red
        End If
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            Me.Cursor = Cursors.WaitCursor
            NumericUpDown35.BackColor = Color.Red
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            Me.Cursor = Cursors.Default
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim messaggio As String = "Change relay time value ch 2. Do you want to continue?"
            Dim titolo As String = "WS2019 T4"
            Dim stile As MsgBoxStyle = MsgBoxStyle.YesNo
            Dim risposta As MsgBoxResult = MsgBox(messaggio, stile, titolo)
            If risposta = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                val16 = Convert.ToInt16(NumericUpDown35.Value)
                Scrivi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 2, val16, codice_scrittura_dati)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub NumericUpDown36_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown36.ValueChanged

    End Sub
    ''' <summary>
    ''' Channel 3 counterpart of the NumericUpDown34 handler, using slot 3.
    ''' </summary>
    Private Sub NumericUpDown36_MouseDown(sender As Object, e As MouseEventArgs) Handles NumericUpDown36.MouseDown
        Dim val16 As Int16 = 0
        If hold_updown_time_allarm_contast(3) <> NumericUpDown36.Value Then
            NumericUpDown36.BackColor = Color.Red
        End If
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            Me.Cursor = Cursors.WaitCursor
            NumericUpDown36.BackColor = Color.Red
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            Me.Cursor = Cursors.Default
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim messaggio As String = "Change relay time value ch 3. Do you want to continue?"
            Dim titolo As String = "WS2019 T4"
            Dim stile As MsgBoxStyle = MsgBoxStyle.YesNo
            Dim risposta As MsgBoxResult = MsgBox(messaggio, stile, titolo)
            If risposta = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                val16 = Convert.ToInt16(NumericUpDown36.Value)
                Scrivi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 3, val16, codice_scrittura_dati)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub NumericUpDown37_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown37.ValueChanged

    End Sub
    ''' <summary>
    ''' Channel 4 counterpart of the NumericUpDown34 handler, using slot 4.
    ''' </summary>
    Private Sub NumericUpDown37_MouseDown(sender As Object, e As MouseEventArgs) Handles NumericUpDown37.MouseDown
        Dim val16 As Int16 = 0
        If hold_updown_time_allarm_contast(4) <> NumericUpDown37.Value Then
            NumericUpDown37.BackColor = Color.Red
        End If
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            Me.Cursor = Cursors.WaitCursor
            NumericUpDown37.BackColor = Color.Red
            Leggi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            Me.Cursor = Cursors.Default
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim messaggio As String = "Change relay time value ch 4. Do you want to continue?"
            Dim titolo As String = "WS2019 T4"
            Dim stile As MsgBoxStyle = MsgBoxStyle.YesNo
            Dim risposta As MsgBoxResult = MsgBox(messaggio, stile, titolo)
            If risposta = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                val16 = Convert.ToInt16(NumericUpDown37.Value)
                Scrivi_tempo_lavoro_contatto_allarme(numero_di_serie_scheda, 4, val16, codice_scrittura_dati)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the colour settings from WS2019T4_Data.bin, or creates the file with defaults if it is
    ''' missing. path_input is empty, so the name resolves against the process's current directory.
    ''' Records are read back to back until the end of the stream and each one overwrites rec, so
    ''' only the last complete record is applied.
    ''' </summary>
    Private Sub Cerca_cartella()
        Dim rec As Set_color_ws2019t4
        Dim bin As BinaryReader
        Dim bout As BinaryWriter
        Dim message As String
        Dim title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim path_input = ""
        Dim nomefile = "WS2019T4_Data.bin"

        If File.Exists(path_input + nomefile) Then
            rec = New Set_color_ws2019t4
            Dim s As Stream = New FileStream(path_input + nomefile, FileMode.Open, FileAccess.Read)
            bin = New BinaryReader(s)
            bin.BaseStream.Seek(0, SeekOrigin.Begin)
            ' Each record is 13 bytes, three Int32 colours and one byte; a file whose length is
            ' not a multiple of 13 makes a read inside this loop throw EndOfStreamException.
            While s.Position < s.Length
                rec = New Set_color_ws2019t4
                rec.Back_Color = bin.ReadInt32()
                rec.Grid_Color = bin.ReadInt32()
                rec.Trace_Color = bin.ReadInt32()
                rec.Grid_Enable = bin.ReadByte()
                Dim ch_2 As Integer = bin.PeekChar()
            End While
            bin.Close()
            s.Close()
            ' The grid colour goes to Penna10 and Penna21 and the trace colour to Penna20 and
            ' Penna22, while the back colour is spread over the form and the listed controls.
            Penna10 = New Pen(System.Drawing.Color.FromArgb(rec.Grid_Color))
            Penna20 = New Pen(System.Drawing.Color.FromArgb(rec.Trace_Color))
            Me.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox1.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox2.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox3.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox4.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox5.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox6.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox7.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox8.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox9.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox10.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox11.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox13.BackColor = Color.FromArgb(rec.Back_Color)
            GroupBox14.BackColor = Color.FromArgb(rec.Back_Color)
            Label4.BackColor = Color.FromArgb(rec.Back_Color)
            Label12.BackColor = Color.FromArgb(rec.Back_Color)
            Label80.BackColor = Color.FromArgb(rec.Back_Color)
            ' Label6 is always silver, whatever the stored back colour.
            Label6.BackColor = Color.Silver
            PictureBox2.BackColor = Color.FromArgb(rec.Back_Color)
            TextBox1.BackColor = Color.FromArgb(rec.Back_Color)
            DataGridView1.BackgroundColor = Color.FromArgb(rec.Back_Color)
            Penna21 = New Pen(System.Drawing.Color.FromArgb(rec.Grid_Color), 1)
            Penna22 = New Pen(System.Drawing.Color.FromArgb(rec.Trace_Color), 1)
            Grid_enable = rec.Grid_Enable
            ' Only the byte value 1 means grid on; any other value shows Grid Off.
            If Grid_enable = 1 Then
                Button77.Text = "Grid On"
            Else
                Button77.Text = "Grid Off"
            End If
        Else
            message = "File not present. Now i create it. You will find it with name WS2019T4_Data.bin"
            title = Nothing
            style = MsgBoxStyle.OkOnly
            response = MsgBox(message, style, title)

            ' This branch only writes the defaults; the form's colours and pens are not changed
            ' here, so the defaults take effect only when the file is loaded again.
            Dim s2 As Stream = New FileStream(path_input + nomefile, FileMode.OpenOrCreate, FileAccess.Write)
            bout = New BinaryWriter(s2)
            bout.BaseStream.Seek(0, SeekOrigin.Begin)
            rec = New Set_color_ws2019t4
            rec.Back_Color = Color.SlateGray.ToArgb
            rec.Grid_Color = Color.DimGray.ToArgb
            rec.Trace_Color = Color.Silver.ToArgb
            ' Grid_enable is saved as it currently stands rather than as a fixed default.
            rec.Grid_Enable = Grid_enable
            SaveRecord(bout, rec)
            bout.Close()
            s2.Close()
        End If
    End Sub

    ''' <summary>
    ''' Field order is the file layout: SaveRecord writes the fields in this order and
    ''' Cerca_cartella reads them back in the same order, so reordering or resizing a field breaks
    ''' existing files.
    ''' </summary>
    Structure Set_color_ws2019t4
        Dim Back_Color As Int32
        Dim Grid_Color As Int32
        Dim Trace_Color As Int32
        Dim Grid_Enable As Byte
    End Structure

    ''' <summary>
    ''' BinaryWriter writes each Int32 as four little-endian bytes and the Byte as one, giving 13
    ''' bytes per record; the caller positions the stream and closes the writer.
    ''' </summary>
    Public Sub SaveRecord(ByVal writer As BinaryWriter,
                       ByVal record As Set_color_ws2019t4)
        writer.Write(record.Back_Color)
        writer.Write(record.Grid_Color)
        writer.Write(record.Trace_Color)
        writer.Write(record.Grid_Enable)
    End Sub

    ''' <summary>
    ''' Right-click resets only the trace colour, to Silver. The back colour is taken from GroupBox1
    ''' and the grid colour from Penna10, so those keep their current values in the file. The record
    ''' is written at offset 0, then Penna20 is rebuilt and PictureBox1 is redrawn from scratch with
    ''' the grid, the threshold line and the stored samples.
    ''' </summary>
    Private Sub Button78_MouseDown(sender As Object, e As MouseEventArgs) Handles Button78.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim message As String = "Change to default color. Do you want to continue?"
            Dim title As String = "WS2019 T4"
            Dim style As MsgBoxStyle = MsgBoxStyle.YesNo
            Dim response As MsgBoxResult = MsgBox(message, style, title)
            If response = MsgBoxResult.Yes Then
                Dim path_input = ""
                Dim nomefile = "WS2019T4_Data.bin"

                Dim s2 As Stream = New FileStream(path_input + nomefile, FileMode.OpenOrCreate, FileAccess.Write)
                Dim bout As BinaryWriter = New BinaryWriter(s2)
                bout.BaseStream.Seek(0, SeekOrigin.Begin)
                Dim rec As New Set_color_ws2019t4
                rec.Back_Color = GroupBox1.BackColor.ToArgb
                rec.Grid_Color = Penna10.Color.ToArgb
                rec.Trace_Color = Color.Silver.ToArgb
                rec.Grid_Enable = Grid_enable
                SaveRecord(bout, rec)
                bout.Close()
                s2.Close()
                Penna20 = New Pen(System.Drawing.Color.FromArgb(rec.Trace_Color))
                Dim g As Graphics
                ' Drawing through CreateGraphics is not kept by the control; the next repaint of
                ' PictureBox1 erases it.
                g = PictureBox1.CreateGraphics()
                g.Clear(Color.Black)
                Dim penna2 As New System.Drawing.Pen(Color.Red, 1)
                ' mi_sec is the number of samples plotted: with velocità_oscilloscopio at 2 it is
                ' 2000.
                Dim mi_sec As UShort = velocità_oscilloscopio * 1000
                Dim y As Short
                Dim indice As Int64
                Dim x As Int64
                Dim old_x As Short
                Dim old_data_rx_value As Short
                Dim valore_y As Integer
                If Grid_enable = 1 Then
                    ' The twelve horizontal grid lines sit at one tenth of each sensitivity entry,
                    ' and the Double-to-Short conversion rounds, so an entry of 1234 gives y =
                    ' 123. Vertical lines are 40 pixels apart, from x = 0 to 1000.
                    For valore_y = 1 To 12 Step 1
                        y = (matrice_valore_sensibilità(valore_y) / 10)
                        g.DrawLine(Penna10, 0, y, 1000, y)
                    Next
                    For valore_x As Integer = 0 To 1000 Step 40
                        g.DrawLine(Penna10, valore_x, 0, valore_x, 250)
                    Next
                End If
                ' The red threshold line follows the sensitivity chosen on the selected channel's
                ' spinner. If ingresso_scelto is not 1 to 4, y keeps its last value: the twelfth
                ' grid line when the grid is on, or 0 when it is off.
                Select Case ingresso_scelto
                    Case 1
                        y = (matrice_valore_sensibilità(NumericUpDown2.Value) / 10)
                    Case 2
                        y = (matrice_valore_sensibilità(NumericUpDown11.Value) / 10)
                    Case 3
                        y = (matrice_valore_sensibilità(NumericUpDown17.Value) / 10)
                    Case 4
                        y = (matrice_valore_sensibilità(NumericUpDown23.Value) / 10)
                End Select
                g.DrawLine(penna2, 0, y, 1000, y)
                ' Dividing each sample index by velocità_oscilloscopio gives its pixel column; for
                ' example, with 2, sample 100 lands at x = 50. The first segment starts at 0,0
                ' because old_x and old_data_rx_value start at zero.
                For indice = 2 To mi_sec Step 1
                    x = Int(indice / velocità_oscilloscopio)
                    ' Screen y grows downward, so a sample drawn on or above the threshold line
                    ' has a value of at most y. In MODO_LAVORO 1 those segments are red, and every
                    ' other segment uses the trace pen.
                    If data_rx_value(indice) <= y Then
                        If MODO_LAVORO = 1 Then
                            g.DrawLine(penna2, old_x, old_data_rx_value, x, data_rx_value(indice))
                        Else
                            g.DrawLine(Penna20, old_x, old_data_rx_value, x, data_rx_value(indice))
                        End If
                    Else
                        g.DrawLine(Penna20, old_x, old_data_rx_value, x, data_rx_value(indice))
                    End If
                    ' old_x repeats the same division so that the next segment starts where this
                    ' one ended.
                    old_x = Int(indice / velocità_oscilloscopio)
                    old_data_rx_value = data_rx_value(indice)
                Next
                g.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right-click resets only the grid colour, to DimGray, and only while the grid is on; with the
    ''' grid off the press does nothing. The back colour comes from GroupBox1 and the trace colour
    ''' from Penna20. After saving, Penna10 is rebuilt, and the grid and threshold lines are drawn
    ''' over the current picture without clearing it, so the plotted trace stays.
    ''' </summary>
    Private Sub Button76_MouseDown(sender As Object, e As MouseEventArgs) Handles Button76.MouseDown
        If Grid_enable = 1 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim message As String = "Change to default color. Do you want to continue?"
                Dim title As String = "WS2019 T4"
                Dim style As MsgBoxStyle = MsgBoxStyle.YesNo
                Dim response As MsgBoxResult = MsgBox(message, style, title)
                If response = MsgBoxResult.Yes Then
                    Dim path_input = ""
                    Dim nomefile = "WS2019T4_Data.bin"

                    Dim s2 As Stream = New FileStream(path_input + nomefile, FileMode.OpenOrCreate, FileAccess.Write)
                    Dim bout As BinaryWriter = New BinaryWriter(s2)
                    bout.BaseStream.Seek(0, SeekOrigin.Begin)
                    Dim rec As New Set_color_ws2019t4
                    rec.Back_Color = GroupBox1.BackColor.ToArgb
                    rec.Grid_Color = Color.DimGray.ToArgb
                    rec.Trace_Color = Penna20.Color.ToArgb
                    rec.Grid_Enable = Grid_enable
                    SaveRecord(bout, rec)
                    bout.Close()
                    s2.Close()
                    Penna10 = New Pen(System.Drawing.Color.FromArgb(rec.Grid_Color))
                    Dim g As Graphics
                    g = PictureBox1.CreateGraphics()
                    Dim y As Short
                    Dim penna2 As New System.Drawing.Pen(Color.Red, 1)
                    For valore_y As Integer = 1 To 12 Step 1
                        y = (matrice_valore_sensibilità(valore_y) / 10)
                        g.DrawLine(Penna10, 0, y, 1000, y)
                    Next
                    ' Because the grid lines were just drawn, an ingresso_scelto outside 1 to 4
                    ' leaves y at the twelfth grid line.
                    Select Case ingresso_scelto
                        Case 1
                            y = (matrice_valore_sensibilità(NumericUpDown2.Value) / 10)
                        Case 2
                            y = (matrice_valore_sensibilità(NumericUpDown11.Value) / 10)
                        Case 3
                            y = (matrice_valore_sensibilità(NumericUpDown17.Value) / 10)
                        Case 4
                            y = (matrice_valore_sensibilità(NumericUpDown23.Value) / 10)
                    End Select
                    For valore_x As Integer = 0 To 1000 Step 40
                        g.DrawLine(Penna10, valore_x, 0, valore_x, 250)
                    Next
                    g.DrawLine(penna2, 0, y, 1000, y)
                    g.Dispose()
                    penna2.Dispose()
                End If
            End If
        End If
    End Sub
End Class
