' Records a booking in RESERVAS (date, time, room code, table, party size and contact details) and
' finds or registers the client in CLIENTES. Client lookups fill the name, phone and e-mail boxes
' and set idCliente. CrearReserva or ModificarReserva then writes the booking and closes the form
' with OK. New codes for both tables are taken as MAX(CODIGO)+1 just before inserting. User text
' is spliced into SQL literals after TextoSql doubles its quotes.
Imports System.Data.OleDb
Imports UtilidadesNet

Partial Public Class frmNuevaReserva
    Inherits System.Windows.Forms.Form

    Private CONEXION As OleDb.OleDbConnection

    Private ColorFoco As ColorearNet

    Private miServidor As String
    Private miBaseDatos As String
    Private miUsuario As String

    Private idr As Long

    Private ConAyudaV2 As ConexionNet
    ''' <summary>
    ''' Set to the e-mail box whenever that box gains focus.
    ''' </summary>
    Private txtControl As TextBox

    ''' <summary>
    ''' Written as-is into ENVMENSAJE when a booking is modified, while a new booking always stores
    ''' FALSE there. ID_Col2 plays the same part for TELVISITADO.
    ''' </summary>
    Private ID_Col1 As Long
    Private ID_Col2 As Long

    ''' <summary>
    ''' Doubles each single quote so text can sit inside a '...' SQL literal, e.g. O'Neil becomes
    ''' O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function TextoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Inserts a new RESERVAS row under a fresh code and closes the form with OK. The code comes
    ''' from ObtenerCodigo immediately before the insert and is also kept in idReserva.
    ''' </summary>
    Public Sub CrearReserva()
        Dim cadena As String = ""
        Dim idDoc As Long = ObtenerCodigo()
        idReserva = idDoc
        cadena = "CODIGO=" + CStr(idDoc) + ", "

        ' ToShortDateString follows the current culture, so the stored date text takes the
        ' machine's short date format.
        cadena &= "FECHA='" + Me.fecha.ToShortDateString + "', "
        cadena &= "HORA='" & CStr(hora) & "', "

        cadena &= "CODSALON='" + TextoSql(Me.codSalon) + "', "
        cadena &= "MESA='" + TextoSql(Me.mesa) + "', "

        ' Val reads the leading number of the text, so '4 personas' gives 4 and an empty box gives
        ' 0. The value is written unquoted.
        cadena &= "COMENSALES=" + CStr(Val(Me.txtNroComensales.Text)) + ", "
        cadena &= "NOMBRE='" + TextoSql(Me.txtNombre.Text) + "', "
        cadena &= "TELEFONO='" + TextoSql(Me.txtTelefono.Text) + "', "
        cadena &= "EMAIL='" + TextoSql(Me.txtCorreo.Text) + "', "


        ' New bookings start with both flags off and a fixed 1900-01-01 FECHAINI.
        cadena &= "ENVMENSAJE=FALSE, "
        cadena &= "TELVISITADO=FALSE, "
        cadena &= "FECHAINI='" + "1900-01-01" + "'"


        oConexion.Insert_BD_Local("RESERVAS", cadena, "", False, "")
        ' The shared instancia is cleared before Close on every exit of this form, whether saved
        ' with OK here and in ModificarReserva or cancelled in bt_salir_Click.
        frmNuevaReserva.instancia = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' codigoReserva is the key of the booking being edited; only the row with that CODIGO is updated.
    ''' </summary>
    Public Sub ModificarReserva()
        Dim cadena As String = ""
        ' idReserva holds the booking code after both create and modify, here the edited one.
        idReserva = codigoReserva

        cadena &= "FECHA='" + Me.fecha.ToShortDateString + "', "
        cadena &= "HORA='" & CStr(hora) & "', "
        cadena &= "CODSALON='" + TextoSql(Me.codSalon) + "', "
        cadena &= "MESA='" + TextoSql(Me.mesa) + "', "
        cadena &= "COMENSALES=" & CStr(Val(Me.txtNroComensales.Text)) + ", "
        cadena &= "NOMBRE='" + TextoSql(Me.txtNombre.Text) + "', "
        cadena &= "TELEFONO='" + TextoSql(Me.txtTelefono.Text) + "', "
        cadena &= "EMAIL='" + TextoSql(Me.txtCorreo.Text) + "', "
        ' Now() is left for the database to evaluate, unlike the other values, which are literals
        ' taken from the form.
        cadena &= "FECHAMOD=Now(), "
        cadena &= "ENVMENSAJE=" + CStr(Me.ID_Col1) + ", "
        cadena &= "TELVISITADO=" + CStr(Me.ID_Col2) + ", "

        oConexion.Update_BD_Local("RESERVAS", cadena, "", False, "CODIGO=" & CStr(codigoReserva), False, "", "", "", -1)

        frmNuevaReserva.instancia = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Registers the text-box contents as a new client under MAX(CODIGO)+1, stores that code in
    ''' idCliente and marks the row CREADOENRESERVA=TRUE. No check for an existing client with the
    ''' same phone or e-mail is made here.
    ''' </summary>
    Public Sub GuardarCliente()
        Dim cadena As String = ""

        idCliente = ObtenerCodigoCliente()

        cadena = "CODIGO=" + CStr(idCliente) + ", "
        cadena &= "NOMBRE='" + TextoSql(Me.txtNombre.Text) + "', "
        cadena &= "EMAIL='" + TextoSql(Me.txtCorreo.Text) + "', "
        ' An empty phone box is written as an empty string literal.
        cadena &= "TELEFONO1='" & IIf(Me.txtTelefono.Text.Length <= 0, "", TextoSql(Me.txtTelefono.Text)) & "', "
        cadena &= "CREADOENRESERVA=TRUE"

        oConexion.Insert_BD_Local("CLIENTES", cadena, "", False, "")

    End Sub

    ''' <summary>
    ''' Looks up a client by exact telefono1 and uses only the first row. If the client counts as
    ''' found, it overwrites that client's EMAIL and NOMBRE with the current text boxes. idCliente
    ''' is taken from the row even when the phone is then rejected as too short.
    ''' </summary>
    Private Function BuscarCliente(valor As String) As Boolean
        Dim Encontrado As Boolean = False
        Dim cadena As String
        cadena = "select * from CLIENTES WHERE telefono1='" & TextoSql(valor) & "'"
        Dim reader As DataTableReader = oConexion.ConsultaBD_DataTableReader(cadena)

        If reader.Read() Then
            ' A NULL CODIGO becomes -1.
            idCliente = IIf(IsDBNull(reader("CODIGO")), -1, reader("CODIGO"))
            Encontrado = True
        End If
        reader.Close()

        '-Telefono
        If valor.Length < 5 Then
            ' Phones under 5 characters never count as found, e.g. '1234' returns False even when
            ' a row has it, so no update runs.
            Encontrado = False
        End If

        If Encontrado Then
            Dim cadUpdate As String
            cadUpdate = "EMAIL='" & TextoSql(txtCorreo.Text) & "', "
            cadUpdate = cadUpdate & "NOMBRE='" & TextoSql(txtNombre.Text) & "', "

            Dim WhereUpdate As String = "CODIGO=" & CStr(idCliente)

            oConexion.Update_BD_Local("CLIENTES", cadUpdate, "", False, WhereUpdate, False, "", "", "", -1)
        End If
        Return Encontrado
    End Function

    ''' <summary>
    ''' Matches when Email contains valor anywhere or telefono1 equals it exactly. Only the first
    ''' row read is used: its phone, e-mail and name replace the three text boxes, and idCliente
    ''' takes its code.
    ''' </summary>
    Private Function BuscarClienteEmail(valor As String) As Boolean
        Dim Encontrado As Boolean = False
        Dim cadena As String
        cadena = "select * from CLIENTES WHERE Email like '%" & TextoSql(valor) & "%' OR telefono1='" & TextoSql(valor) & "'"
        Dim reader As DataTableReader = oConexion.ConsultaBD_DataTableReader(cadena)

        If reader.Read() Then
            idCliente = IIf(IsDBNull(reader("CODIGO")), -1, reader("CODIGO"))
            ' Each column is checked with IsDBNull so missing values become empty text instead of
            ' DBNull.
            txtTelefono.Text = IIf(IsDBNull(reader("telefono1")), "", reader("telefono1"))
            txtCorreo.Text = IIf(IsDBNull(reader("Email")), "", reader("Email"))
            txtNombre.Text = IIf(IsDBNull(reader("nombre")), "", reader("nombre"))
            Encontrado = True
        End If
        reader.Close()
        Return Encontrado
    End Function

    ''' <summary>
    ''' Same as BuscarClienteEmail, but matches on exact telefono1 only.
    ''' </summary>
    Private Function BuscarClienteTelefono(valor As String) As Boolean
        Dim Encontrado As Boolean = False
        Dim cadena As String
        cadena = "select * from CLIENTES WHERE telefono1='" & TextoSql(valor) & "'"
        Dim reader As DataTableReader = oConexion.ConsultaBD_DataTableReader(cadena)

        If reader.Read() Then
            idCliente = IIf(IsDBNull(reader("CODIGO")), -1, reader("CODIGO"))
            txtTelefono.Text = IIf(IsDBNull(reader("telefono1")), "", reader("telefono1"))
            txtCorreo.Text = IIf(IsDBNull(reader("Email")), "", reader("Email"))
            txtNombre.Text = IIf(IsDBNull(reader("nombre")), "", reader("nombre"))
            Encontrado = True
        End If
        reader.Close()
        Return Encontrado
    End Function

    ''' <summary>True when a client already has this e-mail address.</summary>
    Private Function ExisteCorreo(correo As String) As Boolean
        ' The address is passed alongside the ? placeholder instead of being spliced into the SQL
        ' text, so it does not go through TextoSql.
        Dim reader As DataTableReader = oConexion.ConsultaBD_DataTableReader("select CODIGO from CLIENTES WHERE EMAIL=?", correo)
        ExisteCorreo = reader.Read()
        reader.Close()
    End Function

    ''' <summary>
    ''' Loads the client with the given code into the phone, e-mail and name boxes and into
    ''' idCliente. When no row has that code, nothing changes.
    ''' </summary>
    Private Sub LeerDatosCliente(idCli As Long)
        Dim Encontrado As Boolean = False
        Dim cadena As String
        cadena = "select * from CLIENTES WHERE codigo=" & CStr(idCli)
        Dim reader As DataTableReader = oConexion.ConsultaBD_DataTableReader(cadena)

        If reader.Read() Then
            idCliente = IIf(IsDBNull(reader("CODIGO")), -1, reader("CODIGO"))
            txtTelefono.Text = IIf(IsDBNull(reader("telefono1")), "", reader("telefono1"))
            txtCorreo.Text = IIf(IsDBNull(reader("Email")), "", reader("Email"))
            txtNombre.Text = IIf(IsDBNull(reader("nombre")), "", reader("nombre"))
            Encontrado = True
        End If
        reader.Close()
    End Sub

    ''' <summary>
    ''' Returns one more than the highest client code. A maximum of 7 gives 8, and an empty table's
    ''' NULL maximum is taken as 1, giving 2. If the query returns no row at all, the default 1 is
    ''' kept.
    ''' </summary>
    Public Function ObtenerCodigoCliente() As Long
        Dim id As Long = 1

        Dim reader As DataTableReader = oConexion.ConsultaBD_DataTableReader("SELECT MAX(CODIGO) as CODIGO FROM CLIENTES ")
        If reader.Read() Then
            id = IIf(IsDBNull(reader("CODIGO")), 1, reader("CODIGO")) + 1
        End If
        reader.Close()

        Return id
    End Function

    ''' <summary>
    ''' Same rule for RESERVAS codes. CrearReserva calls it right before inserting.
    ''' </summary>
    Public Function ObtenerCodigo() As Long
        Dim id As Long = 1

        Dim reader As DataTableReader = oConexion.ConsultaBD_DataTableReader("SELECT MAX(CODIGO) as CODIGO FROM RESERVAS ")
        If reader.Read() Then
            id = IIf(IsDBNull(reader("CODIGO")), 1, reader("CODIGO")) + 1
        End If
        reader.Close()

        Return id
    End Function

    ''' <summary>
    ''' Steps the booking date one day back and keeps fecha, the label's Tag and Text, and the
    ''' calendar selection in step. btnDiaMas_Click does the same one day forward.
    ''' </summary>
    Private Sub btnDiaMenos_Click(sender As Object, e As EventArgs) Handles btnDiaMenos.Click
        fecha = fecha.AddDays(-1)
        lblFecha.Tag = fecha
        lblFecha.Text = fecha.ToShortDateString()
        Me.mv_Reserva.SelectionEnd = fecha
    End Sub

    Private Sub btnDiaMas_Click(sender As Object, e As EventArgs) Handles btnDiaMas.Click
        fecha = fecha.AddDays(1)
        lblFecha.Tag = fecha
        lblFecha.Text = fecha.ToShortDateString()
        Me.mv_Reserva.SelectionEnd = fecha
    End Sub

    ''' <summary>
    ''' Cancel path: nothing is written to the database.
    ''' </summary>
    Private Sub bt_salir_Click(sender As Object, e As EventArgs) Handles bt_salir.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        frmNuevaReserva.instancia = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' The small-letter keyboard's keys share this handler. The key that was clicked is passed on as
    ''' sender.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click,
                                                                                    Button3.Click,
                                                                                    Button4.Click,
                                                                                    Button37.Click,
                                                                                    Button38.Click,
                                                                                    Button39.Click,
                                                                                    Button40.Click,
                                                                                    Button41.Click,
                                                                                    Button42.Click,
                                                                                    Button43.Click,
                                                                                    Button44.Click,
                                                                                    Button45.Click,
                                                                                    Button46.Click,
                                                                                    Button47.Click,
                                                                                    Button48.Click,
                                                                                    Button49.Click,
                                                                                    Button50.Click,
                                                                                    Button51.Click,
                                                                                    Button52.Click,
                                                                                    Button53.Click,
                                                                                    Button54.Click,
                                                                                    Button55.Click,
                                                                                    Button56.Click,
                                                                                    Button57.Click,
                                                                                    Button58.Click,
                                                                                    Button59.Click,
                                                                                    Button60.Click,
                                                                                    Button61.Click,
                                                                                    Button62.Click,
                                                                                    Button63.Click,
                                                                                    Button64.Click,
                                                                                    Button65.Click,
                                                                                    Button66.Click,
                                                                                    Button67.Click,
                                                                                    Button68.Click,
                                                                                    Button69.Click,
                                                                                    Button70.Click,
                                                                                    Button71.Click,
                                                                                    Button72.Click,
                                                                                    Button73.Click,
                                                                                    Button74.Click,
                                                                                    Button75.Click,
                                                                                    Button76.Click,
                                                                                    Button77.Click

        EscribirTeclado(sender)
    End Sub

    ''' <summary>
    ''' Records the e-mail box as txtControl and shows the focus colour. LostFocus restores the
    ''' normal text box colour.
    ''' </summary>
    Private Sub txtCorreo_GotFocus(sender As Object, e As EventArgs) Handles txtCorreo.GotFocus
        txtControl = CType(sender, TextBox)
        txtCorreo.BackColor = coloreador.ObtenerColor_Foco
    End Sub

    Private Sub txtCorreo_LostFocus(sender As Object, e As EventArgs) Handles txtCorreo.LostFocus
        txtCorreo.BackColor = coloreador.ObtenercolorTextBox
    End Sub

    ''' <summary>
    ''' Text in the email box is searched with BuscarClienteEmail, i.e. as an email substring or an
    ''' exact telefono1 match. More than 3 characters are required, which matches the 4 character
    ''' message.
    ''' </summary>
    Private Sub picCorreo_Click(sender As Object, e As EventArgs) Handles picCorreo.Click
        If txtCorreo.Text.Length > 3 Then
            If BuscarClienteEmail(txtCorreo.Text) Then
                lblNoEncontrado.Visible = False
                txtNroComensales.Focus()
            Else
                ' The timer hides this message on its first tick; see TmrConfirmacion_Tick.
                TmrConfirmacion.Enabled = True
                lblNoEncontrado.Visible = True
                lblNoEncontrado.Text = "No se ha encontrado el" + vbNewLine + "cliente"
            End If
        Else
            TmrConfirmacion.Enabled = True
            lblNoEncontrado.Visible = True
            lblNoEncontrado.Text = "El texto de búsqueda debe" + vbNewLine + "tener un mínimo de 4" + vbNewLine + "carácteres."
        End If
    End Sub

    ''' <summary>
    ''' Opens the client search dialog modally. On OK its Valor is taken as a client code and loaded
    ''' through LeerDatosCliente; on any other result the boxes stay as they were.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' The search dialog gets the same connection and server details as this form, and its booking.
        Dim frmBuscar As New frmBuscarCliente(conexionBD, disco, proc, idioma)
        frmBuscar.idReserva = codigoReserva

        Dim resp As DialogResult = frmBuscar.ShowDialog()
        If resp = Windows.Forms.DialogResult.OK Then
            idCliente = frmBuscar.Valor
            LeerDatosCliente(idCliente)
        End If

    End Sub

    Private Sub mv_Reserva_DateChanged(sender As Object, e As DateRangeEventArgs) Handles mv_Reserva.DateChanged
        ' SelectionEnd is used, so when a range is picked the booking takes its last day.
        fecha = Me.mv_Reserva.SelectionEnd
        lblFecha.Tag = fecha
        lblFecha.Text = fecha.ToShortDateString()
    End Sub

    ''' <summary>
    ''' Text in the phone box is searched with BuscarClienteEmail, i.e. as an email substring or an
    ''' exact telefono1 match. More than 3 characters are required, which matches the 4 character
    ''' message.
    ''' </summary>
    Private Sub PicTel_Click(sender As Object, e As EventArgs) Handles PicTel.Click
        If (txtTelefono.Text.Length > 3) Then
            ' A phone search can also hit e-mails containing the same digits, e.g. '5550' matches
            ' an address with 5550 in it as well as that exact phone.
            If BuscarClienteEmail(txtTelefono.Text) Then
                lblNoEncontrado.Visible = False
                With txtNroComensales
                    .Focus()
                End With
            Else
                TmrConfirmacion.Enabled = True
                lblNoEncontrado.Visible = True
                lblNoEncontrado.Text = "No se ha encontrado el" + vbNewLine + "cliente"
            End If
        Else
            TmrConfirmacion.Enabled = True
            lblNoEncontrado.Visible = True
            lblNoEncontrado.Text = "El texto de búsqueda debe" + vbNewLine + "tener un mínimo de 4" + vbNewLine + "carácteres."
        End If
    End Sub

    Private Sub btnPLantilla_Click(sender As Object, e As EventArgs) Handles btnPLantilla.Click
        ' The window is opened with Show, so this form stays usable while it is open. It receives
        ' the same connection and server details as this form.
        Dim frmPlantillas = ServicioCorreos.frmPrincipal.Instance(conexionBD, disco, proc, idioma)
        frmPlantillas.Show()
    End Sub

    ''' <summary>
    ''' Disables itself first, so each enabling of the timer yields a single tick that hides the
    ''' message.
    ''' </summary>
    Private Sub TmrConfirmacion_Tick(sender As Object, e As EventArgs) Handles TmrConfirmacion.Tick
        TmrConfirmacion.Enabled = False
        lblNoEncontrado.Visible = False
    End Sub

End Class
