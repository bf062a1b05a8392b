' Stand-ins for the maker's dialog libraries (called members only): instant messaging
' (EnvioMensajes), mail account set-up and templates (ServicioCorreos), the client editor (Clientes)
' and the external reservations report (Listados_Principal). None of those services is here: each
' is a plain dialog that shows what it was given and closes with OK or Cancel.
Imports System.Data.OleDb
Imports UtilidadesNet

Namespace Global.Suplentes
    Public Class DialogoSuplente
        Inherits Form

        Public Sub New(titulo As String, ParamArray datos() As Object)
            Text = titulo
            Size = New Size(520, 360)
            StartPosition = FormStartPosition.CenterScreen
            Dim txtDatos As New TextBox With {.Name = "txtDatos", .Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill,
                .Text = String.Join(vbCrLf, datos.Select(Function(d) If(d Is Nothing, "", d.ToString())))}
            Dim botones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 44, .FlowDirection = FlowDirection.RightToLeft}
            Dim btnCancelar As New Button With {.Name = "btnCancelar", .Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Size = New Size(100, 36)}
            Dim btnAceptar As New Button With {.Name = "btnAceptar", .Text = "Aceptar", .DialogResult = DialogResult.OK, .Size = New Size(100, 36)}
            botones.Controls.AddRange({btnCancelar, btnAceptar})
            ' Shown modeless, a DialogResult does not close the window: either button closes it then.
            AddHandler btnAceptar.Click, Sub() If Not Modal Then Close()
            AddHandler btnCancelar.Click, Sub() If Not Modal Then Close()
            Controls.Add(txtDatos)
            Controls.Add(botones)
            AcceptButton = btnAceptar
            CancelButton = btnCancelar
        End Sub
    End Class
End Namespace

Namespace Global.EnvioMensajes
    ''' <summary>Sends an instant message: shows the text and the phone it would go to.</summary>
    Public Class frmMensaje
        Inherits Suplentes.DialogoSuplente
        Public Sub New(conexion As OleDbConnection, disco As String, proc As String, redimensionar As RedimensionarNet, idioma As String, idCliente As Integer, mensaje As String, telefono As String)
            MyBase.New("Mensaje", telefono, mensaje)
        End Sub
    End Class

    ''' <summary>Sets up the instant-messaging account.</summary>
    Public Class frmAltaServicio
        Inherits Suplentes.DialogoSuplente
        Public Sub New(conexion As OleDbConnection, disco As String, proc As String, redimensionar As RedimensionarNet, idioma As String)
            MyBase.New("Alta de servicio de mensajes", conexion.DataSource)
        End Sub
    End Class
End Namespace

Namespace Global.ServicioCorreos
    ''' <summary>Sets up the mail account.</summary>
    Public Class FrmAltaServicio
        Inherits Suplentes.DialogoSuplente
        Public Sub New(conexion As OleDbConnection, posicionX As Double, posicionY As Double, disco As String, proc As String)
            MyBase.New("Alta de servicio de correo", conexion.DataSource)
        End Sub
    End Class

    ''' <summary>Edits the booking confirmation template.</summary>
    Public Class frmPlantillaReserva
        Inherits Suplentes.DialogoSuplente
        Public Sub New(conexion As OleDbConnection, ancho As Double, alto As Double, disco As String, proc As String)
            MyBase.New("Plantilla de reserva", conexion.DataSource)
        End Sub
    End Class

    ''' <summary>The mail templates window, one per process.</summary>
    Public Class frmPrincipal
        Inherits Suplentes.DialogoSuplente
        Private Shared instancia As frmPrincipal

        Private Sub New(conexion As OleDbConnection)
            MyBase.New("Plantillas de correo", If(conexion Is Nothing, "", conexion.DataSource))
            AddHandler FormClosed, Sub() instancia = Nothing
        End Sub

        Public Shared ReadOnly Property Instance(conexion As OleDbConnection, servidor As String, baseDatos As String, usuario As String) As frmPrincipal
            Get
                If instancia Is Nothing Then instancia = New frmPrincipal(conexion)
                Return instancia
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Clientes
    ''' <summary>The client editor.</summary>
    Public Class frmPrincipal
        Inherits Suplentes.DialogoSuplente
        Public Sub New(conexion As OleDbConnection, ruta As String, tipoBaseDatos As String, tipoConexion As String)
            MyBase.New("Clientes", If(conexion Is Nothing, "", conexion.DataSource))
        End Sub
    End Class
End Namespace

Namespace Global.Listados_Principal
    Public Class Principal
        ''' <summary>The external reservations report: shows the list it was asked for.</summary>
        Public Shared Sub CrearListadoReservasExterno(conexion As ConexionNet, conexionExterna As ConexionNet, redimensionar As RedimensionarNet, colorear As ColorearNet, nombreLista As String, archivo As String, restaurante As String, tipoLista As String)
            Using listado As New Suplentes.DialogoSuplente("Listado de reservas", conexionExterna._conexion.DataSource, nombreLista, archivo, restaurante, tipoLista)
                listado.ShowDialog()
            End Using
        End Sub
    End Class
End Namespace
