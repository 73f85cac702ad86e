' Drives a board's signal channels from two buttons, each turning red while it works and orange
' when finished: one runs four other buttons' click handlers in sequence, the other writes gain 99
' to channels 1 to 4 of the board identified by numero_di_serie_scheda.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Private Sub Button89_Click(sender As Object, e As EventArgs) Handles Button89.Click
        Button89.BackColor = Color.Red

        ' PerformClick runs each handler synchronously, so orange returns only after all four
        ' finish.
        Button18.PerformClick()
        Button19.PerformClick()
        Button20.PerformClick()
        Button21.PerformClick()

        Button89.BackColor = Color.Orange
    End Sub

    Private Sub Button90_Click(sender As Object, e As EventArgs) Handles Button90.Click
        Button90.BackColor = Color.Red

        ' CUShort throws if the serial number falls outside 0 to 65535, leaving the button red.
        Scrivi_guadagno_segnale(CUShort(numero_di_serie_scheda), 1, 99, codice_scrittura_dati)
        Scrivi_guadagno_segnale(CUShort(numero_di_serie_scheda), 2, 99, codice_scrittura_dati)
        Scrivi_guadagno_segnale(CUShort(numero_di_serie_scheda), 3, 99, codice_scrittura_dati)
        Scrivi_guadagno_segnale(CUShort(numero_di_serie_scheda), 4, 99, codice_scrittura_dati)

        Button90.BackColor = Color.Orange
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, base disposal runs even if disposing a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
