' Sends a booking confirmation to a customer by e-mail, WhatsApp or both from the booking detail
' view, and shows the day's bookings in a grid panel laid over the detail grid. The resend click
' checks the phone and the address and loads the restaurant texts from opciones_usuario. It then
' builds each message from those fields and from the labels of the shown booking; the e-mail path
' also pulls an optional HTML header and footer through CargarPlantillaCorreo. After a send, a
' confirmation field is written on the booking's R_reserva row. The list view queries R_reserva
' for _fecha_Selecionada, binds it to gridCitas and hides the form's main buttons while it is
' open.
Imports System.IO
Imports Listados_Principal
Imports System.Data.OleDb
Imports EnvioMensajes
Imports UtilidadesNet
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Private bd As ConexionNet
    Private bdExterna As ConexionNet
    Private fecha As Date
    Private diaSeleccionado As Date
    Private nombre_restaurante As String
    Private nombre_restaurante_salon As String
    Private nombre_reserva As String
    Private mensaje_movil_bloqueo As String
    Private hora_reserva As String
    Private comentarios_reserva As String
    Private telefono_reserva As String
    Private notas As String
    Private meses As String
    Private dias As String
    ''' <summary>
    ''' TieneCorreoCliente sets this from a matching row, or to -1 when that row has no client id;
    ''' it is passed to the WhatsApp dialog.
    ''' </summary>
    Private IdCliente As Long
    Private email As String
    ''' <summary>
    ''' Both start empty, and generarMensajeCorreo uses the template only when both are non-empty;
    ''' CargarPlantillaCorreo fills them and nothing here clears them.
    ''' </summary>
    Private cabecera_correo As String = ""
    Private pie_correo As String = ""
    Private IdEstadoReserva As Long
    Private numReserva As Long
    ''' <summary>
    ''' Builds an Access date literal with the month first and # delimiters, so the WHERE in
    ''' ListarListasReserva does not depend on the machine's date order; the backslashes keep # and
    ''' / literal instead of letting / become the culture's separator.
    ''' </summary>
    Private formatoFecha As String = "\#MM\/dd\/yyyy\#"

    Private MiConexion As OleDbConnection

    'ListadoExterno
    Private MiConexionExterna As OleDbConnection
    Private redimensionarLista As RedimensionarNet
    Private coleorearlistadoExterno As ColorearNet

    Private NOMBRE_RESTAURANTE_RESERVA As String
    Private vTipoListaAgenda As String
    Private NOMBRE_LISTA_RESERVA As String
    Private NOMBRE_LISTA_ARCHIVO_RESERVA As String

    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAmPm As Button
    Friend WithEvents cmdListadosReserva As Button
    Friend WithEvents frListaReservas As Panel
    Friend WithEvents gridCitas As DataGridView
    Friend WithEvents cmdVerLista As Button
    Friend WithEvents cmdPlantilla As Button


    Private Sub btnReenviar_Click(sender As Object, e As EventArgs) Handles btnReenviar.Click

        ' Or does not short-circuit, so TieneCorreoCliente always runs and may set IdCliente even
        ' when the phone check already passed.
        If comprobarClienteEstaEnBD(lbl_telefono.Text) = True Or TieneCorreoCliente(_correoLupaReserva) = True Then

            ' The message builders read nombre_restaurante_salon, nombre_reserva and
            ' mensaje_movil_bloqueo, so these must be loaded from opciones_usuario first.
            RellenarVariables()

            ' E-mail goes out only when the confirmation toggle is on and tieneCorreo agrees; the
            ' outer condition only chooses the branch.
            If btnConfirmacionReserva.Valor = True And tieneCorreo() = True Then
                Dim correo As New ServicioCorreos.EnviarCorreo(_conn, nombre_restaurante_salon, nombre_restaurante_salon & " - " & _fecha_Selecionada.ToShortDateString, generarMensajeCorreo(), _correoLupaReserva, Nothing, "Su Reserva", "Reserva")

                IdEstadoReserva = correo.EnviarSendGrid()
                ' The e-mail field is written after the send whatever EnviarSendGrid returned.
                _conn.Update_BD_Local("R_reserva", "confirmacion_correo", "", False, "id=" & _reserva_MostrandoLupa, False, "", "", "", -1)

            End If

            If btnWhatsapp.Valor = True Then
                ' IdCliente comes from the lookups in the condition above; the other branch passes
                ' -1 because no client was found.
                Dim frElegirMensaje As New EnvioMensajes.frmMensaje(conexion, disco_global, proc_global, objRedimensionar, idioma_programa, CInt(IdCliente), montarMensajeConfirmacion(), lbl_telefono.Text)
                Dim retorno As DialogResult = frElegirMensaje.ShowDialog
                ' ShowDialog blocks, so the flag is written only after the dialog closes, and only
                ' when the message was sent.
                If retorno = System.Windows.Forms.DialogResult.OK Then
                    _conn.Update_BD_Local("R_reserva", "confirmacion_whatsapp", "", False, "id=" & _reserva_MostrandoLupa, False, "", "", "", -1)
                End If

            End If

            ' Only this branch closes the detail panel and re-enables the buttons; the
            ' WhatsApp-only path leaves them as they are.
            fr_lupa.Visible = False

            deshabilitarHabilitarBotones(True)
        Else
            ' No client or address matched, so the only option is WhatsApp to the shown phone,
            ' without a client id.
            If btnWhatsapp.Valor = True Then

                RellenarVariables()
                Dim frElegirMensaje As New EnvioMensajes.frmMensaje(conexion, disco_global, proc_global, objRedimensionar, idioma_programa, -1, montarMensajeConfirmacion(), lbl_telefono.Text)
                Dim retorno As DialogResult = frElegirMensaje.ShowDialog
                If retorno = System.Windows.Forms.DialogResult.OK Then
                    _conn.Update_BD_Local("R_reserva", "confirmacion_whatsapp", "", False, "id=" & _reserva_MostrandoLupa, False, "", "", "", -1)
                End If

            Else
                MsgBox("No se ha encontrado Teléfono o Correo perteneciente al cliente.")
            End If
        End If

    End Sub

    Private Function TieneCorreoCliente(correo As String) As Boolean

        ' Addresses under 5 characters return False before any query runs.
        If correo.Length < 5 Then Return False

        Dim bandera As Boolean = False
        Dim sql As String
        Dim mydtr As DataTableReader

        ' Single quotes are doubled so the address stays inside the SQL string literal.
        sql = "SELECT * " &
              "FROM clientes_lista_negra_correo " &
              "WHERE correo = '" & correo.Replace("'", "''") & "';"

        mydtr = _conn.ConsultaBD_DataTableReader(sql)

        ' Only the first matching row is read; any match makes the result True.
        If mydtr.Read Then

            ' A null idCliente sets IdCliente to -1, the same value the WhatsApp dialog gets when
            ' no client is known.
            IdCliente = IIf(IsDBNull(mydtr("idCliente")), -1, mydtr("idCliente"))

            bandera = True

        End If

        mydtr.Close()

        If correo.Length < 5 Then bandera = False

        Return bandera

    End Function

    Private Function montarMensajeConfirmacion() As String

        Dim mensaje As String = ""

        ' Reads fields filled by RellenarVariables, so callers run that first. The date comes from
        ' _fecha_Selecionada, and the name, time and diners come from the detail labels.
        mensaje = nombre_restaurante_salon & ", le confirma su reserva a nombre de " & lbl_nombre.Text & ", el día " & _fecha_Selecionada.ToShortDateString & ", a las " & lbl_hora.Text & ", para " & lbl_comensales.Text & " comensales, pudiendo ser hasta " & nombre_reserva

        Return mensaje

    End Function

    Private Sub RellenarVariables()

        Dim mydtr As DataTableReader = _conn.ConsultaBD_DataTableReader("SELECT * FROM opciones_usuario;")

        ' Each row overwrites the fields, so if opciones_usuario has several rows the last one
        ' read wins. If it has none, the fields keep their earlier values.
        While mydtr.Read

            ' Null columns become empty strings so the message builders can concatenate without
            ' checks.
            nombre_restaurante_salon = IIf(IsDBNull(mydtr("nombre_comercial")), "", mydtr("nombre_comercial"))
            nombre_reserva = IIf(IsDBNull(mydtr("nombre_reserva")), "", mydtr("nombre_reserva"))
            telefono_reserva = IIf(IsDBNull(mydtr("telefono_reserva")), "", mydtr("telefono_reserva"))
            notas = IIf(IsDBNull(mydtr("notas")), "", mydtr("notas"))
            hora_reserva = IIf(IsDBNull(mydtr("hora_reserva")), "", mydtr("hora_reserva"))
            comentarios_reserva = IIf(IsDBNull(mydtr("comentarios_reserva")), "", mydtr("comentarios_reserva"))
            mensaje_movil_bloqueo = IIf(IsDBNull(mydtr("mensaje_movil_bloqueo")), "", mydtr("mensaje_movil_bloqueo"))
            meses = IIf(IsDBNull(mydtr("meses")), "", mydtr("meses"))
            dias = IIf(IsDBNull(mydtr("dias")), "", mydtr("dias"))
        End While

        mydtr.Close()

    End Sub

    Private Function generarMensajeCorreo() As String

        ' Runs on every call, so a template placed in the folder is picked up on the next send.
        CargarPlantillaCorreo()

        Dim Msg As String = ""

        ' The template is used only when both parts are present. In that case the heading drops
        ' the restaurant name, which only the plain version includes.
        If pie_correo.Length > 0 And cabecera_correo.Length > 0 Then

            Msg = "<h3>" & mensaje_movil_bloqueo & "</h3>" & "<br>" & " Estimado/a " & nombre_reserva & " le confirmamos la reserva, indicada más abajo. " &
                  "<br><br> La reserva queda registrada a nombre de " & lbl_nombre.Text & " para el día " & _fecha_Selecionada.ToShortDateString & "  a las " & lbl_hora.Text & ", para " & lbl_comensales.Text & " comensales. <br><br> Reciba un cordial saludo.<br><br>"

            ' The body sits between header and footer; this body ends with extra line breaks that
            ' the plain version lacks.
            Msg = cabecera_correo & Msg & pie_correo

        Else

            Msg = "<h3>" & nombre_restaurante_salon & " - " & mensaje_movil_bloqueo & "</h3>" & "<br>" & " Estimado/a " & nombre_reserva & " le confirmamos la reserva, indicada más abajo. " &
                  "<br><br> La reserva queda registrada a nombre de " & lbl_nombre.Text & " para el día " & _fecha_Selecionada.ToShortDateString & "  a las " & lbl_hora.Text & ", para " & lbl_comensales.Text & " comensales. <br><br> Reciba un cordial saludo."

        End If

        Return Msg


    End Function

    Private Sub CargarPlantillaCorreo()

        Dim sql As String = "SELECT * FROM opciones_correo;"
        Dim mydtr As DataTableReader = _conn.ConsultaBD_DataTableReader(sql)

        ' Only the first row of opciones_correo is read; with no row the header and footer stay as
        ' they were.
        If mydtr.Read Then

            Dim carpeta As String = "Plantillas"

            ' Both files must exist under Plantillas in the start-up folder and tipo_plantilla
            ' must equal 4. Otherwise nothing loads, and values from an earlier load remain.
            If File.Exists(Application.StartupPath & "\" & carpeta & "\cabecera.html") And File.Exists(Application.StartupPath & "\" & carpeta & "\pie.html") Then
                If mydtr("tipo_plantilla") = 4 Then
                    Dim ruta As String = Application.StartupPath & "\" & carpeta & "\cabecera.html"
                    cabecera_correo = File.ReadAllText(ruta)
                    ruta = Application.StartupPath & "\" & carpeta & "\pie.html"
                    pie_correo = File.ReadAllText(ruta)
                End If
            End If
        End If

        mydtr.Close()

    End Sub

    Private Sub cmdListadosReserva_Click(sender As Object, e As EventArgs) Handles cmdListadosReserva.Click

        ' The listing needs the local connection open; it is opened only when closed and is left
        ' open afterwards.
        If conexionLocal.State = ConnectionState.Closed Then conexionLocal.Open()

        ' bdExterna wraps that connection and is handed to the listing builder alongside _conn.
        bdExterna = New ConexionNet(conexionLocal)

        Principal.CrearListadoReservasExterno(_conn, bdExterna, objRedimensionar, _ColoresNet, idioma_programa, NOMBRE_LISTA_ARCHIVO_RESERVA, disco_global, proc_global)

    End Sub

    Private Sub ListarListasReserva()

        ' The LEFT JOINs keep bookings that have no matching restaurant or client, with nulls in
        ' those columns; the Horas alias carries the formatted booking time.
        Dim sql As String = "SELECT CONCAT(clientes.apellidos, ', ', clientes.nombre) AS Nombre_C, R_Reserva.id_evento, R_Reserva.nombre_reserva, R_Reserva.comensales, Restaurantes.Nombre_Restaurante, R_Reserva.comentarios_reserva, " &
                            "formatdatetime(r_reserva.hora_reserva,4) AS Horas, " &
                            "R_reserva.notas, R_Reserva.telefono_reserva " &
                            ", clientes.cliente AS ClienteReferenciado " &
                            "FROM (R_reserva LEFT JOIN Restaurantes ON R_reserva.restaurante = Restaurantes.Servicio) LEFT JOIN clientes ON R_reserva.id_evento = clientes.cliente "

        ' Only bookings on _fecha_Selecionada are listed, ordered by time and then by name.
        sql = sql & "WHERE dia_reserva=" & Format(_fecha_Selecionada, formatoFecha) & " "
        sql &= "ORDER BY hora_reserva, nombre_reserva "

        Dim tabla As DataTable = _conn.ConsultaBD_DataTable(sql)
        tabla.TableName = "ListaReservas"

        gridCitas.DataSource = tabla

        Dim indice As Integer = 0

        ' Display order follows the order of these lines, counted up by indice; each name must
        ' match a column the query returns or Item fails.
        gridCitas.Columns.Item("id_evento").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("nombre_reserva").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("Horas").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("comensales").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("Nombre_Restaurante").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("notas").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("telefono_reserva").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("comentarios_reserva").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("Nombre_C").DisplayIndex = indice : indice = indice + 1
        gridCitas.Columns.Item("ClienteReferenciado").DisplayIndex = indice


        ' Every header except the restaurant's is aligned top-center.
        For Each columna As DataGridViewColumn In gridCitas.Columns
            If columna.Index <> gridCitas.Columns.Item("Nombre_Restaurante").Index Then
                columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopCenter
            End If
        Next

    End Sub


    ''' <summary>
    ''' The list's own columns are not bound, so that the grid still makes a column of each field
    ''' the query selects: they take the phone and the booking's number from the row's fields.
    ''' </summary>
    Private Sub gridCitas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles gridCitas.DataBindingComplete
        ' This runs after each DataSource assignment in ListarListasReserva, so the copies are
        ' redone on every listing.
        For Each fila As DataGridViewRow In gridCitas.Rows
            fila.Cells("colTelefono").Value = fila.Cells("telefono_reserva").Value
            fila.Cells("colIdReserva").Value = fila.Cells("id_evento").Value
        Next
    End Sub

    Private Sub cmdVerLista_Click(sender As Object, e As EventArgs) Handles cmdVerLista.Click
        lblFechaLista.Text = _fecha_Selecionada.ToShortDateString
        ' Hides the main buttons while the list is shown; Button6_Click brings them back.
        OcultarMostrarPaneles(False)

        frListaReservas.Visible = True
        ' The panel takes gridDetalles' size and position, covering it exactly.
        frListaReservas.Size = gridDetalles.Size
        frListaReservas.Location = gridDetalles.Location


        ' Loaded after the panel is shown and the date label is set.
        ListarListasReserva()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Reverses cmdVerLista_Click by restoring the buttons and hiding the list panel.
        OcultarMostrarPaneles(True)
        frListaReservas.Visible = False
    End Sub

    Public Sub OcultarMostrarPaneles(mostrar As Boolean)

        ' One flag drives all eight controls, so they are always shown or hidden together.
        Label2.Visible = mostrar
        cmdListadosReserva.Visible = mostrar
        cmdVerLista.Visible = mostrar
        bt_salir.Visible = mostrar
        Label1.Visible = mostrar
        btnAmPm.Visible = mostrar
        cmdPlantilla.Visible = mostrar
        lblFecha.Visible = mostrar

    End Sub

End Class
