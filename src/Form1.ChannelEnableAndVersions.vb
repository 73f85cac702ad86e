' Reads and writes per-channel settings and the hardware and firmware versions of a device reached
' over a serial port, and shows the results on the form. Every method builds one fixed-layout text
' request from MAC, a four-digit serial, the filler "XXXX", a four-digit channel, an address
' field, a four-digit value and the code cod, then sends it. A reply is accepted only when it is
' 43 characters long, its four characters at position 29 match the request's and its four at
' position 37 equal an OK code. The value is then taken from positions 33 to 36. The read methods
' call RX_DATI and then inspect the shared fields returnStr and lenghStr, which the write method
' fills from its own port read. Channel numbers 1 to 4 select which button and NumericUpDown are
' updated.
Imports System.IO.Ports
Imports System
Imports Microsoft.VisualBasic


Partial Public Class Form1
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Requests the minimum pulse time of one channel. On a valid reply it shows the value on that
    ''' channel's button, loads it into the matching NumericUpDown (3, 10, 16 or 22 for channels 1
    ''' to 4) and keeps a copy in val_min_time_impulse.
    ''' </summary>
    Public Function Leggi_t_minimo_allarme(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)
        Dim MSG As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""


        ' Str$ puts a leading space before a non-negative number, so Mid$ from position 2 drops it
        ' and zeros pad the result to four characters. For example, 7 becomes " 7", then "7", then
        ' "0007", and 42 becomes "0042".
        If serial_number < 10 Then serial_str = "000" & Mid$(Str$(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid$(Str$(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid$(Str$(serial_number), 2, 3)
        ' Values above 9999 are cut to their first four digits. For example, 12345 becomes "
        ' 12345" and then "1234", so the request keeps its fixed width but carries a different
        ' number.
        If serial_number > 999 Then serial_str = Mid$(Str$(serial_number), 2, 4)

        ' A fixed four-character filler that keeps later fields at constant offsets in the
        ' request.
        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_str = "000" & Mid$(Str$(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid$(Str$(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid$(Str$(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid$(Str$(ingresso), 2, 4)


        If valore < 10 Then valore_str = "000" & Mid$(Str$(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid$(Str$(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid$(Str$(valore), 2, 3)
        If valore > 999 Then valore_str = Mid$(Str$(valore), 2, 4)

        ' Field order sets the character positions that the reply check relies on. Those positions
        ' also depend on the lengths of MAC and of the address field.
        MSG = MAC & serial_str & riempitivo & ingresso_str & indirizzo_tempo_minimo_impulso & valore_str & cod

        ' The reply is examined through the shared fields lenghStr and returnStr after this call,
        ' not through a return value.
        RX_DATI(MSG)
        ' A reply of any length other than 43 skips both branches, so the controls keep their
        ' previous text and colour and no red mark is shown.
        If lenghStr = 43 Then

            ' MSG is reused to hold only the four request characters at position 29, which must be
            ' echoed at the same place in the reply.
            MSG = Mid(MSG, 29, 4)

            ' Both the echoed field and the status field at position 37 must match. VB's And
            ' evaluates both comparisons before the test.
            If MSG = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                Select Case ingresso
                    Case 1
                        ' Val parses the four-digit field, so "0150" gives 150. Str adds a leading
                        ' space, giving "min. pulse time  150" with two spaces.
                        Button42.Text = "min. pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button42.BackColor = Color.Silver
                        ' A number outside the control's Minimum to Maximum range makes this
                        ' assignment throw instead of updating the control.
                        NumericUpDown3.Value = Val(Mid(returnStr, 33, 4))
                        ' The array stores the control's value after assignment, so it holds
                        ' exactly what the control accepted. Index 1 to 4 follows the channel
                        ' number.
                        val_min_time_impulse(1) = NumericUpDown3.Value
                    Case 2
                        Button50.Text = "min. pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button50.BackColor = Color.Silver
                        NumericUpDown10.Value = Val(Mid(returnStr, 33, 4))
                        val_min_time_impulse(2) = NumericUpDown10.Value
                    Case 3
                        Button56.Text = "min. pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button56.BackColor = Color.Silver
                        NumericUpDown16.Value = Val(Mid(returnStr, 33, 4))
                        val_min_time_impulse(3) = NumericUpDown16.Value
                    Case 4
                        Button62.Text = "min. pulse time " & Str(Val(Mid(returnStr, 33, 4)))
                        Button62.BackColor = Color.Silver
                        NumericUpDown22.Value = Val(Mid(returnStr, 33, 4))
                        val_min_time_impulse(4) = NumericUpDown22.Value
                End Select

            Else

                ' On a mismatch only the button turns red. A channel number outside 1 to 4 matches
                ' no Case, so nothing on the form changes.
                Select Case ingresso
                    Case 1
                        Button42.BackColor = Color.Red

                    Case 2
                        Button50.BackColor = Color.Red

                    Case 3
                        Button56.BackColor = Color.Red

                    Case 4
                        Button62.BackColor = Color.Red

                End Select


            End If
        End If

    End Function


    ''' <summary>
    ''' Works like the minimum pulse time read but uses the pulse-count time address field. It fills
    ''' buttons 44, 48, 54 and 60 and NumericUpDowns 5, 8, 14 and 20, and keeps no array copy.
    ''' </summary>
    Public Function Leggi_t_conteggio_impulsi_allarme(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)
        Dim MSG As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""


        If serial_number < 10 Then serial_str = "000" & Mid$(Str$(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid$(Str$(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid$(Str$(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid$(Str$(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_str = "000" & Mid$(Str$(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid$(Str$(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid$(Str$(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid$(Str$(ingresso), 2, 4)


        If valore < 10 Then valore_str = "000" & Mid$(Str$(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid$(Str$(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid$(Str$(valore), 2, 3)
        If valore > 999 Then valore_str = Mid$(Str$(valore), 2, 4)

        MSG = MAC & serial_str & riempitivo & ingresso_str & indirizzo_tempo_conteggio_impulsi & valore_str & cod

        RX_DATI(MSG)
        If lenghStr = 43 Then

            MSG = Mid(MSG, 29, 4)


            If MSG = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                Select Case ingresso
                    Case 1
                        Button44.Text = "time count " & Str(Val(Mid(returnStr, 33, 4)))
                        Button44.BackColor = Color.Silver
                        ' The same range limit of the NumericUpDown applies here as for the
                        ' minimum pulse time.
                        NumericUpDown5.Value = Val(Mid(returnStr, 33, 4))
                    Case 2
                        Button48.Text = "time count " & Str(Val(Mid(returnStr, 33, 4)))
                        Button48.BackColor = Color.Silver
                        NumericUpDown8.Value = Val(Mid(returnStr, 33, 4))
                    Case 3
                        Button54.Text = "time count " & Str(Val(Mid(returnStr, 33, 4)))
                        Button54.BackColor = Color.Silver
                        NumericUpDown14.Value = Val(Mid(returnStr, 33, 4))
                    Case 4
                        Button60.Text = "time count " & Str(Val(Mid(returnStr, 33, 4)))
                        Button60.BackColor = Color.Silver
                        NumericUpDown20.Value = Val(Mid(returnStr, 33, 4))
                End Select

            Else
                ' A red button marks a reply that had the right length but the wrong echo or
                ' status.
                Select Case ingresso
                    Case 1
                        Button44.BackColor = Color.Red

                    Case 2
                        Button48.BackColor = Color.Red

                    Case 3
                        Button54.BackColor = Color.Red

                    Case 4
                        Button60.BackColor = Color.Red

                End Select


            End If
        End If

    End Function

    ''' <summary>
    ''' Writes the enable state of one channel. Unlike the read methods, it opens the serial port
    ''' itself, sends, waits and reads back the reply, then checks it against the write OK code.
    ''' </summary>
    Public Function Scrivi_enable_disable_ch_X(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)


        Dim MSG As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        If serial_number < 10 Then serial_str = "000" & Mid$(Str$(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid$(Str$(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid$(Str$(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid$(Str$(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_str = "000" & Mid$(Str$(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid$(Str$(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid$(Str$(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid$(Str$(ingresso), 2, 4)


        If valore < 10 Then valore_str = "000" & Mid$(Str$(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid$(Str$(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid$(Str$(valore), 2, 3)
        If valore > 999 Then valore_str = Mid$(Str$(valore), 2, 4)

        MSG = MAC & serial_str & riempitivo & ingresso_str & indirizzo_scrittura_enable_disable_ch_X & valore_str & cod

        ' The Using block closes the port when the method leaves, including when a write or read
        ' throws.
        Using spWRITE As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, System.IO.Ports.Parity.None)
            ' WriteLine appends the port's NewLine string after the request text.
            spWRITE.WriteLine(MSG)
            ' The delay gives the device time to answer. ReadExisting then returns only what has
            ' arrived, so a slower or partial reply fails the 43-character check.
            My_delay(40)
            returnStr = spWRITE.ReadExisting
            ' Stores the reply in the shared fields, so code reading returnStr or lenghStr
            ' afterwards sees this write's reply.
            lenghStr = Len(returnStr)

            If lenghStr = 43 Then

                'si deve confrontare macx e indirizzo uguali di dato tx su macX e indirizzo RX
                MSG = Mid(MSG, 29, 4)
                ' A write is confirmed with Ok_write_data, while the read methods compare the same
                ' position with Ok_read_data.
                If MSG = Mid(returnStr, 29, 4) And Ok_write_data = Mid(returnStr, 37, 4) Then


                    Select Case ingresso
                        Case 1
                            Button43.BackColor = Color.Silver
                            ' The label shows the value that was sent, not one parsed from the
                            ' reply. Any valore other than 1 is shown as Inactive.
                            If valore = 1 Then
                                Button43.Text = "Ch1 " & " Active"
                            Else
                                Button43.Text = "Ch1 " & " Inactive"
                            End If
                            ' Only the NumericUpDown's background is reset here; its value is left
                            ' as it was.
                            NumericUpDown4.BackColor = Color.Silver

                        Case 2
                            Button49.BackColor = Color.Silver
                            If valore = 1 Then
                                Button49.Text = "Ch2 " & " Active"
                            Else
                                Button49.Text = "Ch2 " & " Inactive"
                            End If
                            NumericUpDown9.BackColor = Color.Silver


                        Case 3
                            Button55.BackColor = Color.Silver
                            If valore = 1 Then
                                Button55.Text = "Ch3 " & " Active"
                            Else
                                Button55.Text = "Ch3 " & " Inactive"
                            End If
                            NumericUpDown15.BackColor = Color.Silver

                        Case 4
                            Button61.BackColor = Color.Silver

                            If valore = 1 Then
                                Button61.Text = "Ch4 " & " Active"
                            Else
                                Button61.Text = "Ch4 " & " Inactive"
                            End If
                            NumericUpDown21.BackColor = Color.Silver


                    End Select

                Else

                    Select Case ingresso
                        Case 1
                            Button43.BackColor = Color.Red

                        Case 2
                            Button49.BackColor = Color.Red

                        Case 3
                            Button55.BackColor = Color.Red

                        Case 4
                            Button61.BackColor = Color.Red

                    End Select

                End If
            End If
        End Using
    End Function



    ''' <summary>
    ''' Reads the enable state of one channel with the same address field the write uses, and sets
    ''' the button text and the NumericUpDown to 1 or 0 from the device's reply.
    ''' </summary>
    Public Function Leggi_enable_disable_ch_X(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)



        Dim MSG As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        If serial_number < 10 Then serial_str = "000" & Mid$(Str$(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid$(Str$(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid$(Str$(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid$(Str$(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_str = "000" & Mid$(Str$(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid$(Str$(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid$(Str$(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid$(Str$(ingresso), 2, 4)


        If valore < 10 Then valore_str = "000" & Mid$(Str$(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid$(Str$(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid$(Str$(valore), 2, 3)
        If valore > 999 Then valore_str = Mid$(Str$(valore), 2, 4)

        ' The address field is the write one. Whether the device treats this as a read or a write
        ' is left to cod.
        MSG = MAC & serial_str & riempitivo & ingresso_str & indirizzo_scrittura_enable_disable_ch_X & valore_str & cod

        RX_DATI(MSG)
        If lenghStr = 43 Then

            'si deve confrontare macx e indirizzo uguali di dato tx su macX e indirizzo RX
            MSG = Mid(MSG, 29, 4)
            If MSG = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                ' The valore parameter is overwritten with the reply's value. The Double from Val
                ' is converted to UInt16 on assignment.
                valore = Val(Mid(returnStr, 33, 4))


                Select Case ingresso
                    Case 1

                        ' Only a reply value of exactly 1 counts as active. For example, "0001"
                        ' gives Active and 1, while "0000" or "0002" gives Inactive and 0.
                        If valore = 1 Then
                            Button43.Text = "Ch1 " & " Active"
                            NumericUpDown4.Value = 1
                        Else
                            Button43.Text = "Ch1 " & " Inactive"
                            NumericUpDown4.Value = 0
                        End If

                        Button43.BackColor = Color.Silver
                    Case 2

                        If valore = 1 Then
                            Button49.Text = "Ch2 " & " Active"
                            NumericUpDown9.Value = 1
                        Else
                            Button49.Text = "Ch2 " & " Inactive"
                            NumericUpDown9.Value = 0
                        End If

                        Button49.BackColor = Color.Silver
                    Case 3

                        If valore = 1 Then
                            Button55.Text = "Ch3 " & " Active"
                            NumericUpDown15.Value = 1
                        Else
                            Button55.Text = "Ch3 " & " Inactive"
                            NumericUpDown15.Value = 0
                        End If

                        Button55.BackColor = Color.Silver
                    Case 4

                        If valore = 1 Then

                            Button61.Text = "Ch4 " & " Active"
                            NumericUpDown21.Value = 1
                        Else
                            Button61.Text = "Ch4 " & " Inactive"
                            NumericUpDown21.Value = 0
                        End If

                        Button61.BackColor = Color.Silver

                End Select

            Else

                Select Case ingresso
                    Case 1
                        Button43.BackColor = Color.Red

                    Case 2
                        Button49.BackColor = Color.Red

                    Case 3
                        Button55.BackColor = Color.Red

                    Case 4
                        Button61.BackColor = Color.Red

                End Select


            End If
        End If


    End Function
    ''' <summary>
    ''' Reads the hardware version into the shared field versione_hw and shows it on Label12. The
    ''' request still carries the channel and value fields, even though no per-channel control is
    ''' updated.
    ''' </summary>
    Public Function Leggi_versione_hw(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)

        Dim MSG As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        If serial_number < 10 Then serial_str = "000" & Mid$(Str$(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid$(Str$(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid$(Str$(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid$(Str$(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_str = "000" & Mid$(Str$(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid$(Str$(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid$(Str$(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid$(Str$(ingresso), 2, 4)


        If valore < 10 Then valore_str = "000" & Mid$(Str$(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid$(Str$(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid$(Str$(valore), 2, 3)
        If valore > 999 Then valore_str = Mid$(Str$(valore), 2, 4)

        MSG = MAC & serial_str & riempitivo & ingresso_str & indirizzo_versione_hw & valore_str & cod

        RX_DATI(MSG)
        If lenghStr = 43 Then

            'si deve confrontare macx e indirizzo uguali di dato tx su macX e indirizzo RX
            MSG = Mid(MSG, 29, 4)
            If MSG = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                versione_hw = Val(Mid(returnStr, 33, 4))
                ' The version is shown divided by 100. For example, a reply field "0123" gives
                ' 123, displayed as " 1.23" after the dotted text.
                Label12.Text = "Hardware version  .................................." & Str(versione_hw / 100)
                ' Resetting to the group box's colour clears any red left by an earlier failed
                ' read.
                Label12.BackColor = GroupBox1.BackColor

            Else

                Label12.BackColor = Color.Red

            End If
        End If


    End Function
    ''' <summary>
    ''' Reads the firmware version into versione_fw and shows it on Label80, using the same request
    ''' layout and reply check as the hardware read.
    ''' </summary>
    Public Function Leggi_versione_fw(serial_number As UInt16, ingresso As UInt16, valore As UInt16, cod As String)

        Dim MSG As String = ""
        Dim serial_str As String = ""
        Dim riempitivo As String = ""
        Dim ingresso_str As String = ""
        Dim valore_str As String = ""

        If serial_number < 10 Then serial_str = "000" & Mid$(Str$(serial_number), 2, 1)
        If serial_number > 9 And serial_number < 100 Then serial_str = "00" & Mid$(Str$(serial_number), 2, 2)
        If serial_number > 99 And serial_number < 1000 Then serial_str = "0" & Mid$(Str$(serial_number), 2, 3)
        If serial_number > 999 Then serial_str = Mid$(Str$(serial_number), 2, 4)

        riempitivo = "XXXX"

        If ingresso < 10 Then ingresso_str = "000" & Mid$(Str$(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then ingresso_str = "00" & Mid$(Str$(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then ingresso_str = "0" & Mid$(Str$(ingresso), 2, 3)
        If ingresso > 999 Then ingresso_str = Mid$(Str$(ingresso), 2, 4)


        If valore < 10 Then valore_str = "000" & Mid$(Str$(valore), 2, 1)
        If valore > 9 And valore < 100 Then valore_str = "00" & Mid$(Str$(valore), 2, 2)
        If valore > 99 And valore < 1000 Then valore_str = "0" & Mid$(Str$(valore), 2, 3)
        If valore > 999 Then valore_str = Mid$(Str$(valore), 2, 4)

        MSG = MAC & serial_str & riempitivo & ingresso_str & indirizzo_versione_fw & valore_str & cod

        RX_DATI(MSG)
        If lenghStr = 43 Then

            'si deve confrontare macx e indirizzo uguali di dato tx su macX e indirizzo RX
            MSG = Mid(MSG, 29, 4)
            If MSG = Mid(returnStr, 29, 4) And Ok_read_data = Mid(returnStr, 37, 4) Then
                ' The raw four-digit value is kept in versione_fw. The label shows it divided by
                ' 100, so 205 appears as " 2.05".
                versione_fw = Val(Mid(returnStr, 33, 4))
                ' A rejected reply leaves Label80 with its previous text and colour, since nothing
                ' in this method marks it red.
                Label80.Text = "Firmware version   .................................." & Str(versione_fw / 100)

            Else

            End If
        End If


    End Function
End Class
