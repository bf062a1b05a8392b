' Stand-in for the SendGrid mail service behind the maker's ServicioCorreos.EnviarCorreo (called
' members only). It hands the message to System.Net.Mail.SmtpClient with a pickup directory, the
' folder Correos beside the program, so each mail sent is a readable .eml file there.
Imports System.IO
Imports System.Net.Mail
Imports UtilidadesNet

Namespace Global.ServicioCorreos
    Public Class EnviarCorreo
        Private ReadOnly mensaje As MailMessage

        Public Sub New(conexion As ConexionNet, nombreRemitente As String, asunto As String, cuerpo As String, destinatario As String, adjuntos As Object, categoria As String, cuenta As String)
            Dim remitente As String = If(cuenta.Contains("@"), cuenta, cuenta & "@localhost")
            mensaje = New MailMessage(New MailAddress(remitente, nombreRemitente), New MailAddress(destinatario)) With {
                .Subject = asunto, .Body = cuerpo, .IsBodyHtml = True}
        End Sub

        ''' <summary>Sends the mail: 1 when it was handed on, 0 when it could not be.</summary>
        Public Function EnviarSendGrid() As Integer
            Try
                Dim carpeta As String = Path.Combine(Path.GetDirectoryName(GetType(EnviarCorreo).Assembly.Location), "Correos")
                Directory.CreateDirectory(carpeta)
                Using smtp As New SmtpClient With {.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, .PickupDirectoryLocation = carpeta}
                    smtp.Send(mensaje)
                End Using
                Return 1
            Catch ex As Exception
                Console.Error.WriteLine("EnviarCorreo: " & ex.Message)
                Return 0
            End Try
        End Function
    End Class
End Namespace
