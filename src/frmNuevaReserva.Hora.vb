Imports System.Data.SqlClient
Imports Utilidades
Imports UtilidadesNet.Extensiones.FormsExtensions
Imports EnvioMensajes
Partial Public Class frmNuevaReserva
    Inherits System.Windows.Forms.Form

    Private Sub Button79_Click(sender As Object, e As EventArgs) Handles Button79.Click
        Dim horaCompleta As String = lblFecha.Text & " " & txtHoraReserva.Text
        ' Parsing follows the current culture; when the date label and time text do not form a
        ' valid date, the hour is left as it is.
        Dim horaFinal As DateTime
        If Not DateTime.TryParse(horaCompleta, horaFinal) Then Exit Sub
        horaFinal = horaFinal.AddMinutes(15)
        ' hora keeps the full date, so 23:50 plus 15 becomes 00:05 of the next day while lblFecha
        ' is left unchanged.
        hora = horaFinal
        txtHoraReserva.Text = hora.ToString("HH:mm")
    End Sub

    Private Sub Button78_Click(sender As Object, e As EventArgs) Handles Button78.Click
        Dim horaCompleta As String = lblFecha.Text & " " & txtHoraReserva.Text
        Dim horaFinal As DateTime
        If Not DateTime.TryParse(horaCompleta, horaFinal) Then Exit Sub
        horaFinal = horaFinal.AddMinutes(-15)
        hora = horaFinal
        txtHoraReserva.Text = hora.ToString("HH:mm")
    End Sub

    Private Sub lblFecha_Click(sender As Object, e As EventArgs) Handles lblFecha.Click

    End Sub

End Class
