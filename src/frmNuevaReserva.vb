Imports System.Data.OleDb
Imports UtilidadesNet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNuevaReserva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so one reference serves every frmNuevaReserva in the application rather than one per
    ''' form, and it stays Nothing until something assigns it.
    ''' </summary>
    Private Shared _instance As frmNuevaReserva

    ''' <summary>
    ''' Both connection fields start as Nothing, and nothing in this part creates, opens or closes
    ''' them.
    ''' </summary>
    Private _conn As OleDbConnection
    Private miconexionGeneral As OleDbConnection

    Private miRedimensionador As RedimensionarNet
    Private Colores_Ctroles_Redimensionar As ColorearNet

    Private _codigo As String
    Private cadenaConexionGeneral As String

    ''' <summary>
    ''' Both prices start at 0 until assigned, so any total computed from them before then comes out
    ''' as 0.
    ''' </summary>
    Private precioCubiertoCena As Double
    Private precioCubiertoAlmuerzo As Double

    Private nombreSalon As String
    Private nombreZona As String
    Private idZona As String

    Private iIdiomas As IdiomasNet

    ''' <summary>
    ''' A class-level Dim is Private. Color is a structure, so both fields start as Color.Empty
    ''' rather than Nothing.
    ''' </summary>
    Dim ColorHora As Color
    Dim ColorMedia As Color

    ''' <summary>
    ''' These are plain Public fields with no property code behind them, so any caller can set them
    ''' and nothing checks the value. Both Date fields start at Date.MinValue (01/01/0001 00:00:00)
    ''' until set, and the String fields start as Nothing.
    ''' </summary>
    Public hora As Date
    Public fecha As Date
    Public mesa As String
    Public codSalon As String
    Public numMesa As String

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private _IdPersonal As Long

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls. Friend lets any
    ''' code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents Button49 As Button
    Friend WithEvents Button50 As Button
    Friend WithEvents Button51 As Button
    Friend WithEvents Button52 As Button
    Friend WithEvents Button53 As Button
    Friend WithEvents Button54 As Button
    Friend WithEvents Button55 As Button
    Friend WithEvents Button56 As Button
    Friend WithEvents Button57 As Button
    Friend WithEvents Button58 As Button
    Friend WithEvents Button59 As Button
    Friend WithEvents Button60 As Button
    Friend WithEvents Button61 As Button
    Friend WithEvents Button62 As Button
    Friend WithEvents Button63 As Button
    Friend WithEvents Button64 As Button
    Friend WithEvents Button65 As Button
    Friend WithEvents Button66 As Button
    Friend WithEvents Button67 As Button
    Friend WithEvents Button68 As Button
    Friend WithEvents Button69 As Button
    Friend WithEvents Button70 As Button
    Friend WithEvents Button71 As Button
    Friend WithEvents Button72 As Button
    Friend WithEvents Button73 As Button
    Friend WithEvents Button74 As Button
    Friend WithEvents Button75 As Button
    Friend WithEvents Button76 As Button
    Friend WithEvents Button77 As Button
    Friend WithEvents PicTel As PictureBox
    Friend WithEvents picCorreo As PictureBox
    Friend WithEvents btnBuscar As Button
    Friend WithEvents btnPLantilla As Button
    Friend WithEvents lblNoEncontrado As Label
    Friend WithEvents TmrConfirmacion As Timer
    Friend WithEvents Label7 As Label
    Friend WithEvents Button78 As Button
    Friend WithEvents Button79 As Button

    Private miConexion As ConexionNet
    Private txtActivo As TextBox
    Private misComprobaciones As ComprobacionesNet
    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Private _cargando As Boolean
    Private _clienteEncontrado As Boolean
    Private _codigoCliente As String
    Private _nombreCliente As String
    Private asuntoCorreo As String
    Private cuerpoCorreo As String
    Private servidorCorreo As String
    Private usuarioCorreo As String
    Private claveCorreo As String
    Private puertoCorreo As String
    Private remitenteCorreo As String
    Private destinatarioCorreo As String
    Private idCliente As Long
    Private mensajeTexto As String
    Private telefonoMensaje As String
    ''' <summary>
    ''' idReserva and _idreserva are two separate fields. The underscore makes the names distinct
    ''' even though Visual Basic ignores case, so each one has to be set and read on its own.
    ''' </summary>
    Private idReserva As Long
    Private idSalon As Long
    Private idMesa As Long
    Private idZonaReserva As Long
    Private _idreserva As Long
    ''' <summary>
    ''' Both start False until set.
    ''' </summary>
    Private _chkCorreos As Boolean
    Private _chkSMS As Boolean
    Private _plantillaSMSSinCorreo As String
    ''' <summary>
    ''' These two start as empty strings rather than Nothing, so members such as Length can be
    ''' called on them before any assignment.
    ''' </summary>
    Private _cabecera As String = ""
    Private _pie As String = ""
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private _EstadoCorreo As Long
    ' The venue's data, as DatosLocal reads it.
    Private _NombreLocal, _IBAN, _telefono, _EmailLocal, _movil, _Direccion, _TelefonoLocal, _Horario, _CodigoPostalCiudad As String

End Class
