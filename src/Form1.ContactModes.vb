' Reads and sets, over a serial link, whether each of four alarm output channels and a tamper
' contact works as N.C. or N.O., and shows the result on one button per contact. Each function
' here builds a fixed-layout text frame from MAC, the board serial number, a channel number, an
' address constant, a four-digit value and a command code. It then checks a 43-character reply
' against a slice of the sent frame and an OK code. The mouse handlers paint their button red
' before calling, and in the functions shown only an accepted reply of 0 or 1 turns it silver
' again. Exchange results pass through the shared returnStr and lenghStr fields.
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the tamper contact mode and reports it only through Button92's text and colour. Its
    ''' frame is built in the same way as in the write functions, but the exchange goes through
    ''' RX_DATI instead of a port opened here.
    ''' </summary>
    Public Function Leggi_modo_lavoro_contatto_uscita_allarme_tamper(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)
        Dim serial_str, riempitivo As String
        Dim ingresso_str, valore_str, dati_da_inviare As String
        serial_str = ""
        riempitivo = ""
        ingresso_str = ""
        valore_str = ""
        ' Str puts a leading space before a non-negative number, so Mid from position 2 drops it.
        ' For example, 42 becomes " 42", then "42", then "0042" after the two-zero prefix.
        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        ' Values from 1000 to 9999 give exactly four digits. Anything above 9999 keeps only its
        ' first four digits, so 12345 is sent as "1234".
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)
        ' The four X characters fill a fixed-width slot, so every field after them keeps the same
        ' offset in the frame.
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_str = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid(Str(ingresso), 2, 4)
        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)
        ' For serial 42, channel 1 and value 0, the frame is MAC & "0042" & "XXXX" & "0001" & the
        ' tamper address & "0000" & cod. The reply checks below depend on this fixed layout.
        dati_da_inviare = MAC & serial_str & riempitivo & ingresso_str & indirizzo_modo_lavoro_contatto_allarme_tamper & valore_str & cod
        ' The checks that follow read returnStr and lenghStr straight after this call, so they see
        ' whatever those shared fields hold once it returns.
        RX_DATI(dati_da_inviare)
        ' A reply of any other length is ignored entirely, and Button92 keeps the red colour the
        ' caller gave it.
        If lenghStr = 43 Then
            ' The sent frame is reused to hold only its four characters starting at position 29,
            ' which must be echoed at the same place in the reply.
            dati_da_inviare = Mid(dati_da_inviare, 29, 4)
            ' Both conditions must hold: the echoed slice matches, and characters 37 to 40 of the
            ' reply equal the read OK code.
            If dati_da_inviare = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                ' Characters 33 to 36 carry the mode. Val turns "0000" into 0 (N.C.) and "0001"
                ' into 1 (N.O.).
                If Val(Mid(returnStr, 33, 4)) = 0 Then
                    Button92.Text = "Tamper  N.C."
                    Button92.BackColor = Color.Silver
                End If
                If Val(Mid(returnStr, 33, 4)) = 1 Then
                    Button92.Text = "Tamper  N.O."
                    Button92.BackColor = Color.Silver
                End If
                ' Any other number only changes the text to ERROR. The background is left as it
                ' was, so a caller that painted it red sees it stay red.
                If Val(Mid(returnStr, 33, 4)) < 0 Or Val(Mid(returnStr, 33, 4)) > 1 Then
                    Button92.Text = " ERROR "
                End If
            Else
                ' A reply of the right length whose echo or OK code does not match is shown as
                ' red.
                Button92.BackColor = Color.Red
            End If

        End If
    End Function

    ''' <summary>
    ''' Writes the N.C./N.O. mode of alarm output channel ingresso (1 to 4) and updates that
    ''' channel's button from the device's reply.
    ''' </summary>
    Public Function Scrivi_modo_lavoro_contatto_uscita_allarme(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)
        Dim serial_str, riempitivo As String
        Dim ingresso_str, valore_str, dati_da_inviare As String
        serial_str = ""
        riempitivo = ""
        ingresso_str = ""
        valore_str = ""
        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_str = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid(Str(ingresso), 2, 4)
        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)
        ' The frame is the same as for the tamper except for the address constant, which selects
        ' the alarm output contacts.
        dati_da_inviare = MAC & serial_str & riempitivo & ingresso_str & indirizzo_modo_lavoro_contatti_allarme & valore_str & cod

        ' The port is opened for this one exchange and closed when the Using block ends, so each
        ' call reopens it with porta_comunicazione and TX_SPEED.
        Using COM3 As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            COM3.WriteLine(dati_da_inviare)
            ' ReadExisting returns only what has already arrived, so a reply that takes longer
            ' than this delay is seen as partial or empty and fails the length check.
            My_delay(100)
            returnStr = COM3.ReadExisting()
            ' The length is stored in the shared field, so later code sees the result of this
            ' exchange.
            lenghStr = Len(returnStr)
            If lenghStr = 43 Then
                dati_da_inviare = Mid(dati_da_inviare, 29, 4)
                ' A write is accepted only with the write OK code at characters 37 to 40. The read
                ' OK code used by the read function does not pass here.
                If dati_da_inviare = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    ' Channels 1 to 4 map to Button100, Button99, Button98 and Button97. Any other
                    ' ingresso updates no button, even on a valid reply.
                    Select Case ingresso
                        Case Is = 1
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button100.Text = " ch 1    N.C "
                                Button100.BackColor = Color.Silver
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button100.Text = " ch 1    N.O "
                                Button100.BackColor = Color.Silver
                            End If
                            ' A mode value other than 0 or 1 sets ERROR but leaves the red colour
                            ' in place.
                            If Val(Mid(returnStr, 33, 4)) < 0 Or Val(Mid(returnStr, 33, 4)) > 1 Then
                                Button100.Text = " ERROR "
                            End If
                        Case Is = 2
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button99.Text = " ch 2    N.C "
                                Button99.BackColor = Color.Silver
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button99.Text = " ch 2    N.O "
                                Button99.BackColor = Color.Silver
                            End If
                            If Val(Mid(returnStr, 33, 4)) < 0 Or Val(Mid(returnStr, 33, 4)) > 1 Then
                                Button99.Text = " ERROR "
                            End If
                        Case Is = 3
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button98.Text = " ch 3    N.C "
                                Button98.BackColor = Color.Silver
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button98.Text = " ch 3    N.O "
                                Button98.BackColor = Color.Silver
                            End If
                            If Val(Mid(returnStr, 33, 4)) < 0 Or Val(Mid(returnStr, 33, 4)) > 1 Then
                                Button98.Text = " ERROR "
                            End If
                        Case Is = 4
                            If Val(Mid(returnStr, 33, 4)) = 0 Then
                                Button97.Text = " ch 4    N.C "
                                Button97.BackColor = Color.Silver
                            End If
                            If Val(Mid(returnStr, 33, 4)) = 1 Then
                                Button97.Text = " ch 4    N.O "
                                Button97.BackColor = Color.Silver
                            End If
                            If Val(Mid(returnStr, 33, 4)) < 0 Or Val(Mid(returnStr, 33, 4)) > 1 Then
                                Button97.Text = " ERROR "
                            End If
                    End Select
                Else
                    ' On a mismatched reply the channel's button is set red. A reply of the wrong
                    ' length skips this too, so the button keeps the red set by the caller.
                    Select Case ingresso
                        Case Is = 1
                            Button100.BackColor = Color.Red
                        Case Is = 2
                            Button99.BackColor = Color.Red
                        Case Is = 3
                            Button98.BackColor = Color.Red
                        Case Is = 4
                            Button97.BackColor = Color.Red
                    End Select
                End If
            End If
        End Using
    End Function

    ''' <summary>
    ''' Writes the tamper contact mode with the tamper address constant and shows the mode the
    ''' device echoes on Button92, with the same reply checks as the channel write.
    ''' </summary>
    Public Function Scrivi_modo_lavoro_contatto_uscita_allarme_tamper(ByVal serial_number As UInt16, ByVal ingresso As UInt16, ByVal valore As UInt16, ByVal cod As String)
        Dim serial_str, riempitivo As String
        Dim ingresso_str, valore_str, dati_da_inviare As String
        serial_str = ""
        riempitivo = ""
        ingresso_str = ""
        valore_str = ""
        If serial_number < 10 Then serial_str = "000" & Mid(Str(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid(Str(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid(Str(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid(Str(serial_number), 2, 4)
        riempitivo = "XXXX"
        If ingresso < 10 Then ingresso_str = "000" & Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid(Str(ingresso), 2, 4)
        If valore < 10 Then valore_str = "000" & Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid(Str(valore), 2, 3)
        If valore > 999 Then valore_str = Mid(Str(valore), 2, 4)
        dati_da_inviare = MAC & serial_str & riempitivo & ingresso_str & indirizzo_modo_lavoro_contatto_allarme_tamper & valore_str & cod
        Using COM3 As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            COM3.WriteLine(dati_da_inviare)
            My_delay(100)
            returnStr = COM3.ReadExisting()
            lenghStr = Len(returnStr)
            ' Nothing on screen changes unless exactly 43 characters came back within the delay.
            If lenghStr = 43 Then
                dati_da_inviare = Mid(dati_da_inviare, 29, 4)
                ' The mode shown comes from the reply, not from valore, so Button92 reflects what
                ' the device reports.
                If dati_da_inviare = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then
                    If Val(Mid(returnStr, 33, 4)) = 0 Then
                        Button92.Text = "Tamper  N.C."
                        Button92.BackColor = Color.Silver
                    End If
                    If Val(Mid(returnStr, 33, 4)) = 1 Then
                        Button92.Text = "Tamper  N.O."
                        Button92.BackColor = Color.Silver
                    End If
                    If Val(Mid(returnStr, 33, 4)) < 0 Or Val(Mid(returnStr, 33, 4)) > 1 Then
                        Button92.Text = " ERROR "
                    End If
                Else
                    Button92.BackColor = Color.Red
                End If
            End If
        End Using
    End Function

    ''' <summary>
    ''' Handles channel 1. A left click reads the mode; a right click asks for confirmation and then
    ''' writes the opposite mode.
    ''' </summary>
    Private Sub Button100_MouseDown(sender As Object, e As MouseEventArgs) Handles Button100.MouseDown
        Dim modo_richiesto As Int16
        modo_richiesto = 0
        If e.Button = MouseButtons.Left Then
            ' The button turns red before the exchange, so if the call leaves the colour alone,
            ' red marks a failed or rejected read.
            Cursor = Cursors.WaitCursor
            Button100.BackColor = Color.Red
            ' Passes value 0 with the read code, because a read carries no mode to set.
            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            If Button100.BackColor = Color.Silver Then Button100.BackColor = Color.Silver
            Cursor = Cursors.Default
        End If
        If e.Button = MouseButtons.Right Then
            Dim str, ttl As String
            Dim style As MsgBoxStyle
            Dim response As MsgBoxResult
            ' The prompt and the value written both depend on the button text exactly as written
            ' by the functions above. Any other text, such as ERROR or the initial label, is
            ' treated as N.O., and the request is to set N.C.
            If Button100.Text = " ch 1    N.C " Then
                str = "Change to N.O. ch1. Do you want to continue?"
            Else
                str = "Change to N.C  ch1. Do you want to continue?"
            End If
            ttl = "WS2019 T4"
            style = MsgBoxStyle.YesNo
            response = MsgBox(str, style, ttl)
            If response = MsgBoxResult.Yes Then    ' User chose Yes.
                Cursor = Cursors.WaitCursor
                Button100.BackColor = Color.Red
                ' A current text of N.C. requests 1 (N.O.); anything else requests 0 (N.C.).
                If Button100.Text = " ch 1    N.C " Then
                    modo_richiesto = 1
                Else
                    modo_richiesto = 0
                End If
                ' The write function updates the button text from the reply. A second right click
                ' therefore toggles based on what the device last confirmed.
                Scrivi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 1, modo_richiesto, codice_scrittura_dati)
                If Button100.BackColor = Color.Silver Then Button100.BackColor = Color.Silver
                Cursor = Cursors.Default
            End If

        End If
    End Sub
    ''' <summary>
    ''' Handles channel 2 in the same way as channel 1, with Button99 and ingresso 2.
    ''' </summary>
    Private Sub Button99_MouseDown(sender As Object, e As MouseEventArgs) Handles Button99.MouseDown
        Dim modo_richiesto As Int16
        modo_richiesto = 0
        If e.Button = MouseButtons.Left Then
            Cursor = Cursors.WaitCursor
            Button99.BackColor = Color.Red
            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 2, 0, codice_lettura_dati)
            If Button99.BackColor = Color.Silver Then Button99.BackColor = Color.Silver
            Cursor = Cursors.Default
        End If
        If e.Button = MouseButtons.Right Then
            Dim str, ttl As String
            Dim style As MsgBoxStyle
            Dim response As MsgBoxResult
            If Button99.Text = " ch 2    N.C " Then
                str = "Change to N.O. ch2. Do you want to continue?"
            Else
                str = "Change to N.C. ch2. Do you want to continue?"
            End If
            ttl = "WS2019 T4"
            style = MsgBoxStyle.YesNo
            response = MsgBox(str, style, ttl)
            If response = MsgBoxResult.Yes Then    ' User chose Yes.
                Cursor = Cursors.WaitCursor
                Button99.BackColor = Color.Red
                If Button99.Text = " ch 2    N.C " Then
                    modo_richiesto = 1
                Else
                    modo_richiesto = 0
                End If
                Scrivi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 2, modo_richiesto, codice_scrittura_dati)
                If Button99.BackColor = Color.Silver Then Button99.BackColor = Color.Silver
                Cursor = Cursors.Default
            End If

        End If
    End Sub
    ''' <summary>
    ''' Handles channel 3 in the same way, with Button98 and ingresso 3.
    ''' </summary>
    Private Sub Button98_MouseDown(sender As Object, e As MouseEventArgs) Handles Button98.MouseDown
        Dim modo_richiesto As Int16
        modo_richiesto = 0
        If e.Button = MouseButtons.Left Then
            Cursor = Cursors.WaitCursor
            Button98.BackColor = Color.Red
            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 3, 0, codice_lettura_dati)
            If Button98.BackColor = Color.Silver Then Button98.BackColor = Color.Silver
            Cursor = Cursors.Default
        End If
        If e.Button = MouseButtons.Right Then
            Dim str, ttl As String
            Dim style As MsgBoxStyle
            Dim response As MsgBoxResult
            If Button98.Text = " ch 3    N.C " Then
                str = "Change to N.O. ch3. Do you want to continue?"
            Else
                str = "Change to N.C. ch3. Do you want to continue?"
            End If
            ttl = "WS2019 T4"
            style = MsgBoxStyle.YesNo
            response = MsgBox(str, style, ttl)
            If response = MsgBoxResult.Yes Then    ' User chose Yes.
                Cursor = Cursors.WaitCursor
                Button98.BackColor = Color.Red
                If Button98.Text = " ch 3    N.C " Then
                    modo_richiesto = 1
                Else
                    modo_richiesto = 0
                End If
                Scrivi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 3, modo_richiesto, codice_scrittura_dati)
                If Button98.BackColor = Color.Silver Then Button98.BackColor = Color.Silver
                Cursor = Cursors.Default
            End If

        End If
    End Sub
    ''' <summary>
    ''' Handles channel 4 in the same way, with Button97 and ingresso 4.
    ''' </summary>
    Private Sub Button97_MouseDown(sender As Object, e As MouseEventArgs) Handles Button97.MouseDown
        Dim modo_richiesto As Int16
        modo_richiesto = 0
        If e.Button = MouseButtons.Left Then
            Cursor = Cursors.WaitCursor
            Button97.BackColor = Color.Red
            Leggi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 4, 0, codice_lettura_dati)
            If Button97.BackColor = Color.Silver Then Button97.BackColor = Color.Silver
            Cursor = Cursors.Default
        End If
        If e.Button = MouseButtons.Right Then
            Dim str, ttl As String
            Dim style As MsgBoxStyle
            Dim response As MsgBoxResult
            If Button97.Text = " ch 4    N.C " Then
                str = "Change to N.O. ch4. Do you want to continue?"
            Else
                str = "Change to N.C. ch4. Do you want to continue?"
            End If
            ttl = "WS2019 T4"
            style = MsgBoxStyle.YesNo
            response = MsgBox(str, style, ttl)
            If response = MsgBoxResult.Yes Then    ' User chose Yes.
                Cursor = Cursors.WaitCursor
                Button97.BackColor = Color.Red
                If Button97.Text = " ch 4    N.C " Then
                    modo_richiesto = 1
                Else
                    modo_richiesto = 0
                End If
                Scrivi_modo_lavoro_contatto_uscita_allarme(numero_di_serie_scheda, 4, modo_richiesto, codice_scrittura_dati)
                If Button97.BackColor = Color.Silver Then Button97.BackColor = Color.Silver
                Cursor = Cursors.Default
            End If

        End If
    End Sub
    ''' <summary>
    ''' Handles the tamper contact. A left click reads and a confirmed right click writes the
    ''' opposite mode, always passing ingresso 1 to the tamper functions.
    ''' </summary>
    Private Sub Button92_MouseDown(sender As Object, e As MouseEventArgs) Handles Button92.MouseDown
        Dim modo_richiesto As Int16
        modo_richiesto = 0
        If e.Button = MouseButtons.Left Then
            Cursor = Cursors.WaitCursor
            Button92.BackColor = Color.Red
            ' Unlike the channel handlers, this calls the tamper read, which exchanges data
            ' through RX_DATI rather than opening the port itself.
            Leggi_modo_lavoro_contatto_uscita_allarme_tamper(numero_di_serie_scheda, 1, 0, codice_lettura_dati)
            If Button92.BackColor = Color.Silver Then Button92.BackColor = Color.Silver
            Cursor = Cursors.Default
        End If
        If e.Button = MouseButtons.Right Then
            Dim str, ttl As String
            Dim style As MsgBoxStyle
            Dim response As MsgBoxResult
            If Button92.Text = "Tamper  N.C." Then
                str = "Change to N.O. Tamper. Do you want to continue?"
            Else
                str = "Change to N.C. Tamper. Do you want to continue?"
            End If
            ttl = "WS2019 T4"
            style = MsgBoxStyle.YesNo
            response = MsgBox(str, style, ttl)
            If response = MsgBoxResult.Yes Then    ' User chose Yes.
                Cursor = Cursors.WaitCursor
                Button92.BackColor = Color.Red
                ' Only the exact text "Tamper  N.C." requests N.O. (1); ERROR or any other text
                ' requests N.C. (0).
                If Button92.Text = "Tamper  N.C." Then
                    modo_richiesto = 1
                Else
                    modo_richiesto = 0
                End If
                Scrivi_modo_lavoro_contatto_uscita_allarme_tamper(numero_di_serie_scheda, 1, modo_richiesto, codice_scrittura_dati)
                If Button92.BackColor = Color.Silver Then Button92.BackColor = Color.Silver
                Cursor = Cursors.Default
            End If

        End If
    End Sub

End Class
