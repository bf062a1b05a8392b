' A form builds its setup around an OleDb connection: the coloring, resizing and translation
' helpers, a second connection on a fixed database path, and the database name. The connection
' either comes from the caller or is opened here. Both constructors fill the same fields and then
' call lanzarPrincipal, which needs disco, procesador, Colores, [redim] and idiomaFormulario to be
' set already. Callers reach one shared form through Instance.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class frmBuscarCliente
    Inherits System.Windows.Forms.Form

    Dim cnSup As OleDbConnection
    Dim cnInformes As OleDbConnection
    Dim [redim] As UtilidadesNet.RedimensionarNet
    Dim Colores As UtilidadesNet.ColorearNet
    Dim disco As String
    Dim procesador As String
    Dim posIniX, posIniY As Double
    Dim idiomaFormulario As String
    Dim discoProcesador As String
    Dim NombreBD As String
    Dim obj_idiomas As UtilidadesNet.IdiomasNet
    Dim colorTexto As Color
    ''' <summary>
    ''' Holds the single shared form. The Instance property creates it on first use and returns it
    ''' afterwards.
    ''' </summary>
    Private Shared _Instance As frmBuscarCliente
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Dim obj_ConSup As UtilidadesNet.ConexionNet
    Dim obj_Comprobaciones As New UtilidadesNet.ComprobacionesNet
    Dim idCliente As Long = -1
    ' The booking being edited, whose customer Modificar sets; -1 for none.
    Friend idReserva As Long = -1

    ''' <summary>
    ''' The arguments are used only on the first call, to construct the form. Later calls ignore
    ''' them, bring the existing form to the front and return it.
    ''' </summary>
    Public Shared ReadOnly Property Instance(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal idiomaTrad As String) As frmBuscarCliente
        Get
            If _Instance Is Nothing Then
                _Instance = New frmBuscarCliente(conexion, disco, proc, idiomaTrad)
            Else
                _Instance.Activate()
            End If
            Return _Instance
        End Get
    End Property

    ''' <summary>
    ''' The caller's connection and location values are used as given. Colores and [redim] must be
    ''' built before lanzarPrincipal, because it colors and resizes through them.
    ''' </summary>
    Public Sub New(ByVal conexion As OleDbConnection, ByVal disco As String, ByVal proc As String, ByVal idiomaTrad As String)
        cnSup = conexion
        obj_ConSup = New UtilidadesNet.ConexionNet(cnSup)

        Me.disco = disco
        Me.procesador = proc
        ' The key joins the assembly name, the literal ".frmBuscarCliente" and the full type name
        ' with no separator between them.
        Me.Colores = New UtilidadesNet.ColorearNet(cnSup, disco, procesador, Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".frmBuscarCliente" & Me.GetType().ToString())
        Me.[redim] = New UtilidadesNet.RedimensionarNet(cnSup, disco, procesador)
        idiomaFormulario = idiomaTrad
        discoProcesador = disco & procesador
        AbroConexionInformes()

        NombreBD = obtenerNombreBD()

        'Procedimiento para la redimensión y colores
        lanzarPrincipal()

    End Sub
    ''' <summary>
    ''' disco and procesador are read first because the helpers on the next lines take them. The
    ''' language comes from the first Configuracion row and falls back to "ESP" when the table has
    ''' no row or Idioma is null.
    ''' </summary>
    Public Sub New()
        ObtenerDisco_Procesador(disco, procesador)
        obj_ConSup = UtilidadesNet.ConexionNet.AbrirConexion()
        cnSup = obj_ConSup._conexion
        Me.[redim] = New UtilidadesNet.RedimensionarNet(cnSup, disco, procesador)
        Me.Colores = New UtilidadesNet.ColorearNet(cnSup, disco, procesador, Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".frmBuscarCliente" & Me.GetType().ToString())

        discoProcesador = disco & procesador
        AbroConexionInformes()

        NombreBD = obtenerNombreBD()

        idiomaFormulario = "ESP"
        Dim obj_dtr As DataTableReader = obj_ConSup.ConsultaBD_DataTableReader("SELECT * FROM Configuracion")
        If obj_dtr.Read Then
            idiomaFormulario = IIf(IsDBNull(obj_dtr.Item("Idioma")), "ESP", obj_dtr.Item("Idioma"))
        End If
        lanzarPrincipal()

    End Sub
    ''' <summary>
    ''' inicializarFormulario must run first so the controls exist before they are colored, resized
    ''' and translated.
    ''' </summary>
    Public Sub lanzarPrincipal()
        inicializarFormulario()

        'Colocamos el formulario en el color que nos interese
        Call Me.Colores.ColorearFormulario(Me) 'Asignamos inmediatamente los valores de anchura y altura para poder operar
        Call Me.[redim].ObtenerDimensiones(Me.posIniX, Me.posIniY)
        Call Me.[redim].CambiarTamaño(Me, Me.Width, Me.Height, Me.posIniX, Me.posIniY, True)
        ' After the resize, the current size is kept as the reference size in posIniX and posIniY.
        Me.posIniX = Me.Width
        Me.posIniY = Me.Height

        'Obtenemos los textos en el idioma requerido
        traducirFormulario()
        colorTexto = Me.Colores.Obtenercolorletra
    End Sub
    Private Sub traducirFormulario()
        ' With "ESP" the form keeps the texts set by inicializarFormulario, and no IdiomasNet
        ' object is created.
        If idiomaFormulario <> "ESP" Then
            Me.obj_idiomas = New UtilidadesNet.IdiomasNet
            Me.obj_idiomas.TraducirFormulario(cnSup, Me)
        End If
    End Sub
    ''' <summary>
    ''' Only builds the connection object; it is not opened here.
    ''' </summary>
    Public Sub AbroConexionInformes()
        Dim strCnx As String = "Provider=Microsoft.Jet.OLEDB.4.0;data source=C:\Empresa\Datos\empresa.mdb"
        cnInformes = New OleDbConnection(strCnx)
    End Sub

    ''' <summary>
    ''' A chosen file replaces cnSup with a connection opened on that file. If opening fails, the
    ''' error is shown in a message box. If the dialog is cancelled, cnSup is left as it was.
    ''' </summary>
    Private Sub OpenFile()
        Dim OpenFileDlg As New OpenFileDialog

        OpenFileDlg.Title = "Open File"
        OpenFileDlg.InitialDirectory = "c:"
        OpenFileDlg.Filter = "All Files GIF (*.gif)|*.gif|All Files BMP (*.bmp)|*.bmp|All Files TIF (*.tif)|*.tif"
        OpenFileDlg.FilterIndex = 2
        OpenFileDlg.RestoreDirectory = True


        If OpenFileDlg.ShowDialog() = DialogResult.OK Then
            Try
                Dim rutaBaseDatos As String = OpenFileDlg.FileName

                If (rutaBaseDatos.Length > 0) Then
                    Dim con As String

                    con = "Provider=Microsoft.Jet.OLEDB.4.0;data source=" & rutaBaseDatos
                    cnSup = New OleDbConnection(con)
                    ' A failed Open is shown as a file that cannot be read.
                    Try
                        cnSup.Open()
                    Catch exc As Exception
                        Throw
                    End Try
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            End Try

        Else 'Cuando se cancela el formulario de apertura
        End If

    End Sub
    Public Function obtenerNombreBD() As String
        Dim NombreBD As String
        ' The text before the first dot of the file name is taken. For example,
        ' "Datos\gestion.mdb" gives "gestion", and then "GESTION"; "a.b.mdb" gives "A".
        NombreBD = Split(Path.GetFileName(cnSup.DataSource), ".")(0)
        Return UCase(NombreBD)
    End Function
    ''' <summary>
    ''' Both outputs are cleared first, so they stay empty when Empresa2 has no rows. Only the first
    ''' row is used.
    ''' </summary>
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        disco = ""
        procesador = ""
        Dim con As String = "Provider=Microsoft.Jet.OLEDB.4.0;data source=C:\Empresa\Datos\empresa.mdb"
        Dim cn As New OleDbConnection(con)
        cn.Open()
        Try
            Dim obj_con As New UtilidadesNet.ConexionNet(cn)
            Dim obj_dtr As DataTableReader = obj_con.ConsultaBD_DataTableReader("SELECT * FROM [Empresa2]")
            If obj_dtr.Read Then
                disco = obj_dtr.Item("Disco")
                procesador = obj_dtr.Item("Procesador")
            End If
            obj_dtr.Close()
        Finally
            cn.Close()
        End Try
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
