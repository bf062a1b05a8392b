Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports UtilidadesNet

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Dim conexion3 As ConexionNet
    Dim fechaIni As Date
    Dim fechaFin As Date
    Dim usuario_global As String
    Dim password_global As String
    Dim IdReserva As Long
    Dim email_global As String
    Dim EstadoCorreo As Long
    Dim IdReservaMover As Long
    Dim moviendo As Boolean
    Dim pnlPendiente As Panel
    Dim PunToca As Point
    Dim pendiente As Double
    Dim varianza As Double
    Dim incremento As Integer
    Dim conexion As OleDbConnection
    Dim conexionLocal As OleDbConnection

    Dim objRedimensionar As RedimensionarNet 'para obtener el tamaño en las propiedades de los controles al inicio y poder hacer los cambios de forma relativa en cuanto se cambie el tamaño del formulario de tal manera que siempre tenga la misma pinta
    Dim objColorear As ColorearNet 'para colorear el formulario y las lineas horizontales
    Dim disco_global As String
    Dim proc_global As String
    Dim origAncho As Double 'ancho al cargar el formulario, se tomará como relación (1 , 1) para hacer los cambios de tamaño
    Dim origAlto As Double 'alto al cargar el formulario, se tomará como relación (1 , 1) para hacer los cambios de tamaño
    Dim idioma_programa As String
    Dim idiomas As IdiomasNet
    Dim ColorLetra As Color
    Public color_hijo As Color 'para guardar el color uilizado de fondo del formulario hijo
    Public color_padre As Color 'para guardar el color uilizado de fondo del formulario padre
    Private Shared m_Instance As frmPrincipal

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tmrIdiomas As Timer
    Friend WithEvents tmrEsperaBorrar As Timer

    Private Sub gridCitas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridCitas.CellClick
        ' RowIndex -1 is the header row, so header clicks do nothing.
        If e.RowIndex > -1 Then
            If gridCitas.Columns("colMensaje").Index = e.ColumnIndex Then
                Dim telefono As String = CStr(gridCitas.Rows(e.RowIndex).Cells("colTelefono").Value)
                _reserva_MostrandoLupa = CLng(gridCitas.Rows(e.RowIndex).Cells("colIdReserva").Value)
                CargarDatosEnLupa(_reserva_MostrandoLupa)
                RellenarVariables()
                Dim frmMsg As New EnvioMensajes.frmMensaje(conexion, disco_global, proc_global, objRedimensionar, idioma_programa, CInt(IdReserva), montarMensajeConfirmacion(), telefono)
                Dim resultado As DialogResult = frmMsg.ShowDialog()
                ' The booking is marked as messaged only when the message was sent.
                If resultado = System.Windows.Forms.DialogResult.OK Then
                    _conn.Update_BD_Local("reservas", "mensaje_enviado = True", "", False, "IdReserva = " & _reserva_MostrandoLupa, False, "", "", "", -1L)
                End If
            ElseIf gridCitas.Columns("colCorreo").Index = e.ColumnIndex Then
                email_global = CStr(gridCitas.Rows(e.RowIndex).Cells("colEmail").Value)
                _reserva_MostrandoLupa = CLng(gridCitas.Rows(e.RowIndex).Cells("colIdReserva").Value)
                CargarDatosEnLupa(_reserva_MostrandoLupa)
                ' A usable address sends straight away. Otherwise the user may pick one, and only
                ' an OK result continues.
                If EsEmailValido(email_global) Then
                    RellenarVariables()
                    If tieneCorreo() Then
                        Dim correo As New ServicioCorreos.EnviarCorreo(_conn, nombre_restaurante_salon, nombre_restaurante_salon & " - " & _fecha_Selecionada.ToShortDateString(), generarMensajeCorreo(), email_global, Nothing, "Remitente", "remitente@example.com")
                        EstadoCorreo = correo.EnviarSendGrid()
                        ' The flag is written whatever value EnviarSendGrid returned.
                        _conn.Update_BD_Local("reservas", "correo_enviado = True", "", False, "IdReserva = " & _reserva_MostrandoLupa, False, "", "", "", -1L)
                    End If
                Else
                    Dim frmBuscar As New frmBuscarEmail(conexion, disco_global, proc_global, idioma_programa)
                    Dim resultadoBuscar As DialogResult = frmBuscar.ShowDialog()
                    If resultadoBuscar = System.Windows.Forms.DialogResult.OK Then
                        email_global = frmBuscar.Destinatario
                        RellenarVariables()
                        If tieneCorreo() Then
                            Dim correo2 As New ServicioCorreos.EnviarCorreo(_conn, nombre_restaurante_salon, nombre_restaurante_salon & " - " & _fecha_Selecionada.ToShortDateString(), generarMensajeCorreo(), email_global, Nothing, "Remitente", "remitente@example.com")
                            EstadoCorreo = correo2.EnviarSendGrid()
                            _conn.Update_BD_Local("reservas", "correo_enviado = True", "", False, "IdReserva = " & _reserva_MostrandoLupa, False, "", "", "", -1L)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub gridDetalles_DoubleClick(sender As Object, e As EventArgs) Handles gridDetalles.DoubleClick
        Dim hora, encabezado As String
        Dim mesa As Integer
        ' A room with no tables has no cell to open.
        If gridDetalles.CurrentCell Is Nothing Then Exit Sub
        Dim fila As Integer = gridDetalles.CurrentCell.RowIndex
        Dim col As Integer = gridDetalles.CurrentCell.ColumnIndex
        ' The row header Tag carries the row's hour; the grid shows the selected day. A row with an
        ' empty Tag opens nothing.
        hora = CStr(gridDetalles.Rows(fila).HeaderCell.Tag)
        encabezado = gridDetalles.Columns(col).HeaderText
        ' Column names must be numeric, or CInt throws.
        mesa = CInt(gridDetalles.Columns(col).Name)
        If hora <> "" Then
            If gridDetalles.SelectedCells.Count > 0 Then
                CargarDatosEnLupa(CStr(gridDetalles.Rows(fila).Cells(col).Tag))
                If Not (_fecha_Selecionada > Now) Then
                    If Format(_fecha_Selecionada, "yyyyMMdd") < Format(Now, "yyyyMMdd") Then
                        ' This notice is informational only. The booking form still opens
                        ' afterwards.
                        MsgBox("La fecha seleccionada ya ha pasado.", MsgBoxStyle.Information, "Aviso")
                    End If
                End If
                Dim frmReserva As New frmNuevaReserva(conexion, disco_global, proc_global, idioma_programa, CDate(hora), _fecha_Selecionada, CStr(lbl_salon.Tag), encabezado, CStr(mesa), _reserva_MostrandoLupa)
                Dim resultado As DialogResult = frmReserva.ShowDialog()
                ' Only an OK result hides the detail panel and reloads the bookings.
                If resultado = System.Windows.Forms.DialogResult.OK Then
                    fr_lupa.Visible = False
                    deshabilitarHabilitarBotones(True)
                    CargarReservas()
                End If
            End If
        End If
    End Sub

    Private Sub cmdPlantilla_Click(sender As Object, e As EventArgs) Handles cmdPlantilla.Click
        Dim frmPlantilla As New ServicioCorreos.frmPlantillaReserva(conexion, Me.Width, Me.Height, disco_global, proc_global)
        frmPlantilla.ShowDialog()
    End Sub

    Private Sub cmdDiaSiguiente_Click(sender As Object, e As EventArgs) Handles cmdDiaSiguiente.Click
        ' The selected day is the one the appointment list shows, and each click moves it by one day.
        _fecha_Selecionada = _fecha_Selecionada.AddDays(1)
        lblFechaLista.Text = _fecha_Selecionada.ToShortDateString()
        ListarListasReserva()
    End Sub

    Private Sub cmdDiaAnterior_Click(sender As Object, e As EventArgs) Handles cmdDiaAnterior.Click
        _fecha_Selecionada = _fecha_Selecionada.AddDays(-1)
        lblFechaLista.Text = _fecha_Selecionada.ToShortDateString()
        ListarListasReserva()
    End Sub

    Private Sub tmrMovimiento_Tick(sender As Object, e As EventArgs) Handles tmrMovimiento.Tick
        ' And binds tighter than Or, so this reads (moving right and past
        ' _ubicacionFinalPanelLupa.X) or (moving left and past it). Until then the panel travels along a straight line.
        If _PasoX_Eliminar > 0 And _Panel_eliminarReserva.Left > _ubicacionFinalPanelLupa.X Or _PasoX_Eliminar < 0 And _Panel_eliminarReserva.Left < _ubicacionFinalPanelLupa.X Then
            If _animandoBorrado Then
                ' Each tick takes 4 px of width and 1 of height, and Top moves down 1, so the
                ' bottom edge stays put while the panel shrinks.
                _Panel_eliminarReserva.Width = _Panel_eliminarReserva.Width - 4
                _Panel_eliminarReserva.Height = _Panel_eliminarReserva.Height - 1
                _Panel_eliminarReserva.Top = _Panel_eliminarReserva.Top + 1
                _Panel_eliminarReserva.SendToBack()
                ' Once either side reaches zero, the one-shot tmrEsperaBorrar takes over to hide
                ' the delete button and reload.
                If _Panel_eliminarReserva.Height <= 0 Or _Panel_eliminarReserva.Width <= 0 Then
                    tmrMovimiento.Enabled = False
                    _animandoBorrado = False
                    tmrEsperaBorrar.Enabled = True
                    _Panel_eliminarReserva.Visible = False
                End If
            Else
                tmrMovimiento.Enabled = False
                _animandoBorrado = False
            End If
        Else
            ' Top follows y = _PendienteYPanelLupaBorrada * x + _ordenadaOrigen_ReservaBorrada. For
            ' example, with slope 0.5, intercept 10 and Left 100, Top becomes 60.
            _Panel_eliminarReserva.Left = _Panel_eliminarReserva.Left + _PasoX_Eliminar
            _Panel_eliminarReserva.Top = CInt(_PendienteYPanelLupaBorrada * _Panel_eliminarReserva.Left + _ordenadaOrigen_ReservaBorrada)
        End If
    End Sub

    ''' <summary>
    ''' Runs once: it disables itself on the first tick.
    ''' </summary>
    Private Sub tmrEsperaBorrar_Tick(sender As Object, e As EventArgs) Handles tmrEsperaBorrar.Tick
        cmdEliminar.Visible = False
        tmrEsperaBorrar.Enabled = False
        CargarReservas()
        _animandoBorrado = False
    End Sub

    ''' <summary>
    ''' Single instance per process: the first call builds the form, later calls only bring it to
    ''' the front and ignore the arguments passed.
    ''' </summary>
    Public Shared ReadOnly Property Instance(conexion As OleDbConnection, disco As String, proc As String, idiomaTrad As String) As frmPrincipal
        Get
            If m_Instance Is Nothing Then
                m_Instance = New frmPrincipal(conexion, disco, proc, idiomaTrad)
            Else
                m_Instance.Activate()
            End If
            Return m_Instance
        End Get
    End Property

    Public Sub lanzarPrincipal()
        InitializeComponent()
        CargarIdiomas()

        ' Colouring goes first, then the current size is stored as the 1:1 reference for later
        ' resizes.
        _ColoresNet.ColorearFormulario(Me)  'color del formulario y la línea horizontal
        objRedimensionar.ObtenerDimensiones(origAncho, origAlto) 'dimensiones originales del ancho y el alto
        objRedimensionar.CambiarTamaño(Me, Me.Width, Me.Height, origAncho, origAlto) 'para que se redimensione con el tamaño
        origAncho = Me.Width
        origAlto = Me.Height

        traducirFormulario()

        ColorLetra = _ColoresNet.Obtenercolorletra 'para tener el color de letra
        ' colores
        color_hijo = _ColoresNet.ObtenercolorHijo 'para tener el color del fondo en los hijos
        color_padre = _ColoresNet.ObtenerColorPadre 'para tener el color de fondo en el padre

    End Sub

    Private Sub CargarIdiomas()
        idiomas = New IdiomasNet
    End Sub

    ''' <summary>True when the address has a name, one @ and a domain with a dot, e.g. ana@bar.es.</summary>
    Friend Shared Function EsEmailValido(correo As String) As Boolean
        Return correo IsNot Nothing AndAlso System.Text.RegularExpressions.Regex.IsMatch(correo.Trim, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    Private Sub traducirFormulario()
        ' Spanish is the form's own language, so it is not translated.
        If idioma_programa <> "Español" Then
            idiomas = New IdiomasNet
            idiomas.TraducirFormulario(conexion, Me)
        End If

    End Sub

    Sub AbroConexionInformes()
        Dim stringSql As String
        stringSql = PROVIDER_ACCESS & Application.StartupPath & "\DatosGestion.mdb"
        conexionLocal = New OleDbConnection(stringSql)

    End Sub

    Private Sub EstablecerConexion()
        Dim openFileDialog1 As New OpenFileDialog()
        Dim stringSql As String

        openFileDialog1.Title = "Selecciona la base de datos"
        openFileDialog1.InitialDirectory = "c:\ "
        openFileDialog1.Filter = "archivos mdb (*.mdb)|*.mdb|All files (*.*)|*.*"
        ' Index 2 preselects "All files" rather than the .mdb filter.
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                Dim nombre As String = openFileDialog1.FileName
                If (nombre.Length > 0) Then
                    stringSql = PROVIDER_ACCESS & nombre
                    conexion = New OleDbConnection(stringSql)
                    Try

                        ' Errors while opening are shown as a file that cannot be read.
                        conexion.Open()
                    Catch ex As Exception
                        Throw
                    End Try

                End If
            Catch Ex2 As Exception
                MessageBox.Show("No se puede leer el archivo desde el disco: " & Ex2.Message)
            End Try
        Else
        End If
    End Sub

    Public Function obtenerNombreBD() As String
        Dim Nombre As String = ""

        ' The result is the file name up to its first dot, in upper case. For example,
        ' "citas.copia.mdb" gives "CITAS".
        Nombre = Split(IO.Path.GetFileName(conexion.DataSource), ".")(0)

        Return UCase(Nombre)
    End Function

    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        disco = ""
        procesador = ""
        Dim stringSql As String = PROVIDER_ACCESS & Application.StartupPath & "\DatosGestion.mdb"
        Dim conexion As New OleDbConnection(stringSql)
        conexion.Open()
        Try
            Dim objConexion As New ConexionNet(conexion)
            Dim drDatos As DataTableReader = objConexion.ConsultaBD_DataTableReader("Select * from empresa;")
            ' Only the first row of empresa is read. With no rows, both outputs stay empty.
            If drDatos.Read Then
                disco = drDatos("disco")
                procesador = drDatos("procesador")
            End If
            drDatos.Close()
        Finally
            conexion.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Records the size before the drag so ResizeEnd can compute the ratio.
    ''' </summary>
    Private Sub frmPrincipal_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        origAncho = Me.Width
        origAlto = Me.Height
    End Sub

    ''' <summary>
    ''' The form is first set back to its size from ResizeBegin, then CambiarTamaño scales every
    ''' control from that size to the new one. For example, 800 to 1000 wide scales widths by 1.25.
    ''' </summary>
    Private Sub frmPrincipal_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Dim anchoNuevo As Double = Me.Width
        Dim altoNuevo As Double = Me.Height
        Me.Width = CInt(origAncho)
        Me.Height = CInt(origAlto)
        objRedimensionar.CambiarTamaño(Me, origAncho, origAlto, anchoNuevo, altoNuevo, True)
        ' The new size becomes the baseline, so the next resize is scaled relative to this one
        ' rather than the load size.
        origAncho = Me.Width
        origAlto = Me.Height
    End Sub

    Private Sub frmPrincipal_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' One-shot timer: it stops itself on the first tick.
    ''' </summary>
    Private Sub tmrIdiomas_Tick(sender As Object, e As EventArgs) Handles tmrIdiomas.Tick
        tmrIdiomas.Enabled = False
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally

            ' Placed in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
