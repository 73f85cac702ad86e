' Exchanges fixed-format text frames with a device over a serial port to read and write
' per-channel signal offsets, read supply and reference voltages, and read live channel signals,
' then shows each result on the form's buttons, labels and scroll bars. Each request is MAC, the
' constant "55556666", a four-digit field, an address or command field, a four-character value and
' a trailing code. The two offset functions open the port themselves, while the other readers pass
' the frame to RX_DATI and then inspect the shared returnStr and lenghStr. A reply is accepted
' only if it is exactly 43 characters long, repeats the four request characters found at position
' 29, and holds Ok_write_data_calib at position 37; the four characters at position 33 are then
' taken as the value. Every function returns Nothing, so callers see results only through the
' form's fields and controls.
Imports System.IO.Ports
Imports System.Math
Imports System.Convert

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the port passed to OpenSerialPort in both offset functions, so it must be set before
    ''' either one runs.
    ''' </summary>
    Public porta_comunicazione As String       'porta seriale selezionata dall'operatore

    ''' <summary>
    ''' Filled by Leggi_v_cpu, which treats the four-digit reply value as thousandths, so "3300"
    ''' becomes 3.3.
    ''' </summary>
    Public V_CPU As Double                     'valore della tensione di CPU
    ''' <summary>
    ''' Filled by Leggi_v_power_input, which treats the reply value as hundredths, so "1250" becomes
    ''' 12.5.
    ''' </summary>
    Public V_POWER As Double                   'valore della tensione di alimentazione del modulo
    ''' <summary>
    ''' Filled by Leggi_v_ref_amp from the reply value with no scaling; the Double from Val is
    ''' converted to Integer on assignment.
    ''' </summary>
    Public V_REF_AMP As Integer                'valore della tensione di riferimento dell'AMP di protezione degli ingressi


    '                --------------------- SUBROUTINE LETTURA OFFSET SEGNALI FOTO ---------------------
    Function Calcola_offset_segnali(ingresso As UShort, command As String, valore As UShort, cod As String)

        ' Sends a frame carrying channel, command and value, then reads the reply and copies the
        ' returned offset into valore_offset_segnale_sensori and onto that channel's button and
        ' scroll bar; only channels 1 to 4 have controls to update.
        Dim appoggio As String = ""
        Dim appoggio1 As String = ""
        Dim appoggio2 As String = ""
        Dim appoggio3 As String = ""

        ' Each numeric field is padded to four digits: Str puts a leading space before a
        ' non-negative number, and Mid from position 2 drops it. For ingresso 7, Str gives " 7"
        ' and the field becomes "0007"; 42 becomes "0042"; above 9999 only the first four digits
        ' stay, so 12345 gives "1234".
        If ingresso < 10 Then appoggio1 = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then appoggio1 = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then appoggio1 = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then appoggio1 = Mid(Str(ingresso), 2, 4)
        If command < 10 Then appoggio2 = "000" + Mid(Str(command), 2, 1)
        If command > 9 And command < 100 Then appoggio2 = "00" + Mid(Str(command), 2, 2)
        If command > 99 And ingresso < 1000 Then appoggio2 = "0" + Mid(Str(command), 2, 3)
        If command > 999 Then appoggio2 = Mid(Str(command), 2, 4)
        If valore < 10 Then appoggio3 = "000" + Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then appoggio3 = "00" + Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then appoggio3 = "0" + Mid(Str(valore), 2, 3)
        If valore > 999 Then appoggio3 = Mid(Str(valore), 2, 4)

        ' Field order: MAC, the constant, padded channel, padded command, padded value, then the
        ' caller's cod.
        appoggio = MAC + "55556666" + appoggio1 + appoggio2 + appoggio3 + cod

        ' Create a new SerialPort object. 
        Using mySerialPort As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)

            mySerialPort.WriteLine(appoggio)
            ' ReadExisting returns only what is already buffered, so this pause decides whether
            ' the whole 43-character reply is captured; the read path waits longer here than
            ' Scrivi_offset_segnali does.
            My_delay(3500)
            returnStr = mySerialPort.ReadExisting()

            lenghStr = Len(returnStr)

            ' A reply of any other length leaves the array and every control exactly as they were,
            ' with no red marking.
            If lenghStr = 43 Then

                ' appoggio is reused to hold the four request characters starting at position 29,
                ' which the reply must repeat at the same position before its value is used.
                appoggio = Mid(appoggio, 29, 4)        ' indirizzo di lettura nel file eeprom (da relpy)
                If (appoggio = Mid(returnStr, 29, 4)) And (Ok_write_data_calib = Mid(returnStr, 37, 4)) Then
                    ' The value sits at reply positions 33 to 36; Val parses it as a number, so
                    ' "0512" becomes 512.
                    valore_offset_segnale_sensori(ingresso) = Val((Mid(returnStr, 33, 4)))

                    Select Case ingresso

                        Case 1
                            Button65.Text = "OffSet  ch1  " & valore_offset_segnale_sensori(ingresso)
                            ' Assigning a Value outside the scroll bar's Minimum to Maximum range
                            ' raises ArgumentOutOfRangeException, so the device value has to fit
                            ' the bar.
                            VScrollBar1.Value = valore_offset_segnale_sensori(ingresso)
                            Button65.BackColor = Color.Silver
                            ' After the pause the channel's second button (Button4, Button10,
                            ' Button11 or Button12) also turns silver; the write path does not
                            ' touch these buttons.
                            My_delay(1500)
                            Button4.BackColor = Color.Silver

                        Case 2
                            Button66.Text = "OffSet  ch2  " & valore_offset_segnale_sensori(ingresso)
                            VScrollBar2.Value = valore_offset_segnale_sensori(ingresso)
                            Button66.BackColor = Color.Silver
                            My_delay(1500)
                            Button10.BackColor = Color.Silver

                        Case 3
                            Button67.Text = "OffSet  ch3  " & valore_offset_segnale_sensori(ingresso)
                            VScrollBar3.Value = valore_offset_segnale_sensori(ingresso)
                            Button67.BackColor = Color.Silver
                            My_delay(1500)
                            Button11.BackColor = Color.Silver

                        Case 4
                            Button68.Text = "OffSet  ch4  " & valore_offset_segnale_sensori(ingresso)
                            VScrollBar4.Value = valore_offset_segnale_sensori(ingresso)
                            Button68.BackColor = Color.Silver
                            My_delay(1500)
                            Button12.BackColor = Color.Silver

                    End Select

                Else

                    ' On a mismatch only the channel's offset button turns red; its text and the
                    ' stored offset keep their previous values.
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
        End Using

        Return Nothing
    End Function


    '                --------------------- SUBROUTINE SCRITTURA OFFSET SEGNALI FOTO ------------------------------
    Function Scrivi_offset_segnali(ingresso As UShort, command As String, valore As UShort, cod As String)

        ' Uses the same frame and reply check as Calcola_offset_segnali, but the value read back
        ' from the reply, not valore itself, is what goes into the array, button text and scroll
        ' bar.
        Dim appoggio As String = ""
        Dim appoggio1 As String = ""
        Dim appoggio2 As String = ""
        Dim appoggio3 As String = ""

        If ingresso < 10 Then appoggio1 = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then appoggio1 = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then appoggio1 = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then appoggio1 = Mid(Str(ingresso), 2, 4)
        If command < 10 Then appoggio2 = "000" + Mid(Str(command), 2, 1)
        If command > 9 And command < 100 Then appoggio2 = "00" + Mid(Str(command), 2, 2)
        If command > 99 And ingresso < 1000 Then appoggio2 = "0" + Mid(Str(command), 2, 3)
        If command > 999 Then appoggio2 = Mid(Str(command), 2, 4)
        If valore < 10 Then appoggio3 = "000" + Mid(Str(valore), 2, 1)
        If valore > 9 And valore < 100 Then appoggio3 = "00" + Mid(Str(valore), 2, 2)
        If valore > 99 And valore < 1000 Then appoggio3 = "0" + Mid(Str(valore), 2, 3)
        If valore > 999 Then appoggio3 = Mid(Str(valore), 2, 4)

        appoggio = MAC + "55556666" + appoggio1 + appoggio2 + appoggio3 + cod

        ' Create a new SerialPort object. 
        Using mySerialPort As SerialPort = My.Computer.Ports.OpenSerialPort(porta_comunicazione, TX_SPEED, Parity.None)
            mySerialPort.WriteLine(appoggio)
            ' With this shorter pause, a reply not yet fully buffered fails the length check and
            ' nothing on the form changes.
            My_delay(400)
            returnStr = mySerialPort.ReadExisting()
            lenghStr = Len(returnStr)

            If lenghStr = 43 Then

                appoggio = Mid(appoggio, 29, 4)        ' indirizzo di lettura nel file eeprom (da relpy)
                If (appoggio = Mid(returnStr, 29, 4)) And (Ok_write_data_calib = Mid(returnStr, 37, 4)) Then
                    valore_offset_segnale_sensori(ingresso) = Val((Mid(returnStr, 33, 4)))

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
        End Using

        Return Nothing
    End Function


    '                                  ---------------------SUBROUTINE LETTURA TENSIONE IN INGRESSO
    Function Leggi_v_power_input(cod As String)

        ' Requests the module supply voltage: the channel field is the fixed "YYYY", the address
        ' comes from indirizzo_V_POWER and the value field is "0000".
        Dim appoggio As String = ""
        Dim appoggio1 As String

        appoggio1 = "YYYY"

        appoggio = MAC + "55556666" + appoggio1 + indirizzo_V_POWER + "0000" + cod
        ' The checks below read returnStr and lenghStr as they stand after this exchange.
        Call RX_DATI(appoggio)

        If lenghStr = 43 Then

            appoggio = Mid(appoggio, 29, 4)        ' indirizzo di lettura nel file eeprom (da relpy)

            If (appoggio = Mid(returnStr, 29, 4)) And (Ok_write_data_calib = Mid(returnStr, 37, 4)) Then
                ' Example: reply value "1250" gives 1250 / 100 = 12.5, shown on both Button5 and
                ' Button70.
                V_POWER = (Val(Mid(returnStr, 33, 4))) / 100
                Button5.Text = "V. Input  " & V_POWER       ' Valore della tensione di alimentazione del modulo
                Button5.BackColor = Color.Silver
                Button70.Text = "V. In  " & V_POWER       ' Valore della tensione di alimentazione del modulo
                Button70.BackColor = Color.Silver
            Else
                ' On a mismatch both buttons lose their number and turn red, whereas the offset
                ' functions keep the old text.
                Button5.Text = "V. Input  "
                Button5.BackColor = Color.Red
                Button70.Text = "V. In  "
                Button70.BackColor = Color.Red
            End If
        End If
        Return Nothing
    End Function


    '                                     ------------------------- LETTURA TENSIONE DI RIFERIMENTO AMP DI PROTEZIONE ANALOGICI         
    Function Leggi_v_ref_amp(cod As String)
        ' Reads the reference of the input protection amplifier at indirizzo_V_REF_AMP with the
        ' same "YYYY" and "0000" fields, keeping the raw reply value.
        Dim appoggio As String = ""
        Dim appoggio1 As String

        appoggio1 = "YYYY"

        appoggio = MAC + "55556666" + appoggio1 + indirizzo_V_REF_AMP + "0000" + cod
        Call RX_DATI(appoggio)

        If lenghStr = 43 Then

            appoggio = Mid(appoggio, 29, 4)        ' indirizzo di lettura nel file eeprom (da relpy)
            If (appoggio = Mid(returnStr, 29, 4)) And (Ok_write_data_calib = Mid(returnStr, 37, 4)) Then
                ' For four digit characters the Double from Val is already whole, so the Integer
                ' holds the same number, e.g. "0250" gives 250.
                V_REF_AMP = Val((Mid(returnStr, 33, 4)))
                Button88.Text = "Vref " & V_REF_AMP
                Button88.BackColor = Color.Silver
            Else
                Button88.Text = "Vref  "
                Button88.BackColor = Color.Red
            End If
        End If

        Return Nothing

    End Function

    '                                     -------------------------- LETTURA TENSIONE DI ALIMENTAZIONE CPU          
    Function Leggi_v_cpu(cod As String)

        ' Reads the CPU supply at indirizzo_V_CPU and shows it on Button6 and Button71, clearing
        ' and reddening both on a mismatch.
        Dim appoggio As String = ""
        Dim appoggio1 As String

        appoggio1 = "YYYY"

        appoggio = MAC + "55556666" + appoggio1 + indirizzo_V_CPU + "0000" + cod
        Call RX_DATI(appoggio)

        If lenghStr = 43 Then

            appoggio = Mid(appoggio, 29, 4)        ' indirizzo di lettura nel file eeprom (da relpy)
            If (appoggio = Mid(returnStr, 29, 4)) And (Ok_write_data_calib = Mid(returnStr, 37, 4)) Then
                ' Example: reply value "3300" gives 3300 / 1000 = 3.3.
                V_CPU = Val((Mid(returnStr, 33, 4))) / 1000
                Button6.Text = "V. Cpu  " & V_CPU           ' Valore della tensione di alimentazione di cpu
                Button71.Text = "V. Cpu  " & V_CPU                 ' Valore della tensione di alimentazione di cpu
                Button6.BackColor = Color.Silver
                Button71.BackColor = Color.Silver
            Else
                Button6.Text = "V. Cpu  "
                Button6.BackColor = Color.Red
                Button71.Text = "V. Cpu  "
                Button71.BackColor = Color.Red
            End If
        End If

        Return Nothing
    End Function

    '                                           ------------------------ SUBROUTINE LETTURA SEGANLI ANALOGICI CALIBRAZIONE     
    Function Leggi_segnali_ingresso(ingresso As UShort, comand As String, cod As String)

        ' Reads the live signal of one channel into segnale_sensore and shows it on that channel's
        ' label; comand goes into the frame unpadded, so its length sets which four characters end
        ' up at position 29 for the echo check.
        Dim appoggio As String = ""
        Dim appoggio1 As String

        ' appoggio1 starts unassigned, but the four range tests cover every UShort value, so one
        ' of them always sets it.
        If ingresso < 10 Then appoggio1 = "000" + Mid(Str(ingresso), 2, 1)
        If ingresso > 9 And ingresso < 100 Then appoggio1 = "00" + Mid(Str(ingresso), 2, 2)
        If ingresso > 99 And ingresso < 1000 Then appoggio1 = "0" + Mid(Str(ingresso), 2, 3)
        If ingresso > 999 Then appoggio1 = Mid(Str(ingresso), 2, 4)

        ' The frame always ends with codice_lettura_dati_calib.
        appoggio = MAC + "55556666" + appoggio1 + comand + "0000" + codice_lettura_dati_calib

        Call RX_DATI(appoggio)

        If lenghStr = 43 Then

            appoggio = Mid(appoggio, 29, 4)        ' indirizzo di lettura nel file eeprom (da relpy)
            If (appoggio = Mid(returnStr, 29, 4)) And (Ok_write_data_calib = Mid(returnStr, 37, 4)) Then
                ' Example: reply value "0876" is stored as 876 and shown as "ch1 876" for channel
                ' 1.
                segnale_sensore(ingresso) = Val((Mid(returnStr, 33, 4)))
                Select Case ingresso
                    Case 1
                        Label1.Text = "ch1 " & segnale_sensore(ingresso)
                        Label1.BackColor = Color.Silver
                    Case 2
                        Label3.Text = "ch2 " & segnale_sensore(ingresso)
                        Label3.BackColor = Color.Silver
                    Case 3
                        Label8.Text = "ch3 " & segnale_sensore(ingresso)
                        Label8.BackColor = Color.Silver
                    Case 4
                        Label9.Text = "ch4 " & segnale_sensore(ingresso)
                        Label9.BackColor = Color.Silver

                End Select

            Else
                ' On a mismatch only the label colour changes; the text and segnale_sensore keep
                ' their previous values.
                Select Case ingresso
                    Case 1
                        Label1.BackColor = Color.Red
                    Case 2
                        Label3.BackColor = Color.Red
                    Case 3
                        Label8.BackColor = Color.Red
                    Case 4
                        Label9.BackColor = Color.Red
                End Select
            End If
        End If

        Return Nothing
    End Function

End Class
