' Reads and writes four channels' alarm pulse timing and alarm output contact mode on a board,
' through form controls. The read functions build a fixed-width text command and send it with
' RX_DATI. On a matching 43-character reply they copy the returned value into the channel's button
' caption, NumericUpDown and cached array. The write handlers pass a NumericUpDown value and a
' channel number to a write routine. Colours carry state: red marks an edit, a pending write or a
' rejected reply, and Silver marks a confirmed one. Mouse-up handlers keep each channel's values
' in rising order, and ValueChanged handlers disable related buttons once a value changes.
Imports System.Math
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the channel 3 one-shot time from NumericUpDown29, painting the button red and showing
    ''' the wait cursor for the write plus a fixed 2000 ms My_delay. The Silver test afterwards
    ''' passes only if something run meanwhile repainted the button, as the read functions below do
    ''' on a confirmed reply. Only then is the NumericUpDown's red edit mark cleared. Assigning the
    ''' Decimal Value to a Short rounds it and throws OverflowException above 32767.
    ''' </summary>
    Private Sub Button83_Click(sender As Object, e As EventArgs) Handles Button83.Click
        Me.Cursor = Cursors.WaitCursor
        Button83.BackColor = Color.Red
        Dim val_tempo_oneshot As Short = NumericUpDown29.Value
        Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 3, val_tempo_oneshot, codice_scrittura_dati)
        My_delay(2000)
        If Button83.BackColor = Color.Silver Then
            Button83.BackColor = Color.Silver
            NumericUpDown29.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same write, delay and Silver check as Button83, for the channel 4 one-shot time in
    ''' NumericUpDown30.
    ''' </summary>
    Private Sub Button84_Click(sender As Object, e As EventArgs) Handles Button84.Click
        Me.Cursor = Cursors.WaitCursor
        Button84.BackColor = Color.Red
        Dim val_tempo_oneshot As Short = NumericUpDown30.Value
        Scrivi_tempo_one_shot_impulso_allarme(numero_di_serie_scheda, 4, val_tempo_oneshot, codice_scrittura_dati)
        My_delay(2000)
        If Button84.BackColor = Color.Silver Then
            Button84.BackColor = Color.Silver
            NumericUpDown30.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same write-then-check pattern for the channel 2 max pulse time, but the whole click is
    ''' ignored unless enable_time_max_pulse_ch2 is 1. With the flag off, no command is sent and no
    ''' colour changes.
    ''' </summary>
    Private Sub Button85_Click(sender As Object, e As EventArgs) Handles Button85.Click
        If enable_time_max_pulse_ch2 = 1 Then
            Me.Cursor = Cursors.WaitCursor
            Button85.BackColor = Color.Red
            Dim val_tempo_massimo_impulso As Short = NumericUpDown31.Value
            Scrivi_tempo_massimo_impulso_allarme(numero_di_serie_scheda, 2, val_tempo_massimo_impulso, codice_scrittura_dati)
            My_delay(2000)
            If Button85.BackColor = Color.Silver Then
                Button85.BackColor = Color.Silver
                NumericUpDown31.BackColor = Color.Silver
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Channel 3 max pulse time write, gated by enable_time_max_pulse_ch3 in the same way.
    ''' </summary>
    Private Sub Button86_Click(sender As Object, e As EventArgs) Handles Button86.Click
        If enable_time_max_pulse_ch3 = 1 Then
            Me.Cursor = Cursors.WaitCursor
            Button86.BackColor = Color.Red
            Dim val_tempo_massimo_impulso As Short = NumericUpDown32.Value
            Scrivi_tempo_massimo_impulso_allarme(numero_di_serie_scheda, 3, val_tempo_massimo_impulso, codice_scrittura_dati)
            My_delay(2000)
            If Button86.BackColor = Color.Silver Then
                Button86.BackColor = Color.Silver
                NumericUpDown32.BackColor = Color.Silver
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Channel 4 max pulse time write, gated by enable_time_max_pulse_ch4 in the same way.
    ''' </summary>
    Private Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        If enable_time_max_pulse_ch4 = 1 Then
            Me.Cursor = Cursors.WaitCursor
            Button87.BackColor = Color.Red
            Dim val_tempo_massimo_impulso As Short = NumericUpDown33.Value
            Scrivi_tempo_massimo_impulso_allarme(numero_di_serie_scheda, 4, val_tempo_massimo_impulso, codice_scrittura_dati)
            My_delay(2000)
            If Button87.BackColor = Color.Silver Then
                Button87.BackColor = Color.Silver
                NumericUpDown33.BackColor = Color.Silver
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Reads one channel's max pulse time and shows it. The command is MAC, then serial, the XXXX
    ''' filler and the channel, then indirizzo_tempo_massimo_impulso, valore and cod. There is no
    ''' Return, so callers get Nothing, and results go only to the controls and
    ''' val_max_time_impulse.
    ''' </summary>
    Function Leggi_t_massimo_impulso_allarme(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)
        Dim codice As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = "XXXX"
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        ' Str puts a leading space before a non-negative number, so Mid from position 2 drops it
        ' and the zeros pad to four digits: 57 gives " 57", then "57", then "0057". Values above
        ' 9999 keep only their first four digits, e.g. 12345 becomes "1234". The channel and value
        ' fields below are padded the same way.
        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)

        If ingresso < 10 Then ingresso_str = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)

        ' The reply check below uses fixed character positions, so changing the width of any field
        ' before them shifts what is compared.
        codice = MAC & serial_str & riempitivo & ingresso_str & indirizzo_tempo_massimo_impulso & valore_str & cod
        ' After RX_DATI returns, the code reads the shared lenghStr and returnStr, so they must
        ' hold this command's reply at that point.
        RX_DATI(codice)
        'verfico ok ricezione dati
        If lenghStr = 43 Then
            ' Replies of any other length leave every control untouched, so a button a click
            ' handler painted red stays red. Characters 29 to 32 of the sent command are kept for
            ' comparison with the same positions in the reply.
            codice = Mid(codice, 29, 4)
            ' A reply is accepted only if it echoes those four characters and carries Ok_read_data
            ' at positions 37 to 40. The value itself comes from positions 33 to 36 through Val,
            ' e.g. "0150" gives 150.
            If codice = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                ' Channel numbers outside 1 to 4 match no case and change nothing.
                Select Case ingresso
                    Case 1
                        ' Str adds its leading space, so the caption reads "max pulse time  150".
                        ' If the value differs, setting NumericUpDown26.Value fires its
                        ' ValueChanged handler, which paints the control red and disables Button42
                        ' and Button81. The Silver confirmation therefore lands on the button
                        ' only. A value outside the control's Minimum or Maximum throws
                        ' ArgumentOutOfRangeException.
                        Button80.Text = "max pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button80.BackColor = Color.Silver
                        NumericUpDown26.Value = Val(Mid(returnStr, 33, 4))
                        ' The cache is filled from the control after the assignment, so it holds
                        ' exactly the displayed value.
                        val_max_time_impulse(1) = NumericUpDown26.Value

                    Case 2
                        Button85.Text = "max pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button85.BackColor = Color.Silver
                        NumericUpDown31.Value = Val(Mid(returnStr, 33, 4))
                        val_max_time_impulse(2) = NumericUpDown31.Value

                    Case 3
                        Button86.Text = "max pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button86.BackColor = Color.Silver
                        NumericUpDown32.Value = Val(Mid(returnStr, 33, 4))
                        val_max_time_impulse(3) = NumericUpDown32.Value

                    Case 4
                        Button87.Text = "max pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button87.BackColor = Color.Silver
                        NumericUpDown33.Value = Val(Mid(returnStr, 33, 4))
                        val_max_time_impulse(4) = NumericUpDown33.Value

                End Select
            Else
                ' An echo or status mismatch only paints the channel's button red. The caption,
                ' control value and cache keep their previous contents.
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
    End Function

    ''' <summary>
    ''' Same command layout and reply check as the max pulse read, using
    ''' indirizzo_tempo_one_shot_impulso. The result goes to Buttons 81 to 84, NumericUpDown27 to 30
    ''' and val_oneshot_time_impulse.
    ''' </summary>
    Function Leggi_t_one_shot_impulso_allarme(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)
        Dim codice As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = "XXXX"
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)

        If ingresso < 10 Then ingresso_str = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)

        codice = MAC & serial_str & riempitivo & ingresso_str & indirizzo_tempo_one_shot_impulso & valore_str & cod
        RX_DATI(codice)
        'verfico ok ricezione dati
        If lenghStr = 43 Then
            codice = Mid(codice, 29, 4)
            If codice = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                Select Case ingresso
                    Case 1
                        Button81.Text = "One Shot Time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button81.BackColor = Color.Silver
                        ' If the value changed, this assignment fires NumericUpDown27's
                        ' ValueChanged handler, which disables Button42 and the channel 1 max
                        ' pulse button Button80.
                        NumericUpDown27.Value = Val(Mid(returnStr, 33, 4))
                        val_oneshot_time_impulse(1) = NumericUpDown27.Value

                    Case 2
                        Button82.Text = "One Shot Time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button82.BackColor = Color.Silver
                        NumericUpDown28.Value = Val(Mid(returnStr, 33, 4))
                        val_oneshot_time_impulse(2) = NumericUpDown28.Value

                    Case 3
                        Button83.Text = "One Shot Time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button83.BackColor = Color.Silver
                        NumericUpDown29.Value = Val(Mid(returnStr, 33, 4))
                        val_oneshot_time_impulse(3) = NumericUpDown29.Value

                    Case 4
                        Button84.Text = "One Shot Time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button84.BackColor = Color.Silver
                        NumericUpDown30.Value = Val(Mid(returnStr, 33, 4))
                        val_oneshot_time_impulse(4) = NumericUpDown30.Value

                End Select
            Else
                ' A rejected reply marks the one-shot button red and leaves the shown value and
                ' cache as they were.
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
    End Function

    ''' <summary>
    ''' Marks an edited channel 1 max pulse time red and disables Button42 and the channel 1
    ''' one-shot button Button81. The handler runs on every Value change, including those made by
    ''' the clamping handlers and the read functions.
    ''' </summary>
    Private Sub NumericUpDown26_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown26.ValueChanged
        NumericUpDown26.BackColor = Color.Red
        If Button42.Enabled = True Then
            Button42.Enabled = False

        End If
        If Button81.Enabled = True Then
            Button81.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the handler above: an edited channel 1 one-shot time disables Button42 and the max
    ''' pulse button Button80. Editing either value of the pair therefore blocks the other's button.
    ''' </summary>
    Private Sub NumericUpDown27_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown27.ValueChanged
        NumericUpDown27.BackColor = Color.Red
        If Button42.Enabled = True Then
            Button42.Enabled = False

        End If
        If Button80.Enabled = True Then
            Button80.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the channel 1 max pulse time strictly above NumericUpDown3 and below the one-shot time
    ''' in NumericUpDown27. The upper clamp runs last and wins when the gap is too narrow. With
    ''' NumericUpDown3 at 10, NumericUpDown27 at 11 and this control at 5, it becomes 11 and then
    ''' 10. Each reassignment fires ValueChanged.
    ''' </summary>
    Private Sub NumericUpDown26_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown26.MouseUp
        If NumericUpDown26.Value <= NumericUpDown3.Value Then
            NumericUpDown26.Value = NumericUpDown3.Value + 1
        End If
        If NumericUpDown26.Value >= NumericUpDown27.Value Then
            NumericUpDown26.Value = NumericUpDown27.Value - 1
        End If
    End Sub

    ''' <summary>
    ''' Only a lower bound applies here. If NumericUpDown26 is 19 and this control is set to 15, it
    ''' becomes 20.
    ''' </summary>
    Private Sub NumericUpDown27_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown27.MouseUp
        If NumericUpDown27.Value <= NumericUpDown26.Value Then
            NumericUpDown27.Value = NumericUpDown26.Value + 1
        End If


    End Sub

    ''' <summary>
    ''' The limit from the max pulse time applies only while enable_time_max_pulse_ch1 is 1. These
    ''' orderings are enforced only on mouse release, so values changed any other way are not
    ''' reordered.
    ''' </summary>
    Private Sub NumericUpDown3_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown3.MouseUp
        If enable_time_max_pulse_ch1 = 1 Then
            If NumericUpDown3.Value >= NumericUpDown26.Value Then
                NumericUpDown3.Value = NumericUpDown26.Value - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 2 max pulse time edit: paints it red and disables Button50 and the channel 2
    ''' one-shot button Button82.
    ''' </summary>
    Private Sub NumericUpDown31_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown31.ValueChanged
        NumericUpDown31.BackColor = Color.Red
        If Button50.Enabled = True Then
            Button50.Enabled = False

        End If
        If Button82.Enabled = True Then
            Button82.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Channel 2 one-shot time edit: paints it red and disables the channel 2 max pulse button
    ''' Button85 and Button50.
    ''' </summary>
    Private Sub NumericUpDown28_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown28.ValueChanged
        NumericUpDown28.BackColor = Color.Red
        If Button85.Enabled = True Then
            Button85.Enabled = False
        End If
        If Button50.Enabled = True Then
            Button50.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps NumericUpDown10 below the channel 2 max pulse time, but only while
    ''' enable_time_max_pulse_ch2 is 1.
    ''' </summary>
    Private Sub NumericUpDown10_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown10.MouseUp
        If enable_time_max_pulse_ch2 = 1 Then
            If NumericUpDown10.Value >= NumericUpDown31.Value Then
                NumericUpDown10.Value = NumericUpDown31.Value - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Orders channel 2 as NumericUpDown10 &lt; NumericUpDown31 &lt; NumericUpDown28. As on channel
    ''' 1, the upper clamp runs last and decides when the gap is too narrow.
    ''' </summary>
    Private Sub NumericUpDown31_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown31.MouseUp
        If NumericUpDown31.Value <= NumericUpDown10.Value Then
            NumericUpDown31.Value = NumericUpDown10.Value + 1
        End If
        If NumericUpDown31.Value >= NumericUpDown28.Value Then
            NumericUpDown31.Value = NumericUpDown28.Value - 1
        End If


    End Sub

    ''' <summary>
    ''' Lower bound only: the channel 2 one-shot time is pushed to one above the max pulse time.
    ''' </summary>
    Private Sub NumericUpDown28_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown28.MouseUp
        If NumericUpDown28.Value <= NumericUpDown31.Value Then
            NumericUpDown28.Value = NumericUpDown31.Value + 1
        End If
    End Sub

    ''' <summary>
    ''' Keeps NumericUpDown16 below the channel 3 max pulse time, but only while
    ''' enable_time_max_pulse_ch3 is 1.
    ''' </summary>
    Private Sub NumericUpDown16_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown16.MouseUp
        If enable_time_max_pulse_ch3 = 1 Then
            If NumericUpDown16.Value >= NumericUpDown32.Value Then
                NumericUpDown16.Value = NumericUpDown32.Value - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 3 max pulse time edit: paints it red and disables Button56 and the channel 3
    ''' one-shot button Button83.
    ''' </summary>
    Private Sub NumericUpDown32_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown32.ValueChanged
        NumericUpDown32.BackColor = Color.Red
        If Button56.Enabled = True Then
            Button56.Enabled = False

        End If
        If Button83.Enabled = True Then
            Button83.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Channel 4 max pulse time edit: paints it red and disables Button62 and the channel 4
    ''' one-shot button Button84.
    ''' </summary>
    Private Sub NumericUpDown33_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown33.ValueChanged
        NumericUpDown33.BackColor = Color.Red
        If Button62.Enabled = True Then
            Button62.Enabled = False

        End If
        If Button84.Enabled = True Then
            Button84.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Channel 3 one-shot time edit: paints it red and disables Button56 and the channel 3 max
    ''' pulse button Button86.
    ''' </summary>
    Private Sub NumericUpDown29_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown29.ValueChanged
        NumericUpDown29.BackColor = Color.Red
        If Button56.Enabled = True Then
            Button56.Enabled = False

        End If
        If Button86.Enabled = True Then
            Button86.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Channel 4 one-shot time edit: paints it red and disables Button62 and the channel 4 max
    ''' pulse button Button87.
    ''' </summary>
    Private Sub NumericUpDown30_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown30.ValueChanged
        NumericUpDown30.BackColor = Color.Red
        If Button62.Enabled = True Then
            Button62.Enabled = False

        End If
        If Button87.Enabled = True Then
            Button87.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps NumericUpDown22 below the channel 4 max pulse time, but only while
    ''' enable_time_max_pulse_ch4 is 1.
    ''' </summary>
    Private Sub NumericUpDown22_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown22.MouseUp
        If enable_time_max_pulse_ch4 = 1 Then
            If NumericUpDown22.Value >= NumericUpDown33.Value Then
                NumericUpDown22.Value = NumericUpDown33.Value - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Orders channel 3 as NumericUpDown16 &lt; NumericUpDown32 &lt; NumericUpDown29, with the
    ''' upper clamp applied last.
    ''' </summary>
    Private Sub NumericUpDown32_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown32.MouseUp
        If NumericUpDown32.Value <= NumericUpDown16.Value Then
            NumericUpDown32.Value = NumericUpDown16.Value + 1
        End If
        If NumericUpDown32.Value >= NumericUpDown29.Value Then
            NumericUpDown32.Value = NumericUpDown29.Value - 1
        End If
    End Sub

    ''' <summary>
    ''' Orders channel 4 as NumericUpDown22 &lt; NumericUpDown33 &lt; NumericUpDown30, with the
    ''' upper clamp applied last.
    ''' </summary>
    Private Sub NumericUpDown33_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown33.MouseUp
        If NumericUpDown33.Value <= NumericUpDown22.Value Then
            NumericUpDown33.Value = NumericUpDown22.Value + 1
        End If
        If NumericUpDown33.Value >= NumericUpDown30.Value Then
            NumericUpDown33.Value = NumericUpDown30.Value - 1
        End If
    End Sub

    ''' <summary>
    ''' Lower bound only: the channel 3 one-shot time is pushed to one above NumericUpDown32.
    ''' </summary>
    Private Sub NumericUpDown29_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown29.MouseUp
        If NumericUpDown29.Value <= NumericUpDown32.Value Then
            NumericUpDown29.Value = NumericUpDown32.Value + 1
        End If


    End Sub

    ''' <summary>
    ''' Lower bound only: the channel 4 one-shot time is pushed to one above NumericUpDown33.
    ''' </summary>
    Private Sub NumericUpDown30_MouseUp(sender As Object, e As MouseEventArgs) Handles NumericUpDown30.MouseUp
        If NumericUpDown30.Value <= NumericUpDown33.Value Then
            NumericUpDown30.Value = NumericUpDown33.Value + 1
        End If


    End Sub

    ''' <summary>
    ''' Runs Leggi_v_ref_amp with codice_lettura_dati_calib under the wait cursor. The button is
    ''' painted red before the call, and unlike the write buttons no delay follows. It ends Silver
    ''' only if the call itself repaints it.
    ''' </summary>
    Private Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        Me.Cursor = Cursors.WaitCursor
        Button88.BackColor = Color.Red
        Leggi_v_ref_amp(codice_lettura_dati_calib)
        If Button88.BackColor = Color.Silver Then
            Button88.BackColor = Color.Silver
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button29_MouseUp(sender As Object, e As MouseEventArgs) Handles Button29.MouseUp
        ' Assigning the MouseButtons value to a String gives its underlying number as text. The
        ' comparison below converts that text back to a number.
        Dim legge_tasto As String = e.Button
        If legge_tasto = 2097152 Then
            Dim ua As Integer = 123
        End If
    End Sub

    ''' <summary>
    ''' The coordinates are relative to GroupBox4's client area. Every move overwrites the shared
    ''' X_picturebox1 field with X and shows both values in Label2.
    ''' </summary>
    Private Sub GroupBox4_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox4.MouseMove
        Dim x_mouse As Integer = e.X
        X_picturebox1 = x_mouse
        Dim y_mouse As Integer = e.Y
        Label2.Text = x_mouse & "  " & y_mouse
    End Sub
    ''' <summary>
    ''' Reads one channel's alarm output contact mode, using the same command layout and
    ''' 43-character reply check as the timing reads, with indirizzo_modo_lavoro_contatti_allarme.
    ''' Channels 1 to 4 map to Button100 down to Button97, in reverse order.
    ''' </summary>
    Function Leggi_modo_lavoro_contatto_uscita_allarme(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)
        Dim codice As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = "XXXX"
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""
        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)

        If ingresso < 10 Then ingresso_str = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid(Str(ingresso), 2, 4)

        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)

        codice = MAC & serial_str & riempitivo & ingresso_str & indirizzo_modo_lavoro_contatti_allarme & valore_str & cod
        RX_DATI(codice)
        'verfico ok ricezione dati
        If lenghStr = 43 Then
            codice = Mid(codice, 29, 4)
            If codice = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                Select Case ingresso
                    Case 1
                        ' A returned 0 is shown as N.C and 1 as N.O, each confirmed with Silver.
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button100.Text = " ch 1    N.C "
                            Button100.BackColor = Color.Silver
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button100.Text = " ch 1    N.O "
                            Button100.BackColor = Color.Silver
                        End If
                        ' Any other value, e.g. "0002", shows ERROR and leaves the button's colour
                        ' as it was. The second test compares the raw four-character text with 1,
                        ' which converts the text to a number.
                        If Val(Mid(returnStr, 33, 4)) < 0 Or Mid(returnStr, 33, 4) > 1 Then
                            Button100.Text = " ERROR "
                        End If

                    Case 2
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button99.Text = " ch 2    N.C "
                            Button99.BackColor = Color.Silver
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button99.Text = " ch 2    N.O "
                            Button99.BackColor = Color.Silver
                        End If
                        If Val(Mid(returnStr, 33, 4)) < 0 Or Mid(returnStr, 33, 4) > 1 Then
                            Button99.Text = " ERROR "
                        End If

                    Case 3
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button98.Text = " ch 3    N.C "
                            Button98.BackColor = Color.Silver
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button98.Text = " ch 3    N.O "
                            Button98.BackColor = Color.Silver
                        End If
                        If Val(Mid(returnStr, 33, 4)) < 0 Or Mid(returnStr, 33, 4) > 1 Then
                            Button98.Text = " ERROR "
                        End If

                    Case 4
                        If Val(Mid(returnStr, 33, 4)) = 0 Then
                            Button97.Text = " ch 4    N.C "
                            Button97.BackColor = Color.Silver
                        End If
                        If Val(Mid(returnStr, 33, 4)) = 1 Then
                            Button97.Text = " ch 4    N.O "
                            Button97.BackColor = Color.Silver
                        End If
                        If Val(Mid(returnStr, 33, 4)) < 0 Or Mid(returnStr, 33, 4) > 1 Then
                            Button97.Text = " ERROR "
                        End If
                End Select
            Else
                ' An echo or status mismatch paints the channel's contact-mode button red and
                ' keeps its caption.
                Select Case ingresso
                    Case 1
                        Button100.BackColor = Color.Red
                    Case 2
                        Button99.BackColor = Color.Red
                    Case 3
                        Button98.BackColor = Color.Red
                    Case 4
                        Button97.BackColor = Color.Red
                End Select
            End If
        End If
    End Function

End Class
