' Builds and sets up the new-reservation form. Each constructor collects a database connection,
' the disco and proc values and a language, then calls lanzarPrincipal, which colours, sizes and
' translates the form. The parameterless constructor reads disco and proc from the DEFINICION
' table of a fixed Access file and the language from OPCIONES. The other constructor takes all of
' these as arguments, together with the reservation's time, date, room and table. Instance keeps
' one shared form, and ResizeBegin and ResizeEnd share anchoform and altoform as the size that
' RedimensionarNet scales from.
Imports System.IO
Imports System.Data.OleDb
Imports UtilidadesNet
Imports EnvioMensajes

Partial Public Class frmNuevaReserva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Main data connection. obtenerNombreBD reads its DataSource, so it must be assigned before
    ''' nomBD is computed in either constructor.
    ''' </summary>
    Private conexionBD As OleDbConnection
    ''' <summary>
    ''' Set by AbroConexionInformes, which builds this connection but does not open it.
    ''' </summary>
    Private conexionInformes As OleDbConnection
    Private redimensionador As RedimensionarNet
    Private coloreador As UtilidadesNet.ColorearNet

    Dim disco, proc, nomDisco As String
    Dim altoform As Double
    Dim anchoform As Double
    Dim idioma As String
    Dim nomBD As String
    Dim colorLetra As Color

    ''' <summary>
    ''' Stays -1 when the parameterless constructor is used, because only the other constructor
    ''' assigns it.
    ''' </summary>
    Dim codigoReserva As Long = -1

    Private Shared instancia As frmNuevaReserva

    'Requerido por el Diseñador de Windows Forms

    Dim oConexion As UtilidadesNet.ConexionNet
    Dim comprobaciones As New ComprobacionesNet

    Dim reserva_modificada As Boolean = False
    Dim TxtHora_sinFoco As Boolean = False

    Public nomContacto As String = ""
    Public nomProveedor As String = ""
    Dim empContacto As String = ""
    Dim emailContacto As String = ""
    Dim telContacto As String = ""
    Dim telContacto2 As String = ""
    Dim tipoIva As String = ""
    Dim piva As String = ""
    Dim tipoReserva As String = ""
    Dim cod_canal As Long = -1
    Dim mesCodigo As String = ""
    Dim cod_sector As String = ""
    Dim mail As String = ""
    Dim telef As String = ""
    Dim observaciones As String = ""



    Dim mimultiidioma As UtilidadesNet.IdiomasNet

    Dim PorId_LineaFactura As Long = 0
    Dim PorId_LineaServicio As Long = 0
    Dim PorId_AltasBajas As Long = 0
    Dim PorId_Categorias As Long = 0


    ''' <summary>
    ''' The connection is stored first because ConexionNet, ColorearNet, RedimensionarNet and
    ''' obtenerNombreBD all depend on it.
    ''' </summary>
    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal idiomaTrad As String, ByVal _hora As DateTime, ByVal _fecha As DateTime, ByVal _codsalon As String, ByVal _numMesa As String, ByVal _mesa As String, ByVal _codigoReserva As Long)

        conexionBD = conexion
        oConexion = New UtilidadesNet.ConexionNet(conexionBD)
        Me.disco = disco
        Me.proc = proc
        coloreador = New UtilidadesNet.ColorearNet(conexionBD, Me.disco, Me.proc, System.Reflection.Assembly.GetExecutingAssembly.GetName().Name + "." + Me.GetType.ToString)
        redimensionador = New UtilidadesNet.RedimensionarNet(conexionBD, Me.disco, Me.proc)
        idioma = idiomaTrad

        nomDisco = Me.disco + Me.proc
        Me.AbroConexionInformes()
        nomBD = Me.obtenerNombreBD()

        ' These reservation values are stored before lanzarPrincipal runs, and lanzarPrincipal
        ' calls inicializarFormulario.
        hora = _hora
        fecha = _fecha
        mesa = _mesa
        codSalon = _codsalon
        numMesa = _numMesa
        codigoReserva = _codigoReserva
        '-------------------------
        Me.lanzarPrincipal()
    End Sub

    '   CONSTRUCTOR SIN parametros: pongo los valores por defecto del primer constructor 
    Public Sub New()

        MyBase.New()

        ' Must run first, because the disco and proc values it fills in are passed to
        ' RedimensionarNet and ColorearNet and are joined into nomDisco.
        Me.ObtenerDisco_Procesador(disco, proc)
        oConexion = UtilidadesNet.ConexionNet.AbrirConexion
        conexionBD = oConexion._conexion

        redimensionador = New UtilidadesNet.RedimensionarNet(conexionBD, disco, proc)
        coloreador = New UtilidadesNet.ColorearNet(conexionBD, disco, proc, System.Reflection.Assembly.GetExecutingAssembly.GetName().Name + "." + Me.GetType.ToString)
        nomDisco = disco + proc

        Me.AbroConexionInformes()
        nomBD = Me.obtenerNombreBD()

        idioma = "ESPAÑOL"
        ' Only the first OPCIONES row is read. With no row the language stays "ESPAÑOL", and a
        ' null op_idioma also gives "ESPAÑOL".
        Dim dr As DataTableReader = oConexion.ConsultaBD_DataTableReader("SELECT * FROM OPCIONES;")
        If dr.Read Then
            idioma = IIf(IsDBNull(dr("op_idioma")), "ESPAÑOL", dr("op_idioma"))
        End If
        '-------------------------
        Me.lanzarPrincipal()
    End Sub


    ''' <summary>
    ''' Acts as a single shared form. The arguments are used only when no instance exists yet;
    ''' otherwise the existing form is activated and all arguments are ignored.
    ''' </summary>
    Public Shared ReadOnly Property Instance(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal idiomaTrad As String, ByVal _hora As DateTime, ByVal _fecha As DateTime, ByVal _codsalon As String, ByVal _numMesa As String, ByVal _mesa As String, ByVal _codigoReserva As Long) As frmNuevaReserva
        Get
            If instancia Is Nothing Then
                instancia = New frmNuevaReserva(conexion, disco, proc, idiomaTrad, _hora, _fecha, _codsalon, _numMesa, _mesa, _codigoReserva)
            Else
                instancia.Activate()
            End If
            Return instancia
        End Get
    End Property


    Public Sub lanzarPrincipal()
        Me.inicializarFormulario()


        'Cargamos la configuracion de colores
        coloreador.ColorearFormulario(Me)


        ' anchoform and altoform are passed to ObtenerDimensiones and then used as the target size
        ' in CambiarTamaño, with the current Width and Height as the starting size.
        redimensionador.ObtenerDimensiones(anchoform, altoform)

        redimensionador.CambiarTamaño(Me, Me.Width, Me.Height, anchoform, altoform, True)


        ' The resulting size becomes the baseline that frmReservas_ResizeEnd scales from.
        anchoform = Me.Width
        altoform = Me.Height
        Me.ResizeRedraw = True

        traducir()
        Me.colorLetra = coloreador.Obtenercolorletra

    End Sub


    Private Sub traducir()
        ' Translation is skipped only for the exact string "ESPAÑOL"; any other value, including a
        ' differently written one, triggers TraducirFormulario.
        If idioma <> "ESPAÑOL" Then
            mimultiidioma = New UtilidadesNet.IdiomasNet
            mimultiidioma.TraducirFormulario(conexionBD, Me)

        End If
    End Sub

    ''' <summary>
    ''' Only builds the connection object; it is opened elsewhere, if at all.
    ''' </summary>
    Public Sub AbroConexionInformes()
        Dim cadena As String = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=C:\TALBEVO\BD2017\ProcAct.mdb"
        conexionInformes = New OleDbConnection(cadena)
    End Sub

    Private Sub BuscarBaseDatos()
        ' Create an instance of the open file dialog box.
        Dim openFD As OpenFileDialog = New OpenFileDialog()

        ' Set filter options and filter index.
        openFD.Title = "Selecciona BASE DE DATOS"
        openFD.InitialDirectory = "C:\"
        openFD.Filter = "DATOS Files (*.MDB)|*.MDB|All Files (*.*)|*.*"

        ' FilterIndex counts from 1, so 2 preselects "All Files (*.*)" rather than the MDB filter.
        openFD.FilterIndex = 2
        openFD.RestoreDirectory = True

        ' Call the ShowDialog method to show the dialog box.
        ' Process input if the user clicked OK.
        If openFD.ShowDialog() = DialogResult.OK Then
            ' Open the selected file to read.
            Try
                Dim ficheroDatos As String

                ficheroDatos = openFD.FileName

                If ficheroDatos.Length > 0 Then
                    Dim cadena As String = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" + ficheroDatos
                    ' conexionBD is replaced before Open is attempted, so after a failed Open it
                    ' still holds the new, unopened connection.
                    conexionBD = New OleDbConnection(cadena)
                    ' A failed Open is shown as a database that cannot be opened.
                    Try
                        conexionBD.Open()
                    Catch exc1 As Exception
                        Throw
                    End Try
                End If
            Catch Ex As Exception
                MessageBox.Show("Error, no se ha podido abrir la base de datos: " + Ex.Message)
            End Try
        Else
        End If
    End Sub

    Public Function obtenerNombreBD() As String
        Dim nombre As String = ""
        ' Takes the file name and keeps the text before the first dot, then uppercases it. For
        ' example, a DataSource ending in "Reservas.mdb" gives "RESERVAS", and "a.b.mdb" gives
        ' "A".
        nombre = Split(Path.GetFileName(conexionBD.DataSource), ".")(0)
        Return UCase(nombre)
    End Function

    'OBTENER DISCO , PROCESADOR
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        ' Both values are cleared first, so if DEFINICION has no rows the caller gets empty
        ' strings. The column Procesador goes into disco and Modelo into procesador.
        disco = ""
        procesador = ""
        Dim cadena As String = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=C:\TALBEVO\BD2017\ProcAct.mdb"
        Dim conectar As OleDbConnection = New OleDbConnection(cadena)
        ' An exception from Open or from the query reaches the caller before Close is called.
        conectar.Open()
        Dim _conex As New UtilidadesNet.ConexionNet(conectar)

        Dim dr As DataTableReader
        dr = _conex.ConsultaBD_DataTableReader("SELECT * FROM DEFINICION;")
        If dr.Read Then
            disco = dr("Procesador")
            procesador = dr("Modelo")
        End If
        conectar.Close()

    End Sub

    '-----------------------------------------------------
    Private Sub frmReservas_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' Records the size before the drag so that ResizeEnd knows the starting dimensions.
        anchoform = Me.Width
        altoform = Me.Height
    End Sub

    Private Sub frmReservas_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim newWidth As Double = Me.Width
        Dim newHeight As Double = Me.Height
        ' The form is put back to its pre-drag size, so CambiarTamaño receives it in its old state
        ' along with the old and new dimensions.
        Me.Width = anchoform
        Me.Height = altoform

        redimensionador.CambiarTamaño(Me, Me.anchoform, Me.altoform, newWidth, newHeight, True)

        ' The baseline is updated so that the next drag scales from the size reached here.
        anchoform = Me.Width
        altoform = Me.Height

    End Sub

    Private Sub frmReservas_Resize_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The Finally block makes sure the base form is disposed even if disposing the
            ' components throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
